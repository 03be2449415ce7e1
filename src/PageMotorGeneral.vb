Imports System.Math

Public Class PageMotorGeneral
    Inherits C_PageBase


    '************************************************************************************************
    'Masterinterface Type indications
    '************************************************************************************************

    Public Enum E_MT
        ''' <summary>
        ''' Indices into the PAGE_RT map; VariablesUpdate reads each one with its own data type.
        ''' </summary>
        SI_FeedbackInformation = 1
        SI_McMotorPoles = 2
        SI_McPoleDistance = 3
        SI_FeedbackSystem = 4
        SI_EncInterpolationBits = 5
        SI_McFactor = 6
        SI_McDivisor = 7
        SI_McAngle = 8
        SI_McAngleOffset = 9
        SI_ScFactor = 10

        SI_EpParam00 = 11
        SI_EpParam02 = 12
        SI_EpParam03 = 13

        SI_ExModuleType = 14
        SI_OperationMode = 15
        SI_ActualOperationMode = 16

        SI_EncCounterMask = 17
        SI_EncMcShift = 18
        SI_PositionInitMask = 19
    End Enum

    '************************************************************************************************
    'Private types
    '************************************************************************************************

    Private Structure Variable_s
        Dim FeedbackInformation As Integer
        Dim McMotorPoles As Integer
        Dim McPoleDistance As Integer
        Dim FeedbackSystem As Integer
        Dim EncInterpolationBits As Integer
        Dim McFactor As Integer
        Dim McDivisor As Integer
        Dim McAngle As Integer
        Dim McAngleOffset As Integer
        Dim ScFactor As Integer

        Dim EpParam00 As Integer
        Dim EpParam01 As Integer
        Dim EpParam02 As Integer

        Dim ExtModuleType As Integer
        Dim OperationMode As Integer
        Dim ActualOperationMode As Integer

        Dim EncCounterMask As Integer
        Dim EncMcShift As Integer
        Dim PositionInitMask As Integer
    End Structure

    ''' <summary>
    ''' Steps of the calibration sequence run by ActionMachine; IDLE is the only state in which
    ''' feedback selection and Calibrate are offered.
    ''' </summary>
    Private Enum E_ActionStep
        IDLE            'No action
        REQUEST_AJ      'Request activation of Autojustage
        REQUEST_AK      'Request activation of Angle Check
        ACTIVATE        'Step 1 of activation of action: set device control while changing to new mode
        ACTIVE_WAIT     'Step 2 of activation of action: wait until input bum#0 is active
        ENABLE          'StepOutput 3: enable mode by setting Power on & good & good2
        RUN             'Step 4: start action
        RUN_WAIT        'Step 5: wait until action is ready or manual cancel
        CANCELED        'Automatic action is canceled
        FINISH          'Step 6: finished, waiting for neutral situation
        RESTORE         'Step 7: restore starting mode: Disable + Reset
        RESTORE_WAIT    'Step 8: wait until actual mode is restored
        RESTORE_FINISH  'Step 9: finished last action: release tree locks
    End Enum

    '************************************************************************************************
    'Private Properties
    '************************************************************************************************

    Private ActionStep As E_ActionStep = E_ActionStep.IDLE
    ''' <summary>
    ''' -1 while no sequence has stored a mode.
    ''' </summary>
    Private iJobModePrevious As Integer 'Job mode at start of auto tuning
    Private iMcFactor As Integer        'Calculated Mc factor to reduce load on controller
    Private iMcDivisor As Integer       'Calculated Mc divisor to reduce load on controller
    ''' <summary>
    ''' Set by MotorCommutationCalculate; BN_Calculate_Click writes the factors only when True.
    ''' </summary>
    Private AreMcFactorsCalculated As Boolean = False  'Tells if Mc factors are calculated

    '************************************************************************************************
    'Private Variables
    '************************************************************************************************
    Private Var As Variable_s
    Private FeedbackParameter As C_LanrivelFeedbackParameter

    '************************************************************************************************
    'Public functions
    '************************************************************************************************

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Maps each E_MT member to the register named as the member without SI_, slot = member value.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        Dim Name As String
        LocalMappingTable = New C_NovobusMapping(E_MT.SI_PositionInitMask - 1) {}
        For Slot As E_MT = E_MT.SI_FeedbackInformation To E_MT.SI_PositionInitMask
            Name = Slot.ToString().Substring(3)
            ' SI_ExModuleType maps the register ExtModuleType, the same one as on the information page.
            If Slot = E_MT.SI_ExModuleType Then Name = "ExtModuleType"
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Name, Slot)
        Next
    End Sub

    ''' <summary>
    ''' Also copies the feedback fields into FeedbackParameter, which DisplayUpdate compares with
    ''' the database entry.
    ''' </summary>
    Public Overrides Sub VariablesUpdate()
        'Get data from map and put them into Var

        Var.FeedbackInformation = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackInformation), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.McMotorPoles = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McMotorPoles), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.McPoleDistance = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McPoleDistance), C_RegisterTypes.E_DataType.HEX32)
        Var.FeedbackSystem = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackSystem), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.EncInterpolationBits = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncInterpolationBits), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.McFactor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McFactor), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.McDivisor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McDivisor), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.McAngle = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McAngle), C_RegisterTypes.E_DataType.MCPHASE)
        Var.McAngleOffset = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McAngleOffset), C_RegisterTypes.E_DataType.MCPHASE)
        Var.ScFactor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ScFactor), C_RegisterTypes.E_DataType.UNSIGNED8)

        Var.EpParam00 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpParam00), C_RegisterTypes.E_DataType.HEX16)
        Var.EpParam01 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpParam02), C_RegisterTypes.E_DataType.HEX16)
        Var.EpParam02 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EpParam03), C_RegisterTypes.E_DataType.HEX16)

        Var.ExtModuleType = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ExModuleType), C_RegisterTypes.E_DataType.HEX32)
        Var.OperationMode = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_OperationMode), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.ActualOperationMode = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ActualOperationMode), C_RegisterTypes.E_DataType.UNSIGNED8)

        Var.EncCounterMask = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncCounterMask), C_RegisterTypes.E_DataType.HEX16)
        Var.EncMcShift = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncMcShift), C_RegisterTypes.E_DataType.SIGNED16)
        Var.PositionInitMask = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_PositionInitMask), C_RegisterTypes.E_DataType.HEX32)

        'feedback parameteres for checking equality between feedbackparameters in NDrive and database
        FeedbackParameter.FeedbackInfo = Var.FeedbackInformation
        FeedbackParameter.FeedbackSystem = Var.FeedbackSystem
        FeedbackParameter.EncInterpolationBits = Var.EncInterpolationBits
        FeedbackParameter.EncCounterMask = Var.EncCounterMask
        FeedbackParameter.EncMcShift = Var.EncMcShift
        FeedbackParameter.PositionInitMask = Var.PositionInitMask
        FeedbackParameter.ScFactor = Var.ScFactor
    End Sub

    ''' <summary>
    ''' Zeroes every value; DisplayUpdate then takes the invalid branch and disables the group
    ''' boxes.
    ''' </summary>
    Public Overrides Sub VariablesInvalid()
        'Invalidate parameters

        Var.FeedbackInformation = 0
        Var.McMotorPoles = 0
        Var.McPoleDistance = 0
        Var.FeedbackSystem = 0
        Var.EncInterpolationBits = 0
        Var.McFactor = 0
        Var.McDivisor = 0
        Var.McAngle = 0
        Var.McAngleOffset = 0
        Var.ScFactor = 0

        Var.EpParam00 = 0
        Var.EpParam01 = 0
        Var.EpParam02 = 0

        Var.ExtModuleType = 0
        Var.OperationMode = 0
        Var.ActualOperationMode = 0

        Var.EncCounterMask = 0
        Var.EncMcShift = 0
        Var.PositionInitMask = 0
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        'Page initialisations

        'Initialise base class
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        'Initialize warning "invalid feedback system"
        LB_WarningFeedbackConfiguration.Text = Dic.GetMsg(C_DictionaryBase.E_Msg.FeedbackConfigurationInvalid)

        '************************************************************************************************
        'Initialisation of page attributes
        '************************************************************************************************

        'Contents of page
        PageContentsId = C_PageBase.E_PageContents.MotorConfiguration

        'Userlevel to make page visible
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE

        'Userlevel to allow change of parameters
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 100
    End Sub

    '************************************************************************************************
    'Protected functions
    '************************************************************************************************

    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)
        'Update of page

        Dim FillName As C_FeedbackData
        Dim FeedbackParametersEqual As Boolean = False

        'Is variable data valid?

        If IsdataValid = True Then 'Valid

            'Display contents of Var on page

            FillName = Dic.FeedbackByInfo(Var.FeedbackInformation)
            ' Bit 8 (256) of the device status; Calculate below is enabled only while this bit is
            ' set.
            Dim NotInBootMode As Boolean = ((Explorer.DeviceStatusGet() And 256) = 0)
            ' Compares the parameters read from the drive in VariablesUpdate with the database
            ' entry for the feedback information; Calculate and the shown name depend on it.
            FeedbackParametersEqual = FillName.ParameterEqual(FeedbackParameter)

            'Enable GroupBoxes

            GB_Commutation.Enabled = True
            GB_FeedbackSystem.Enabled = True
            GB_Motor.Enabled = True

            'Enable Edits

            If FillName.IsRotary = True Then
                RTTB_Poles.Enabled = True
            Else
                RTTB_Poles.Enabled = False
            End If

            'Presence of motor poles must be besides checked before calculation, if RTTB_Poles is enabled

            Dim MotorPolesPresentAndOK As Boolean

            If RTTB_Poles.Enabled = True Then
                ' Accepts only even pole counts from 2 to 50; anything else shows "1" with warning
                ' level 2 and blocks Calculate.
                If (Var.McMotorPoles > 1 And Var.McMotorPoles <= 50 And 0 = (Var.McMotorPoles And 1)) Then
                    RTTB_Poles.Text = Var.McMotorPoles.ToString("0")
                    RTTB_Poles.SetWarning(0)
                    MotorPolesPresentAndOK = True
                Else
                    RTTB_Poles.Text = "1"
                    RTTB_Poles.SetWarning(2)
                    MotorPolesPresentAndOK = False
                End If
            Else
                'RTTB_Poles disabled
                MotorPolesPresentAndOK = True
            End If

            '-----------------------------------------------------------------------------------------------------------------------------
            'Linear Feedback, RTTB_Poles is disabled
            '-----------------------------------------------------------------------------------------------------------------------------

            If FillName.IsLinear = True Then
                RTTB_PoleDistance.Enabled = True
            Else
                RTTB_PoleDistance.Enabled = False
            End If

            'Pole distance must be checked also if edit field is disabled

            Dim PoleDistanceOK As Boolean   'Pole distance is OK = TRUE
            If RTTB_PoleDistance.Enabled = True Then
                ' The stored value is 1000 times the shown value, e.g. 20000 is shown as "20.000".
                RTTB_PoleDistance.Text = (Var.McPoleDistance / 1000).ToString("f3")
                If (Var.McPoleDistance <= 0) Or (Var.McPoleDistance > Integer.MaxValue) Then
                    RTTB_PoleDistance.BackColor = Color.Red
                    PoleDistanceOK = False
                Else
                    RTTB_PoleDistance.BackColor = Color.White
                    PoleDistanceOK = True
                End If
            Else
                RTTB_PoleDistance.Text = String.Empty
                RTTB_PoleDistance.BackColor = DefaultBackColor
                PoleDistanceOK = True
            End If

            ' All four conditions must hold; for non-rotary or non-linear feedback the matching
            ' check counts as passed.
            BN_Calculate.Enabled = (PoleDistanceOK) And (MotorPolesPresentAndOK) And (Not NotInBootMode) And (FeedbackParametersEqual)

            'calculate Mc factors size, they could be too big for Nd-list commands
            If BN_Calculate.Enabled Then
                ' Recomputed on every refresh while Calculate is enabled, so the click writes the
                ' values from the latest refresh.
                MotorCommutationCalculate(FillName)
                ' The warning shows when the factor or divisor in the drive differs from the
                ' calculated ones.
                LB_WarningMotorCommutation.Visible = AreMcFactorInDriveOk()
            Else
                LB_WarningMotorCommutation.Visible = False
            End If

            If FeedbackParametersEqual Then
                LB_FBInfoName.Text = FillName.GetDevice + ", " + FillName.GetName
            Else
                ' Shows the name of feedback entry index 0 when the drive parameters match no
                ' database entry.
                LB_FBInfoName.Text = Dic.FeedbackByEnumerationIndex(0).GetName 'FeedbackDevice is choosen "none"
            End If

            LB_WarningFeedbackConfiguration.Visible = Not FeedbackParametersEqual
            ' Feedback selection is blocked while a calibration sequence runs.
            BN_FeedbackChoose.Enabled = (ActionStep = E_ActionStep.IDLE)

            'Commutation angle and Offset
            RTTB_McAngle.Text = Dic.Types.IncrementsToString(Var.McAngle, C_RegisterTypes.E_DataType.MCPHASE, False, 1)
            RTTB_McAngleOffset.Text = Dic.Types.IncrementsToString(Var.McAngleOffset, C_RegisterTypes.E_DataType.MCPHASE, False, 1)

            'Check possible running actions
            ActionMachine()

        Else    'Not valid

            'Disable GroupBoxes

            GB_Motor.Enabled = False
            GB_Commutation.Enabled = False
            GB_FeedbackSystem.Enabled = False
            RTTB_McAngle.UpdateOutput(False)
            RTTB_McAngleOffset.UpdateOutput(False)
            RTTB_PoleDistance.UpdateOutput(False)
            RTTB_Poles.UpdateOutput(False)

        End If
    End Sub

    '************************************************************************************************
    'Private functions
    '************************************************************************************************

    Private Sub MotorCommutationCalculate(ByRef FeedbackData As C_FeedbackData)
        'Calculates McFactor and McDivisor

        If FeedbackData.IsRotary = True Then
            'Use Motor pole pairs and increments per rotation for calculation
            iMcFactor = Var.McMotorPoles \ 2
            ' CInt rounds to the nearest integer, ties to even. Example: 8 poles and 65536
            ' increments per rotation give factor 4 and divisor 16.
            iMcDivisor = CInt(FeedbackData.GetIncrementPerRotation / 4096)
            AreMcFactorsCalculated = True
        ElseIf FeedbackData.IsLinear = True Then

            OptimizeMulDiv(FeedbackData)
        Else
            'no calculation for any other motors 
            AreMcFactorsCalculated = False
        End If
    End Sub

    ''' <summary>
    ''' Finds a fraction Di/Mu close to (pole distance * 1e-6 * increments per meter) / 4096, with
    ''' both parts at most 32767. Example: stored distance 20000 and 1,000,000 increments per meter
    ''' give 20000 / 4096 = 4.8828125 = 625/128, so Di = 128 and Mu = 625.
    ''' </summary>
    Private Sub OptimizeMulDiv(ByRef FeedbackData As C_FeedbackData)
        'Calculates Mc factor and divisor for linear motor in order to keep numbers into Controllers Nd-list
        'Because of partial or inexacte accuracy of numbers, a loop with iterations is used:
        'calculates fraction from FeedbackData.GetIncrementPerMeter() / 4096
        'scales that fraction with smallest denominator > 1 until both numerator and denominator are integers

        Dim Var1FromUser As Double = Var.McPoleDistance * 0.000001 * FeedbackData.GetIncrementPerMeter
        Dim Divisor As Double = Var1FromUser / 4096 'Fraction f=a/b
        Dim Mul As Double   'Scaling factor for fraction f. Mul*a/b is integer
        Dim Di As Long      'Divisor part of scaled fraction
        Dim Mu As Long      'Multiplier part of scaled fraction

        Di = 1  'init integer denominator
        Mu = CLng(Di * Divisor)

        Do

            Mul = Divisor - (Mu / Di) 'subtract two scaled fractions

            ' The tolerance is absolute, so larger quotients need the same 0.0001 match; an exact
            ' ratio such as 5.0 ends here at Di = 1.
            If Abs(Mul) < 0.0001 Then Exit Do   'abs(fract1 - fract1) approximately 0 ?
            Di += 1                             'no: increase denominator
            ' Mu is rounded with CLng, so the difference at the top of the loop is what decides
            ' the match; the limit below stops the search and leaves AreMcFactorsCalculated False.
            Mu = CLng(Di * Divisor)             'build new counter

            'check if both parts of new scaled fraction are in neighbourhoud to Nd list limits
            If (Di > 32767) Or (Mu > 32767) Then
                AreMcFactorsCalculated = False
                Exit Sub
            End If
        Loop

        'calculation OK

        iMcFactor = CInt(Di)
        iMcDivisor = CInt(Mu)
        AreMcFactorsCalculated = True
    End Sub

    Private Function AreMcFactorInDriveOk() As Boolean
        'Returns True if factors and divisor in drive values are different from calculated once
        'Different values means Controllers Nd-list was overflowing

        AreMcFactorInDriveOk = (Var.McFactor <> iMcFactor) Or (Var.McDivisor <> iMcDivisor)
    End Function

    ''' <summary>
    ''' Called once per valid DisplayUpdate and advances at most one step per call, so every wait
    ''' step is re-checked on the next refresh; while data is invalid the sequence pauses.
    ''' </summary>
    Private Sub ActionMachine()
        'Performs step on activation of automatic actions (BN_AJ) or restoration of previous device mode

        Select Case ActionStep

            Case E_ActionStep.IDLE  'No action
                ActionStep = E_ActionStep.IDLE
                iJobModePrevious = -1               'Not yet stored
                ' Calibrate is offered only while status bit 9 (&H200) is clear.
                BN_Autojustage.Enabled = ((Explorer.DeviceStatusGet() And &H200) = 0)  'Enable button "Calibrate" if drive accepts commands
                BN_Cancel.Enabled = False

            Case E_ActionStep.REQUEST_AJ    'Request Auto justage activation

                ' Var is refreshed only in VariablesUpdate, so on the next line it still holds the
                ' mode read before this write.
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_OperationMode, 3) 'Change jobmode in rt check function to 3
                ' &HDF clears only bit 5, so bit 5 starts low before ACTIVATE sets it.
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &HDF) 'clear command input
                iJobModePrevious = Var.OperationMode    'Store previous job mode
                BN_Autojustage.Enabled = False
                BN_Cancel.Enabled = True
                ' The tree stays locked until RESTORE_FINISH; every path after a request,
                ' including cancel, has to reach that step.
                ProvokeLockTree()
                ActionStep = E_ActionStep.ACTIVATE

            Case E_ActionStep.REQUEST_AK    'Request angle check activation

                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_OperationMode, 4) 'Change jobmode in rt check function to 4
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &HDF) 'clear command input
                iJobModePrevious = Var.OperationMode    'Store previous job mode
                BN_Autojustage.Enabled = False
                BN_Cancel.Enabled = True
                ProvokeLockTree()
                ActionStep = E_ActionStep.ACTIVATE

            Case E_ActionStep.ACTIVATE  'Step 1: activate ajk
                ' Bit 5 is set here and cleared in the next step, giving a one-refresh pulse that
                ' repeats until the drive reports the requested mode.
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() Or &H20)  'Set input bump#5
                ActionStep = E_ActionStep.ACTIVE_WAIT

            Case E_ActionStep.ACTIVE_WAIT    'Step 2: wait until input bump#5 is active
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &HDF)  'Clear input bump#5
                ' Compares the mode read after the pulse with the actual mode; on a mismatch the
                ' pulse is sent again.
                If Var.OperationMode = Var.ActualOperationMode Then
                    ActionStep = E_ActionStep.ENABLE
                Else
                    ActionStep = E_ActionStep.ACTIVATE
                End If

            Case E_ActionStep.ENABLE    'Step 3: enable device
                ' &H9E clears bits 0, 5 and 6 and keeps the others.
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &H9E)  'Disable Start, Power on & good & good2
                ActionStep = E_ActionStep.RUN

            Case E_ActionStep.RUN    'Step 5: start action
                ' &H1F keeps bits 0 to 4 and clears bits 5 to 7.
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &H1F)  'Enable power on & good & good2
                ActionStep = E_ActionStep.RUN_WAIT

            Case E_ActionStep.RUN_WAIT    'Step 4: wait until action is ready or manual cancel
                ' Status bit 0 marks the end of the action; until then the step repeats each
                ' refresh.
                If (Explorer.DeviceStatusGet() And &H1) <> 0 Then
                    ActionStep = E_ActionStep.FINISH
                Else
                    ActionStep = E_ActionStep.RUN_WAIT
                End If

            Case E_ActionStep.FINISH    'Step 6: finished, waiting for neutral situation
                ' Puts back the job mode stored at request time.
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_OperationMode, iJobModePrevious) 'Change jobmode in rt check function to previous value
                ' Written as an absolute value, so all control bits except 0 and 7 (&H81) are
                ' dropped, including bit 5.
                Explorer.DeviceControlSet(&H81) 'Disable as command (Start removed)
                ActionStep = E_ActionStep.RESTORE

            Case E_ActionStep.RESTORE    'Step 7: restore starting mode: Disable + Reset
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() Or (&H20))  'Set input bump#5
                ActionStep = E_ActionStep.RESTORE_WAIT

            Case E_ActionStep.RESTORE_WAIT    'Step 8: wait until actual mode is restored
                Explorer.DeviceControlSet(Explorer.DeviceControlGet() And &HDF)  'Clear input bump#5
                ' Same pulse-and-compare as ACTIVE_WAIT, now for the restored mode.
                If Var.OperationMode = Var.ActualOperationMode Then
                    ActionStep = E_ActionStep.RESTORE_FINISH
                Else
                    ActionStep = E_ActionStep.RESTORE
                End If

            Case E_ActionStep.RESTORE_FINISH    'Step 9: finished last action: release tree locks
                ProvokeUnlockTree()
                ActionStep = E_ActionStep.IDLE  'wait until Device control is neutral

            ' Both buttons stay disabled until IDLE; cancel goes through FINISH and RESTORE so the
            ' job mode is restored and the tree is unlocked.
            Case E_ActionStep.CANCELED      'Automatic action canceled by user
                BN_Autojustage.Enabled = False
                BN_Cancel.Enabled = False
                ActionStep = E_ActionStep.FINISH

            Case Else 'Not defined: do nothing

        End Select
    End Sub

    Private Sub RTTB_Pole_EditingAccept(ByVal sender As System.Object, ByVal Text As String) Handles RTTB_Poles.EditingAccept
        'Process entry after text change and acceptation

        Dim McMotorPoles As Integer

        ' Entries that fail to convert write nothing.
        If (IsPageActive AndAlso Dic.Types.StringToIncrements(Text, C_RegisterTypes.E_DataType.SIGNED16, McMotorPoles, 1)) Then

            'check range limits
            If McMotorPoles > 50 Then
                McMotorPoles = 50
            ElseIf McMotorPoles < 2 Then
                McMotorPoles = 2
            ElseIf (McMotorPoles And 1) = 1 Then
                ' Clears bit 0, rounding an odd count down, e.g. 7 becomes 6; values here are at
                ' most 50, so no higher bit is lost.
                McMotorPoles = McMotorPoles And 62
            End If


            'Write new value into page RAM
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McMotorPoles, McMotorPoles)
        End If

    End Sub

    Private Sub RTTB_PoleDistance_EditingAccept(ByVal sender As System.Object, ByVal Text As String) Handles RTTB_PoleDistance.EditingAccept
        'Process entry after text change and acceptation
        Dim PoleDistance As Integer

        If IsPageActive Then
            Try
                ' A parse failure or an overflow in CInt both fall back to 20000 (shown as
                ' 20.000); Double.Parse uses the current culture.
                PoleDistance = CInt(1000 * Double.Parse(Text))
            Catch ex As Exception
                PoleDistance = 20000
            End Try

            'check range limits
            If PoleDistance > 50000 Then
                PoleDistance = 50000
            ElseIf PoleDistance < 1000 Then
                PoleDistance = 1000
            End If

            'Write new value into page RAM
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McPoleDistance, PoleDistance)
        End If
    End Sub

    Private Sub RTTB_McAngleOffset_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_McAngleOffset.EditingAccept
        'Process entry after text change and acceptation
        Dim McAngleOffset As Integer

        If IsPageActive Then
            'convert string into incerements
            If Dic.Types.StringToIncrements(RTTB_McAngleOffset.Text, C_RegisterTypes.E_DataType.MCPHASE, McAngleOffset, 1) Then
                'Write new value into page RAM
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McAngleOffset, McAngleOffset)
            End If
        End If
    End Sub

    Private Sub BN_Calculate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Calculate.Click
        'Click on "Calculate" button: calculates Mc factor and divisor and writes them into LanriVel

        If IsPageActive Then
            ' False when the linear fraction hit the 32767 limit or the feedback is neither rotary
            ' nor linear.
            If AreMcFactorsCalculated Then
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McFactor, iMcFactor)
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_McDivisor, iMcDivisor)
            Else
                Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, Dic.GetMsg(C_DictionaryBase.E_Msg.MotorpolePairsErrornous))
            End If
        End If
    End Sub

    Private Sub BN_FeedbackChoose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_FeedbackChoose.Click
        'Click on "Choose" feedback button

        Dim Dialog As New DialogFeedback40
        Dim Dialog2 As DialogWarningScaling

        If IsPageActive Then
            Dialog.Configure(Dic)
            Dialog.PreSelect(Var.FeedbackInformation, Var.ExtModuleType)
            If Dialog.ShowDialogInsideWindow() = DialogResult.OK Then

                Dim Selection As Integer = Dialog.SelectionGet
                Dim FeedbackData As C_FeedbackData = Dic.FeedbackByInfo(Selection)

                'New selection not equal to none

                If FeedbackData.IsValid = True Then

                    'get parameters and assign to LanriVel
                    Dim params As C_LanrivelFeedbackParameter = FeedbackData.GetParameter

                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackInformation, params.FeedbackInfo)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackSystem, params.FeedbackSystem)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncInterpolationBits, params.EncInterpolationBits)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_ScFactor, params.ScFactor)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncCounterMask, params.EncCounterMask)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_EncMcShift, params.EncMcShift)
                    Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_PositionInitMask, params.PositionInitMask)
                    ' The new feedback parameters are flagged as needing a drive reset.
                    Dic.LanrivelNeedsReset = True
                End If
                Dialog2 = New DialogWarningScaling
                Dialog2.ShowDialog(Me)
            End If
        End If
    End Sub

    Private Sub BN_AJ_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Autojustage.Click
        'Start process of Autojustage after confirmation

        Dim Dialog As DialogWarningAutoJustage

        If IsPageActive Then
            '-----------------------------------------------------------------------------------------------------------------------------
            'Display warning dialog: confirm or cancel
            '-----------------------------------------------------------------------------------------------------------------------------

            Dialog = New DialogWarningAutoJustage

            If Dialog.ShowDialog(Me) = DialogResult.OK Then
                ' Only sets the step; ActionMachine performs it on the next valid refresh.
                ActionStep = E_ActionStep.REQUEST_AJ
            End If
        End If
    End Sub

    Private Sub BN_Cancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Cancel.Click
        'Cancel process of Autojustage without any confirmation

        If IsPageActive Then
            ' Only sets the step; ActionMachine performs it on the next valid refresh. Cancel is
            ' only enabled after a request step has run.
            ActionStep = E_ActionStep.CANCELED
        End If
    End Sub

End Class
