Partial Class C_PageMemoryCellListIndirect
    Inherits ZentaZo.C_PageMemoryCellListBase

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents PB_Address As System.Windows.Forms.ProgressBar
    Friend WithEvents TransferTimer As System.Windows.Forms.Timer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.PB_Address = New System.Windows.Forms.ProgressBar
        Me.TransferTimer = New System.Windows.Forms.Timer(Me.components)
        Me.SuspendLayout()
        '
        'PB_Address
        '
        Me.PB_Address.Location = New System.Drawing.Point(4, 400)
        Me.PB_Address.Name = "PB_Address"
        Me.PB_Address.Size = New System.Drawing.Size(312, 16)
        Me.PB_Address.Step = 1
        Me.PB_Address.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.PB_Address.TabIndex = 1
        '
        'TransferTimer
        '
        Me.TransferTimer.Interval = 50
        '
        'PageEeprom20
        '
        Me.Controls.Add(Me.PB_Address)
        Me.Name = "PageEeprom20"
        Me.Controls.SetChildIndex(Me.PB_Address, 0)
        Me.ResumeLayout(False)

    End Sub
End Class
