<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogFeedback40
    Inherits C_DialogRegisterValueList

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGVT_Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Device As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Class As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGVT_Score As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_List As System.Windows.Forms.DataGridView

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.DGV_List = New System.Windows.Forms.DataGridView
        Me.DGVT_Number = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Device = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Description = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Class = New System.Windows.Forms.DataGridViewImageColumn
        Me.DGVT_Score = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_List
        '
        Me.DGV_List.AllowUserToAddRows = False
        Me.DGV_List.AllowUserToDeleteRows = False
        Me.DGV_List.AllowUserToResizeRows = False
        Me.DGV_List.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.DGV_List.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.DGV_List.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DGV_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVT_Number, Me.DGVT_Device, Me.DGVT_Description, Me.DGVT_Class, Me.DGVT_Score})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGV_List.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGV_List.Location = New System.Drawing.Point(4, 32)
        Me.DGV_List.MultiSelect = False
        Me.DGV_List.Name = "DGV_List"
        Me.DGV_List.RowHeadersVisible = False
        Me.DGV_List.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DGV_List.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_List.ShowCellErrors = False
        Me.DGV_List.ShowCellToolTips = False
        Me.DGV_List.ShowEditingIcon = False
        Me.DGV_List.ShowRowErrors = False
        Me.DGV_List.Size = New System.Drawing.Size(336, 176)
        Me.DGV_List.TabIndex = 2
        '
        'DGVT_Number
        '
        Me.DGVT_Number.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Number.FillWeight = 10.0!
        Me.DGVT_Number.HeaderText = "No."
        Me.DGVT_Number.Name = "DGVT_Number"
        Me.DGVT_Number.ReadOnly = True
        '
        'DGVT_Device
        '
        Me.DGVT_Device.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Device.FillWeight = 25.0!
        Me.DGVT_Device.HeaderText = "device"
        Me.DGVT_Device.Name = "DGVT_Device"
        Me.DGVT_Device.ReadOnly = True
        '
        'DGVT_Description
        '
        Me.DGVT_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Description.FillWeight = 53.0!
        Me.DGVT_Description.HeaderText = "description"
        Me.DGVT_Description.Name = "DGVT_Description"
        Me.DGVT_Description.ReadOnly = True
        '
        'DGVT_Class
        '
        Me.DGVT_Class.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Class.FillWeight = 12.0!
        Me.DGVT_Class.HeaderText = "class"
        Me.DGVT_Class.Name = "DGVT_Class"
        Me.DGVT_Class.ReadOnly = True
        Me.DGVT_Class.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVT_Class.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DGVT_Score
        '
        Me.DGVT_Score.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Score.FillWeight = 10.0!
        Me.DGVT_Score.HeaderText = "hit"
        Me.DGVT_Score.Name = "DGVT_Score"
        Me.DGVT_Score.ReadOnly = True
        '
        'DialogFeedback40
        '
        Me.AcceptButton = Me.BN_Accept
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(344, 276)
        Me.Controls.Add(Me.DGV_List)
        Me.Name = "DialogFeedback40"
        Me.Text = "DialogFeedbackList"
        Me.Controls.SetChildIndex(Me.DGV_List, 0)
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
