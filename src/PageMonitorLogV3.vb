''' <summary>
''' Turns the editable register page into a data logger: the same twelve stored rows, plus an
''' enabled Properties menu that shows a DialogLogger. Configure loads the registers at once and
''' builds that dialog from the dictionary, the given timer and this page. Configure must therefore
''' run before Properties is clicked, since the click handler only shows the existing dialog.
''' </summary>
Public Class PageMonitorLogV3
    Inherits PageMonitorEditableV3

#Region "declaration"
    Protected Dialog As DialogLogger
#End Region

#Region "constructors"
    Public Sub New()
        TSMI_Properties.Enabled = True
        TSMI_DeleteRegister.Enabled = True
    End Sub
#End Region

#Region "overrides"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.RegisterLogger
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.EXPERT
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.EXPERT
        VisibleAtSoftwareVersion = 1
    End Sub

#End Region

#Region "Construction"
    Public Sub Configure(ByVal Enumeration As Integer, ByRef NewTimer As Timer)
        NameCreate("Data-Logger", Enumeration)
        LoadRegister()
        Dialog = New DialogLogger(Dic, NewTimer, Me)
    End Sub

    Private Sub Properties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Properties.Click
        Dialog.Show()
    End Sub

#End Region

End Class
