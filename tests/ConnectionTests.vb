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

End Class
