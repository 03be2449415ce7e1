''' <summary>
''' The troubleshooting page against the stand-in: its icons and texts for a ready and a faulty drive.
''' </summary>
Public Class TroubleshootingPageTests

    <Fact>
    Public Sub IconsFollowTheDrivesFaultState()
        Using S As New DriveSession()
            Dim Page As PageTroubleshooting = S.ShowPage(Of PageTroubleshooting)()
            Dim Ok As Drawing.Image = Global.ZentaZo.My.Resources.Resources.ResultOk
            Dim Fault As Drawing.Image = Global.ZentaZo.My.Resources.Resources.ResultFalse
            ' The stand-in starts ready, with 240 V on the DC bus.
            S.WaitFor(Function() Page.LB_DcbValue.Text = "240.000 V")
            Assert.True(UserHand.SameImage(Page.PB_DcbVoltageTooLow.Image, Ok))
            Assert.True(UserHand.SameImage(Page.PB_ErrorState.Image, Ok))

            ' Error pending, limit switch, blocked, not ready, feedback not ready, reference lost;
            ' error 1104 names the register in ErrorInfo0; 60 V; both digital inputs.
            S.Drive.ValueByName("Status") = &H2000 Or &H800 Or &H400 Or &H200 Or &H80 Or &H8
            S.Drive.ValueByName("ErrorCode") = 1104
            S.Drive.ValueByName("ErrorInfo0") = S.Reg("GPIn")
            S.Drive.ValueByName("DcBusVoltage") = 30
            S.Drive.ValueByName("GPIn") = 3
            S.WaitFor(Function() Page.LB_RegisterValue.Text = "GPIn" AndAlso Page.LB_DcbValue.Text = "60.000 V")
            For Each Icon As PictureBox In {Page.PB_ErrorState, Page.PB_LimitSwitch, Page.PB_MotorBlocked, Page.PB_ReadyToOperate,
                    Page.PB_FeedbackNotReady, Page.PB_DcbVoltageTooLow, Page.PB_ReferencePositionLost, Page.PB_CheckRegister,
                    Page.PB_SpeedSetpointZero, Page.PB_ControlStop, Page.PB_ControlDisable, Page.PB_GpInDisabled, Page.PB_GpInStop}
                Assert.True(UserHand.SameImage(Icon.Image, Fault), Icon.Name)
            Next
        End Using
    End Sub

End Class
