<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogLogger
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BN_Accept = New System.Windows.Forms.Button
        Me.LB_LogFile = New System.Windows.Forms.Label
        Me.TB_FileName = New System.Windows.Forms.TextBox
        Me.TB_TimeNow = New System.Windows.Forms.TextBox
        Me.NUD_TimeStep = New System.Windows.Forms.NumericUpDown
        Me.TB_StartTime = New System.Windows.Forms.TextBox
        Me.LB_TimeStep = New System.Windows.Forms.Label
        Me.LB_TimeStart = New System.Windows.Forms.Label
        Me.LB_TimeNow = New System.Windows.Forms.Label
        Me.CB_Run = New System.Windows.Forms.CheckBox
        Me.TB_Comment = New System.Windows.Forms.TextBox
        Me.BN_FileSelection = New System.Windows.Forms.Button
        CType(Me.NUD_TimeStep, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'BN_Accept
        '
        Me.BN_Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BN_Accept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Accept.Location = New System.Drawing.Point(304, 234)
        Me.BN_Accept.Name = "BN_Accept"
        Me.BN_Accept.Size = New System.Drawing.Size(75, 20)
        Me.BN_Accept.TabIndex = 5
        Me.BN_Accept.Text = "close"
        '
        'LB_LogFile
        '
        Me.LB_LogFile.AutoSize = True
        Me.LB_LogFile.Location = New System.Drawing.Point(12, 9)
        Me.LB_LogFile.Name = "LB_LogFile"
        Me.LB_LogFile.Size = New System.Drawing.Size(37, 13)
        Me.LB_LogFile.TabIndex = 999
        Me.LB_LogFile.Text = "log file"
        '
        'TB_FileName
        '
        Me.TB_FileName.Location = New System.Drawing.Point(83, 6)
        Me.TB_FileName.Name = "TB_FileName"
        Me.TB_FileName.Size = New System.Drawing.Size(235, 20)
        Me.TB_FileName.TabIndex = 1
        '
        'TB_TimeNow
        '
        Me.TB_TimeNow.BackColor = System.Drawing.SystemColors.Control
        Me.TB_TimeNow.Location = New System.Drawing.Point(243, 58)
        Me.TB_TimeNow.Name = "TB_TimeNow"
        Me.TB_TimeNow.Size = New System.Drawing.Size(75, 20)
        Me.TB_TimeNow.TabIndex = 999
        Me.TB_TimeNow.Text = "---"
        Me.TB_TimeNow.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'NUD_TimeStep
        '
        Me.NUD_TimeStep.Location = New System.Drawing.Point(83, 32)
        Me.NUD_TimeStep.Maximum = New Decimal(New Integer() {60, 0, 0, 0})
        Me.NUD_TimeStep.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_TimeStep.Name = "NUD_TimeStep"
        Me.NUD_TimeStep.Size = New System.Drawing.Size(75, 20)
        Me.NUD_TimeStep.TabIndex = 2
        Me.NUD_TimeStep.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.NUD_TimeStep.UpDownAlign = System.Windows.Forms.LeftRightAlignment.Left
        Me.NUD_TimeStep.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'TB_StartTime
        '
        Me.TB_StartTime.BackColor = System.Drawing.SystemColors.Control
        Me.TB_StartTime.Location = New System.Drawing.Point(83, 58)
        Me.TB_StartTime.Name = "TB_StartTime"
        Me.TB_StartTime.Size = New System.Drawing.Size(75, 20)
        Me.TB_StartTime.TabIndex = 999
        Me.TB_StartTime.Text = "---"
        Me.TB_StartTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'LB_TimeStep
        '
        Me.LB_TimeStep.AutoSize = True
        Me.LB_TimeStep.Location = New System.Drawing.Point(12, 34)
        Me.LB_TimeStep.Name = "LB_TimeStep"
        Me.LB_TimeStep.Size = New System.Drawing.Size(63, 13)
        Me.LB_TimeStep.TabIndex = 999
        Me.LB_TimeStep.Text = "time step [s]"
        '
        'LB_TimeStart
        '
        Me.LB_TimeStart.AutoSize = True
        Me.LB_TimeStart.Location = New System.Drawing.Point(13, 61)
        Me.LB_TimeStart.Name = "LB_TimeStart"
        Me.LB_TimeStart.Size = New System.Drawing.Size(49, 13)
        Me.LB_TimeStart.TabIndex = 999
        Me.LB_TimeStart.Text = "start time"
        '
        'LB_TimeNow
        '
        Me.LB_TimeNow.AutoSize = True
        Me.LB_TimeNow.Location = New System.Drawing.Point(173, 61)
        Me.LB_TimeNow.Name = "LB_TimeNow"
        Me.LB_TimeNow.Size = New System.Drawing.Size(44, 13)
        Me.LB_TimeNow.TabIndex = 999
        Me.LB_TimeNow.Text = "run time"
        '
        'CB_Run
        '
        Me.CB_Run.Appearance = System.Windows.Forms.Appearance.Button
        Me.CB_Run.Location = New System.Drawing.Point(223, 234)
        Me.CB_Run.Name = "CB_Run"
        Me.CB_Run.Size = New System.Drawing.Size(75, 20)
        Me.CB_Run.TabIndex = 4
        Me.CB_Run.Text = "run"
        Me.CB_Run.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CB_Run.UseVisualStyleBackColor = True
        '
        'TB_Comment
        '
        Me.TB_Comment.Location = New System.Drawing.Point(16, 84)
        Me.TB_Comment.Multiline = True
        Me.TB_Comment.Name = "TB_Comment"
        Me.TB_Comment.Size = New System.Drawing.Size(363, 144)
        Me.TB_Comment.TabIndex = 3
        '
        'BN_FileSelection
        '
        Me.BN_FileSelection.Location = New System.Drawing.Point(325, 6)
        Me.BN_FileSelection.Name = "BN_FileSelection"
        Me.BN_FileSelection.Size = New System.Drawing.Size(47, 23)
        Me.BN_FileSelection.TabIndex = 1000
        Me.BN_FileSelection.Text = "..."
        Me.BN_FileSelection.UseVisualStyleBackColor = True
        '
        'DialogLogger
        '
        Me.AcceptButton = Me.BN_Accept
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 266)
        Me.Controls.Add(Me.BN_FileSelection)
        Me.Controls.Add(Me.TB_Comment)
        Me.Controls.Add(Me.CB_Run)
        Me.Controls.Add(Me.LB_TimeNow)
        Me.Controls.Add(Me.LB_TimeStart)
        Me.Controls.Add(Me.BN_Accept)
        Me.Controls.Add(Me.LB_TimeStep)
        Me.Controls.Add(Me.LB_LogFile)
        Me.Controls.Add(Me.TB_StartTime)
        Me.Controls.Add(Me.TB_FileName)
        Me.Controls.Add(Me.NUD_TimeStep)
        Me.Controls.Add(Me.TB_TimeNow)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogLogger"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Register list"
        CType(Me.NUD_TimeStep, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BN_Accept As System.Windows.Forms.Button
    Friend WithEvents LB_LogFile As System.Windows.Forms.Label
    Friend WithEvents TB_FileName As System.Windows.Forms.TextBox
    Friend WithEvents TB_TimeNow As System.Windows.Forms.TextBox
    Friend WithEvents NUD_TimeStep As System.Windows.Forms.NumericUpDown
    Friend WithEvents TB_StartTime As System.Windows.Forms.TextBox
    Friend WithEvents LB_TimeStep As System.Windows.Forms.Label
    Friend WithEvents LB_TimeStart As System.Windows.Forms.Label
    Friend WithEvents LB_TimeNow As System.Windows.Forms.Label
    Friend WithEvents CB_Run As System.Windows.Forms.CheckBox
    Friend WithEvents BN_FileSelection As System.Windows.Forms.Button
    Friend WithEvents TB_Comment As System.Windows.Forms.TextBox
End Class
