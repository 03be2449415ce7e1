''' <summary>
''' Jobs 21 to 23 against the drive stand-in: the file dialogs as the main form's menu opens them
''' once a file is chosen, stepping on the program's timer.
''' </summary>
Public Class FileDialogTests

    ' A control of a dialog by its designer name.
    Private Function Part(Of T As Control)(ByVal Dialog As Control, ByVal Name As String) As T
        ' Find searches nested controls as well; the first match is taken, and a missing name
        ' throws on the empty array.
        Return CType(Dialog.Controls.Find(Name, True)(0), T)
    End Function

    Private Function NewFile(ByVal Extension As String) As String
        ' A new GUID gives a temporary path that no earlier run has used.
        Return Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString() & Extension)
    End Function

    <Fact>
    Public Sub SaveWritesHeaderCommentParametersAndSentences()
        Using S As New DriveSession()
            Dim FileName As String = NewFile(".ND4")
            S.Drive.ValueByName("SpeedCtrlGainP") = 1234
            S.Drive.ValueByName("AsDefSpeed") = &H2345
            ' Sentence 127 starts at 8192 + 127 × 8 = 9208, and its last word, 9215, is the low
            ' half of the last field, so the file shows 0x0000BEEF there.
            S.Drive.XramValue(8192 + 127 * 8 + 7) = &HBEEF
            ' Constructing the dialog starts it; it steps on the program's timer, which the
            ' session's pumping drives.
            Dim Dialog As New DialogFilePageSave(S.Form.Dic, S.Form.Map, S.Form.TimerCycle, S.Form.Explorer, FileName)
            ' Once the dialog has read the file it hides its success mark and waits for continue.
            S.WaitFor(Function() Not Dialog.PB_Success.Visible)
            Part(Of RichTextBox)(Dialog, "RTB_Comment").Text = "test bench"
            ' With all three parameter groups checked, the header carries Contents:7.
            Dialog.CB_ParamSys.Checked = True
            Dialog.CB_ParamUsr.Checked = True
            Dialog.CB_ParamJob.Checked = True
            Part(Of Button)(Dialog, "BN_Continue").PerformClick()
            S.WaitFor(Function() Dialog.PB_Success.Visible, 30000)

            Dim Lines As String() = File.ReadAllLines(FileName)
            Assert.Equal(";Parameter set LANRIVEL", Lines(1))
            Assert.Contains(";Contents:7", Lines)
            Assert.Equal(";test bench", Lines(Array.IndexOf(Lines, ";Comments") + 1))
            Assert.Equal(";End of comments", Lines(Array.IndexOf(Lines, ";Comments") + 2))
            ' 1234 is written as four hex digits, 0x04D2.
            Assert.Contains("SpeedCtrlGainP=0x04D2", Lines)
            Assert.Contains("AsDefSpeed=0x2345", Lines)
            ' Every sentence from 0 to 127 is written, which makes 128 lines.
            Assert.Equal(128, Lines.Count(Function(L) L.StartsWith("Sentence[")))
            Assert.Contains("Sentence[127]=0x00,0x00,0x0000,0x00,0x00,0x0000,0x0000,0x0000,0x0000BEEF", Lines)
        End Using
    End Sub

    <Fact>
    Public Sub LoadWritesTheFileStoresItInEepromAndResets()
        Using S As New DriveSession()
            Dim FileName As String = NewFile(".ND4")
            ' The unknown name is in the file to check that loading reports it and carries on.
            File.WriteAllLines(FileName, {";Comments", ";bench set", ";End of comments", "$LanrivelType=ND40",
                "SpeedCtrlGainP=0x04D2", "AsDefSpeed=0x2345", "NoSuchRegister=0x0001",
                "Sentence[003]=0x12,0x34,0x5678,0x9A,0xBC,0xDEF0,0x1111,0x2222,0x33334444"})
            ' An earlier store left ParamControl at DONE; the dialog acknowledges it before saving.
            S.Drive.ValueByName("ParamControl") = NbServer.DriveServer.PR_DONE
            ' The reset count is taken first, so the check below sees exactly the one reset this
            ' load causes.
            Dim Resets As Integer = S.Drive.ResetCount
            Dim Dialog As New DialogFilePageLoad(S.Form.Dic, S.Form.Map, S.Form.TimerCycle, S.Form.Explorer, FileName)
            S.WaitFor(Function() Not Dialog.PB_Success.Visible)
            Assert.Equal("bench set", Part(Of RichTextBox)(Dialog, "RTB_Comment").Text)
            Assert.Contains("Unknown register 'NoSuchRegister'", S.Form.Explorer.TB_Message.Text)
            ' With system parameters in the file the dialog leaves the store to the user.
            Assert.False(Dialog.CB_EepromStore.Checked)
            Dialog.CB_EepromStore.Checked = True
            Part(Of Button)(Dialog, "BN_Continue").PerformClick()
            S.WaitFor(Function() Dialog.PB_Success.Visible, 30000)

            Assert.Equal(1234, S.Drive.ValueByName("SpeedCtrlGainP"))
            Assert.Equal(&H2345, S.Drive.ValueByName("AsDefSpeed"))
            ' Sentence 3 is words 8216 to 8223: bytes 0x12 and 0x34 join high first into 0x1234,
            ' and 0x33334444 splits into 0x3333 and 0x4444.
            Assert.Equal(New Long() {&H1234, &H5678, &H9ABC, &HDEF0, &H1111, &H2222, &H3333, &H4444},
                         Enumerable.Range(8192 + 3 * 8, 8).Select(Function(A) S.Drive.XramValue(A)).ToArray())
            Assert.Equal(New Long() {NbServer.DriveServer.PR_ACKNOW, NbServer.DriveServer.PR_SAVE}, S.Drive.ParamCommands.ToArray())
            Assert.Equal(NbServer.DriveServer.PR_DONE, S.Drive.ValueByName("ParamControl"))
            Assert.Equal(Resets + 1, S.Drive.ResetCount)
            Part(Of Button)(Dialog, "BN_Close").PerformClick()
            ' Closing removes the dialog from the explorer's controls, which host it.
            Assert.DoesNotContain(Dialog, S.Form.Explorer.Controls.Cast(Of Control)())
        End Using
    End Sub

    <Fact>
    Public Sub XramSavedEditedAndLoadedBack()
        Using S As New DriveSession()
            Dim FileName As String = NewFile(".txt")
            S.Drive.XramValue(0) = 11
            ' &HFFFF comes back in the file as -1, because the word is read as signed 16-bit.
            S.Drive.XramValue(4095) = &HFFFF
            Dim Save As New DialogFileXramSave(S.Form.Dic, S.Form.Map, S.Form.TimerCycle, S.Form.Explorer, FileName)
            S.WaitFor(Function() Not Save.PB_Success.Visible)
            Part(Of Button)(Save, "BN_Continue").PerformClick()
            S.WaitFor(Function() Save.PB_Success.Visible, 30000)
            Part(Of Button)(Save, "BN_Close").PerformClick()

            Dim Lines As String() = File.ReadAllLines(FileName)
            Assert.Contains("0;11", Lines)
            Assert.Contains("4095;-1", Lines)
            ' In this dump the line for word 5 reads 5;0, and it is rewritten so that the load
            ' puts 77 there.
            File.WriteAllLines(FileName, Lines.Select(Function(L) If(L = "5;0", "5;77", L)))
            Dim Load As New DialogFileXramLoad(S.Form.Dic, S.Form.Map, S.Form.TimerCycle, S.Form.Explorer, FileName)
            S.WaitFor(Function() Not Load.PB_Success.Visible)
            Part(Of Button)(Load, "BN_Continue").PerformClick()
            S.WaitFor(Function() Load.PB_Success.Visible, 30000)

            Assert.Equal(77, S.Drive.XramValue(5))
            ' Words the file leaves as saved come back unchanged.
            Assert.Equal(11, S.Drive.XramValue(0))
            Assert.Equal(&HFFFF, S.Drive.XramValue(4095))

            ' Cancel with nothing running closes the dialog, and the program's timer no longer steps it.
            Dim Idle As New DialogFileXramLoad(S.Form.Dic, S.Form.Map, S.Form.TimerCycle, S.Form.Explorer, FileName)
            S.WaitFor(Function() Not Idle.PB_Success.Visible)
            Part(Of Button)(Idle, "BN_Cancel").PerformClick()
            Assert.DoesNotContain(Idle, S.Form.Explorer.Controls.Cast(Of Control)())
            Dim Progress As ProgressBar = Part(Of ProgressBar)(Idle, "PB_Progress")
            ' The bar is set to its maximum after the cancel and still holds that value after 1.5
            ' s of pumping, so no timer step reached the dialog.
            Progress.Value = Progress.Maximum
            S.Pump(1500)
            Assert.Equal(Progress.Maximum, Progress.Value)
        End Using
    End Sub

End Class
