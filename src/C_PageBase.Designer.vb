Partial Public Class C_PageBase
    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'C_PageBase
        '
        Me.Name = "C_PageBase"
        Me.Size = New System.Drawing.Size(322, 422)
        Me.ResumeLayout(False)

    End Sub

End Class
