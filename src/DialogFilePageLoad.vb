''' <summary>
''' Loads a parameter file from disk and writes its registers to the connected device, driven one
''' step per timer tick through the inherited ActionStep state machine. FilePrepare reads the file
''' and sets the options from it, then Idle waits for the user. FileBegin sizes the progress bar and
''' starts the chain Sys, Usr, Job. Each parameter group is sent in slot-sized chunks through the
''' FILE_TRANSFER map entry. After the groups, an optional EEPROM store handshake runs and ends in a
''' device reset. FileFinish hands the file to AcknowledgeForLoad.
''' </summary>
Public Class DialogFilePageLoad
    Inherits C_DialogFilePageBase

#Region "File"
    ''' <summary>
    ''' FilePrepare creates this and every later step reads it, so no transfer step can run before
    ''' FilePrepare has completed.
    ''' </summary>
    Protected File As C_FileND4
#End Region '\File

#Region "Transfer"
    ''' <summary>
    ''' Holds the last control value decoded during the EEPROM handshake, which is then compared
    ''' against fixed codes.
    ''' </summary>
    Protected ParamControl As Integer
#End Region '\Transfer

#Region "Construction && Initialisation"
    ''' <summary>
    ''' Only the designer controls are created here; DialogInit is not run, so no options are read.
    ''' </summary>
    Public Sub New()

        ' For .Net Control Components
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' The base class receives the dictionary, map, timer, explorer and file path; DialogInit runs
    ''' after InitializeComponent so the controls exist before the option calls.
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

        ' Layout stays suspended while the option calls change the controls, so the dialog is laid
        ' out once at ResumeLayout.
        Me.SuspendLayout()

        ' Options
        ' Component Block
        CommentRefuseEditing()

        ' Class
        Options = New C_OptionList("dialog_file_nd4", dic)
        ' The saved option list is created and read before the IHave calls below.
        Options.Read()

        ' Options
        IHaveParam()
        ' Together with IUseAnEeprom, this enables the parameter group options and the EEPROM
        ' store option; the Xram pages use the No variants instead.
        IHaveParamOptions()
        IUseAnEeprom()

        Me.ResumeLayout()

    End Sub
#End Region '\Construction && Initialisation

#Region "Support"
    ' Check Hardware Version
    Private Sub WarnIfDifferentHardware()
        ' Check HW
        If File.iHwVersion <> dic.GetDeviceInverterId Then
            ' A mismatch is only reported; the file stays loaded and the transfer can still go
            ' ahead.
            Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, dic.GetMsg(C_DictionaryBase.E_Msg.HardwareInvalid))
        End If

    End Sub
#End Region 'Support

#Region "Timer Tick"
    ''' <summary>
    ''' Each call handles exactly one step. Steps that wait for the device leave ActionStep
    ''' unchanged until map.IsDataValid reports a reply, so they repeat on later ticks.
    ''' </summary>
    Protected Overrides Sub TimerTick()
        Dim Reg_Add As Integer

        Select Case ActionStep

#Region "File Prepare"
            Case C_DialogFilePageBase.E_ActionStep.FilePrepare
                ' The step is switched to Idle before the file is read, so this preparation runs
                ' only once even if reading fails.
                ActionStep = C_DialogFilePageBase.E_ActionStep.Idle

                ' Create New File
                File = New C_FileND4(dic, Explorer)

                ' Read New File From Drive
                File.Read(FileNameFull, True)

                ' Options
                FileHasParam(File)

                ' Correct Options
                If CB_ParamSys.Checked Then
                    ' Whenever the file leaves the Sys group checked, the EEPROM store box is
                    ' cleared.
                    CB_EepromStore.Checked = False
                End If

                ' Check Dictionary Version Difference
                CommentShow(File)

                ' Show Device Type
                LB_DeviceType.Text = dic.DeviceDescription

                ' Runs last, so the device type label is already shown when the warning appears.
                WarnIfDifferentHardware()
#End Region '\File Prepare

#Region "Idle"
            Case C_DialogFilePageBase.E_ActionStep.Idle
                ' The dialog stays in IdleLoop until the step is moved on to FileBegin.
                IdleLoop()
#End Region '\Idle

#Region "File Begin"
            Case C_DialogFilePageBase.E_ActionStep.FileBegin
                ' Buttons
                BN_Continue.Enabled = False

                ' ProgressBar
                PB_Progress.Minimum = 0
                ' The maximum is the sum of Length - 1 for each checked group; for example, a Sys
                ' array of 101 and a Usr array of 51 give 100 + 50 = 150.
                PB_Progress.Maximum = 0

                If CB_ParamSys.Checked Then
                    ' Sys Params Have To Be Written
                    PB_Progress.Maximum += File.RegParamSys.Length - 1
                End If
                If CB_ParamUsr.Checked Then
                    ' Usr Params Have To Be Written
                    PB_Progress.Maximum += File.RegParamUsr.Length - 1
                End If
                If CB_ParamJob.Checked Then
                    ' JobParams Have To Be Written
                    PB_Progress.Maximum += File.RegParamJob.Length - 1
                End If
                PB_Progress.Value = PB_Progress.Minimum

                ' Transfered
                RegTransfered = 0

                ' The transfer chain always starts at Sys; prepare steps for unchecked groups
                ' simply fall through to the next group.
                ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysPrepare


#End Region '\File Begin

#Region "Transfer Prepare"
            Case C_DialogFilePageBase.E_ActionStep.PageSysPrepare     ' Send Only

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0

                ' A group is sent only when it is checked and its array holds more than one
                ' element. Otherwise the chain moves on at once. VB's And evaluates the Length
                ' side even when the box is unchecked.
                If CB_ParamSys.Checked And (1 < File.RegParamSys.Length) Then
                    SlotLength(File.RegParamSys)
                    SlotsSet(File.RegParamSys)
                    ' The first chunk starts at index 0 and is sent without waiting; the Transfer
                    ' step then waits for its reply.
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysTransfer
                Else
                    ' If Sys is skipped, the next tick goes to the Usr group.
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrPrepare
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageUsrPrepare     ' Send Only

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0

                If CB_ParamUsr.Checked And (1 < File.RegParamUsr.Length) Then
                    SlotLength(File.RegParamUsr)
                    SlotsSet(File.RegParamUsr)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrTransfer
                Else
                    ' If Usr is skipped, the next tick goes to the Job group.
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobPrepare
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageJobPrepare     ' Send Only

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Pos
                IndexRegBase = 0

                If CB_ParamJob.Checked And (1 < File.RegParamJob.Length) Then
                    SlotLength(File.RegParamJob)
                    SlotsSet(File.RegParamJob)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobTransfer
                Else
                    ' If Job is skipped, the chain continues to the EEPROM step, not straight to
                    ' FileFinish.
                    ActionStep = C_DialogFilePageBase.E_ActionStep.EepromSavePrepare
                End If


#End Region '\ Transfer Prepare

#Region "Transfer"
            Case C_DialogFilePageBase.E_ActionStep.PageSysTransfer    ' Send & Receive

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' Without a valid reply nothing is sent and the step repeats next tick. The chunk
                ' size is taken from the map's sub index count, not from the file.
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add = map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)

                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    ' Chunks continue until the base reaches Length - 1. For example, with Length
                    ' 101 and 32 registers per reply, the base goes 32, 64, 96, 128, and the group
                    ' ends at 128.
                    If IndexRegBase < File.RegParamSys.Length - 1 Then
                        SlotLength(File.RegParamSys)
                        SlotsSet(File.RegParamSys)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageSysTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrPrepare
                    End If
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageUsrTransfer    ' Send & Receive

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add = map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)

                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    If IndexRegBase < File.RegParamUsr.Length - 1 Then
                        SlotLength(File.RegParamUsr)
                        SlotsSet(File.RegParamUsr)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageUsrTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobPrepare
                    End If
                End If

            Case C_DialogFilePageBase.E_ActionStep.PageJobTransfer    ' Send & Receive

                ' ProgressBar
                PB_Progress.Value = RegTransfered

                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add += map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)


                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    If IndexRegBase < File.RegParamJob.Length - 1 Then
                        SlotLength(File.RegParamJob)
                        SlotsSet(File.RegParamJob)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.PageJobTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.EepromSavePrepare
                    End If
                End If
#End Region 'Transfer

#Region "Eeprom Save Ready ? Prepare : Finish"
            Case C_DialogFilePageBase.E_ActionStep.EepromSavePrepare
                ' When storing is not selected, the load ends without the EEPROM handshake and
                ' without the reset.
                If CB_EepromStore.Checked Then      ' Save To Eeprom
                    map.SubIndexAllocate(C_NbMap.E_MI.FILE_TRANSFER, 1)
                    ' The single sub index is pointed at the dictionary object named ParamControl;
                    ' the first send only fetches its current value.
                    map.setObjByName(dic, C_NbMap.E_MI.FILE_TRANSFER, 1, "ParamControl") ' Set Obj
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.EepromCheckForAvailable
                Else    ' End
                    ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                End If

            Case C_DialogFilePageBase.E_ActionStep.EepromCheckForAvailable
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' ParamControl 
                    ParamControl = dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.FILE_TRANSFER, 1), C_RegisterTypes.E_DataType.STRING32)

                    ' Eeprom Available
                    If ParamControl = 0 Then
                        map.setData(C_NbMap.E_MI.FILE_TRANSFER, 1, 1396790853L) ' Send Save
                        ActionStep = C_DialogFilePageBase.E_ActionStep.EepromWaitForDone
                    Else    ' Quit
                        ' ParamControl Not
                        If ParamControl <> 1094929230 Then ' Quit
                            map.setData(C_NbMap.E_MI.FILE_TRANSFER, 1, 1094929230L)
                        End If
                    End If
                End If
                ' Sent on every tick, so the device is polled again while no reply has arrived,
                ' and any value set above is written.
                map.Send(C_NbMap.E_MI.FILE_TRANSFER)    ' Send or Receive

            Case C_DialogFilePageBase.E_ActionStep.EepromWaitForDone
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' ParamControl 
                    ParamControl = dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.FILE_TRANSFER, 1), C_RegisterTypes.E_DataType.STRING32)

                    ' Eeprom Done
                    If ParamControl = 1146048069 Then
                        ' End
                        ActionStep = C_DialogFilePageBase.E_ActionStep.Reset
                    End If
                End If
                map.Send(C_NbMap.E_MI.FILE_TRANSFER)

#End Region '\ Eeprom

#Region "Reset"
            Case C_DialogFilePageBase.E_ActionStep.Reset
                map.SubIndexAllocate(C_NbMap.E_MI.FILE_TRANSFER, 1)
                ' A one-slot ND_RESET object with value 1 is sent, and the next tick goes straight
                ' to FileFinish without waiting for a reply.
                map.setObj(C_NbMap.E_MI.FILE_TRANSFER, 1, 0, C_NbMap.E_ObjSize.ND_RESET)
                map.setData(C_NbMap.E_MI.FILE_TRANSFER, 1, 1L)
                map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish

#End Region '\Reset

#Region "File Finish (Send to MainDialog and return Into:DialogOpen To Timer Or Exit Success / Error)"
            Case C_DialogFilePageBase.E_ActionStep.FileFinish
                ' Reached either after the reset or directly when storing was not selected.
                AcknowledgeForLoad(File)
#End Region ' \File End

        End Select
    End Sub
#End Region '\Timer Tick

End Class
