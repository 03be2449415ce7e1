''' <summary>
''' Abstract base for a dialog that moves parameter registers between a device and a file, one timed
''' step at a time. The shared timer's Tick runs MainTimerTick, which calls the derived TimerTick
''' unless a call is already in progress. ActionStep holds the current step: the Continue button
''' starts a run, Cancel stops it, and the acknowledge methods end it. The slot helpers carry
''' registers in blocks of up to SlotSize through the FILE_TRANSFER map entry, starting at
''' IndexRegBase. Checkbox choices are kept in the "dialog_file" option list.
''' </summary>
Public MustInherit Class C_DialogFilePageBase
    'File action step
    Protected Enum E_ActionStep
        ''' <summary>
        ''' In this base, DialogInit sets FilePrepare, IdleLoop and Cancel set Idle, and Continue
        ''' sets FileBegin; the other steps are left to the derived TimerTick.
        ''' </summary>
        FilePrepare
        Idle
        FileBegin
        PageSysPrepare
        PageSysTransfer
        PageSysSaveToFile
        PageUsrPrepare
        PageUsrTransfer
        PageUsrSaveToFile
        PageJobInit
        PageJobPrepare
        PageJobTransfer
        PageJobSaveToFile
        XramPrepare
        XramTransfer
        XramSaveToFile
        EepromSavePrepare
        EepromCheckForAvailable
        EepromWaitForDone
        Reset
        FileFinish
        Acknowledge
    End Enum

    'Data
    Protected Const SlotSize As Integer = 40
    Protected ActionStep As E_ActionStep
    Protected RegTransfered As Integer
    ''' <summary>
    ''' Offset into the register or XRAM list for the current slot: slot sub-index n reads or writes
    ''' list element IndexRegBase + n, and n starts at 1, so element 0 is never transferred.
    ''' </summary>
    Protected IndexRegBase As Integer
    Protected DirPath As String
    Protected FileNameFull As String
    Protected timer As Windows.Forms.Timer
    Protected map As C_NbMap
    Protected dic As C_DictionaryApp
    Protected Explorer As C_DeviceExplorerDeviceBase
    Protected Options As C_OptionList

    ''' <summary>
    ''' Counts nested entries into MainTimerTick; only the entry that raises it to 1 runs TimerTick.
    ''' </summary>
    Private LockTime As Integer

    'Constructors
    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap, ByVal NewTimer As Windows.Forms.Timer, ByVal NewExplorer As C_DeviceExplorerDeviceBase, ByVal NewPath As String)
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Setup is done here rather than in the parameterless constructor, which leaves the map,
        ' timer and explorer unset.
        DialogInit(NewDic, NewMap, NewTimer, NewExplorer, NewPath)
    End Sub

    Private Sub DialogInit(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap, ByVal NewTimer As Windows.Forms.Timer, ByVal NewExplorer As C_DeviceExplorerDeviceBase, ByVal NewPath As String)
        'Setup
        map = NewMap
        dic = NewDic
        timer = NewTimer
        Explorer = NewExplorer
        Options = New C_OptionList("dialog_file", dic)
        ' The option list is read before any IHaveParam or IHaveParamOptions call restores
        ' checkbox states from it.
        Options.Read()

        'Init
        FileNameFull = NewPath
        ' The full path is kept for AcknowledgeForSave, and the label shows only the file name.
        DirPath = IO.Path.GetDirectoryName(FileNameFull)
        LB_FilePath.Text = IO.Path.GetFileName(FileNameFull)
        ActionStep = E_ActionStep.FilePrepare
        ' The timer is handed in from outside, so every path that ends the dialog (both
        ' acknowledges and Cancel while idle) removes the handler that is added next.
        LockTime = 0

        'Init base handlers
        AddHandler timer.Tick, AddressOf MainTimerTick

        'Entry in referencer
        Open()
    End Sub

    Protected Sub CommentRefuseEditing()
        RTB_Comment.ReadOnly = True
        RTB_Comment.BackColor = System.Drawing.SystemColors.Control
    End Sub

    Protected Sub CommentAllowEditing()
        RTB_Comment.ReadOnly = False
        RTB_Comment.BackColor = System.Drawing.SystemColors.Window
    End Sub

    Protected Sub CommentShow(ByVal File As C_FileBase)
        ' With zero comment lines the array bound is -1, so it is empty and the box is cleared.
        Dim commentString(File.CommentLines() - 1) As String

        For lineIdx As Integer = 0 To File.CommentLines() - 1
            commentString(lineIdx) = File.CommentGetLine(lineIdx)
        Next

        RTB_Comment.Lines = commentString
    End Sub

    Protected Sub CommentStore(ByVal File As C_FileBase)
        ' The file's comment is cleared first, so the box's lines replace it rather than being
        ' added to it.
        File.CommentClear()
        For lineIdx As Integer = 0 To RTB_Comment.Lines.Length - 1
            File.CommentAdd(RTB_Comment.Lines(lineIdx))
        Next
    End Sub

    Protected Sub ContinueEnable()
        ' Continue stays disabled unless at least one parameter group is ticked.
        BN_Continue.Enabled = CB_ParamUsr.Checked Or CB_ParamJob.Checked Or CB_ParamSys.Checked
    End Sub

    Protected MustOverride Sub TimerTick()

    ''' <summary>
    ''' Resets the controls for a fresh run, and enables Continue whatever the checkbox states are.
    ''' </summary>
    Protected Sub IdleLoop()
        Me.SuspendLayout()

        'control enables
        BN_Continue.Enabled = True
        BN_Cancel.Enabled = True
        BN_Close.Enabled = False

        'control visibility
        PB_Success.Hide()

        'reset progress bar
        PB_Progress.Value = PB_Progress.Minimum

        Me.ResumeLayout()

        'mark inactive state
        ActionStep = E_ActionStep.Idle
    End Sub

    ''' <summary>
    ''' Ends a load run. Once the handler is removed no further TimerTick runs, so the dialog stays
    ''' on the success display until it is closed.
    ''' </summary>
    Protected Sub AcknowledgeForLoad(ByVal File As C_FileBase)
        'Stop timer and trigger OK
        RemoveHandler timer.Tick, AddressOf MainTimerTick

        'Display success message
        PB_Success.Show()

        'Kill progress bar
        PB_Progress.Value = 0

        'Sync button status
        BN_Cancel.Enabled = False
        BN_Close.Enabled = True
    End Sub

    Protected Sub AcknowledgeForSave(ByVal File As C_FileBase)
        'Stop timer and trigger OK
        RemoveHandler timer.Tick, AddressOf MainTimerTick

        ' The handler is removed before this write, so no tick can advance the steps while the
        ' file is written. Success is shown only after Write returns.
        File.Write(FileNameFull)

        'Display success message
        PB_Success.Show()

        'Kill progress bar
        PB_Progress.Value = 0

        'Sync button status
        BN_Cancel.Enabled = False
        BN_Close.Enabled = True
    End Sub

    Protected Sub IHaveNoParam()
        'Make invisible
        CB_ParamSys.Visible = False
        CB_ParamUsr.Visible = False
        CB_ParamJob.Visible = False
    End Sub

    Protected Sub IHaveParam()
        'Make visible
        CB_ParamSys.Visible = dic.GetSysParameterAvailable()
        CB_ParamSys.Enabled = True
        ' Checked states come from the saved option items, which ScanParamOptions updates on
        ' Continue.
        CB_ParamSys.Checked = Options.GetItem("Sys", Boolean.TrueString).GetBoolean(False)

        CB_ParamUsr.Visible = True
        CB_ParamUsr.Enabled = True
        CB_ParamUsr.Checked = Options.GetItem("Usr", Boolean.TrueString).GetBoolean(False)

        CB_ParamJob.Visible = True
        CB_ParamJob.Enabled = True
        CB_ParamJob.Checked = Options.GetItem("Job", Boolean.TrueString).GetBoolean(False)
    End Sub

    Protected Sub FileHasParam(ByVal File As C_FileND4)
        'Make visible
        CB_ParamSys.Visible = True
        ' A group is enabled and ticked only when its list has more than one entry, because
        ' element 0 is never sent by the slot loops.
        CB_ParamSys.Enabled = File.RegParamSys.Length > 1
        CB_ParamSys.Checked = CB_ParamSys.Enabled
        CB_ParamUsr.Visible = True
        CB_ParamUsr.Enabled = File.RegParamUsr.Length > 1
        CB_ParamUsr.Checked = CB_ParamUsr.Enabled
        CB_ParamJob.Visible = True
        CB_ParamJob.Enabled = File.RegParamJob.Length > 1
        CB_ParamJob.Checked = CB_ParamJob.Enabled
    End Sub

    Protected Sub IHaveNoParamOptions()
        CB_MotorAndFeedback.Visible = False
        CB_Controller.Visible = False
        CB_BusSystems.Visible = False
        CB_Other.Visible = False
    End Sub

    Protected Sub IHaveParamOptions()
        CB_MotorAndFeedback.Visible = False
        ' These model boxes stay hidden but still follow the user-parameter box.
        ' CB_PageUsr_CheckedChanged keeps them in step afterwards.
        CB_MotorAndFeedback.Enabled = CB_ParamUsr.Checked
        CB_MotorAndFeedback.Checked = Options.GetItem("MotorAndFeedback", Boolean.TrueString).GetBoolean(False)

        CB_Controller.Visible = False
        CB_Controller.Enabled = CB_ParamUsr.Checked
        CB_Controller.Checked = Options.GetItem("Controller", Boolean.TrueString).GetBoolean(False)

        CB_BusSystems.Visible = False
        CB_BusSystems.Enabled = CB_ParamUsr.Checked
        CB_BusSystems.Checked = Options.GetItem("BusSystems", Boolean.TrueString).GetBoolean(False)

        CB_Other.Visible = False
        CB_Other.Enabled = CB_ParamUsr.Checked
        CB_Other.Checked = Options.GetItem("Other", Boolean.TrueString).GetBoolean(False)
    End Sub

    Protected Sub IUseNoEeprom()
        CB_EepromStore.Visible = False
    End Sub

    Protected Sub IUseAnEeprom()
        CB_EepromStore.Visible = True
        CB_EepromStore.Enabled = True
        ' The EEPROM store option is ticked again every time this is called, not restored from the
        ' options.
        CB_EepromStore.Checked = True
    End Sub

    Protected Sub ScanParamOptions()
        ' All seven boxes are saved, hidden ones included. BN_Continue_Click then calls
        ' Options.Write to store them.
        Options.GetItem("Sys", Boolean.TrueString).SetBoolean(CB_ParamSys.Checked)

        Options.GetItem("Usr", Boolean.TrueString).SetBoolean(CB_ParamUsr.Checked)

        Options.GetItem("Job", Boolean.TrueString).SetBoolean(CB_ParamJob.Checked)

        Options.GetItem("MotorAndFeedback", Boolean.TrueString).SetBoolean(CB_MotorAndFeedback.Checked)

        Options.GetItem("Controller", Boolean.TrueString).SetBoolean(CB_Controller.Checked)

        Options.GetItem("BusSystems", Boolean.TrueString).SetBoolean(CB_BusSystems.Checked)

        Options.GetItem("Other", Boolean.TrueString).SetBoolean(CB_Other.Checked)
    End Sub

    Protected Sub SlotLength(ByVal RegList As C_FileBase.RegList_t())
        ' The last usable index is Length - 1, because slots start at IndexRegBase + 1.
        Dim RegRemain As Integer = RegList.Length - 1
        Dim RegSlotSize As Integer

        'Determine total transfer length
        If (IndexRegBase + SlotSize) < RegRemain Then
            RegSlotSize = SlotSize 'There are enough registers to act
        Else
            ' Example: with a list of 101 entries the last index is 100. Bases 0 and 40 each get
            ' 40 slots; base 80 gets 100 - 80 = 20 slots, which cover elements 81 to 100.
            RegSlotSize = RegRemain - IndexRegBase 'Rest smaller than slot size
        End If

        'allocate map
        map.SubIndexAllocate(C_NbMap.E_MI.FILE_TRANSFER, RegSlotSize)
    End Sub

    ''' <summary>
    ''' Fills every allocated slot with the address, byte size and value of its register, ready to
    ''' send to the device.
    ''' </summary>
    Protected Sub SlotsSet(ByVal RegList As C_FileBase.RegList_t())
        Dim SubIndex As Integer
        Dim regListSingle As C_FileBase.RegList_t

        For SubIndex = 1 To map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)
            'Get current reg description
            regListSingle = RegList(IndexRegBase + SubIndex)

            'Copy data to send map
            map.setObj(C_NbMap.E_MI.FILE_TRANSFER, SubIndex, regListSingle.Description.GetAddress, regListSingle.Description.GetByteSize)
            map.setData(C_NbMap.E_MI.FILE_TRANSFER, SubIndex, regListSingle.Value)
        Next SubIndex
    End Sub

    ''' <summary>
    ''' Sets only the address and size, without data, so the slots can be read back and then
    ''' collected by SlotsGet.
    ''' </summary>
    Protected Sub SlotsPrepare(ByVal RegList As C_FileBase.RegList_t())
        Dim SubIndex As Integer
        Dim regListSingle As C_FileBase.RegList_t

        For SubIndex = 1 To map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)
            'Get current reg description
            regListSingle = RegList(IndexRegBase + SubIndex)

            'Copy data to send map
            map.setObj(C_NbMap.E_MI.FILE_TRANSFER, SubIndex, regListSingle.Description.GetAddress, regListSingle.Description.GetByteSize)
        Next SubIndex
    End Sub

    ''' <summary>
    ''' Converts each slot's 64-bit data to an integer by the register's user data type and stores
    ''' it in the list. After the loop, SubIndex is one past the slot count, so the return value is
    ''' that count, and 0 when no slots are allocated.
    ''' </summary>
    Protected Function SlotsGet(ByRef RegList As C_FileBase.RegList_t()) As Integer
        Dim SubIndex As Integer
        Dim regListSingle As C_FileBase.RegList_t

        For SubIndex = 1 To map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)
            'Get current reg description
            regListSingle = RegList(IndexRegBase + SubIndex)

            'Copy data from map
            RegList(IndexRegBase + SubIndex).Value = dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.FILE_TRANSFER, SubIndex), regListSingle.Description.GetUsrDataType)
        Next SubIndex

        'Bring back the regs loaded
        Return SubIndex - 1
    End Function

    ''' <summary>
    ''' Same arithmetic as the register overload, but for a plain integer list of XRAM words.
    ''' </summary>
    Protected Sub SlotLength(ByVal XramList As Integer())
        Dim RegRemain As Integer = XramList.Length - 1
        Dim RegSlotSize As Integer

        'Determine total transfer length
        If (IndexRegBase + SlotSize) < RegRemain Then
            RegSlotSize = SlotSize 'There are enough registers to act
        Else
            RegSlotSize = RegRemain - IndexRegBase 'Rest smaller than slot size
        End If

        'allocate map
        map.SubIndexAllocate(C_NbMap.E_MI.FILE_TRANSFER, RegSlotSize)
    End Sub

    'Snippets
    Protected Sub Open()
        ' Registers this dialog with the explorer. Close is its counterpart.
        Explorer.AddDialog(Me)
    End Sub

    Protected Sub Close()
        Explorer.RemoveDialog(Me)
    End Sub

    ''' <summary>
    ''' The model boxes can only be used while user parameters are selected.
    ''' </summary>
    Private Sub CB_PageUsr_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_ParamUsr.CheckedChanged
        If CB_ParamUsr.Checked Then
            'Enable all models
            CB_MotorAndFeedback.Enabled = True
            CB_Controller.Enabled = True
            CB_BusSystems.Enabled = True
            CB_Other.Enabled = True
        Else
            'Disable all models
            CB_MotorAndFeedback.Enabled = False
            CB_Controller.Enabled = False
            CB_BusSystems.Enabled = False
            CB_Other.Enabled = False
        End If
    End Sub

    Protected Sub MainTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        System.Threading.Interlocked.Increment(LockTime)
        ' A Windows Forms timer ticks on the UI thread. A nested tick can only arrive if the
        ' message loop runs during TimerTick, and such a tick is skipped instead of re-entering
        ' the step machine.
        If LockTime = 1 Then
            'If active, process
            TimerTick()
        End If
        System.Threading.Interlocked.Decrement(LockTime)
    End Sub

    ''' <summary>
    ''' The options are saved before the run starts, so the choices persist even if the run is
    ''' cancelled.
    ''' </summary>
    Protected Sub BN_Continue_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Continue.Click
        'Region check and device param read-back 
        ScanParamOptions()

        'Options save
        Options.Write()

        'Start progress
        ActionStep = E_ActionStep.FileBegin
    End Sub

    Protected Sub BN_Cancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Cancel.Click
        ' While idle there is nothing to stop, so Cancel closes the dialog. During a run it only
        ' returns to Idle, and the handler stays attached so Continue can start again.
        If ActionStep = E_ActionStep.Idle Then
            'Close if nothing to cancel, and stop the timer as the acknowledge does
            RemoveHandler timer.Tick, AddressOf MainTimerTick
            Close()
        Else
            'Stop progress
            ActionStep = E_ActionStep.Idle
        End If
    End Sub

    Protected Sub BN_Close_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Close.Click
        ' Only deregisters from the explorer. The timer handler was already removed by the
        ' acknowledge step.
        Close()
    End Sub
End Class
