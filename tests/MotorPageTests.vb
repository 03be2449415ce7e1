''' <summary>
''' The motor page against the stand-in: feedback choice, poles, commutation factors and the
''' automatic commutation adjustment.
''' </summary>
Public Class MotorPageTests

    <Fact>
    Public Sub FeedbackChoicePolesAndCalculateWriteTheCommutationFactors()
        Using S As New DriveSession()
            Dim Page As PageMotorGeneral = S.ShowPage(Of PageMotorGeneral)()
            S.WaitFor(Function() Page.BN_Calculate.Enabled)
            ' Picks the sin/cos encoder and confirms the scaling warning.
            UserHand.OnNextDialog(Of DialogFeedback40)(Sub(D)
                                                          D.TB_Pattern.Text = "sin/cos"
                                                          D.BN_Accept.PerformClick()
                                                      End Sub)
            UserHand.OnNextDialog(Of DialogWarningScaling)(Sub(D) D.BN_Accept.PerformClick())
            Page.BN_FeedbackChoose.PerformClick()
            S.WaitFor(Function() S.Drive.ValueByName("FeedbackInformation") = 2 AndAlso S.Drive.ValueByName("ScFactor") = 2 _
                AndAlso S.Drive.ValueByName("EncMcShift") = 2)
            Assert.True(S.Form.Dic.LanrivelNeedsReset)

            ' An odd pole count is rounded down to an even one.
            UserHand.TypeInto(Page.RTTB_Poles, "7")
            S.WaitFor(Function() S.Drive.ValueByName("McMotorPoles") = 6)
            S.WaitFor(Function() Page.RTTB_Poles.Text = "6" AndAlso Page.BN_Calculate.Enabled _
                AndAlso Page.LB_FBInfoName.Text = "Encoder, Sin/cos encoder, 1024 lines")
            Assert.True(Page.LB_WarningMotorCommutation.Visible)
            ' 3 pole pairs; 262144 increments a revolution over 4096.
            Page.BN_Calculate.PerformClick()
            S.WaitFor(Function() S.Drive.ValueByName("McFactor") = 3 AndAlso S.Drive.ValueByName("McDivisor") = 64)
            S.WaitFor(Function() Not Page.LB_WarningMotorCommutation.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub AutomaticAdjustmentRunsToItsEndAndRestoresTheMode()
        Using S As New DriveSession()
            Dim Page As PageMotorGeneral = S.ShowPage(Of PageMotorGeneral)()
            S.WaitFor(Function() Page.BN_Autojustage.Enabled)
            UserHand.OnNextDialog(Of DialogWarningAutoJustage)(Sub(D) D.BN_Accept.PerformClick())
            Page.BN_Autojustage.PerformClick()
            ' Only mode 3 with the inverter and setpoint enabled moves the offset.
            S.WaitFor(Function() S.Drive.ValueByName("McAngleOffset") = &H800)
            S.WaitFor(Function() S.Form.Explorer.TC_PageTree.Enabled AndAlso Page.BN_Autojustage.Enabled)
            Assert.Equal(1, S.Drive.ValueByName("OperationMode"))
            Assert.Equal(1, S.Drive.ValueByName("ActualOperationMode"))
            Assert.Equal(&H81, S.Drive.ValueByName("Control"))
            Assert.False(Page.BN_Cancel.Enabled)
        End Using
    End Sub

End Class
