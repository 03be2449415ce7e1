''' <summary>
''' Reads the device's page buffer into a new file, one step per timer tick through the inherited
''' ActionStep state machine. FilePrepare creates the file and shows its comment. FileBegin stores
''' the edited comment and resets the progress. XramPrepare and XramTransfer request RegPageBuffer
''' slot by slot and copy each reply in with SlotsGet. FileFinish hands the filled file to
''' AcknowledgeForSave without adding version fields.
''' </summary>
Public Class DialogFileXramSave
    Inherits C_DialogFilePageBase

#Region "File"

    ''' <summary>
    ''' Created in FilePrepare; it receives the comment in FileBegin and the buffer contents during
    ''' XramTransfer.
    ''' </summary>
    Protected File As C_FileXram

#End Region '\File


#Region "Construction && Initialisation"
    Public Sub New()

        ' For .Net Control Components
        InitializeComponent()

    End Sub

    Public Sub New(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap, ByVal NewTimer As Timer, ByVal NewExplorer As C_DeviceExplorerDeviceBase, ByVal NewPath As String)
        MyBase.New(NewDic, NewMap, NewTimer, NewExplorer, NewPath)

        ' For .Net Control Components
        InitializeComponent()

        ' Initialize Dialog
        DialogInit()

    End Sub

    ' Initialize
    Private Sub DialogInit()
        ' Layout is suspended while the option calls change the controls.
        Me.SuspendLayout()

        ' Options
        ' Component Block
        CommentAllowEditing()

        ' All option groups and the EEPROM option are switched off for this page.
        IHaveNoParam()
        IHaveNoParamOptions()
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
                ActionStep = C_DialogFilePageBase.E_ActionStep.Idle

                ' Create New File
                File = New C_FileXram(dic, Explorer)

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
                ' A fixed maximum is used for the page buffer; it does not depend on
                ' RegPageBuffer's length.
                PB_Progress.Maximum = 4096

                ' The comment typed into the editable box is copied into the file before any data
                ' is read.
                CommentStore(File)

                ActionStep = C_DialogFilePageBase.E_ActionStep.XramPrepare

                PB_Progress.Value = PB_Progress.Minimum ' Progressbar

                ' Transfered
                RegTransfered = 0

                ' Only the last assignment matters; the next tick starts with XramPrepare.
                ActionStep = C_DialogFilePageBase.E_ActionStep.XramPrepare

#End Region '\File Begin

#Region "Xram"
            Case C_DialogFilePageBase.E_ActionStep.XramPrepare    ' Send Only
                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' RegBase
                IndexRegBase = 0


                If (1 < File.RegPageBuffer.Length) Then
                    SlotLength(File.RegPageBuffer)
                    ' Request slots are prepared rather than set, so the device returns the values
                    ' and nothing is written to it.
                    SlotsPrepare(File.RegPageBuffer)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.XramTransfer
                Else
                    ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                End If

            Case C_DialogFilePageBase.E_ActionStep.XramTransfer     ' Send & Receive
                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' SlotsGet stores the reply into RegPageBuffer and returns the count. The count is
                ' added to a local that starts at zero each call, then advances the base and the
                ' progress.
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add += SlotsGet(File.RegPageBuffer)

                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    If IndexRegBase < File.RegPageBuffer.Length - 1 Then
                        SlotLength(File.RegPageBuffer)
                        SlotsPrepare(File.RegPageBuffer)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.XramTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                    End If
                End If
#End Region '\Xram

#Region "File Finish (Send to MainDialog and return Into:DialogOpen To Timer Or Exit Success / Error)"
            Case C_DialogFilePageBase.E_ActionStep.FileFinish
                ' Reached after the last chunk, or directly when the buffer has one element or
                ' fewer.
                AcknowledgeForSave(File)
#End Region ' \File End

        End Select
    End Sub
#End Region
End Class
