Partial Public Class C_DeviceExplorer40Base

    Private Sub InitializeComponent()
        Me.SuspendLayout()
        '
        'C_DeviceExplorer40Base
        '
        Me.Name = "C_DeviceExplorer40Base"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
