''' <summary>
''' Writes the values shown in a register grid owned by the parent page to a tab-separated text file
''' at a chosen interval, after a header holding a comment and two further grid columns. The file
''' name, step and comment are read from an option list at construction and written back whenever
''' they change. A shared timer drives the logging: each tick passes through a counter gate and
''' reaches the step routine only while the run box is checked. Checking the box locks the parent's
''' tree, opens the file and writes the header; unchecking it closes the file and unlocks the tree.
''' </summary>
Public Class DialogLogger

    Private dic As C_DictionaryApp
    ''' <summary>
    ''' Gate counter for timer ticks. PageInit raises it to 1, starting a run lowers it to 0 and
    ''' stopping raises it back, so a tick, which adds one, sees exactly 1 only while logging runs
    ''' and no other tick is inside.
    ''' </summary>
    Private LockTime As Integer

    ''' <summary>
    ''' Interval between logged lines in seconds, kept equal to the numeric box and stored in the
    ''' option list.
    ''' </summary>
    Private StepSeconds As Integer
    Protected StartTime As DateTime
    ''' <summary>
    ''' Time after which the next line may be written; WriteHeader sets it first and each written
    ''' line advances it by one step.
    ''' </summary>
    Protected NextTimeStep As DateTime

    Protected PageMonitorLog As PageMonitorLogV3
    Protected Timer As Timer
    Protected DGV_Register As DataGridView
    Protected FileStream As System.IO.StreamWriter
    Protected Options As C_OptionList

    Public Sub New(ByRef NewDictionary As C_DictionaryApp, ByRef NewTimer As Windows.Forms.Timer, ByRef NewParent As PageMonitorLogV3)
        MyBase.new()
        Me.InitializeComponent()
        dic = NewDictionary
        Timer = NewTimer
        PageMonitorLog = NewParent
        PageInit()
    End Sub

    '--------------------------------------------------------------------------------
    ' PageInit, Initiates the data logger window.
    '--------------------------------------------------------------------------------
    Protected Sub PageInit()
        ' Keeps the gate closed until the run box is checked.
        System.Threading.Interlocked.Increment(LockTime)

        ' Add event handler for timer tick
        AddHandler Timer.Tick, AddressOf Me.MainTimerTick

        ' The grid is shared with the parent page, so each logged value is whatever that page last
        ' put into it.
        DGV_Register = PageMonitorLog.DGV_Register

        ' The option list is read before the controls are filled, because assigning the controls
        ' fires their change handlers, which write the values straight back.
        Options = New C_OptionList("DataLoggerDialog", dic)
        Options.Read()
        TB_FileName.Text = Options.GetItem("FileName", "").GetText("log.csv")
        StepSeconds = Options.GetItem("StepSeconds", "").GetInteger(2)
        NUD_TimeStep.Value = StepSeconds
        TB_Comment.Text = Options.GetItem("Comment", "").GetText("- - -")
    End Sub
    '--------------------------------------------------------------------------------
    ' LogStart, processes the events when the logging is started.
    '--------------------------------------------------------------------------------
    Protected Sub LogStart()
        Try
            ' The file is opened for appending, so each run adds a new header and data block after
            ' any earlier runs in the same file.
            FileStream = New System.IO.StreamWriter(TB_FileName.Text, True, dic.Encoding)
        Catch ex As Exception
            If (FileStream IsNot Nothing) Then
                FileStream.Close()
            End If
            MessageBox.Show(dic.GetMsg(C_DictionaryBase.E_Msg.OpenFileFailed), dic.GetMsg(C_DictionaryBase.E_Msg.TitleLoadFromFile), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        StartTime = DateTime.Now
        ' If the file could not be opened, no header is written and LogStep writes nothing, but
        ' the time box still shows the elapsed time.
        If (Not IsNothing(FileStream)) Then
            WriteHeader()
        End If

        TB_StartTime.Text = StartTime.ToShortTimeString

        Options.Write()
    End Sub
    '--------------------------------------------------------------------------------
    ' LogStep, processes the logging data prepared during one time slot.
    '--------------------------------------------------------------------------------
    Protected Sub LogStep()
        Dim StringLine As String
        Dim LoopCounter As Integer
        Dim TimeElapsed As TimeSpan

        ' Get current time
        Dim CurrentTime As DateTime = DateTime.Now

        If CB_Run.Checked Then
            ' Calculate runtime and populate text box
            TimeElapsed = CurrentTime.Subtract(StartTime)
            Dim TimeElapsedString As String = TimeElapsed.ToString("h\:mm\:ss")

            ' Advancing from the previous target rather than from now keeps lines on a fixed grid,
            ' and late ticks write catch-up lines until the target passes the current time.
            ' Example: with a start of 10:00:00 and a 2 s step, the target is 10:00:02; a tick at
            ' 10:00:02.4 writes a line and sets the target to 10:00:04.
            If ((NextTimeStep < CurrentTime) And (Not IsNothing(FileStream))) Then
                NextTimeStep = NextTimeStep.AddSeconds(StepSeconds)
                ' add time stamp
                StringLine = TimeElapsedString
                StringLine &= vbTab
                ' Each line holds the elapsed time, then column 2 of every row, each followed by a
                ' tab; Convert.ToString turns an empty cell into an empty field.
                For LoopCounter = 0 To DGV_Register.RowCount - 1
                    StringLine &= Convert.ToString(DGV_Register.Rows(LoopCounter).Cells(2).Value)
                    StringLine &= vbTab
                Next

                FileStream.WriteLine(StringLine)
                ' Flushing after each line keeps the file complete on disk while the run goes on.
                FileStream.Flush()
                ' The asterisk marks in the time box a tick that wrote a line; two spaces keep the
                ' text the same width otherwise.
                TimeElapsedString &= " *"
            Else
                TimeElapsedString &= "  "
            End If
            TB_TimeNow.Text = TimeElapsedString
        Else
            TB_TimeNow.Text = "---"
        End If
    End Sub
    '--------------------------------------------------------------------------------
    ' LogEnd, processes the events when the logging terminated.
    '--------------------------------------------------------------------------------
    Protected Sub LogEnd()
        If (Not IsNothing(FileStream)) Then
            FileStream.Close()
            FileStream = Nothing
        End If
    End Sub
    '--------------------------------------------------------------------------------
    ' WriteHeader, Writes the header for the CSV file.
    '--------------------------------------------------------------------------------
    Protected Sub WriteHeader()
        Dim StringLine As String
        Dim LoopCounter As Integer

        ' The clock restarts here so elapsed times count from the header, and the first target is
        ' one step after that.
        StartTime = DateTime.Now
        NextTimeStep = StartTime
        NextTimeStep = NextTimeStep.AddSeconds(Convert.ToDouble(NUD_TimeStep.Value))

        FileStream.WriteLine("#########################")
        FileStream.WriteLine("# LANRIVEL Data Logger #")
        FileStream.WriteLine("#########################")
        FileStream.WriteLine("")
        FileStream.WriteLine("Generated: " & StartTime.ToString)
        FileStream.WriteLine("Comment:")
        FileStream.WriteLine(TB_Comment.Text)

        StringLine = String.Empty
        ' Lists column 0 of each row on its own line; the trailing line break plus WriteLine
        ' leaves a blank line after the list. Calling ToString on the cell value needs every row
        ' to hold a value in this column.
        For LoopCounter = 0 To DGV_Register.RowCount - 1
            StringLine &= DGV_Register.Rows(LoopCounter).Cells(0).Value.ToString
            StringLine &= vbCrLf
        Next
        FileStream.WriteLine(StringLine)

        StringLine = String.Empty
        ' Same layout for column 3, which likewise needs a value in every row.
        For LoopCounter = 0 To DGV_Register.RowCount - 1
            StringLine &= DGV_Register.Rows(LoopCounter).Cells(3).Value.ToString
            StringLine &= vbCrLf
        Next
        FileStream.WriteLine(StringLine)
    End Sub
    Private Sub BN_Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Accept.Click
        Me.Hide()
    End Sub
    Private Sub DialogLogger_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' The title bar's close button hides the form too: the page shows this same form again.
        If e.CloseReason = CloseReason.UserClosing Then
            e.Cancel = True
            Me.Hide()
        End If
    End Sub
    Private Sub CN_Run_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Run.CheckedChanged
        If CB_Run.Checked Then
            ' The tree is locked and the file opened before the gate opens, so no tick logs ahead
            ' of the header. On stop, the gate closes before the file is closed, so no tick writes
            ' to a closed stream.
            PageMonitorLog.ProvokeLockTree()
            LogStart()
            System.Threading.Interlocked.Decrement(LockTime)
        Else
            System.Threading.Interlocked.Increment(LockTime)
            LogEnd()
            PageMonitorLog.ProvokeUnlockTree()
        End If
    End Sub

    Private Sub TB_FileName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_FileName.TextChanged
        Options.GetItem("FileName", "").SetText(TB_FileName.Text)
        Options.Write()
    End Sub

    Private Sub BN_FileSelection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_FileSelection.Click
        Dim SaveFile As New SaveFileDialog

        SaveFile.Filter = "log file(*.csv)|*.csv"
        If (SaveFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            TB_FileName.Text = SaveFile.FileName
        End If
    End Sub

    Private Sub NUD_TimeStep_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TimeStep.ValueChanged
        StepSeconds = Convert.ToInt32(NUD_TimeStep.Value)
        ' The box's value can change before PageInit creates the option list, and saving is
        ' skipped then.
        If Not IsNothing(Options) Then
            Options.GetItem("StepSeconds", "").SetInteger(StepSeconds)
            Options.Write()
        End If
    End Sub

    Private Sub TB_Comment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Comment.TextChanged
        If Not IsNothing(Options) Then
            Options.GetItem("Comment", "").SetText(TB_Comment.Text)
            Options.Write()
        End If
    End Sub

    Protected Sub MainTimerTick(ByVal sender As Object, ByVal e As EventArgs)
        System.Threading.Interlocked.Increment(LockTime)

        ' Only a count of 1 means logging runs and no other tick is inside; any other count skips
        ' the step.
        If (LockTime = 1) Then
            LogStep()
        End If

        ' The count is restored whichever branch was taken, so the gate state survives every tick.
        System.Threading.Interlocked.Decrement(LockTime)
    End Sub
End Class
