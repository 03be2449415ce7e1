''' <summary>
''' The start: the main form joins dictionary, map, connection and explorer, and its cycle runs
''' with or without a server.
''' </summary>
Public Class MainFormTests

    <Fact>
    Public Sub WithoutServerTheFormWiresThePartsAndATickStaysInvalid()
        ' No server listens on this port, and the server start finds no program.
        DriveSession.WriteOptions(12599, "standard", "NoSuchServer")
        Using Form As New FormMain()
            Assert.Same(Form.Dic, Form.Map.dic)
            Assert.False(Form.Map.IsOpen())
            Assert.Equal(12599, Form.Conn.TcpPort)
            ' Every page the explorer created hangs in its tree.
            Dim Pages As List(Of C_PageBase) = DriveSession.PagesOf(Form.Explorer)
            Assert.True(Pages.Count >= 20)
            For Each Page As C_PageBase In Pages
                Assert.Same(Form.Explorer.TC_PageTree, Page.TreeNode.TreeView)
            Next

            Form.CycleTick()
            Assert.False(Form.Map.IsDataValid(C_NbMap.E_MI.EXPLORER_RT))
            Assert.Equal("---", Form.Explorer.TssErrorCode.Text)
            Assert.Equal("no server", Form.TsslConnection.Text)
            ' Shown, the tree brings its first page to the front; the message must stay over it.
            Form.Show()
            Application.DoEvents()
            Assert.Contains("No NbServer answered", Form.Explorer.TB_Message.Text)
            Assert.True(Form.Explorer.PN_MessageBox.Visible)
            Dim MessageIndex As Integer = Form.Explorer.Controls.GetChildIndex(Form.Explorer.PN_MessageBox)
            Assert.All(Pages.Where(Function(Page) Page.Visible), _
                Sub(Page) Assert.True(MessageIndex < Form.Explorer.Controls.GetChildIndex(Page), Page.Name))
        End Using
    End Sub

    <Fact>
    Public Sub LogoPageAndInfoDialogShowTheProgramAndTheDrive()
        Using S As New DriveSession()
            Dim Logo As PageLogo = DriveSession.PagesOf(S.Form.Explorer).OfType(Of PageLogo)().First()
            Assert.True(Logo.Visible)
            Assert.True(Uri.IsWellFormedUriString(Logo.LB_Link.Text, UriKind.Absolute))
            Dim Shown As String = Nothing
            UserHand.OnNextDialog(Of DialogInfo)(Sub(D)
                                                     Shown = D.LB_DeviceId.Text & " " & D.Lb_Mode.Text
                                                     D.Close()
                                                 End Sub)
            S.Form.TsmInfo.PerformClick()
            Assert.Equal("4.1-1.00-05 EXPERT", Shown)
        End Using
    End Sub

End Class
