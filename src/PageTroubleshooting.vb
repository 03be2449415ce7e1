''' <summary>
''' A service-level troubleshooting page that reads four device values and shows an OK or fault
''' picture for each likely cause of the drive not running. VariablesDefines builds the slot table
''' and looks up the DC bus register. VariablesUpdate decodes the page's raw data into Var, and
''' VariablesInvalid zeroes it. DisplayUpdate combines Var with the explorer's status and control
''' words to set the images and labels. VariablesDefines must run before DisplayUpdate, because
''' DisplayUpdate formats through RegDcbVoltage.
''' </summary>
Public Class PageTroubleshooting
    Inherits C_PageBase


    ''' <summary>
    ''' Values start at 1 and are used both as the slot number passed to getData and, minus one, as
    ''' the index into LocalMappingTable.
    ''' </summary>
    Public Enum E_MT As Integer
        SI_DcBusVoltage = 1
        SI_SpeedSetpoint1 = 2
        SI_GPIn = 3
        SI_ErrorInfo0 = 4
    End Enum

    Private Structure Variable_s
        Public DcBusVoltage As Integer
        Public SpeedSetpoint1 As Integer
        Public GPIn As Integer
        Public ErrorInfo0 As Integer
    End Structure

    ''' <summary>
    ''' Holds the voltage parsed back from the formatted label text, so it is in user units after
    ''' scaling, not raw increments.
    ''' </summary>
    Private dDcBusVoltage As Double
    Private Var As Variable_s

    Private RegDcbVoltage As C_DescriptionRegister

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Maps each E_MT member to the register named as the member without SI_, slot = member value.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ' The upper bound is SI_ErrorInfo0 - 1 = 3, giving indices 0 to 3; a member added after
        ' SI_ErrorInfo0 would fall outside both this array and the loop below.
        LocalMappingTable = New C_NovobusMapping(E_MT.SI_ErrorInfo0 - 1) {}
        For Slot As E_MT = E_MT.SI_DcBusVoltage To E_MT.SI_ErrorInfo0
            ' Substring(3) assumes every member starts with a three-character prefix; for example
            ' SI_GPIn = 3 maps register "GPIn" into index 2.
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString().Substring(3), Slot)
        Next
        ' Gives the data type, unit scale and unit name that DisplayUpdate uses to format the DC
        ' bus value.
        RegDcbVoltage = Dic.RegisterByName("DcBusVoltage")
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' Each line reads the PAGE_RT slot numbered by the enum value and decodes it with a fixed
        ' data type.
        Var.DcBusVoltage = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_DcBusVoltage), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.SpeedSetpoint1 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_SpeedSetpoint1), C_RegisterTypes.E_DataType.SPEED)
        Var.GPIn = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_GPIn), C_RegisterTypes.E_DataType.NBULBS16)
        Var.ErrorInfo0 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ErrorInfo0), C_RegisterTypes.E_DataType.HEX32)
    End Sub
    ''' <summary>
    ''' Zeroing makes DisplayUpdate show a zero setpoint and no GPIn bits set until valid data
    ''' arrives.
    ''' </summary>
    Public Overrides Sub VariablesInvalid()
        Var.DcBusVoltage = 0
        Var.SpeedSetpoint1 = 0
        Var.GPIn = 0
        Var.ErrorInfo0 = 0
    End Sub
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)

        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.TroubleShooting
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        VisibleAtSoftwareVersion = &H1

    End Sub
    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)
        If IsdataValid = True Then

            ' In each status check below, a set bit shows ResultFalse and a clear bit shows
            ' ResultOk; DeviceStatusGet is called again for every check.
            GB_Causes.Enabled = True
            GB_Control.Enabled = True
            'DISPLAY past possible causes
            If Explorer.DeviceStatusGet() And &H2000 Then
                PB_ErrorState.Image = My.Resources.ResultFalse
            Else
                PB_ErrorState.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceStatusGet() And &H800 Then
                PB_LimitSwitch.Image = My.Resources.ResultFalse
            Else
                PB_LimitSwitch.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceStatusGet() And &H400 Then
                PB_MotorBlocked.Image = My.Resources.ResultFalse
            Else
                PB_MotorBlocked.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceStatusGet() And &H200 Then
                PB_ReadyToOperate.Image = My.Resources.ResultFalse
            Else
                PB_ReadyToOperate.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceStatusGet() And &H80 Then
                PB_FeedbackNotReady.Image = My.Resources.ResultFalse
            Else
                PB_FeedbackNotReady.Image = My.Resources.ResultOk
            End If

            ' The text is formatted without its unit so that it can be parsed as a number just
            ' below.
            LB_DcbValue.Text = Dic.Types.IncrementsToString(Var.DcBusVoltage, RegDcbVoltage.GetUsrDataType, False, RegDcbVoltage.GetUsrUnitScale)

            ' Text that fails to parse counts as 0, so the DC link voltage is then flagged as too
            ' low. The unit is appended after the parse.
            Try
                dDcBusVoltage = Double.Parse(LB_DcbValue.Text)
            Catch ex As Exception
                dDcBusVoltage = 0
            End Try
            LB_DcbValue.Text = LB_DcbValue.Text & " " & RegDcbVoltage.GetUsrUnitName

            ' The threshold applies to the scaled value; for example, a label of "79.5" is
            ' flagged, and "80" passes.
            If (dDcBusVoltage < 80) Then
                PB_DcbVoltageTooLow.Image = My.Resources.ResultFalse
            Else
                PB_DcbVoltageTooLow.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceStatusGet() And &H8 Then
                PB_ReferencePositionLost.Image = My.Resources.ResultFalse
            Else
                PB_ReferencePositionLost.Image = My.Resources.ResultOk
            End If

            'DISPLAY register control
            If Explorer.DeviceErrorCodeGet() = 1107 Or Explorer.DeviceErrorCodeGet() = 1104 Then
                ' Error codes 1107 and 1104 are the only codes that fail the register check; in
                ' that case ErrorInfo0 is treated as a register address.
                PB_CheckRegister.Image = My.Resources.ResultFalse
                ' When the address is not in the dictionary, the label shows the NOTDEFINED text
                ' instead of a name.
                If Dic.AddressIsInDataBase(Var.ErrorInfo0, False) Then
                    LB_RegisterValue.Text = Dic.RegisterByAddress(Var.ErrorInfo0, 0, False).GetName()
                Else
                    LB_RegisterValue.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1)
                End If
            Else
                PB_CheckRegister.Image = My.Resources.ResultOk
                LB_RegisterValue.Text = String.Empty
            End If

            'DISPLAY speed setpoint 
            LB_SpeedSetpointValue.Text = Dic.Types.IncrementsToStringWithUnit(Var.SpeedSetpoint1, C_RegisterTypes.E_DataType.SPEED, False, 1, "")

            ' A zero setpoint, including the zero written by VariablesInvalid, is flagged as a
            ' cause.
            If Var.SpeedSetpoint1 = 0 Then
                PB_SpeedSetpointZero.Image = My.Resources.ResultFalse
            Else
                PB_SpeedSetpointZero.Image = My.Resources.ResultOk
            End If

            ' Control bits &H80 and &H1 are tested in the same way as the status bits, with a set
            ' bit meaning fault.
            If Explorer.DeviceControlGet() And &H80 Then
                PB_ControlStop.Image = My.Resources.ResultFalse
            Else
                PB_ControlStop.Image = My.Resources.ResultOk
            End If

            If Explorer.DeviceControlGet() And &H1 Then
                PB_ControlDisable.Image = My.Resources.ResultFalse
            Else
                PB_ControlDisable.Image = My.Resources.ResultOk
            End If

            ' Bit 0 of GPIn is reported as disabled and bit 1 as stop.
            If Var.GPIn And &H1 Then
                PB_GpInDisabled.Image = My.Resources.ResultFalse
            Else
                PB_GpInDisabled.Image = My.Resources.ResultOk
            End If

            If Var.GPIn And &H2 Then
                PB_GpInStop.Image = My.Resources.ResultFalse
            Else
                PB_GpInStop.Image = My.Resources.ResultOk
            End If

        Else

            ' Only the group boxes and the three value labels change here; the images keep
            ' whatever the last valid update set.
            GB_Causes.Enabled = False
            GB_Control.Enabled = False

            LB_DcbValue.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1)
            LB_SpeedSetpointValue.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1)
            LB_RegisterValue.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1)

        End If

    End Sub

End Class
