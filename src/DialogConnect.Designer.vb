Partial Class DialogConnect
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.GB_ServerSetting = New System.Windows.Forms.GroupBox()
        Me.CB_ReStart = New System.Windows.Forms.CheckBox()
        Me.RB_ServerNothing = New System.Windows.Forms.RadioButton()
        Me.LB_IpAddress = New System.Windows.Forms.Label()
        Me.RB_ServerLocal = New System.Windows.Forms.RadioButton()
        Me.TB_IPAddress = New System.Windows.Forms.TextBox()
        Me.RB_ServerNetwork = New System.Windows.Forms.RadioButton()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.NUD_DriveAddress = New System.Windows.Forms.NumericUpDown()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.NUD_RefreshTime = New System.Windows.Forms.NumericUpDown()
        Me.GB_NovobusConn = New System.Windows.Forms.GroupBox()
        Me.CB_PortList = New System.Windows.Forms.ComboBox()
        Me.BN_Accept = New System.Windows.Forms.Button()
        Me.BN_Cancel = New System.Windows.Forms.Button()
        Me.SerialPort1 = New System.IO.Ports.SerialPort(Me.components)
        Me.GB_ServerSetting.SuspendLayout()
        CType(Me.NUD_DriveAddress, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NUD_RefreshTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_NovobusConn.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_ServerSetting
        '
        Me.GB_ServerSetting.Controls.Add(Me.CB_ReStart)
        Me.GB_ServerSetting.Controls.Add(Me.RB_ServerNothing)
        Me.GB_ServerSetting.Controls.Add(Me.LB_IpAddress)
        Me.GB_ServerSetting.Controls.Add(Me.RB_ServerLocal)
        Me.GB_ServerSetting.Controls.Add(Me.TB_IPAddress)
        Me.GB_ServerSetting.Controls.Add(Me.RB_ServerNetwork)
        Me.GB_ServerSetting.Location = New System.Drawing.Point(8, 102)
        Me.GB_ServerSetting.Name = "GB_ServerSetting"
        Me.GB_ServerSetting.Size = New System.Drawing.Size(344, 88)
        Me.GB_ServerSetting.TabIndex = 2
        Me.GB_ServerSetting.TabStop = False
        Me.GB_ServerSetting.Text = "Server setting"
        '
        'CB_ReStart
        '
        Me.CB_ReStart.Location = New System.Drawing.Point(228, 56)
        Me.CB_ReStart.Name = "CB_ReStart"
        Me.CB_ReStart.Size = New System.Drawing.Size(104, 20)
        Me.CB_ReStart.TabIndex = 8
        Me.CB_ReStart.Text = "restart"
        Me.CB_ReStart.UseVisualStyleBackColor = True
        '
        'RB_ServerNothing
        '
        Me.RB_ServerNothing.Location = New System.Drawing.Point(8, 24)
        Me.RB_ServerNothing.Name = "RB_ServerNothing"
        Me.RB_ServerNothing.Size = New System.Drawing.Size(104, 20)
        Me.RB_ServerNothing.TabIndex = 4
        Me.RB_ServerNothing.TabStop = True
        Me.RB_ServerNothing.Text = "no server"
        Me.RB_ServerNothing.UseVisualStyleBackColor = True
        '
        'LB_IpAddress
        '
        Me.LB_IpAddress.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_IpAddress.Location = New System.Drawing.Point(8, 56)
        Me.LB_IpAddress.Name = "LB_IpAddress"
        Me.LB_IpAddress.Size = New System.Drawing.Size(104, 20)
        Me.LB_IpAddress.TabIndex = 0
        Me.LB_IpAddress.Text = "IP Address"
        Me.LB_IpAddress.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RB_ServerLocal
        '
        Me.RB_ServerLocal.Checked = True
        Me.RB_ServerLocal.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RB_ServerLocal.Location = New System.Drawing.Point(120, 24)
        Me.RB_ServerLocal.Name = "RB_ServerLocal"
        Me.RB_ServerLocal.Size = New System.Drawing.Size(104, 20)
        Me.RB_ServerLocal.TabIndex = 5
        Me.RB_ServerLocal.TabStop = True
        Me.RB_ServerLocal.Text = "Local computer"
        '
        'TB_IPAddress
        '
        Me.TB_IPAddress.Location = New System.Drawing.Point(116, 56)
        Me.TB_IPAddress.Name = "TB_IPAddress"
        Me.TB_IPAddress.Size = New System.Drawing.Size(98, 20)
        Me.TB_IPAddress.TabIndex = 7
        Me.TB_IPAddress.Text = "127.0.0.1"
        '
        'RB_ServerNetwork
        '
        Me.RB_ServerNetwork.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RB_ServerNetwork.Location = New System.Drawing.Point(232, 24)
        Me.RB_ServerNetwork.Name = "RB_ServerNetwork"
        Me.RB_ServerNetwork.Size = New System.Drawing.Size(104, 20)
        Me.RB_ServerNetwork.TabIndex = 6
        Me.RB_ServerNetwork.TabStop = True
        Me.RB_ServerNetwork.Text = "Network"
        '
        'Label16
        '
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(6, 55)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(104, 20)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "Refresh rate"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_DriveAddress
        '
        Me.NUD_DriveAddress.Location = New System.Drawing.Point(118, 26)
        Me.NUD_DriveAddress.Maximum = New Decimal(New Integer() {255, 0, 0, 0})
        Me.NUD_DriveAddress.Name = "NUD_DriveAddress"
        Me.NUD_DriveAddress.Size = New System.Drawing.Size(100, 20)
        Me.NUD_DriveAddress.TabIndex = 1
        '
        'Label17
        '
        Me.Label17.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label17.Location = New System.Drawing.Point(224, 53)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(24, 20)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "ms"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label15.Location = New System.Drawing.Point(6, 26)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(104, 20)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "Drive address"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NUD_RefreshTime
        '
        Me.NUD_RefreshTime.Increment = New Decimal(New Integer() {50, 0, 0, 0})
        Me.NUD_RefreshTime.Location = New System.Drawing.Point(118, 55)
        Me.NUD_RefreshTime.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NUD_RefreshTime.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NUD_RefreshTime.Name = "NUD_RefreshTime"
        Me.NUD_RefreshTime.Size = New System.Drawing.Size(100, 20)
        Me.NUD_RefreshTime.TabIndex = 3
        Me.NUD_RefreshTime.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'GB_NovobusConn
        '
        Me.GB_NovobusConn.Controls.Add(Me.CB_PortList)
        Me.GB_NovobusConn.Controls.Add(Me.Label16)
        Me.GB_NovobusConn.Controls.Add(Me.NUD_DriveAddress)
        Me.GB_NovobusConn.Controls.Add(Me.Label17)
        Me.GB_NovobusConn.Controls.Add(Me.Label15)
        Me.GB_NovobusConn.Controls.Add(Me.NUD_RefreshTime)
        Me.GB_NovobusConn.Location = New System.Drawing.Point(8, 8)
        Me.GB_NovobusConn.Name = "GB_NovobusConn"
        Me.GB_NovobusConn.Size = New System.Drawing.Size(344, 88)
        Me.GB_NovobusConn.TabIndex = 1
        Me.GB_NovobusConn.TabStop = False
        Me.GB_NovobusConn.Text = "Novobus connection"
        '
        'CB_PortList
        '
        Me.CB_PortList.FormattingEnabled = True
        Me.CB_PortList.Location = New System.Drawing.Point(222, 24)
        Me.CB_PortList.Name = "CB_PortList"
        Me.CB_PortList.Size = New System.Drawing.Size(114, 21)
        Me.CB_PortList.TabIndex = 2
        Me.CB_PortList.Visible = False
        '
        'BN_Accept
        '
        Me.BN_Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BN_Accept.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Accept.Location = New System.Drawing.Point(188, 196)
        Me.BN_Accept.Name = "BN_Accept"
        Me.BN_Accept.Size = New System.Drawing.Size(75, 20)
        Me.BN_Accept.TabIndex = 3
        Me.BN_Accept.Text = "Ok"
        '
        'BN_Cancel
        '
        Me.BN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BN_Cancel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.BN_Cancel.Location = New System.Drawing.Point(273, 196)
        Me.BN_Cancel.Name = "BN_Cancel"
        Me.BN_Cancel.Size = New System.Drawing.Size(75, 20)
        Me.BN_Cancel.TabIndex = 4
        Me.BN_Cancel.Text = "Cancel"
        '
        'DialogConnect
        '
        Me.AcceptButton = Me.BN_Accept
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.AutoSize = True
        Me.CancelButton = Me.BN_Cancel
        Me.ClientSize = New System.Drawing.Size(362, 224)
        Me.Controls.Add(Me.BN_Accept)
        Me.Controls.Add(Me.GB_NovobusConn)
        Me.Controls.Add(Me.GB_ServerSetting)
        Me.Controls.Add(Me.BN_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.Name = "DialogConnect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Novobus connection"
        Me.TopMost = True
        Me.GB_ServerSetting.ResumeLayout(False)
        Me.GB_ServerSetting.PerformLayout()
        CType(Me.NUD_DriveAddress, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NUD_RefreshTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_NovobusConn.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_ServerSetting As System.Windows.Forms.GroupBox
    Friend WithEvents LB_IpAddress As System.Windows.Forms.Label
    Friend WithEvents RB_ServerLocal As System.Windows.Forms.RadioButton
    Friend WithEvents TB_IPAddress As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NUD_DriveAddress As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents GB_NovobusConn As System.Windows.Forms.GroupBox
    Friend WithEvents BN_Accept As System.Windows.Forms.Button
    Friend WithEvents NUD_RefreshTime As System.Windows.Forms.NumericUpDown
    Friend WithEvents RB_ServerNetwork As System.Windows.Forms.RadioButton
    Friend WithEvents SerialPort1 As System.IO.Ports.SerialPort
    Friend WithEvents CB_PortList As System.Windows.Forms.ComboBox
    Friend WithEvents RB_ServerNothing As System.Windows.Forms.RadioButton
    Friend WithEvents CB_ReStart As System.Windows.Forms.CheckBox
    Friend WithEvents BN_Cancel As System.Windows.Forms.Button

End Class
