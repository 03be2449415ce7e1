' Builds a register page from a C_PageRegisterList description: SetRegisterList copies the name,
' the RTF comment and the image, sizes the grid to the list's rows and configures each row from
' its row description. SetItems must run before SetRegisters, since the row loop walks RowTab and
' not the incoming array. Image and comment failures are logged or shown in place instead of
' thrown, and setting the registers makes the page visible in the tree again.
Option Explicit On
Option Strict On

Imports System.Drawing.Image
Imports System.Drawing.Bitmap

Public Class PageMonitorConfigureableV3
    Inherits C_PageMonitorBaseV3

    Protected BaseName As String


    ''' <summary>
    ''' The implicit base constructor runs first, so the menu items already exist when they are
    ''' disabled here.
    ''' </summary>
    Public Sub New()
        TSMI_Properties.Enabled = False
        TSMI_DeleteRegister.Enabled = False
    End Sub

#Region "overrides"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        Me.PageContentsId = C_PageBase.E_PageContents.RegisterConfigureable
        Me.VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        Me.AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        Me.VisibleAtSoftwareVersion = 1
    End Sub


#End Region

#Region "Construction"
    Public Sub Configure(ByVal Enumeration As Integer)
        NameCreate("What ?", Enumeration)
    End Sub
    Public Sub HideInTree()
        VisibleAtSoftwareVersion = NotVisibleSoftwareVersion
    End Sub
    Public Sub SetRegisterList(ByRef List As C_PageRegisterList)

        SetPageName(List.NameOfPage)
        SetComment(List.Comment)
        SetImage(List.NameOfImage)

        SetItems(List.Rows.Length)
        SetRegisters(List.Rows)
        Me.DefinedForSystem = List.DefinedForSystem
    End Sub

    Private Sub SetImage(ByVal NewName As String)
        Try
            If String.IsNullOrEmpty(NewName) Then
                Me.Image = Nothing
            Else
                ' A failed load, such as a missing file, goes to the Catch, which logs it and
                ' leaves Image as Nothing.
                Me.Image = New Bitmap(NewName)
            End If

            PB_Image.Image = Me.Image
        Catch ex As Exception
            Dic.Log("image file " & NewName & " not found.")
            Me.Image = Nothing
        End Try
    End Sub

    Private Sub SetComment(ByVal NewComment As String)
        Me.Comment = NewComment

        If String.IsNullOrWhiteSpace(NewComment) Then
            RTB_Comment.Clear()
        Else
            ' Only text starting with an opening brace is handed to the RichTextBox as RTF;
            ' anything else is shown as plain text with a warning prefix.
            If NewComment(0) = "{" Then
                Try
                    RTB_Comment.Clear()
                    ' to fix problem that RTF cannot be see if text is changed after load
                    RTB_Comment.Rtf = "{\rtf \b0 \i0} "
                    RTB_Comment.Rtf = NewComment
                Catch ex As Exception
                    RTB_Comment.Text = "text can not displayed."
                End Try
            Else
                RTB_Comment.Text = "invalid RTF Text: " & NewComment
            End If
        End If
    End Sub

    Private Sub SetRegisters(ByVal Items() As C_PageRegisterRow)
        Dim Row As RowData_t
        Dim Index As Integer
        Try
            DGV_Register.SuspendLayout()
            For Index = 0 To RowTab.Length - 1
                Row = New RowData_t
                Row.Index = Index
                Row.RowDesc = Items(Index)
                RowConfigure(Row)
                RowTab(Index) = Row
            Next
            DGV_Register.ResumeLayout()
            PageLayout()
        Catch ex As Exception
            ' Index holds the row reached when the exception was thrown, e.g. 5 when Items has
            ' only five entries.
            Dic.Log(GetPageName & ": item overflow (" & Index.ToString & "). (" & ex.Message & ")")
        End Try
        ' Runs whether or not a row failed, so it undoes an earlier HideInTree.
        Me.VisibleAtSoftwareVersion = 1
    End Sub

#End Region

End Class
