Partial Class C_DialogRegisterValueBase
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents BN_Apply As System.Windows.Forms.Button
    Friend WithEvents BN_Accept As System.Windows.Forms.Button
    Friend WithEvents BN_Cancel As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BN_Apply = New System.Windows.Forms.Button
        Me.BN_Accept = New System.Windows.Forms.Button
        Me.BN_Cancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'BN_Apply
        '
        Me.BN_Apply.Enabled = False
        Me.BN_Apply.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Apply.Location = New System.Drawing.Point(89, 240)
        Me.BN_Apply.Name = "BN_Apply"
        Me.BN_Apply.Size = New System.Drawing.Size(80, 24)
        Me.BN_Apply.TabIndex = 11
        Me.BN_Apply.Text = "apply"
        '
        'BN_Accept
        '
        Me.BN_Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BN_Accept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Accept.Location = New System.Drawing.Point(175, 240)
        Me.BN_Accept.Name = "BN_Accept"
        Me.BN_Accept.Size = New System.Drawing.Size(80, 24)
        Me.BN_Accept.TabIndex = 12
        Me.BN_Accept.Text = "accept"
        '
        'BN_Cancel
        '
        Me.BN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BN_Cancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Cancel.Location = New System.Drawing.Point(261, 240)
        Me.BN_Cancel.Name = "BN_Cancel"
        Me.BN_Cancel.Size = New System.Drawing.Size(80, 24)
        Me.BN_Cancel.TabIndex = 13
        Me.BN_Cancel.Text = "cancel"
        '
        'C_DialogRegisterValueBase
        '
        Me.AcceptButton = Me.BN_Accept
        Me.CancelButton = Me.BN_Cancel
        Me.ClientSize = New System.Drawing.Size(344, 276)
        Me.Controls.Add(Me.BN_Apply)
        Me.Controls.Add(Me.BN_Cancel)
        Me.Controls.Add(Me.BN_Accept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "C_DialogRegisterValueBase"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub

End Class
