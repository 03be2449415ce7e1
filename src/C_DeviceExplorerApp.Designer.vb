<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_DeviceExplorerApp
    Inherits C_DeviceExplorer40Base

    Private Sub InitializeComponent()
        '
        'C_DeviceExplorerApp
        '
        Me.SuspendLayout()
        Me.Name = "C_DeviceExplorerApp"
        Me.ResumeLayout(False)
    End Sub
End Class
