Partial Class PageErrorHistory
    Inherits C_PageBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MyToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.DGV_History = New System.Windows.Forms.DataGridView()
        Me.DGVC_Number = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Hour = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Error = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Info0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Info1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_ErrorHistory = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Read = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Stop = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Resume = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Separator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TransferTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.DGV_History, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_ErrorHistory.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV_History
        '
        Me.DGV_History.AllowUserToAddRows = False
        Me.DGV_History.AllowUserToDeleteRows = False
        Me.DGV_History.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.DGV_History.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_History.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_History.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVC_Number, Me.DGVC_Hour, Me.DGVC_Error, Me.DGVC_Description, Me.DGVC_Info0, Me.DGVC_Info1})
        Me.DGV_History.ContextMenuStrip = Me.CMS_ErrorHistory
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_History.DefaultCellStyle = DataGridViewCellStyle3
        Me.DGV_History.EnableHeadersVisualStyles = False
        Me.DGV_History.Location = New System.Drawing.Point(0, 0)
        Me.DGV_History.Name = "DGV_History"
        Me.DGV_History.ReadOnly = True
        Me.DGV_History.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGV_History.RowHeadersVisible = False
        Me.DGV_History.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_History.ShowCellErrors = False
        Me.DGV_History.ShowEditingIcon = False
        Me.DGV_History.ShowRowErrors = False
        Me.DGV_History.Size = New System.Drawing.Size(316, 416)
        Me.DGV_History.TabIndex = 1
        '
        'DGVC_Number
        '
        Me.DGVC_Number.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGVC_Number.FillWeight = 12.0!
        Me.DGVC_Number.HeaderText = "No."
        Me.DGVC_Number.Name = "DGVC_Number"
        Me.DGVC_Number.ReadOnly = True
        Me.DGVC_Number.Width = 30
        '
        'DGVC_Hour
        '
        Me.DGVC_Hour.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGVC_Hour.FillWeight = 12.0!
        Me.DGVC_Hour.HeaderText = "hour"
        Me.DGVC_Hour.Name = "DGVC_Hour"
        Me.DGVC_Hour.ReadOnly = True
        Me.DGVC_Hour.Width = 50
        '
        'DGVC_Error
        '
        Me.DGVC_Error.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGVC_Error.FillWeight = 12.0!
        Me.DGVC_Error.HeaderText = "Error"
        Me.DGVC_Error.Name = "DGVC_Error"
        Me.DGVC_Error.ReadOnly = True
        Me.DGVC_Error.Width = 35
        '
        'DGVC_Description
        '
        Me.DGVC_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.DGVC_Description.DefaultCellStyle = DataGridViewCellStyle4
        Me.DGVC_Description.FillWeight = 64.0!
        Me.DGVC_Description.HeaderText = "Description"
        Me.DGVC_Description.Name = "DGVC_Description"
        Me.DGVC_Description.ReadOnly = True
        Me.DGVC_Description.Width = 195
        '
        'DGVC_Info0
        '
        Me.DGVC_Info0.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGVC_Info0.FillWeight = 1.0!
        Me.DGVC_Info0.HeaderText = "ErrorInfo0"
        Me.DGVC_Info0.Name = "DGVC_Info0"
        Me.DGVC_Info0.ReadOnly = True
        Me.DGVC_Info0.Width = 80
        '
        'DGVC_Info1
        '
        Me.DGVC_Info1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.DGVC_Info1.FillWeight = 1.0!
        Me.DGVC_Info1.HeaderText = "ErrorInfo1"
        Me.DGVC_Info1.Name = "DGVC_Info1"
        Me.DGVC_Info1.ReadOnly = True
        Me.DGVC_Info1.Width = 80
        '
        'CMS_ErrorHistory
        '
        Me.CMS_ErrorHistory.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Read, Me.TSMI_Stop, Me.TSMI_Resume, Me.TSMI_Separator1, Me.TSMI_Copy})
        Me.CMS_ErrorHistory.Name = "CMS_RegisterList"
        Me.CMS_ErrorHistory.Size = New System.Drawing.Size(164, 120)
        '
        'TSMI_Read
        '
        Me.TSMI_Read.Name = "TSMI_Read"
        Me.TSMI_Read.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Read.Text = "read from device"
        '
        'TSMI_Stop
        '
        Me.TSMI_Stop.Name = "TSMI_Stop"
        Me.TSMI_Stop.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Stop.Text = "stop"
        '
        'TSMI_Resume
        '
        Me.TSMI_Resume.Name = "TSMI_Resume"
        Me.TSMI_Resume.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Resume.Text = "resume"
        '
        'TSMI_Separator1
        '
        Me.TSMI_Separator1.Name = "TSMI_Separator1"
        Me.TSMI_Separator1.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_Copy
        '
        Me.TSMI_Copy.Name = "TSMI_Copy"
        Me.TSMI_Copy.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Copy.Text = "copy"
        '
        'TransferTimer
        '
        '
        'PageErrorHistory
        '
        Me.Controls.Add(Me.DGV_History)
        Me.Name = "PageErrorHistory"
        Me.Size = New System.Drawing.Size(320, 420)
        CType(Me.DGV_History, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_ErrorHistory.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents MyToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents DGV_History As System.Windows.Forms.DataGridView
    Friend WithEvents CMS_ErrorHistory As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Read As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Stop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Resume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Separator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGVC_Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Hour As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Error As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Info0 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Info1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TransferTimer As System.Windows.Forms.Timer
End Class
