Imports System


Partial Class C_DeviceExplorerDeviceBase

    Inherits System.Windows.Forms.UserControl

    Private components As System.ComponentModel.IContainer

    Friend WithEvents TC_PageTree As System.Windows.Forms.TreeView
    Friend WithEvents ScopeScreen As ZentaZo.DialogScopeScreen
    Friend WithEvents PN_MessageBox As System.Windows.Forms.Panel
    Friend WithEvents TB_Message As System.Windows.Forms.TextBox
    Friend WithEvents BN_MessageOk As System.Windows.Forms.Button
    Friend WithEvents PB_Mark As System.Windows.Forms.PictureBox
    Friend WithEvents TsDeviceControl As System.Windows.Forms.ToolStrip
    Friend WithEvents SsDeviceStatus As System.Windows.Forms.StatusStrip
    Friend WithEvents TssPosition As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssSpeed As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssCurrent As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssTemperature As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssErrorCode As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents PB_PageLocation As ZentaZo.C_PageBase
    Friend WithEvents TssStatusDrive As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssStatusFlags As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TssStatusJob As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TsbReset As System.Windows.Forms.ToolStripButton

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.TC_PageTree = New System.Windows.Forms.TreeView()
        Me.PN_MessageBox = New System.Windows.Forms.Panel()
        Me.PB_Mark = New System.Windows.Forms.PictureBox()
        Me.TB_Message = New System.Windows.Forms.TextBox()
        Me.BN_MessageOk = New System.Windows.Forms.Button()
        Me.TsDeviceControl = New System.Windows.Forms.ToolStrip()
        Me.TsbReset = New System.Windows.Forms.ToolStripButton()
        Me.SsDeviceStatus = New System.Windows.Forms.StatusStrip()
        Me.TssPosition = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssSpeed = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssCurrent = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssTemperature = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssStatusDrive = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssErrorCode = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssStatusJob = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TssStatusFlags = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ScopeScreen = New ZentaZo.DialogScopeScreen()
        Me.PB_PageLocation = New ZentaZo.C_PageBase()
        Me.PN_MessageBox.SuspendLayout()
        CType(Me.PB_Mark, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TsDeviceControl.SuspendLayout()
        Me.SsDeviceStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'TC_PageTree
        '
        Me.TC_PageTree.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TC_PageTree.BackColor = System.Drawing.SystemColors.Control
        Me.TC_PageTree.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TC_PageTree.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.TC_PageTree.Indent = 19
        Me.TC_PageTree.ItemHeight = 20
        Me.TC_PageTree.Location = New System.Drawing.Point(0, 32)
        Me.TC_PageTree.Name = "TC_PageTree"
        Me.TC_PageTree.PathSeparator = "\\"
        Me.TC_PageTree.Size = New System.Drawing.Size(120, 420)
        Me.TC_PageTree.TabIndex = 21
        '
        'PN_MessageBox
        '
        Me.PN_MessageBox.BackColor = System.Drawing.SystemColors.Highlight
        Me.PN_MessageBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PN_MessageBox.Controls.Add(Me.PB_Mark)
        Me.PN_MessageBox.Controls.Add(Me.TB_Message)
        Me.PN_MessageBox.Controls.Add(Me.BN_MessageOk)
        Me.PN_MessageBox.Location = New System.Drawing.Point(120, 280)
        Me.PN_MessageBox.Name = "PN_MessageBox"
        Me.PN_MessageBox.Size = New System.Drawing.Size(320, 168)
        Me.PN_MessageBox.TabIndex = 36
        Me.PN_MessageBox.Visible = False
        '
        'PB_Mark
        '
        Me.PB_Mark.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_Mark.Location = New System.Drawing.Point(4, 4)
        Me.PB_Mark.Name = "PB_Mark"
        Me.PB_Mark.Size = New System.Drawing.Size(32, 32)
        Me.PB_Mark.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_Mark.TabIndex = 2
        Me.PB_Mark.TabStop = False
        '
        'TB_Message
        '
        Me.TB_Message.Location = New System.Drawing.Point(40, 4)
        Me.TB_Message.Multiline = True
        Me.TB_Message.Name = "TB_Message"
        Me.TB_Message.Size = New System.Drawing.Size(276, 132)
        Me.TB_Message.TabIndex = 1
        '
        'BN_MessageOk
        '
        Me.BN_MessageOk.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_MessageOk.Location = New System.Drawing.Point(240, 140)
        Me.BN_MessageOk.Name = "BN_MessageOk"
        Me.BN_MessageOk.Size = New System.Drawing.Size(75, 23)
        Me.BN_MessageOk.TabIndex = 0
        Me.BN_MessageOk.Text = "ok"
        Me.BN_MessageOk.UseVisualStyleBackColor = True
        '
        'TsDeviceControl
        '
        Me.TsDeviceControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TsDeviceControl.AutoSize = False
        Me.TsDeviceControl.Dock = System.Windows.Forms.DockStyle.None
        Me.TsDeviceControl.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.TsDeviceControl.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsbReset})
        Me.TsDeviceControl.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.TsDeviceControl.Location = New System.Drawing.Point(0, 0)
        Me.TsDeviceControl.Name = "TsDeviceControl"
        Me.TsDeviceControl.Size = New System.Drawing.Size(492, 25)
        Me.TsDeviceControl.TabIndex = 11
        '
        'TsbReset
        '
        Me.TsbReset.Alignment = System.Windows.Forms.ToolStripItemAlignment.Right
        Me.TsbReset.Image = My.Resources.Resources.ActionReset
        Me.TsbReset.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.TsbReset.Name = "TsbReset"
        Me.TsbReset.Size = New System.Drawing.Size(52, 22)
        Me.TsbReset.Text = "reset"
        '
        'SsDeviceStatus
        '
        Me.SsDeviceStatus.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SsDeviceStatus.AutoSize = False
        Me.SsDeviceStatus.Dock = System.Windows.Forms.DockStyle.None
        Me.SsDeviceStatus.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.SsDeviceStatus.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TssPosition, Me.TssSpeed, Me.TssCurrent, Me.TssTemperature, Me.TssStatusDrive, Me.TssErrorCode, Me.TssStatusJob, Me.TssStatusFlags})
        Me.SsDeviceStatus.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.Flow
        Me.SsDeviceStatus.Location = New System.Drawing.Point(0, 456)
        Me.SsDeviceStatus.Margin = New System.Windows.Forms.Padding(0, 3, 0, 2)
        Me.SsDeviceStatus.Name = "SsDeviceStatus"
        Me.SsDeviceStatus.ShowItemToolTips = True
        Me.SsDeviceStatus.Size = New System.Drawing.Size(493, 44)
        Me.SsDeviceStatus.SizingGrip = False
        Me.SsDeviceStatus.Stretch = False
        Me.SsDeviceStatus.TabIndex = 31
        '
        'TssPosition
        '
        Me.TssPosition.AutoSize = False
        Me.TssPosition.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssPosition.Name = "TssPosition"
        Me.TssPosition.Size = New System.Drawing.Size(120, 14)
        '
        'TssSpeed
        '
        Me.TssSpeed.AutoSize = False
        Me.TssSpeed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssSpeed.Name = "TssSpeed"
        Me.TssSpeed.Size = New System.Drawing.Size(120, 14)
        '
        'TssCurrent
        '
        Me.TssCurrent.AutoSize = False
        Me.TssCurrent.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssCurrent.Name = "TssCurrent"
        Me.TssCurrent.Size = New System.Drawing.Size(120, 14)
        '
        'TssTemperature
        '
        Me.TssTemperature.AutoSize = False
        Me.TssTemperature.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssTemperature.Name = "TssTemperature"
        Me.TssTemperature.Size = New System.Drawing.Size(100, 14)
        '
        'TssStatusDrive
        '
        Me.TssStatusDrive.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssStatusDrive.Name = "TssStatusDrive"
        Me.TssStatusDrive.Size = New System.Drawing.Size(0, 0)
        '
        'TssErrorCode
        '
        Me.TssErrorCode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssErrorCode.Name = "TssErrorCode"
        Me.TssErrorCode.Size = New System.Drawing.Size(0, 0)
        '
        'TssStatusJob
        '
        Me.TssStatusJob.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssStatusJob.Name = "TssStatusJob"
        Me.TssStatusJob.Size = New System.Drawing.Size(0, 0)
        '
        'TssStatusFlags
        '
        Me.TssStatusFlags.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.TssStatusFlags.Name = "TssStatusFlags"
        Me.TssStatusFlags.Size = New System.Drawing.Size(0, 0)
        '
        'ScopeScreen
        '
        Me.ScopeScreen.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ScopeScreen.BackColor = System.Drawing.SystemColors.Control
        Me.ScopeScreen.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.ScopeScreen.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ScopeScreen.Location = New System.Drawing.Point(444, 32)
        Me.ScopeScreen.MinimumSize = New System.Drawing.Size(48, 420)
        Me.ScopeScreen.Name = "ScopeScreen"
        Me.ScopeScreen.Size = New System.Drawing.Size(48, 420)
        Me.ScopeScreen.TabIndex = 23
        '
        'PB_PageLocation
        '
        Me.PB_PageLocation.Location = New System.Drawing.Point(120, 32)
        Me.PB_PageLocation.Name = "PB_PageLocation"
        Me.PB_PageLocation.Size = New System.Drawing.Size(322, 422)
        Me.PB_PageLocation.TabIndex = 22
        '
        'C_DeviceExplorerDeviceBase
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TC_PageTree)
        Me.Controls.Add(Me.ScopeScreen)
        Me.Controls.Add(Me.PN_MessageBox)
        Me.Controls.Add(Me.SsDeviceStatus)
        Me.Controls.Add(Me.TsDeviceControl)
        Me.Controls.Add(Me.PB_PageLocation)
        Me.DoubleBuffered = True
        Me.Name = "C_DeviceExplorerDeviceBase"
        Me.Size = New System.Drawing.Size(493, 500)
        Me.PN_MessageBox.ResumeLayout(False)
        Me.PN_MessageBox.PerformLayout()
        CType(Me.PB_Mark, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TsDeviceControl.ResumeLayout(False)
        Me.TsDeviceControl.PerformLayout()
        Me.SsDeviceStatus.ResumeLayout(False)
        Me.SsDeviceStatus.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
