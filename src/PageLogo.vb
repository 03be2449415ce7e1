''' <summary>
''' Shows a company logo page: init shrinks the designer image to a fifth of its size, e.g. 500 by
''' 200 pixels to 100 by 40, and sets its page id and user levels. Clicking the link marks it
''' visited and opens the label text.
''' </summary>
Public Class PageLogo
    Inherits C_PageBase

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub


#Region "overrides"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PB_Logo.Image = New Bitmap(PB_Logo.Image, New Size(CInt(PB_Logo.Image.Width * 0.2), CInt(PB_Logo.Image.Height * 0.2)))
        PageContentsId = C_PageBase.E_PageContents.CompanyLogo
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 1
    End Sub

    Private Sub LB_Link_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LB_Link.LinkClicked
        LB_Link.Links(LB_Link.Links.IndexOf(e.Link)).Visited = True
        ' Process.Start gets the label's whole text, so that text must be something the shell can
        ' open.
        System.Diagnostics.Process.Start(LB_Link.Text)
    End Sub

#End Region


End Class
