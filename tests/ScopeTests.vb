''' <summary>
''' The scope: the page records through SCOPE_CFG and SCOPE_DATA, the explorer's screen decodes the
''' samples.
''' </summary>
Public Class ScopeTests

    ' Writes workspace Index of the scope page with only the given "key=value" settings.
    Private Shared Sub Workspace(ByVal S As DriveSession, ByVal Index As Integer, ByVal ParamArray Settings() As String)
        Dim Options As New C_OptionList(S.Form.Explorer.PageScopeSignal.GetOptionsFileName() & S.Form.Dic.GetDirSeparator() & "WS" & Index, S.Form.Dic)
        For Each Setting As String In Settings
            Options.GetItem(Setting.Split("="c)(0)).SetText(Setting.Split("="c)(1))
        Next
        Options.Write()
    End Sub

    ' Runs one Single record; the page switches itself to Stop when the screen has it.
    Private Shared Sub RecordSingle(ByVal S As DriveSession, ByVal Page As PageScopeSignal)
        Page.RB_RunModeSingle.Checked = True
        S.WaitFor(Function() Page.RB_RunModeStop.Checked)
        S.Pump(200)
    End Sub

    ' The screen keeps the decoded record to itself; read it as its drawing does.
    Private Shared Function Screen(ByVal S As DriveSession, ByVal Name As String) As Object
        Return GetType(DialogScopeScreen).GetField(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(S.Form.Explorer.ScopeScreen)
    End Function

    <Fact>
    Public Sub SingleRecordingReachesTheScreenWithTheDrivesSamples()
        Using S As New DriveSession()
            Workspace(S, 0, "signal1=Speed", "signal2=Position", "control=2")
            Dim Page As PageScopeSignal = S.ShowPage(Of PageScopeSignal)()
            RecordSingle(S, Page)

            Assert.Equal("idle", S.Form.Explorer.ScopeScreen.LB_ScopeState.Text)
            Dim Speed As Integer() = Screen(S, "Signal1Time")
            Dim Position As Integer() = Screen(S, "Signal2Time")
            Assert.Equal(128, Speed.Length)
            For k As Integer = 0 To 127
                Dim Entry As Long = S.Drive.Value(S.Reg("ScopeData") + k)
                Assert.Equal((Entry >> 24) And &HFF, CLng(Speed(k) And &HFF))
                Assert.Equal((Entry >> 16) And &HFF, CLng(Position(k) And &HFF))
            Next
            Assert.True(Speed.Distinct().Count() > 1)

            ' The data export gives the time of sample 10 (steps of 0.1024 ms) in ms.
            Dim Export As String = GetType(DialogScopeScreen).GetMethod("DataEncodingTime", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(S.Form.Explorer.ScopeScreen, Nothing)
            Assert.StartsWith("10" & vbTab & "1.0" & vbTab, Export.Split({vbCrLf}, StringSplitOptions.None)(15))

            ' A file that can't be written is named in the save dialog of the data and of the bitmap:
            ' the user is told.
            For Each Item As ToolStripMenuItem In {S.Form.Explorer.ScopeScreen.TSMI_SaveDataToFile, S.Form.Explorer.ScopeScreen.TSMI_SaveBitmapToFile}
                Dim Told As String = Nothing
                Dim Named As Boolean = False
                Dim Watch As New Timer With {.Interval = 50}
                AddHandler Watch.Tick, Sub()
                                           For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().Where(Function(F) F.Visible).ToArray()
                                               If Dialog.Text = "Save As" AndAlso Not Named Then
                                                   Named = True
                                                   Dialog.Controls.OfType(Of ComboBox)().First(Function(C) C.Text = "").Text = "/proc/scope.CSV"
                                                   Dialog.Controls.OfType(Of Button)().First(Function(B) B.Text = "Save").PerformClick()
                                               ElseIf Dialog.Text = S.Form.Dic.GetMsg(C_DictionaryBase.E_Msg.TitleSaveToFile) Then
                                                   Told = Dialog.Text
                                                   Dialog.Close()
                                               End If
                                           Next
                                       End Sub
                Watch.Start()
                Item.PerformClick()
                Watch.Dispose()
                Assert.NotNull(Told)
            Next
        End Using
    End Sub

    <Fact>
    Public Sub RecordPrepareWritesTriggerSlopeAndTimeBase()
        Using S As New DriveSession()
            ' Level trigger with rising slope keeps the delay of 1.5 div (30 samples).
            Workspace(S, 0, "signal1=Speed", "control=4", "ScaleXIndex=3", "delay=30")
            Dim Page As PageScopeSignal = S.ShowPage(Of PageScopeSignal)()
            RecordSingle(S, Page)
            Assert.Equal(4L, S.Drive.ValueByName("ScopeControl"))
            Assert.Equal(10L, S.Drive.ValueByName("ScopeTimer"))
            Assert.Equal(30L, S.Drive.ValueByName("ScopeDelay"))

            ' Auto trigger with falling slope sends no delay to this drive; time bases past index 9
            ' stop at 9 (2 s/div) for device type 4.
            Page.RB_AutoTrigger.Checked = True
            Page.RB_SlopeNegativ.Checked = True
            Page.CB_TimeScaleX.SelectedIndex = 12
            RecordSingle(S, Page)
            Assert.Equal(2L, S.Drive.ValueByName("ScopeControl"))
            Assert.Equal(1000L, S.Drive.ValueByName("ScopeTimer"))
            Assert.Equal(0L, S.Drive.ValueByName("ScopeDelay"))
        End Using
    End Sub

    <Fact>
    Public Sub SamplesUnpackByPointerAndByteSelect()
        Using S As New DriveSession()
            S.Drive.ValueByName("Speed") = &H1234
            S.Drive.ValueByName("Position") = &H11223344
            Workspace(S, 0, "signal1=Speed", "signal2=Position", "flags2=2", "signal3=Speed", "flags3=1", "control=2")
            Dim Page As PageScopeSignal = S.ShowPage(Of PageScopeSignal)()
            RecordSingle(S, Page)

            ' A word at gain 0 gives its low byte, at gain 1 its high byte; a long at gain 2 its
            ' third byte. The screen shifts each back by 8 x gain.
            Assert.Equal(CLng(&H4000 Or S.Reg("Speed")), S.Drive.ValueByName("ScopeSignal1"))
            Assert.Equal(CLng(&H4000 Or S.Reg("Position")), S.Drive.ValueByName("ScopeSignal2"))
            Assert.All(CType(Screen(S, "Signal1Time"), Integer()), Sub(V) Assert.Equal(&H34, V))
            Assert.All(CType(Screen(S, "Signal2Time"), Integer()), Sub(V) Assert.Equal(&H22, V))
            Assert.All(CType(Screen(S, "Signal3Time"), Integer()), Sub(V) Assert.Equal(&H12, V))
            Assert.Equal({0, 0, 16, 8}, CType(Screen(S, "RecordData"), DialogScopeScreen.RecordData_t).SignalShift.Take(4))

            ' The next record is rotated in the drive before its transfer so that the newest entry
            ' sits at index 40: the screen still starts with the oldest, index 41.
            ' The program's cycle is run by hand here, so nothing is sent while the test writes.
            Page.RB_RunModeSingle.Checked = True
            For Tick As Integer = 1 To 200
                If S.Form.Explorer.ScopeScreen.LB_ScopeState.Text = "accomplished" Then Exit For
                S.Form.CycleTick()
                Threading.Thread.Sleep(20)
            Next
            For j As Integer = 0 To 127
                S.Drive.Value(S.Reg("ScopeData") + j) = CLng(j) << 24
            Next
            S.Drive.ValueByName("ScopePtr") = 4 * 40
            S.WaitFor(Function() Page.RB_RunModeStop.Checked)
            S.Pump(200)
            Dim Samples As Integer() = Screen(S, "Signal1Time")
            For k As Integer = 0 To 127
                Assert.Equal((k + 41) Mod 128, Samples(k))
            Next
        End Using
    End Sub

    <Fact>
    Public Sub WorkspaceSlotsKeepTheSettingsAndALockedSlotIsKept()
        Using S As New DriveSession()
            Workspace(S, 0, "signal1=Speed", "signal2=Position", "control=6", "ScaleXIndex=5", "delay=-20", "trigger_bits=5")
            Workspace(S, 2)
            Dim Page As PageScopeSignal = S.ShowPage(Of PageScopeSignal)()
            Page.TC_Oscilloscope.SelectedTab = Page.TP_Settings

            ' Workspace 0 shows on the controls.
            Assert.Equal("Position", Page.BN_Signal2.Text)
            Assert.True(Page.RB_AutoTrigger.Checked And Page.RB_SlopePositiv.Checked And Page.CB_Bit0.Checked And Page.CB_Bit2.Checked)
            Assert.Equal(5, Page.CB_TimeScaleX.SelectedIndex)
            Assert.Equal(-1D, Page.NUD_TriggerDelayPerDiv.Value)

            ' Saved to slot 2 with its note, changed, loaded back.
            Page.NUD_MemoryIndex.Value = 2
            Page.TB_Note.Text = "two"
            Page.BN_Save.PerformClick()
            Page.RB_LevelTrigger.Checked = True
            Page.CB_TimeScaleX.SelectedIndex = 1
            Page.BN_Load.PerformClick()
            Assert.True(Page.RB_AutoTrigger.Checked)
            Assert.Equal(5, Page.CB_TimeScaleX.SelectedIndex)
            Page.NUD_MemoryIndex.Value = 1
            Page.NUD_MemoryIndex.Value = 2
            Assert.Equal("two", Page.TB_Note.Text)

            ' A locked slot is not overwritten.
            Page.CB_Disable.Checked = True
            Page.CB_TimeScaleX.SelectedIndex = 1
            Page.BN_Save.PerformClick()
            Page.BN_Load.PerformClick()
            Assert.Equal(5, Page.CB_TimeScaleX.SelectedIndex)
        End Using
    End Sub

End Class
