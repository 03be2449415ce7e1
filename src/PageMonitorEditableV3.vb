' Provides a user-editable register page of twelve rows whose register names and comment persist
' in an options file. PageActive rereads that file, lets the base page activate, then reconfigures
' every row. EditName and the delete menu change row descriptions, redraw the row and write it
' back through StoreRegister. The comment box is editable and saves on each text change, so
' Options must be loaded before any edit reaches it.
Option Explicit On
Option Strict On

Public Class PageMonitorEditableV3
    Inherits C_PageMonitorBaseV3

#Region "definitions"
    Protected Const TextToDisplayDefault As String = "click for register."
#End Region

#Region "declaration"
    Protected Options As C_OptionList
#End Region

#Region "constructors"
    Public Sub New()
        TSMI_Properties.Enabled = False
        TSMI_DeleteRegister.Enabled = True
    End Sub
#End Region

#Region "overrides"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        RTB_Comment.ReadOnly = False

        ' Sets twelve rows; LoadRegister keys its options by these row indexes.
        SetItems(12)

        PageContentsId = C_PageBase.E_PageContents.RegisterEditable
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.EXPERT
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.EXPERT
        VisibleAtSoftwareVersion = 1
    End Sub

    ''' <summary>
    ''' Rereads the options file each time the page becomes active, replacing any previous Options
    ''' list.
    ''' </summary>
    Public Overrides Sub PageActive()
        LoadRegister()

        MyBase.PageActive()

        DGV_Register.SuspendLayout()
        For Each Row As RowData_t In RowTab
            RowConfigure(Row)
        Next
        DGV_Register.ResumeLayout()
    End Sub
#End Region

#Region "Construction"
    Public Sub Configure(ByVal Enumeration As Integer)
        NameCreate("Register", Enumeration)
    End Sub

    ''' <summary>
    ''' Option keys are the row index as text ("0" to "11") plus "Comment". A missing or empty entry
    ''' yields an unused row that shows TextToDisplayDefault.
    ''' </summary>
    Protected Sub LoadRegister()
        Dim OptionName As String
        Dim OptionFilename As String
        Dim Name As String
        OptionFilename = GetOptionsFileName()
        ' Options is assigned before the comment text is set below, so the TextChanged handler
        ' that setting can raise already has a list to write to.
        Options = New C_OptionList(OptionFilename, Dic)
        Options.Read()
        RTB_Comment.Text = Options.GetItem("Comment", "").GetText("")
        For Each Row As RowData_t In RowTab
            OptionName = Row.Index.ToString
            ' A missing key returns the placeholder default, which the test below treats the same
            ' as an empty name.
            Name = Options.GetItem(OptionName, TextToDisplayDefault).GetText("")
            ' Each row gets a fresh description; rows without a register name are unused.
            Row.RowDesc = New C_PageRegisterRow
            If String.IsNullOrEmpty(Name) OrElse Name = TextToDisplayDefault Then
                Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.Unused
                Row.RowDesc.TextToDisplay = TextToDisplayDefault
                Row.RowDesc.NameOfRegister = String.Empty
            Else
                Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataFromDevice
                Row.RowDesc.TextToDisplay = Name
                Row.RowDesc.NameOfRegister = Name
            End If
        Next
    End Sub

    Protected Overrides Sub StoreRegister(ByRef Row As RowData_t)
        Dim Option1 As C_OptionItem
        ' The row index is the key, e.g. row 4 is stored under "4"; an unused row stores an empty
        ' name.
        Option1 = Options.GetItem(Row.Index.ToString, "")
        Option1.SetText(Row.RowDesc.NameOfRegister)
        ' Writes the file on each call, so every changed row is saved immediately.
        Options.Write()
    End Sub

    Protected Overrides Sub EditName(ByRef Row As RowData_t)
        Dim Dialog As DialogRegisterDescription
        Dim RegDesc As C_DescriptionBase
        Dim Result As DialogResult
        Dialog = New DialogRegisterDescription
        Dialog.Configure(Dic, 0)
        Dialog.PreSelect(Row.RowDesc.NameOfRegister)
        Result = Dialog.ShowDialogInsideWindow()

        ' Any other result leaves the row and the file untouched.
        If Result = DialogResult.OK Then
            RegDesc = Dialog.SelectionGetRegDesc
            Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataFromDevice
            Row.RowDesc.NameOfRegister = RegDesc.GetName
            Row.RowDesc.TextToDisplay = RegDesc.GetName
            DGV_Register.SuspendLayout()
            RowConfigure(Row)
            DGV_Register.ResumeLayout()
            StoreRegister(Row)
        End If
    End Sub

    Private Sub RTB_Comment_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RTB_Comment.TextChanged
        ' Runs on each text change, so the file is rewritten on every keystroke.
        Options.GetItem("Comment", "").SetText(RTB_Comment.Text)
        Options.Write()
    End Sub

    Private Sub TSMI_DeleteRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_DeleteRegister.Click
        For Each Row As RowData_t In RowTab
            ' Row.Index is used as the grid row index, so RowTab and the grid rows must stay in
            ' the same order.
            If DGV_Register.Rows(Row.Index).Selected Then
                Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.Unused
                Row.RowDesc.TextToDisplay = TextToDisplayDefault
                Row.RowDesc.NameOfRegister = String.Empty
                DGV_Register.SuspendLayout()
                RowConfigure(Row)
                DGV_Register.ResumeLayout()
                StoreRegister(Row)
            End If
        Next
        Options.Write()
    End Sub

#End Region

End Class
