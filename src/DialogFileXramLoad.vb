''' <summary>
''' Loads a page buffer file from disk and writes it to the device in chunks, one step per timer
''' tick through the inherited ActionStep state machine. FilePrepare reads the file, Idle waits, and
''' FileBegin resets the progress. XramPrepare and XramTransfer send RegPageBuffer slot by slot
''' through FILE_TRANSFER. FileFinish passes the file to AcknowledgeForLoad. There is no parameter
''' group choice, EEPROM step or reset.
''' </summary>
Public Class DialogFileXramLoad
    Inherits C_DialogFilePageBase

#Region "File"

    ''' <summary>
    ''' FilePrepare creates this; the Xram steps read it.
    ''' </summary>
    Protected File As C_FileXram

#End Region '\File

#Region "Transfer"
    ''' <summary>
    ''' Not used by any of this class's steps.
    ''' </summary>
    Protected ParamControl As Integer
#End Region '\Transfer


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

        Me.SuspendLayout()

        ' Options
        ' Component Block
        CommentRefuseEditing()

        ' All three option groups are switched off, so only the single page buffer is transferred.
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

                ' Read New File From Drive
                File.Read(FileNameFull, True)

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
                ' The maximum is a fixed value here, not derived from the length of RegPageBuffer.
                PB_Progress.Maximum = 4095

                PB_Progress.Value = PB_Progress.Minimum ' Progressbar

                ' Transfered
                RegTransfered = 0

                ActionStep = C_DialogFilePageBase.E_ActionStep.XramPrepare

#End Region '\File Begin

#Region "Xram"
            Case C_DialogFilePageBase.E_ActionStep.XramPrepare    ' Send Only
                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' RegBase
                IndexRegBase = 0

                ' A buffer of one element or fewer is skipped and goes straight to FileFinish.
                If (1 < File.RegPageBuffer.Length) Then
                    SlotLength(File.RegPageBuffer)
                    SlotsSet(File.RegPageBuffer)
                    map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                    ActionStep = C_DialogFilePageBase.E_ActionStep.XramTransfer
                Else
                    ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                End If

            Case C_DialogFilePageBase.E_ActionStep.XramTransfer     ' Send Only
                ' ProgressBar
                PB_Progress.Value = RegTransfered

                ' The step waits until a reply is valid. The count from the map's sub indices,
                ' added to a local that starts at zero each call, advances the position.
                If map.IsDataValid(C_NbMap.E_MI.FILE_TRANSFER) Then
                    ' Register Instance
                    Reg_Add += map.GetSubIndices(C_NbMap.E_MI.FILE_TRANSFER)

                    ' Pos
                    RegTransfered += Reg_Add
                    IndexRegBase += Reg_Add

                    ' Sending stops once the base reaches Length - 1, the same bound the parameter
                    ' pages use.
                    If (IndexRegBase < File.RegPageBuffer.Length - 1) Then
                        SlotLength(File.RegPageBuffer)
                        SlotsSet(File.RegPageBuffer)
                        map.Send(C_NbMap.E_MI.FILE_TRANSFER)
                        ActionStep = C_DialogFilePageBase.E_ActionStep.XramTransfer
                    Else
                        ActionStep = C_DialogFilePageBase.E_ActionStep.FileFinish
                    End If
                End If

#End Region '\Xram

#Region "File Finish (Send to MainDialog and return Into:DialogOpen To Timer Or Exit Success / Error)"
            Case C_DialogFilePageBase.E_ActionStep.FileFinish
                ' Reached both after the last chunk and when the buffer was too short to send.
                AcknowledgeForLoad(File)
#End Region ' \File End

        End Select

    End Sub
#End Region '\Timer Tick

End Class
