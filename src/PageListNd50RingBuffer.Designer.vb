Partial Class PageListNd50RingBuffer
    Inherits C_PageMemoryCellListIndirect

    Friend WithEvents LB_ParamControl As System.Windows.Forms.Label
    Friend WithEvents BN_Sample As System.Windows.Forms.Button

'ANMERKUNG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private Sub InitializeComponent()
        Me.BN_Sample = New System.Windows.Forms.Button
        Me.LB_ParamControl = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BN_Sample
        '
        Me.BN_Sample.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Sample.Location = New System.Drawing.Point(248, 376)
        Me.BN_Sample.Name = "BN_Sample"
        Me.BN_Sample.Size = New System.Drawing.Size(68, 20)
        Me.BN_Sample.TabIndex = 1004
        Me.BN_Sample.Text = "sample"
        Me.BN_Sample.UseVisualStyleBackColor = True
        '
        'LB_ParamControl
        '
        Me.LB_ParamControl.AutoSize = True
        Me.LB_ParamControl.Location = New System.Drawing.Point(12, 380)
        Me.LB_ParamControl.Name = "LB_ParamControl"
        Me.LB_ParamControl.Size = New System.Drawing.Size(0, 13)
        Me.LB_ParamControl.TabIndex = 1005
        '
        'PageListNd50Trace
        '
        Me.Controls.Add(Me.LB_ParamControl)
        Me.Controls.Add(Me.BN_Sample)
        Me.Name = "PageListNd50Trace"
        Me.Controls.SetChildIndex(Me.BN_Sample, 0)
        Me.Controls.SetChildIndex(Me.LB_ParamControl, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

End Sub

End Class
