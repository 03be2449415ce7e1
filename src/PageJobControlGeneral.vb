' Shows and edits one device page: it holds a job control mode and three default values for speed,
' acceleration and deceleration. VariablesDefines registers five numbered slots, and
' VariablesUpdate decodes those slots from the PAGE_RT area of the map into Var. VariablesInvalid
' zeroes Var instead. DisplayUpdate turns the TechHandler and PdoHandler pair into exactly one
' checked radio button, or none when data is invalid. Each radio button's click handler writes the
' matching pair back to the same two slots. The three RTTB boxes get their sources in PageInit and
' their registers and slots in PageConfigure.
Option Explicit On
Option Strict On

Public Class PageJobControlGeneral
    Inherits C_PageBase

    Public Enum E_MT
        TechHandler = 1
        PdoHandler = 2
        AsDefSpeed = 3
        AsDefAccLim = 4
        AsDefDecLim = 5
    End Enum

    Private Structure Variable_s
        Dim TechHandler As Integer
        Dim PdoHandler As Integer
        Dim AsDefSpeed As Integer
        Dim AsDefAccLim As Integer
        Dim AsDefDecLim As Integer
    End Structure

    Private Var As Variable_s

    Public Sub New()
        MyBase.New()
        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub

    Protected Overrides Sub VariablesDefines()
        ' The upper bound is AsDefDecLim - 1 = 4, which gives five entries, and slot n is stored
        ' at index n - 1. For example, TechHandler = 1 goes to index 0 and AsDefDecLim = 5 goes to
        ' index 4, so a new enum member after AsDefDecLim must also change both bounds here.
        LocalMappingTable = New C_NovobusMapping(E_MT.AsDefDecLim - 1) {}
        For Slot As E_MT = E_MT.TechHandler To E_MT.AsDefDecLim
            ' Slot.ToString() yields the member name, so slot 3 is registered under the name
            ' "AsDefSpeed" with the number 3.
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString(), Slot)
        Next
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' Each slot is decoded with its own data type: the two handlers as UNSIGNED8, speed as
        ' SPEED and both limits as RAMP.
        Var.TechHandler = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.TechHandler)), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.PdoHandler = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.PdoHandler)), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.AsDefSpeed = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.AsDefSpeed)), C_RegisterTypes.E_DataType.SPEED)
        Var.AsDefAccLim = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.AsDefAccLim)), C_RegisterTypes.E_DataType.RAMP)
        Var.AsDefDecLim = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.AsDefDecLim)), C_RegisterTypes.E_DataType.RAMP)
    End Sub

    Public Overrides Sub VariablesInvalid()
        Var.TechHandler = 0
        Var.PdoHandler = 0
        Var.AsDefSpeed = 0
        Var.AsDefAccLim = 0
        Var.AsDefDecLim = 0

    End Sub

    Public Overloads Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        PageContentsId = C_PageBase.E_PageContents.JobControlGeneral

        VisibleAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 100

        ' Only the dictionary and map are handed over here, and the register and slot binding for
        ' these boxes follows in PageConfigure.
        RTTB_Acceleration.Sources(Dic, map)
        RTTB_Deceleration.Sources(Dic, map)
        RTTB_Speed.Sources(Dic, map)
    End Sub

    Protected Overrides Sub PageConfigure()
        ' Each box is bound to the same slot number that VariablesUpdate reads, so the register
        ' name and the E_MT member must stay paired.
        RTTB_Acceleration.Configure(Dic.RegisterByName("AsDefAccLim", 0, False), CInt(E_MT.AsDefAccLim), C_NbMap.E_MI.PAGE_RT)
        RTTB_Deceleration.Configure(Dic.RegisterByName("AsDefDecLim", 0, False), CInt(E_MT.AsDefDecLim), C_NbMap.E_MI.PAGE_RT)
        RTTB_Speed.Configure(Dic.RegisterByName("AsDefSpeed", 0, False), CInt(E_MT.AsDefSpeed), C_NbMap.E_MI.PAGE_RT)
    End Sub

    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)
        GB_Control.Enabled = IsDataValid
        GB_Default.Enabled = IsDataValid

        ' The boxes are refreshed with the same validity flag that enables or disables their group
        ' boxes above.
        RTTB_Speed.UpdateOutput(IsDataValid)
        RTTB_Acceleration.UpdateOutput(IsDataValid)
        RTTB_Deceleration.UpdateOutput(IsDataValid)

        If IsDataValid Then
            ' The unit labels show the SPEED and RAMP units only while data is valid, and the
            ' NOTDEFINED unit otherwise.
            LB_SpeedUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.SPEED)
            LB_AccelerationUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.RAMP)
            LB_DecelerationUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.RAMP)
        Else
            LB_SpeedUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.NOTDEFINED)
            LB_AccelerationUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.NOTDEFINED)
            LB_DecelerationUnit.Text = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.NOTDEFINED)
        End If

        If IsDataValid Then


            ' This decodes the values written by the click handlers. TechHandler 1 with PdoHandler
            ' 2 gives GPIN, 18 gives Busmaster and 0 gives setup software, and any other
            ' PdoHandler gives Deactivate. For example, the pair (1, 18) checks only RB_Busmaster.
            If Var.TechHandler = 1 Then

                Select Case Var.PdoHandler

                    Case 2
                        RB_Deactivate.Checked = False
                        RB_ControlbySetupSoftware.Checked = False
                        RB_GPIN.Checked = True
                        RB_Busmaster.Checked = False
                        Exit Select

                    Case 18
                        RB_Deactivate.Checked = False
                        RB_ControlbySetupSoftware.Checked = False
                        RB_GPIN.Checked = False
                        RB_Busmaster.Checked = True
                        Exit Select

                    Case 0
                        RB_Deactivate.Checked = False
                        RB_ControlbySetupSoftware.Checked = True
                        RB_GPIN.Checked = False
                        RB_Busmaster.Checked = False
                        Exit Select
                    Case Else
                        RB_Deactivate.Checked = True
                        RB_ControlbySetupSoftware.Checked = False
                        RB_GPIN.Checked = False
                        RB_Busmaster.Checked = False
                        Exit Select
                End Select

            Else
                ' Any TechHandler other than 1, including the 0 written by RB_deactive_Click,
                ' shows as deactivated.
                RB_Deactivate.Checked = True
                RB_ControlbySetupSoftware.Checked = False
                RB_GPIN.Checked = False
                RB_Busmaster.Checked = False

            End If
        Else
            ' Without valid data no mode button is checked at all, so none of the four modes is
            ' shown as current.
            RB_GPIN.Checked = False
            RB_Deactivate.Checked = False
            RB_Busmaster.Checked = False
            RB_ControlbySetupSoftware.Checked = False
        End If


    End Sub

    Private Sub RB_deactive_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Deactivate.Click
        ' Writes happen only while the page is active and only for the button that ended up
        ' checked. PdoHandler is written before TechHandler here, as in every handler below.
        If IsPageActive Then
            If RB_Deactivate.Checked Then
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.PdoHandler), 0)
                ' The pair (Pdo 0, Tech 0) reads back as Deactivate through the TechHandler <> 1
                ' branch.
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.TechHandler), 0)
            End If
        End If
    End Sub

    Private Sub RB_ControlbySetupSoftware_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_ControlbySetupSoftware.Click
        If IsPageActive Then
            If RB_ControlbySetupSoftware.Checked Then
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.PdoHandler), 0)
                ' The pair (Pdo 0, Tech 1) reads back through Case 0.
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.TechHandler), 1)
            End If
        End If
    End Sub

    Private Sub RB_GPIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_GPIN.Click
        If IsPageActive Then
            If RB_GPIN.Checked Then
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.PdoHandler), 2)
                ' The pair (Pdo 2, Tech 1) reads back through Case 2.
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.TechHandler), 1)
            End If
        End If
    End Sub

    Private Sub RB_Busmaster_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Busmaster.Click
        If IsPageActive Then
            If RB_Busmaster.Checked Then
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.PdoHandler), 18)
                ' The pair (Pdo 18, Tech 1) reads back through Case 18.
                map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.TechHandler), 1)
            End If
        End If
    End Sub


End Class
