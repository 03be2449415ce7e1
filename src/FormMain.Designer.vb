<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MS_Main = New System.Windows.Forms.MenuStrip()
        Me.TsmFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmParameterLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmParameterSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmXramLoad = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmXramSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmDevice = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmConnection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmDeviceStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmHelp = New System.Windows.Forms.ToolStripMenuItem()
        Me.TsmInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.SS_Connection = New System.Windows.Forms.StatusStrip()
        Me.TsslConnection = New System.Windows.Forms.ToolStripStatusLabel()
        Me.TimerCycle = New System.Windows.Forms.Timer(Me.components)
        Me.MS_Main.SuspendLayout()
        Me.SS_Connection.SuspendLayout()
        Me.SuspendLayout()
        '
        'MS_Main
        '
        Me.MS_Main.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmFile, Me.TsmDevice, Me.TsmHelp})
        Me.MS_Main.Location = New System.Drawing.Point(0, 0)
        Me.MS_Main.Name = "MS_Main"
        Me.MS_Main.Size = New System.Drawing.Size(1000, 24)
        Me.MS_Main.TabIndex = 0
        '
        'TsmFile
        '
        Me.TsmFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmParameterLoad, Me.TsmParameterSave, Me.TsmXramLoad, Me.TsmXramSave, Me.TsmExit})
        Me.TsmFile.Name = "TsmFile"
        Me.TsmFile.Text = "&File"
        '
        'TsmParameterLoad
        '
        Me.TsmParameterLoad.Name = "TsmParameterLoad"
        Me.TsmParameterLoad.Text = "Load parameters..."
        '
        'TsmParameterSave
        '
        Me.TsmParameterSave.Name = "TsmParameterSave"
        Me.TsmParameterSave.Text = "Save parameters..."
        '
        'TsmXramLoad
        '
        Me.TsmXramLoad.Name = "TsmXramLoad"
        Me.TsmXramLoad.Text = "Load XRAM..."
        '
        'TsmXramSave
        '
        Me.TsmXramSave.Name = "TsmXramSave"
        Me.TsmXramSave.Text = "Save XRAM..."
        '
        'TsmExit
        '
        Me.TsmExit.Name = "TsmExit"
        Me.TsmExit.Text = "Exit"
        '
        'TsmDevice
        '
        Me.TsmDevice.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmConnection, Me.TsmDeviceStop})
        Me.TsmDevice.Name = "TsmDevice"
        Me.TsmDevice.Text = "&Drive"
        '
        'TsmConnection
        '
        Me.TsmConnection.Name = "TsmConnection"
        Me.TsmConnection.Text = "Connection..."
        '
        'TsmDeviceStop
        '
        Me.TsmDeviceStop.Name = "TsmDeviceStop"
        Me.TsmDeviceStop.Text = "Stop drive"
        '
        'TsmHelp
        '
        Me.TsmHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsmInfo})
        Me.TsmHelp.Name = "TsmHelp"
        Me.TsmHelp.Text = "&Help"
        '
        'TsmInfo
        '
        Me.TsmInfo.Name = "TsmInfo"
        Me.TsmInfo.Text = "Info..."
        '
        'SS_Connection
        '
        Me.SS_Connection.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TsslConnection})
        Me.SS_Connection.Location = New System.Drawing.Point(0, 528)
        Me.SS_Connection.Name = "SS_Connection"
        Me.SS_Connection.Size = New System.Drawing.Size(1000, 22)
        Me.SS_Connection.TabIndex = 1
        '
        'TsslConnection
        '
        Me.TsslConnection.Name = "TsslConnection"
        Me.TsslConnection.Text = "no server"
        '
        'FormMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1000, 550)
        Me.Controls.Add(Me.SS_Connection)
        Me.Controls.Add(Me.MS_Main)
        Me.MainMenuStrip = Me.MS_Main
        Me.Name = "FormMain"
        Me.Text = "ZentaZo"
        Me.MS_Main.ResumeLayout(False)
        Me.MS_Main.PerformLayout()
        Me.SS_Connection.ResumeLayout(False)
        Me.SS_Connection.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MS_Main As System.Windows.Forms.MenuStrip
    Friend WithEvents TsmFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmParameterLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmParameterSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmXramLoad As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmXramSave As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmExit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmDevice As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmConnection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmDeviceStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmHelp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TsmInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SS_Connection As System.Windows.Forms.StatusStrip
    Friend WithEvents TsslConnection As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TimerCycle As System.Windows.Forms.Timer

End Class
