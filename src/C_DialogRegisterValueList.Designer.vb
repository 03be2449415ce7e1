Partial Class C_DialogRegisterValueList
    Inherits C_DialogRegisterValueBase

    Friend WithEvents TB_Pattern As System.Windows.Forms.TextBox
    Friend WithEvents LB_Pattern As System.Windows.Forms.Label
    Friend WithEvents LB_Value As System.Windows.Forms.Label
    Friend WithEvents TB_Value As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.LB_Pattern = New System.Windows.Forms.Label
        Me.TB_Pattern = New System.Windows.Forms.TextBox
        Me.LB_Value = New System.Windows.Forms.Label
        Me.TB_Value = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'LB_Pattern
        '
        Me.LB_Pattern.CausesValidation = False
        Me.LB_Pattern.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_Pattern.Location = New System.Drawing.Point(6, 6)
        Me.LB_Pattern.Name = "LB_Pattern"
        Me.LB_Pattern.Size = New System.Drawing.Size(64, 20)
        Me.LB_Pattern.TabIndex = 14
        Me.LB_Pattern.Text = "Pattern"
        Me.LB_Pattern.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Pattern
        '
        Me.TB_Pattern.Location = New System.Drawing.Point(78, 6)
        Me.TB_Pattern.Name = "TB_Pattern"
        Me.TB_Pattern.Size = New System.Drawing.Size(260, 20)
        Me.TB_Pattern.TabIndex = 1
        '
        'LB_Value
        '
        Me.LB_Value.CausesValidation = False
        Me.LB_Value.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_Value.Location = New System.Drawing.Point(6, 216)
        Me.LB_Value.Name = "LB_Value"
        Me.LB_Value.Size = New System.Drawing.Size(64, 20)
        Me.LB_Value.TabIndex = 16
        Me.LB_Value.Text = "Value"
        Me.LB_Value.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TB_Value
        '
        Me.TB_Value.Location = New System.Drawing.Point(78, 216)
        Me.TB_Value.Name = "TB_Value"
        Me.TB_Value.ReadOnly = True
        Me.TB_Value.Size = New System.Drawing.Size(260, 20)
        Me.TB_Value.TabIndex = 3
        Me.TB_Value.TabStop = False
        '
        'C_DialogRegisterValueList
        '
        Me.ClientSize = New System.Drawing.Size(344, 276)
        Me.Controls.Add(Me.LB_Value)
        Me.Controls.Add(Me.TB_Value)
        Me.Controls.Add(Me.LB_Pattern)
        Me.Controls.Add(Me.TB_Pattern)
        Me.Name = "C_DialogRegisterValueList"
        Me.Controls.SetChildIndex(Me.TB_Pattern, 0)
        Me.Controls.SetChildIndex(Me.LB_Pattern, 0)
        Me.Controls.SetChildIndex(Me.TB_Value, 0)
        Me.Controls.SetChildIndex(Me.LB_Value, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
