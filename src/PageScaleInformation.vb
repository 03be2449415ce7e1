' Decodes the device's raw scaling registers and shows, for service users only, the position,
' speed, ramp, current, DC bus voltage and phase current scales as text. VariablesDefines builds
' the register mapping from E_MT and looks up the DC bus voltage register. VariablesUpdate then
' decodes the live map values into Var, or VariablesInvalid zeroes them. DisplayUpdate reads Var
' to build the labels. Position, speed and ramp are shown only when the dictionary's feedback
' entry matches the parameters the device reports; otherwise the warning label is raised.
Option Explicit On
Option Strict On
Option Infer Off
Public Class PageScaleInformation
    Inherits C_PageBase

    ''' <summary>
    ''' Written only by VariablesUpdate and VariablesInvalid, and read by DisplayUpdate, so it
    ''' always holds the values of the most recent read.
    ''' </summary>
    Private Var As Variable_s
    ''' <summary>
    ''' Looked up once here; DisplayUpdate shows this register's user-unit scale and unit name
    ''' rather than a value read from the device.
    ''' </summary>
    Private RegDcbVoltage As C_DescriptionRegister

    ''' <summary>
    ''' Maps each E_MT member to the register named as the member without SI_, slot = member value.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ' Sized to the highest enum value, so index Slot - 1 runs from 0 to 9. This holds only
        ' while E_MT starts at 1, has no gaps and SI_RatedCurrent stays last; a member added after
        ' it needs both the size and the loop bound changed.
        LocalMappingTable = New C_NovobusMapping(E_MT.SI_RatedCurrent - 1) {}
        For Slot As E_MT = E_MT.SI_FeedbackInformation To E_MT.SI_RatedCurrent
            ' Substring(3) drops the "SI_" prefix, so SI_EpPage_00 maps to the register
            ' "EpPage_00". Renaming an enum member therefore changes which register is read.
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString().Substring(3), Slot)
        Next
        RegDcbVoltage = Dic.RegisterByName("DcBusVoltage")
    End Sub

    Public Overrides Sub VariablesUpdate()

        ' Each read is keyed by its E_MT slot, so the order of these lines does not matter. The
        ' data type passed must match the register's own type, or the decoded integer is wrong.
        Var.FeedbackInformation = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackInformation), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.FeedbackSystem = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackSystem), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.ScFactor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ScFactor), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.EncInterpolationBits = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncInterpolationBits), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.EncCounterMask = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncCounterMask), C_RegisterTypes.E_DataType.HEX16)
        Var.EpPage00 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpPage_00), C_RegisterTypes.E_DataType.HEX16)
        Var.EpPage01 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpPage_01), C_RegisterTypes.E_DataType.HEX16)
        Var.EpPage02 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpPage_02), C_RegisterTypes.E_DataType.HEX16)
        Var.ExtModuleType = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ExtModuleType), C_RegisterTypes.E_DataType.HEX32)
        Var.RatedCurrent = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_RatedCurrent), C_RegisterTypes.E_DataType.UNSIGNED16)

    End Sub

    Public Overrides Sub VariablesInvalid()

        Var.FeedbackInformation = 0
        Var.FeedbackSystem = 0
        Var.ScFactor = 0
        Var.EncInterpolationBits = 0
        Var.EncCounterMask = 0
        Var.EpPage00 = 0
        Var.EpPage01 = 0
        Var.EpPage02 = 0
        Var.ExtModuleType = 0
        Var.RatedCurrent = 0

    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        PageContentsId = C_PageBase.E_PageContents.ScalingRawDevice

        ' Both viewing and changing are limited to SERVICE level.
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        VisibleAtSoftwareVersion = 1    ' visible with any software

    End Sub

    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)
        Dim Feedback As C_FeedbackData
        Dim Param As C_LanrivelFeedbackParameter

        If (IsDataValid = True) Then
            ' The unit text of split code (0, 0) is the denominator appended after "/" on every
            ' label below.
            Dim MySpeedUnit As C_SiUnit = Dic.SiUnitBySplittedCode(0, 0)
            Dim MyScale As Double

            ' Param gathers what the device reports. ParameterEqual checks it against the
            ' dictionary entry chosen by the feedback information code, so a mismatch leaves the
            ' position, speed and ramp labels holding their earlier text and only shows the
            ' warning.
            Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
            Param.FeedbackInfo = Var.FeedbackInformation
            Param.FeedbackSystem = Var.FeedbackSystem
            Param.ScFactor = Var.ScFactor
            Param.EncInterpolationBits = Var.EncInterpolationBits
            Param.EncCounterMask = Var.EncCounterMask

            If (Feedback.ParameterEqual(Param) = True) Then

                If (Feedback.IsRotary) Then
                    ' Lanrivel
                    Label_PositionScale.Text = Feedback.GetIncrementPerRotation.ToString() & " " & Dic.SiUnitBySplittedCode(1, 2).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    ' For example, 4096 increments per rotation with ScFactor 2 gives 585937.5 /
                    ' 4096 / 2 = 71.525574.
                    MyScale = 585937.5 / Feedback.GetIncrementPerRotation / Var.ScFactor
                    Label_SpeedScale.Text = (MyScale).ToString("f9") & " " & Dic.SiUnitBySplittedCode(2, 4).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    ' Reuses the speed scale just computed, so it must stay after the speed line.
                    ' From 71.525574, 0.03814697265625 times it gives about 2.728485.
                    MyScale = 0.03814697265625 * MyScale
                    Label_RampScale.Text = (MyScale).ToString("f9") & " " & Dic.SiUnitBySplittedCode(3, 4).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    LB_Warning.Visible = False

                ElseIf (Feedback.IsLinear) Then
                    ' Lanrivel
                    Label_PositionScale.Text = (Feedback.GetIncrementPerMeter / 1000.0).ToString("f9") & " " & Dic.SiUnitBySplittedCode(1, 4).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    ' For example, 1,000,000 increments per metre (1000 per millimetre) with
                    ' ScFactor 1 gives 1000 * 1000000 / 102.4 = 9765625. That value is then
                    ' multiplied by 38.14697265625 for the ramp, about 372529030.
                    MyScale = (Feedback.GetIncrementPerMeter / 1000.0) * 1000000.0 / 102.4 / Var.ScFactor
                    Label_SpeedScale.Text = (MyScale).ToString("f9") & " " & Dic.SiUnitBySplittedCode(2, 6).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    MyScale = 38.14697265625 * MyScale
                    Label_RampScale.Text = (MyScale).ToString("f9") & " " & Dic.SiUnitBySplittedCode(3, 6).GetUnitText & "/" & MySpeedUnit.GetUnitText

                    LB_Warning.Visible = False

                Else
                    ' undefined
                    Label_PositionScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
                    Label_SpeedScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
                    Label_RampScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)

                    LB_Warning.Visible = True

                End If

            Else
                ' raise warning
                LB_Warning.Visible = True
            End If

            '' current
            MyScale = Var.RatedCurrent / (29# * 4# * 128#)
            ' Computed just above as RatedCurrent / 14848 (29 * 4 * 128), the same expression as
            ' the rated-current unit on the current scaling page. For example, a rated current of
            ' 10000 gives 0.673491. It is shown whether or not the feedback matched.
            Label_CurrentScale.Text = (MyScale).ToString("f6") & " " & Dic.SiUnitBySplittedCode(5, 2).GetUnitText & "/" & MySpeedUnit.GetUnitText

            MyScale = RegDcbVoltage.GetUsrUnitScale
            Label_DcBusVoltage.Text = (MyScale).ToString("f2") & " " & RegDcbVoltage.GetUsrUnitName & "/" & MySpeedUnit.GetUnitText

            ' For example, a rated current of 10000 gives 10000 * 1.414214 / 48 = 294.627825.
            MyScale = Var.RatedCurrent * Math.Sqrt(2.0) / 48.0
            Label_PhaseCurrent.Text = (MyScale).ToString("f6") & " " & Dic.SiUnitBySplittedCode(5, 2).GetUnitText & "/" & MySpeedUnit.GetUnitText & " (8 bit)"

        Else
            ' With invalid data, all six labels show the not-defined text and the warning is
            ' raised.
            Label_PositionScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            Label_SpeedScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            Label_RampScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)

            Label_CurrentScale.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            Label_DcBusVoltage.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            Label_PhaseCurrent.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)

            LB_Warning.Visible = True

        End If

    End Sub

#Region "Enums"
    ''' <summary>
    ''' The values serve both as the map slot passed to getData and, minus one, as the index into
    ''' LocalMappingTable. Each name without its first three characters must equal a register name.
    ''' </summary>
    Public Enum E_MT ' Information related to Major Group: Measure ( scaling info )
        SI_FeedbackInformation = 1
        SI_FeedbackSystem
        SI_ScFactor
        SI_EncInterpolationBits
        SI_EncCounterMask
        SI_ExtModuleType
        SI_EpPage_00
        SI_EpPage_01
        SI_EpPage_02
        SI_RatedCurrent
    End Enum
#End Region

#Region "Structure: Variables"
    ''' <summary>
    ''' Every field is the Integer result of Btp64ToInteger, whatever width the register has.
    ''' </summary>
    Private Structure Variable_s
        Dim FeedbackInformation As Integer
        Dim FeedbackSystem As Integer
        Dim ScFactor As Integer
        Dim EncInterpolationBits As Integer
        Dim EncCounterMask As Integer
        Dim ExtModuleType As Integer
        Dim EpPage00 As Integer
        Dim EpPage01 As Integer
        Dim EpPage02 As Integer
        Dim RatedCurrent As Integer
    End Structure
#End Region

End Class
