''' <summary>
''' Edits one job sentence stored in the device's XRAM, which is eight 16-bit words at
''' XRAM_START_SENTENCE + JobNumber * 8, and shows it together with the device defaults, the peak
''' current, the step display and the I/O state read from named registers. PageActive maps the eight
''' sentence words to PAGE_RT subindices 1..8 and the named registers to 9..17. VariablesUpdate
''' reads them into Var and unpacks the words into JobActual, and DisplayUpdate renders both into
''' the controls. Each user edit changes one field of JobActual, then WriteSentence packs it and
''' writes all eight words back. Trace mode follows the job the device is running and locks editing,
''' and copy/paste goes through a second C_JobData.
''' </summary>
Public Class PageJobControlEditor
    Inherits C_PageBase


    ''' <summary>
    ''' Values start at 1 so each member is also its PAGE_RT subindex: XWORD0..XWORD7 are 1..8,
    ''' AsDefSpeed is 9, and so on up to PdoHandler at 17. These match the fixed subindex numbers in
    ''' VariablesUpdate. VariablesDefines stores each member at array index value - 1.
    ''' </summary>
    Enum E_MT
        XWORD0 = 1
        XWORD1
        XWORD2
        XWORD3
        XWORD4
        XWORD5
        XWORD6
        XWORD7
        AsDefSpeed
        AsDefAccLim
        AsDefDecLim
        CurrentPeakLimit2
        StepDisplay
        AsInput
        AsOutput
        TechHandler
        PdoHandler
    End Enum


    ''' <summary>
    ''' Cache of the values last read from the map. XWord is only sized in PageInit, so
    ''' VariablesUpdate and VariablesInvalid must not run before PageInit.
    ''' </summary>
    Private Structure Variable_s
        Dim XWord() As Integer  ' [0..7]
        Dim XWORD0 As Integer
        Dim XWORD1 As Integer
        Dim XWORD2 As Integer
        Dim XWORD3 As Integer
        Dim XWORD4 As Integer
        Dim XWORD5 As Integer
        Dim XWORD6 As Integer
        Dim XWORD7 As Integer
        Dim AsDefSpeed As Integer
        Dim AsDefAccLim As Integer
        Dim AsDefDecLim As Integer
        Dim CurrentPeakLimit2 As Integer
        Dim StepDisplay As Integer
        Dim AsInput As Integer
        Dim AsOutput As Integer
        Dim TechHandler As Integer
        Dim PdoHandler As Integer
    End Structure

    ''' <summary>
    ''' Index of the shown sentence. ChangeJobNumber keeps it within JOB_START_Index..JOB_END_Index,
    ''' but in trace mode it is copied from StepDisplay unchecked, so DisplayProgrammData also
    ''' handles negative and too-large values.
    ''' </summary>
    Private JobNumber As Integer = 0
    ''' <summary>
    ''' Decoded copy of the shown sentence. VariablesUpdate overwrites it on every cycle, so each
    ''' edit must be sent with WriteSentence at once or it is lost on the next read.
    ''' </summary>
    Private JobActual As C_JobData
    Private JobClipboard As C_JobData
    ''' <summary>
    ''' Set by Copy. ChangeAccess only enables the Paste button once this is True.
    ''' </summary>
    Private bPasteDataExists As Boolean = False
    Private Var As Variable_s

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The checks run in order: user level, then firmware version, then that every named register
    ''' exists. The first check that fails hides the page.
    ''' </summary>
    Public Overrides Function IsAllowedToDisplay() As Boolean
        If Dic.UserLevel.GetActual < VisibleAtUserLevel Then
            Dic.Log("[] page " + GetPageName() + " user level too low.")
            Return (False)
        End If

        ' # check firmware version
        ' ------------------------
        Dim DeviceFirmwareVersion As Integer = Dic.GetSoftwareVersionFull
        ' A zero full version hides the page without a log entry.
        If DeviceFirmwareVersion = 0 Then
            Return (False)
        ElseIf VisibleAtSoftwareVersion = NotVisibleSoftwareVersion Then
            Return (False)
        ElseIf DeviceFirmwareVersion < VisibleAtSoftwareVersion Then
            Dic.Log("[] page " + GetPageName() + " software version too low.")
            Return (False)
        End If

        ' # check register names
        ' ----------------------
        For row As Integer = 8 To (LocalMappingTable.Length - 1)        ' dont check for XWORD0...7, always prestent
            If Dic.NameIsInDataBase(LocalMappingTable(row).Registername, False) = False Then
                Dic.Log("[] page " + GetPageName() + " register " + LocalMappingTable(row).Registername + " not available.")
                Return (False)
            End If
        Next

        Return (True)
    End Function

    Protected Overrides Sub VariablesDefines()
        ' The upper bound E_MT.PdoHandler - 1 = 16 gives 17 entries, indices 0..16, one per enum
        ' member.
        LocalMappingTable = New C_NovobusMapping(E_MT.PdoHandler - 1) {}
        For Slot As E_MT = E_MT.XWORD0 To E_MT.PdoHandler
            ' Slot.ToString() yields the member name, for example "AsDefSpeed", which
            ' IsAllowedToDisplay and PageActive use as the register name. Slot is stored as the
            ' mapping number.
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString(), Slot)
        Next
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' Each subindex equals the E_MT value of the slot, so subindices 1..8 are the eight
        ' sentence words, decoded as HEX16.
        Var.XWord(0) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 1), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(1) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 2), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(2) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 3), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(3) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 4), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(4) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 5), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(5) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 6), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(6) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 7), C_RegisterTypes.E_DataType.HEX16)
        Var.XWord(7) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 8), C_RegisterTypes.E_DataType.HEX16)
        ' Unpacks the eight words into the JobActual fields, replacing any local state of
        ' JobActual on every update.
        JobActual.PutXram(Var.XWord, Dic)
        Var.StepDisplay = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 13), C_RegisterTypes.E_DataType.SIGNED16)
        ' Kept as raw bit patterns. DisplayIo tests single bits of them, and ChooseInput reads the
        ' high byte of AsInput.
        Var.AsOutput = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 15), C_RegisterTypes.E_DataType.PBULBS16)
        Var.AsInput = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 14), C_RegisterTypes.E_DataType.PBULBS16)
        Var.AsDefSpeed = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 9), C_RegisterTypes.E_DataType.SIGNED16)
        Var.AsDefAccLim = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 10), C_RegisterTypes.E_DataType.SIGNED16)
        Var.AsDefDecLim = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 11), C_RegisterTypes.E_DataType.SIGNED16)
        Var.TechHandler = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 16), C_RegisterTypes.E_DataType.UNSIGNED8)
        Var.PdoHandler = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 17), C_RegisterTypes.E_DataType.UNSIGNED8)
        ' Decoded as CURRENT. This value is the 100 % reference when DisplayCurrent and
        ' RTTB_Current_JustEdited convert between CurrentProzent and a current.
        Var.CurrentPeakLimit2 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 12), C_RegisterTypes.E_DataType.CURRENT)
    End Sub

    ''' <summary>
    ''' Zeroing the words and passing them through PutXram leaves JobActual holding an all-zero
    ''' sentence while the data is invalid.
    ''' </summary>
    Public Overrides Sub VariablesInvalid()
        Var.XWord(0) = 0
        Var.XWord(1) = 0
        Var.XWord(2) = 0
        Var.XWord(3) = 0
        Var.XWord(4) = 0
        Var.XWord(5) = 0
        Var.XWord(6) = 0
        Var.XWord(7) = 0
        JobActual.PutXram(Var.XWord, Dic)
        Var.StepDisplay = 0
        Var.AsOutput = 0
        Var.AsInput = 0
        Var.AsDefSpeed = 0
        Var.AsDefAccLim = 0
        Var.AsDefDecLim = 0
        Var.TechHandler = 0
        Var.PdoHandler = 0
        Var.CurrentPeakLimit2 = 0
    End Sub


    ''' <summary>
    ''' Must run before PageActive or any update, because it creates JobActual and JobClipboard and
    ''' sizes Var.XWord. It also resets the shown job to 0 and empties the clipboard.
    ''' </summary>
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, _
        ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.JobControlEditor
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        ' Minimum full firmware version compared in IsAllowedToDisplay.
        VisibleAtSoftwareVersion = 100

        JobNumber = 0
        JobActual = New C_JobData
        JobClipboard = New C_JobData
        bPasteDataExists = False
        ' ReDim with upper bound 7 gives the eight elements 0..7 that PutXram and VariablesUpdate
        ' use.
        ReDim Var.XWord(7)
    End Sub

    Public Overrides Sub PageActive()
        Dim m_index As Integer
        ' With the 17-entry table from VariablesDefines this is 16, so 17 subindices are
        ' allocated.
        Dim m_last As Integer = LocalMappingTable.Length - 1

        ' # allocate map memory
        ' ----------------------
        If m_last < 0 Then
            ' An empty table releases the PAGE_RT memory instead of allocating zero subindices.
            Map.SubIndexFree(C_NbMap.E_MI.PAGE_RT)
        Else
            Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_RT, m_last + 1)
        End If

        ' # open the right job number
        ' ---------------------------
        Dim Addresses As Integer = C_JobData.XRAM_START_SENTENCE + JobNumber * 8
        For m_index = 0 To 7
            ' The sentence words go to subindices 1..8 as raw XWORD objects, the same subindices
            ' WriteSentence writes.
            Map.setObj(C_NbMap.E_MI.PAGE_RT, m_index + 1, _
                Addresses + m_index, C_NbMap.E_ObjSize.ND_XWORD)
        Next

        ' # set objects to mapping
        ' ------------------------------------------------------
        For m_index = 8 To m_last
            ' The named registers are mapped at their MappingNumber, which is 9..17, after the
            ' eight sentence subindices.
            Map.setObjByName(Dic, C_NbMap.E_MI.PAGE_RT, _
                LocalMappingTable(m_index).MappingNumber, LocalMappingTable(m_index).Registername)
        Next

        ' Set only after the mapping is complete. IsAllowedToChangeByUser and ChangeJobNumber
        ' depend on it.
        IsPageActive = True
    End Sub

    ''' <summary>
    ''' CheckTraceMode runs first so that in trace mode the job number, the mapping and the control
    ''' locks are settled before the fields are drawn. ChooseInput runs last and may write the input
    ''' register.
    ''' </summary>
    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)
        CheckTraceMode(IsDataValid)
        DisplayJobMode(IsDataValid)
        DisplayPosition(IsDataValid)
        DisplaySpeed(IsDataValid)
        DisplayAcceleration(IsDataValid)
        DisplayDeceleration(IsDataValid)
        DisplayCurrent(IsDataValid)
        DisplayDataInput16(IsDataValid)
        DisplayJobFlags(IsDataValid)
        DisplayProgrammData(IsDataValid)
        DisplayIo(IsDataValid)
        ChooseInput(IsDataValid)
    End Sub

    ''' <summary>
    ''' Every edit handler checks this. Editing is refused while tracing, because the shown job then
    ''' follows the device, and before the mapping exists.
    ''' </summary>
    Private Function IsAllowedToChangeByUser() As Boolean
        Return Not CB_Trace.Checked And IsPageActive
    End Function

    Private Sub DisplayJobMode(ByVal Valid As Boolean)
        ' The second argument 2 is also passed to the job-mode dialog in BN_Choose_Click. The
        ' label is only reassigned when its text differs.
        Dim Jobmode As C_JobModeData = Dic.JobModeByNumber(JobActual.OperationMode, 2)
        Dim m_string As String = Jobmode.GetNumber().ToString + " - " + Jobmode.GetName
        If Not m_string = LB_OperationMode.Text Then
            LB_OperationMode.Text = m_string
        End If
    End Sub

    Private Sub DisplayPosition(ByVal Valid As Boolean)
        ' While the data is invalid, the unit and the value are formatted as NOTDEFINED rather
        ' than as a position.
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.POSITION
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        LB_PositionUnit.Text = Dic.Types.GetUnitName(CurrentDataType)
        RTTB_Position.ReadOnly = CB_Trace.Checked
        RTTB_Position.Text = Dic.Types.IncrementsToString(JobActual.TargetPosition, CurrentDataType, False, 1.0)
    End Sub

    Private Sub DisplaySpeed(ByVal Valid As Boolean)
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.SPEED
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If


        LB_SpeedUnit.Text = Dic.Types.GetUnitName(CurrentDataType)
        ' A Speed of -32768 marks "use the device default". The box is then read-only, the default
        ' box is checked, and the device's AsDefSpeed is shown instead of the stored value.
        RTTB_Speed.ReadOnly = (JobActual.Speed = -32768) Or CB_Trace.Checked
        CB_DefaultSpeed.Checked = (JobActual.Speed = -32768)
        If JobActual.Speed = -32768 Then
            RTTB_Speed.Text = Dic.Types.IncrementsToString(Var.AsDefSpeed, CurrentDataType, False, 1.0)
        Else
            RTTB_Speed.Text = Dic.Types.IncrementsToString(JobActual.Speed, CurrentDataType, False, 1.0)
        End If
    End Sub

    Private Sub DisplayAcceleration(ByVal Valid As Boolean)
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.RAMP
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        LB_AccelerationUnit.Text = Dic.Types.GetUnitName(CurrentDataType)
        ' An AccelerationLimit of 0 means the device default AsDefAccLim applies, so that value is
        ' shown read-only.
        RTTB_Acceleration.ReadOnly = (JobActual.AccelerationLimit = 0) Or CB_Trace.Checked
        CB_DefaultAcceleration.Checked = (JobActual.AccelerationLimit = 0)
        If JobActual.AccelerationLimit = 0 Then
            RTTB_Acceleration.Text = Dic.Types.IncrementsToString(Var.AsDefAccLim, CurrentDataType, False, 1.0)
        Else
            RTTB_Acceleration.Text = Dic.Types.IncrementsToString(JobActual.AccelerationLimit, CurrentDataType, False, 1.0)
        End If
    End Sub

    Private Sub DisplayDeceleration(ByVal Valid As Boolean)
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.RAMP
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        LB_DecelerationUnit.Text = Dic.Types.GetUnitName(CurrentDataType)
        ' The same default rule applies to deceleration: a value of 0 shows AsDefDecLim read-only.
        RTTB_Deceleration.ReadOnly = (JobActual.DecelerationLimit = 0) Or CB_Trace.Checked
        CB_DefaultDeceleration.Checked = (JobActual.DecelerationLimit = 0)
        If JobActual.DecelerationLimit = 0 Then
            RTTB_Deceleration.Text = Dic.Types.IncrementsToString(Var.AsDefDecLim, CurrentDataType, False, 1.0)
        Else
            RTTB_Deceleration.Text = Dic.Types.IncrementsToString(JobActual.DecelerationLimit, CurrentDataType, False, 1.0)
        End If
    End Sub


    Private Sub DisplayCurrent(ByVal Valid As Boolean)
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.CURRENT
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        LB_CurrentUnit.Text = Dic.Types.GetUnitName(CurrentDataType)

        '23.04.2013 begin##########
        'This change has been made due to a change request.
        'If a Version with higher than 103 should be loaded than the following condition includes a Version compare.
        RTTB_Current.ReadOnly = (JobActual.CurrentProzent = 0) Or CB_Trace.Checked Or Dic.GetSoftwareVersionFull() < 103
        If JobActual.CurrentProzent = 0 Then
            RTTB_Current.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
        Else
            ' Converts the stored percentage to a current. For example, 50 % of a
            ' CurrentPeakLimit2 of 20000 gives 10000.
            Dim Current As Integer = CInt(JobActual.CurrentProzent * Var.CurrentPeakLimit2 / 100.0)
            ' The branches show a non-negative value with a magnitude of at most 29696. For
            ' example, -5000 is shown as 5000, and 31000 or -31000 is shown as 29696.
            If Current > 29696 Then 'Max. stromwert hard legen
                Current = 29696
            ElseIf Current < -29696 Then
                Current = 29696
            ElseIf Current < 0 Then
                Current = -Current
            End If

            RTTB_Current.Text = Dic.Types.IncrementsToString(Current, CurrentDataType, True, 1.0)
        End If
        ' Exactly one of the two current check boxes is visible at a time. The deactivate box
        ' shows whenever the field is read-only.
        CB_DeactivateCurrent.Visible = RTTB_Current.ReadOnly Or Dic.GetSoftwareVersionFull() < 103
        CB_ActivateCurrent.Visible = Not CB_DeactivateCurrent.Visible
        '########## 23.04.2013 end

    End Sub

    Private Sub DisplayDataInput16(ByVal Valid As Boolean)
        Dim CurrentDataType As C_RegisterTypes.E_DataType
        If Valid Then
            CurrentDataType = C_RegisterTypes.E_DataType.UNSIGNED16
        Else
            CurrentDataType = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        LB_DataInput16Unit.Text = Dic.Types.GetUnitName(CurrentDataType)
        RTTB_DataInput16.ReadOnly = CB_Trace.Checked
        RTTB_DataInput16.Text = Dic.Types.IncrementsToString(JobActual.DataInput, CurrentDataType, False, 1.0)
    End Sub

    Private Sub DisplayJobFlags(ByVal Valid As Boolean)
        If Valid Then
            ' Bits 0-1 hold the start condition: 0 is external, 1 is auto, 2 is internal, and 3
            ' checks none of them. For example, FlagField 197 (&HC5) selects auto start, end by
            ' stop (bit 2), marker (bit 7) and override (bit 6).
            RB_SC_externalStart.Checked = ((JobActual.FlagField And 3) = 0)
            RB_SC_AutoStart.Checked = ((JobActual.FlagField And 3) = 1)
            RB_SC_internalStart.Checked = ((JobActual.FlagField And 3) = 2)
            ' Bit 2 holds the end condition: clear is status 16_1, set is by stop.
            RB_EC_atStatus16_1.Checked = ((JobActual.FlagField And 4) = 0)
            RB_EC_byStop.Checked = ((JobActual.FlagField And 4) = 4)
            '14.06.2012: Bit7 = marker, Bit6 = override
            CB_Marker.Checked = ((JobActual.FlagField And 128) = 128)
            CB_Override.Checked = ((JobActual.FlagField And 64) = 64)

        Else
            RB_SC_externalStart.Checked = False
            RB_SC_AutoStart.Checked = False
            RB_SC_internalStart.Checked = False
            RB_EC_atStatus16_1.Checked = False
            RB_EC_byStop.Checked = False
            CB_Marker.Checked = False
            CB_Override.Checked = False
        End If
    End Sub

    Private Sub DisplayProgrammData(ByVal Valid As Boolean)
        If Valid Then
            RTTB_NextJob.Text = Dic.Types.IncrementsToString(JobActual.NextJob, C_RegisterTypes.E_DataType.UNSIGNED8, False, 1.0)
            ' A negative job number can only come from StepDisplay in trace mode. The bar value is
            ' kept within 0..JOB_END_Index while the label explains the out-of-range case.
            If JobNumber < 0 Then
                LB_JobNo.Text = "read GPIn"
                PB_JobNo.Value = 0
            ElseIf JobNumber > C_JobData.JOB_END_Index Then
                LB_JobNo.Text = "overflow"
                PB_JobNo.Value = C_JobData.JOB_END_Index
            Else
                LB_JobNo.Text = Dic.Types.IncrementsToString(JobNumber, C_RegisterTypes.E_DataType.UNSIGNED8, False, 1.0)
                PB_JobNo.Value = JobNumber
            End If
        Else
            RTTB_NextJob.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            LB_JobNo.Text = Dic.Types.IncrementsToString(0, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            PB_JobNo.Value = 0
        End If
    End Sub

    Private Sub DisplayIo(ByVal Valid As Boolean)
        If Valid Then
            ' Only bit 1 of AsInput is shown. The four outputs are bits 8 to 11 (&H100..&H800) of
            ' AsOutput.
            If ((Var.AsInput And &H2) <> 0) Then
                L_AsIn_Auftrag.Image = My.Resources.ResultOk
            Else
                L_AsIn_Auftrag.Image = My.Resources.ResultFalse
            End If
            If ((Var.AsOutput And &H100) <> 0) Then
                L_AsO_Inproc.Image = My.Resources.ResultOk
            Else
                L_AsO_Inproc.Image = My.Resources.ResultFalse
            End If
            If ((Var.AsOutput And &H200) <> 0) Then
                L_AsO_Success.Image = My.Resources.ResultOk
            Else
                L_AsO_Success.Image = My.Resources.ResultFalse
            End If
            If ((Var.AsOutput And &H400) <> 0) Then
                L_AsO_Cancel.Image = My.Resources.ResultOk
            Else
                L_AsO_Cancel.Image = My.Resources.ResultFalse
            End If
            If ((Var.AsOutput And &H800) <> 0) Then
                L_AsO_Marker.Image = My.Resources.ResultOk
            Else
                L_AsO_Marker.Image = My.Resources.ResultFalse
            End If
        Else
            L_AsIn_Auftrag.Image = My.Resources.ResultFalse
            L_AsO_Inproc.Image = My.Resources.ResultFalse
            L_AsO_Success.Image = My.Resources.ResultFalse
            L_AsO_Cancel.Image = My.Resources.ResultFalse
            L_AsO_Marker.Image = My.Resources.ResultFalse
        End If
    End Sub

    Private Sub ChooseInput(ByVal Valid As Boolean)
        ' Manual input entry is offered only when TechHandler is 1 and PdoHandler is 0. In that
        ' state the typed input is written to the input register on every display update, not only
        ' when it is edited.
        If Valid And Var.TechHandler = 1 And Var.PdoHandler = 0 Then
            CB_Run.Visible = True
            RTTB_AsInChoosen.ReadOnly = False
            Dim InputNumber As Integer
            If Dic.Types.StringToIncrements(RTTB_AsInChoosen.Text, C_RegisterTypes.E_DataType.UNSIGNED8, InputNumber, 1.0) Then
                If CB_Run.Checked Then
                    ' The input number goes in the high byte, and Run adds bit 1, the bit
                    ' DisplayIo shows. For example, input 5 with Run gives (5 << 8) + 2 = 1282
                    ' (&H502), and without Run gives 1280.
                    InputNumber = (InputNumber << 8) + 2
                Else
                    InputNumber = (InputNumber << 8)
                End If
                ' Subindex 14 is the AsInput register mapped by PageActive.
                Map.setData(C_NbMap.E_MI.PAGE_RT, 14, InputNumber)
            End If
        Else
            CB_Run.Visible = False
            RTTB_AsInChoosen.ReadOnly = True
            ' Outside manual mode the box shows the high byte of AsInput. For example, &H0502
            ' shows 5.
            RTTB_AsInChoosen.Text = Dic.Types.IncrementsToString((Var.AsInput >> 8) And &HFF, C_RegisterTypes.E_DataType.UNSIGNED8, False, 1.0)
        End If
    End Sub


    ''' <summary>
    ''' Steps the job number by a signed amount, clamped to the job range. For example, a +10 step
    ''' that would pass JOB_END_Index stops at JOB_END_Index. PageDeactive then PageActive rebuild
    ''' the mapping so subindices 1..8 address the new sentence.
    ''' </summary>
    Private Sub ChangeJobNumber(ByVal Number As Integer)
        If CB_Trace.Checked = False And IsPageActive = True Then
            Number = JobNumber + Number
            If Number <= C_JobData.JOB_START_Index Then
                JobNumber = C_JobData.JOB_START_Index
            ElseIf Number >= C_JobData.JOB_END_Index Then
                JobNumber = C_JobData.JOB_END_Index
            Else
                JobNumber = Number
            End If
            PageDeactive()
            PageActive()
        End If
    End Sub

    ''' <summary>
    ''' Packs JobActual into eight words and writes all of subindices 1..8, even if only one field
    ''' changed. The next VariablesUpdate reads them back into JobActual.
    ''' </summary>
    Private Sub WriteSentence()
        Dim Data() As Integer = New Integer(7) {}
        JobActual.GetXram(Data, Dic)
        Map.setData(C_NbMap.E_MI.PAGE_RT, 1, Data(0))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 2, Data(1))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 3, Data(2))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 4, Data(3))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 5, Data(4))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 6, Data(5))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 7, Data(6))
        Map.setData(C_NbMap.E_MI.PAGE_RT, 8, Data(7))
    End Sub

    ''' <summary>
    ''' True enables the navigation and edit buttons and disables the I/O groups. False does the
    ''' opposite. Paste additionally needs clipboard data.
    ''' </summary>
    Private Sub ChangeAccess(ByVal locked As Boolean)
        BN_Next1.Enabled = locked
        BN_Next10.Enabled = locked
        BN_Previous1.Enabled = locked
        BN_Previous10.Enabled = locked
        BN_Copy.Enabled = locked
        BN_Paste.Enabled = locked And bPasteDataExists
        BN_Choose.Enabled = locked
        BN_TeachPosition.Enabled = locked
        CB_DefaultAcceleration.Enabled = locked
        CB_DefaultDeceleration.Enabled = locked
        CB_DefaultSpeed.Enabled = locked
        CB_DeactivateCurrent.Enabled = locked
        CB_ActivateCurrent.Enabled = locked
        GB_Input.Enabled = Not locked
        GB_Output.Enabled = Not locked
        RTTB_NextJob.Enabled = locked
    End Sub

    Private Sub CheckTraceMode(ByVal IsDataValid As Boolean)
        If IsDataValid And CB_Trace.Checked Then
            ' Follows the running job: the shown job is the one in StepDisplay, and it is remapped
            ' on each update while it lies within 0 to 127.
            JobNumber = Var.StepDisplay
            If JobNumber >= C_JobData.JOB_START_Index And JobNumber <= C_JobData.JOB_END_Index Then
                ' The job number from the device is only mapped when it lies in the job range.
                ' Out-of-range values stay in JobNumber for DisplayProgrammData to report.
                PageActive()
            End If
            ChangeAccess(False)
            ' Red marks an active trace. The normal color is restored as soon as the data is
            ' invalid or trace is unchecked.
            CB_Trace.ForeColor = System.Drawing.Color.Red
        Else
            ChangeAccess(True)
            CB_Trace.ForeColor = System.Drawing.SystemColors.ControlText
        End If
    End Sub

#Region "Next/Previous Buttons"
    ''' <summary>
    ''' The four navigation buttons step by +1, +10, -1 and -10, each through ChangeJobNumber.
    ''' </summary>
    Private Sub BN_Next1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Next1.Click
        ChangeJobNumber(1)
    End Sub

    Private Sub BN_Next10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Next10.Click
        ChangeJobNumber(10)
    End Sub

    Private Sub BN_Previous1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Previous1.Click
        ChangeJobNumber(-1)
    End Sub


    Private Sub BN_Previous10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Previous10.Click
        ChangeJobNumber(-10)
    End Sub
#End Region

#Region "Button/Textbox handlers 80 register"


    ''' <summary>
    ''' The sentence is only written back when the text parses as UNSIGNED16.
    ''' </summary>
    Private Sub RTTB_DataInput_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_DataInput16.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            If Dic.Types.StringToIncrements(RTTB_DataInput16.Text, C_RegisterTypes.E_DataType.UNSIGNED16, JobActual.DataInput, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    Private Sub BN_Teach_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_TeachPosition.Click
        If IsAllowedToChangeByUser() = True Then
            ' Teaching copies the drive's current position into the job and writes it to the
            ' device immediately.
            JobActual.TargetPosition = Explorer.DevicePositionGet()
            WriteSentence()
        End If
    End Sub

    ''' <summary>
    ''' The position text must parse as a POSITION value before the sentence is written.
    ''' </summary>
    Private Sub RTTB_Position_TextChanged(ByVal sender As Object, ByVal e As String) Handles RTTB_Position.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            If Dic.Types.StringToIncrements(RTTB_Position.Text, C_RegisterTypes.E_DataType.POSITION, JobActual.TargetPosition, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    Private Sub CB_ActivateCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ActivateCurrent.Click
        If IsAllowedToChangeByUser() = True Then
            ' Sets CurrentProzent to 0, which DisplayCurrent shows as an empty read-only field. It
            ' also swaps which current check box is visible before writing.
            JobActual.CurrentProzent = 0
            CB_DeactivateCurrent.Visible = True
            CB_ActivateCurrent.Visible = False
            CB_ActivateCurrent.Checked = False
            CB_DeactivateCurrent.Checked = True
            WriteSentence()
        End If
    End Sub

    Private Sub CB_DeactivateCurrent_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DeactivateCurrent.Click
        If IsAllowedToChangeByUser() = True Then
            ' Sets CurrentProzent to 100, the full CurrentPeakLimit2, and swaps the visible
            ' current check box before writing.
            JobActual.CurrentProzent = 100
            CB_DeactivateCurrent.Visible = False
            CB_ActivateCurrent.Visible = True
            CB_ActivateCurrent.Checked = False
            CB_DeactivateCurrent.Checked = True
            WriteSentence()
        End If
    End Sub


    Private Sub RTTB_Current_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_Current.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            Dim Current As Integer
            If Dic.Types.StringToIncrements(RTTB_Current.Text, C_RegisterTypes.E_DataType.CURRENT, Current, 1.0) Then
                ' Converts the entered current to a percentage of the peak limit. For example,
                ' 10000 with a limit of 20000 gives 50. A zero CurrentPeakLimit2 makes the
                ' quotient infinite or NaN, and CInt then throws an OverflowException.
                JobActual.CurrentProzent = CInt(100.0 * Current / Var.CurrentPeakLimit2)
                ' Keeps the stored percentage in 0..100. For example, -40 becomes 40, and both 130
                ' and -130 become 100.
                If JobActual.CurrentProzent > 100 Then
                    JobActual.CurrentProzent = 100
                ElseIf JobActual.CurrentProzent < -100 Then
                    JobActual.CurrentProzent = 100
                ElseIf JobActual.CurrentProzent < 0 Then
                    JobActual.CurrentProzent = -JobActual.CurrentProzent
                End If
                WriteSentence()
            End If
        End If
    End Sub

    Private Sub CB_DefaultSpeed_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DefaultSpeed.Click
        If IsAllowedToChangeByUser() = True Then
            If CB_DefaultSpeed.Checked Then
                ' -32768 is the sentinel DisplaySpeed recognizes as "use the device default".
                JobActual.Speed = -32768    ' use default values
            Else
                ' Unchecking seeds the job's own speed with the default the field was showing, so
                ' the editable value starts there.
                JobActual.Speed = Var.AsDefSpeed
            End If
            WriteSentence()
        End If
    End Sub

    ''' <summary>
    ''' The speed text must parse as a SPEED value before the sentence is written.
    ''' </summary>
    Private Sub RTTB_Speed_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_Speed.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            If Dic.Types.StringToIncrements(RTTB_Speed.Text, C_RegisterTypes.E_DataType.SPEED, JobActual.Speed, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    Private Sub CB_DefaultAcceleration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DefaultAcceleration.Click
        If IsAllowedToChangeByUser() = True Then
            If CB_DefaultAcceleration.Checked Then
                ' 0 is the value DisplayAcceleration treats as "use the default".
                JobActual.AccelerationLimit = 0     ' use default values
            Else
                ' Unchecking starts the job's own limit at the device default that was shown.
                JobActual.AccelerationLimit = Var.AsDefAccLim
            End If
            WriteSentence()
        End If
    End Sub

    ''' <summary>
    ''' The acceleration text must parse as a RAMP value before the sentence is written.
    ''' </summary>
    Private Sub RTTB_AccelerationRamp_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_Acceleration.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            If Dic.Types.StringToIncrements(RTTB_Acceleration.Text, C_RegisterTypes.E_DataType.RAMP, JobActual.AccelerationLimit, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    Private Sub CB_DefaultDeceleration_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_DefaultDeceleration.Click
        If IsAllowedToChangeByUser() = True Then
            If CB_DefaultDeceleration.Checked Then
                ' 0 is the value DisplayDeceleration treats as "use the default".
                JobActual.DecelerationLimit = 0     ' use default values
            Else
                ' Unchecking starts the job's own limit at the device default that was shown.
                JobActual.DecelerationLimit = Var.AsDefDecLim
            End If
            WriteSentence()
        End If
    End Sub

    ''' <summary>
    ''' The deceleration text must parse as a RAMP value before the sentence is written.
    ''' </summary>
    Private Sub RTTB_DecelerationRamp_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_Deceleration.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            If Dic.Types.StringToIncrements(RTTB_Deceleration.Text, C_RegisterTypes.E_DataType.RAMP, JobActual.DecelerationLimit, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    ''' <summary>
    ''' The mask 252 (&amp;HFC) clears bits 0-1 and keeps the other flags. For example, FlagField 6
    ''' with internal start gives (6 And 252) Or 2 = 6, and with auto start gives 5.
    ''' </summary>
    Private Sub RB_StartCondition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SC_externalStart.Click, RB_SC_internalStart.Click, RB_SC_AutoStart.Click
        If IsAllowedToChangeByUser() = True Then
            If RB_SC_externalStart.Checked Then
                JobActual.FlagField = (JobActual.FlagField And 252) Or 0
            ElseIf RB_SC_internalStart.Checked Then
                JobActual.FlagField = (JobActual.FlagField And 252) Or 2
            ElseIf RB_SC_AutoStart.Checked Then
                JobActual.FlagField = (JobActual.FlagField And 252) Or 1
            End If
            WriteSentence()
        End If
    End Sub

    Private Sub RB_EndCondition_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_EC_atStatus16_1.Click, RB_EC_byStop.Click
        If IsAllowedToChangeByUser() = True Then
            If RB_EC_byStop.Checked Then
                ' The mask 251 (&HFB) clears only bit 2 before the end condition is set.
                JobActual.FlagField = (JobActual.FlagField And 251) Or 4
            ElseIf RB_EC_atStatus16_1.Checked Then
                JobActual.FlagField = (JobActual.FlagField And 251) Or 0
            End If
            WriteSentence()
        End If
    End Sub

    Private Sub CB_Marker_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Marker.Click
        If IsAllowedToChangeByUser() = True Then
            If CB_Marker.Checked Then
                ' The mask 127 (&H7F) clears bit 7, the marker, and keeps bits 0-6.
                JobActual.FlagField = (JobActual.FlagField And 127) Or 128
            Else
                JobActual.FlagField = (JobActual.FlagField And 127) Or 0
            End If
            WriteSentence()
        End If
    End Sub

    Private Sub CB_Override_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Override.Click
        If IsAllowedToChangeByUser() = True Then
            If CB_Override.Checked Then
                ' The mask 191 (&HBF) clears bit 6, the override, and keeps the other bits.
                JobActual.FlagField = (JobActual.FlagField And 191) Or 64
            Else
                JobActual.FlagField = (JobActual.FlagField And 191) Or 0
            End If
            WriteSentence()
        End If
    End Sub


    Private Sub BN_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Copy.Click
        If IsAllowedToChangeByUser() = True Then
            ' Copies the whole decoded sentence. Only this enables Paste, through bPasteDataExists
            ' in ChangeAccess.
            JobClipboard.CopyContent(JobActual)
            bPasteDataExists = True
        End If
    End Sub

    Private Sub BN_Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Paste.Click
        If IsAllowedToChangeByUser() = True Then
            ' NextJob is saved and restored so that pasting copies a job's settings without
            ' changing which job follows the current one.
            Dim oldnext As Integer = JobActual.NextJob
            JobActual.CopyContent(JobClipboard)
            JobActual.NextJob = oldnext
            WriteSentence()
        End If
    End Sub

    Private Sub RTTB_NextJob_JustEdited(ByVal sender As Object, ByVal Text As String) Handles RTTB_NextJob.EditingAccept
        If IsAllowedToChangeByUser() = True Then
            ' The next job is entered as UNSIGNED8 and written back only when parsing succeeds.
            If Dic.Types.StringToIncrements(RTTB_NextJob.Text, C_RegisterTypes.E_DataType.UNSIGNED8, JobActual.NextJob, 1.0) Then
                WriteSentence()
            End If
        End If
    End Sub

    ''' <summary>
    ''' There is no IsAllowedToChangeByUser check here. In trace mode, ChangeAccess(False) disables
    ''' this button instead.
    ''' </summary>
    Private Sub BN_Choose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Choose.Click
        Dim m_OperationMode As Integer = 0
        ' ## open list
        ' ------------
        Dim m_choose As New DialogRegisterValueJob
        m_choose.Configure(Dic, 2)
        m_choose.PreSelect(0)
        ' Only an OK result changes the operation mode and writes the sentence. Any other result
        ' leaves the job unchanged.
        Select Case m_choose.ShowDialogInsideWindow()
            Case Windows.Forms.DialogResult.OK
                JobActual.OperationMode = m_choose.SelectionGet
                WriteSentence()
        End Select
    End Sub

#End Region

End Class
