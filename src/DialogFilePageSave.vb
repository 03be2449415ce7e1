''' <summary>
''' Reads parameter registers from the connected device into a new file, driven one step per timer
''' tick through the inherited ActionStep state machine. FilePrepare builds the file and shows its
''' comment. FileBegin stores the edited comment and prepares or resets each parameter group
''' according to its box. It then reads the Sys, Usr and Job groups in chunks through FILE_TRANSFER.
''' FileFinish stamps the device's hardware and software versions into the file before
''' AcknowledgeForSave.
''' </summary>
Public Class DialogFilePageSave
    Inherits C_DialogFilePageBase

#Region "File"
    ''' <summary>
    ''' FilePrepare creates this; FileBegin fills its comment and group arrays, and FileFinish adds
    ''' the version fields.
    ''' </summary>
    Protected File As C_FileND4
#End Region '\File

#Region "Construction && Initialisation"
    ''' <summary>
    ''' Only the designer controls are created; DialogInit is not run.
    ''' </summary>
    Public Sub New()

        ' For .Net Control Components
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The same arguments are passed to the base class as in the load page, followed by this page's
    ''' own DialogInit.
    ''' </summary>
    Public Sub New(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap, ByVal NewTimer As Timer, ByVal NewExplorer As C_DeviceExplorerDeviceBase, ByVal NewPath As String)
        MyBase.New(NewDic, NewMap, NewTimer, NewExplorer, NewPath)

        ' For .Net Control Components
        InitializeComponent()

        ' Initialize Dialog
        DialogInit()

    End Sub

    ' Initialize
    Private Sub DialogInit()

        Me.SuspendLayout()

        ' Options
        ' Component Block

        CommentAllowEditing()

        ' Class
        Options = New C_OptionList("dialog_file_nd4", dic)
        Options.Read()

        IHaveParam()
        IHaveParamOptions()
        ' No EEPROM option is offered, and the transfer chain ends at FileFinish after the Job
        ' group.
        IUseNoEeprom()

        Me.ResumeLayout()

    End Sub
#End Region '\Construction && Initialisation

#Region "Timer Tick"
    Protected Overrides Sub TimerTick()
        Dim Reg_Add As Integer

        Select Case ActionStep

#Region "File Prepare"
            Case C_DialogFilePageBase.E_ActionStep.FilePrepare
                ' As in the load page, the step goes to Idle before the read, so the file is
                ' created only once.
                ActionStep = C_DialogFilePageBase.E_ActionStep.Idle

                ' Create New File
                File = New C_FileND4(dic, Explorer)

                ' Read New File From Dic
                File.Read(FileNameFull, False)

                ' Check Dictionary Version Difference
                CommentShow(File)

#End Region '\File Prepare

#Region "Idle"
            Case C_DialogFilePageBase.E_ActionStep.Idle
                IdleLoop()
#End Region '\Idle

#Region "File Begin"
            Case C_DialogFilePageBase.E_ActionStep.FileBegin
                ' Buttons
                BN_Continue.Enabled = False

                ' ProgressBar
                PB_Progress.Minimum = 0
                ' The maximum grows by Length - 1 for each checked group, after that group's
                ' Prepare call, so the counted length is the prepared one.
                PB_Progress.Maximum = 0

                ' Always
                CommentStore(File)


                ' A checked group is prepared for reading; an unchecked one is reset, so it is
                ' left out of the saved file.
                If CB_ParamSys.Checked Then
                    ' Sys Params Have To Be Read
                    File.ParamSysPrepare()
                    ' Progressbar
                    PB_Progress.Maximum += File.RegParamSys.Length - 1
                Else
                    ' Leave out All Sys Params
                    File.ParamSysReset()
                End If

                If CB_ParamUsr.Checked Then
                    ' Usr Params Have To Be Read

                    File.ParamUsrPrepare()
                    ' Progressbar
                    PB_Progress.Maximum += File.RegParamUsr.Length - 1
                Else
                    ' Leave out All Usr Params
                    File.ParamUsrReset()
                End If

                If CB_ParamJob.Checked Then
                    ' Job Params Have To Be Read
                    File.ParamJobPrepare()
                    ' Progressbar
                    PB_Progress.Maximum += File.RegParamJob.Length - 1
                Else
                    ' Leave out All Job Params
                    File.ParamJobReset()
                End If

                ' The bar and the counter restart at zero before the first group is read.
                PB_Progress.Value = PB_Progress.Minimum ' Progressbar

                ' Transfered
                RegTransfered = 0

                ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysPrepare


#End Region '\File Begin

#Region "Transfer Prepare"
            Case C_DialogFilePageBase.E_ActionStep.PageSysPrepare

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0


                ' SlotsPrepare only sets up the slots as read requests; the values come back in
                ' the Transfer step.
                If CB_ParamSys.Checked And (1 < File.RegParamSys.Length) Then
                    SlotLength(File.RegParamSys)
                    SlotsPrepare(File.RegParamSys)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysTransfer
                Else
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrPrepare
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageUsrPrepare

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0


                If CB_ParamUsr.Checked And (1 < File.RegParamUsr.Length) Then
                    SlotLength(File.RegParamUsr)
                    SlotsPrepare(File.RegParamUsr)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrTransfer
                Else
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobPrepare
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageJobPrepare

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0

                If CB_ParamJob.Checked And (1 < File.RegParamJob.Length) Then
                    SlotLength(File.RegParamJob)
                    SlotsPrepare(File.RegParamJob)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobTransfer
                Else
                    ' The last group leads straight to FileFinish, with no EEPROM or reset steps.
                    ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                End If


#End Region '\ Transfer Prepare

#Region "Transfer"
            Case C_DialogFilePageBase.E_ActionStep.PageSysTransfer

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' SlotsGet copies the reply into the group array and returns how many registers it
                ' took; that count advances both the base and the progress.
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add = SlotsGet(File.RegParamSys)


                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    ' For example, with Length 51 and 16 registers per reply, the base goes 16,
                    ' 32, 48, 64, and the group ends at 64.
                    If IndexRegBase < File.RegParamSys.Length - 1 Then
                        SlotLength(File.RegParamSys)
                        SlotsPrepare(File.RegParamSys)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrPrepare
                    End If
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageUsrTransfer

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add = SlotsGet(File.RegParamUsr)


                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    If IndexRegBase < File.RegParamUsr.Length - 1 Then
                        SlotLength(File.RegParamUsr)
                        SlotsPrepare(File.RegParamUsr)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobPrepare
                    End If
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageJobTransfer

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Reg_Add is a local that starts at zero on every call, so += gives the same count
                ' as plain assignment.
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add += SlotsGet(File.RegParamJob)

                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    If IndexRegBase < File.RegParamJob.Length - 1 Then
                        SlotLength(File.RegParamJob)
                        SlotsPrepare(File.RegParamJob)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                    End If
                End If
#End Region 'Transfer


#Region "File Finish (Send to MainDialog and return Into:DialogOpen To Timer Or Exit Success / Error)"
            Case C_DialogFilePageBase.E_ActionStep.FileFinish

                ' The file is stamped with the hardware ID and software version, the values the
                ' load page checks when the file is read back.
                File.iHwVersion = dic.GetDeviceInverterId
                File.iSwVersion = dic.GetSoftwareVersionFull

                AcknowledgeForSave(File)
#End Region ' \File End
        End Select
    End Sub
#End Region
End Class
