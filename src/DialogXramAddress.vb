''' <summary>
''' Dialog for choosing an Xram register. ShowDialog shows the previous register's name and keeps a
''' copy of it. Accept and Apply replace the selection with a new description built from the typed
''' text, and Cancel restores the kept register. SelectionGet returns whatever is selected when it
''' is called, so callers should check the dialog result first.
''' </summary>
Public Class DialogXramAddress

    Private RegisterSelected As C_DescriptionBase
    Private RegisterKept As C_DescriptionBase

    Public Overloads Function ShowDialog(ByVal RegisterPrevious As C_DescriptionBase, ByVal Owner As System.Windows.Forms.IWin32Window) As System.Windows.Forms.DialogResult
        RegisterSelected = RegisterPrevious
        RegisterKept = RegisterPrevious
        TB_Data.Text = RegisterSelected.GetName
        LB_Unit.Text = String.Empty
        Return MyBase.ShowDialog(Owner)
    End Function

    Public Function SelectionGet() As C_DescriptionBase
        Return RegisterSelected
    End Function

    Private Sub BN_Accept_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Accept.Click
        RegisterSelected = New C_DescriptionXram(TB_Data.Text)
    End Sub

    Private Sub BN_Abort_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Cancel.Click
        'restore the register passed in
        RegisterSelected = RegisterKept
    End Sub

    Private Sub BN_Apply_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Apply.Click
        RegisterSelected = New C_DescriptionXram(TB_Data.Text)
    End Sub

End Class
