Partial Class C_RealTimeTextBoxBasic : Inherits System.Windows.Forms.TextBox

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'C_RealTimeTextBoxBasic
        '
        Me.ResumeLayout(False)

    End Sub

End Class
