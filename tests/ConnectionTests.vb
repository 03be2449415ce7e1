''' <summary>
''' The start against the drive stand-in: recognition, database, status bar and control strip.
''' </summary>
Public Class ConnectionTests

    <Fact>
    Public Sub TheDriveIsRecognisedAndTheStatusBarFollowsIt()
        Using S As New DriveSession()
            Assert.Equal(1100, S.Form.Dic.GetSoftwareVersionFull())
            Assert.Contains("(inverter)", S.Form.Text)
            S.Drive.ValueByName("ErrorCode") = &H1453
            S.WaitFor(Function() S.Form.Explorer.TssErrorCode.Text = "453")
            Assert.Contains("E453", S.Form.Explorer.TssErrorCode.ToolTipText)
            Assert.Equal("READY", S.Form.Explorer.TssStatusDrive.Text)
        End Using
    End Sub

    <Fact>
    Public Sub ControlStripResetAndStopReachTheDrive()
        Using S As New DriveSession()
            Dim Control As Integer = S.Reg("Control")
            Dim Bit0 As ToolStripItem = S.Form.Explorer.TsDeviceControl.Items.Cast(Of ToolStripItem)() _
                .First(Function(Item) Item.ToolTipText = "register Control bit 0 inverter disable")
            ' Bit 0 on: a click clears it and every other bit but 4 and 7.
            ' A tick that finds the replies still out clears the explorer's copy; click on a valid one.
            S.WaitFor(Function() S.Form.Explorer.DeviceControlGet() = &H81)
            Bit0.PerformClick()
            S.WaitFor(Function() S.Drive.Value(Control) = &H80)
            S.Form.TsmDeviceStop.PerformClick()
            S.WaitFor(Function() S.Drive.Value(Control) = &H81)
            S.Form.Explorer.TsbReset.PerformClick()
            S.WaitFor(Function() S.Drive.ResetCount = 1)
        End Using
    End Sub

    <Fact>
    Public Sub ConnectionDialogReconnectsAndKeepsTheSettings()
        Using S As New DriveSession()
            UserHand.OnNextDialog(Of DialogConnect)(Sub(D)
                                                        D.NUD_RefreshTime.Value = 200
                                                        D.CB_ReStart.Checked = True
                                                        D.BN_Accept.PerformClick()
                                                    End Sub)
            S.Form.TsmConnection.PerformClick()
            Assert.Equal(200, S.Form.TimerCycle.Interval)
            Assert.Contains("RefreshTime=200", File.ReadAllText(Path.Combine(Application.StartupPath, "options.txt")))
            ' The dialog closed the connection and opened it again.
            Assert.True(S.Form.Map.IsOpen())
            S.WaitFor(Function() S.Form.Map.IsDataValid(C_NbMap.E_MI.EXPLORER_RT))
            ' Reconnects as the dialog makes them: an old socket's ended receive must not break the new one.
            For Attempt As Integer = 1 To 30
                S.Form.Map.close()
                Assert.True(S.Form.Map.open(S.Form.Conn))
                S.WaitFor(Function() S.Form.Map.IsDataValid(C_NbMap.E_MI.EXPLORER_RT), 3000)
            Next
        End Using
    End Sub

End Class
