Partial Class C_PageMemoryCellListBase
    Inherits C_PageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGV_Register As System.Windows.Forms.DataGridView
    Friend WithEvents CMS_RegisterList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSS2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Load As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Save As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Read As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Write As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_EnableEdit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Stop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DGC_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGC_Address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGC_ActualValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGC_DesiredValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGC_Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TSMI_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Resume As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.DGV_Register = New System.Windows.Forms.DataGridView()
        Me.DGC_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGC_Address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGC_ActualValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGC_DesiredValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGC_Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_RegisterList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_Read = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Write = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Stop = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Resume = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Load = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Save = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_SelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSS2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_EnableEdit = New System.Windows.Forms.ToolStripMenuItem()
        CType(Me.DGV_Register, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_RegisterList.SuspendLayout()
        Me.SuspendLayout()
        '
        'DGV_Register
        '
        Me.DGV_Register.AllowDrop = True
        Me.DGV_Register.AllowUserToAddRows = False
        Me.DGV_Register.AllowUserToDeleteRows = False
        Me.DGV_Register.AllowUserToResizeRows = False
        Me.DGV_Register.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_Register.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGC_Name, Me.DGC_Address, Me.DGC_ActualValue, Me.DGC_DesiredValue, Me.DGC_Unit})
        Me.DGV_Register.ContextMenuStrip = Me.CMS_RegisterList
        Me.DGV_Register.Location = New System.Drawing.Point(3, 4)
        Me.DGV_Register.Name = "DGV_Register"
        Me.DGV_Register.RowHeadersVisible = False
        Me.DGV_Register.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Register.Size = New System.Drawing.Size(314, 368)
        Me.DGV_Register.TabIndex = 0
        '
        'DGC_Name
        '
        Me.DGC_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGC_Name.FillWeight = 35.0!
        Me.DGC_Name.HeaderText = "Name"
        Me.DGC_Name.Name = "DGC_Name"
        Me.DGC_Name.ReadOnly = True
        Me.DGC_Name.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'DGC_Address
        '
        Me.DGC_Address.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGC_Address.FillWeight = 15.0!
        Me.DGC_Address.HeaderText = "Address"
        Me.DGC_Address.Name = "DGC_Address"
        Me.DGC_Address.ReadOnly = True
        '
        'DGC_ActualValue
        '
        Me.DGC_ActualValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGC_ActualValue.FillWeight = 15.0!
        Me.DGC_ActualValue.HeaderText = "read"
        Me.DGC_ActualValue.Name = "DGC_ActualValue"
        Me.DGC_ActualValue.ReadOnly = True
        '
        'DGC_DesiredValue
        '
        Me.DGC_DesiredValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGC_DesiredValue.FillWeight = 15.0!
        Me.DGC_DesiredValue.HeaderText = "write"
        Me.DGC_DesiredValue.Name = "DGC_DesiredValue"
        Me.DGC_DesiredValue.ReadOnly = True
        '
        'DGC_Unit
        '
        Me.DGC_Unit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGC_Unit.FillWeight = 15.0!
        Me.DGC_Unit.HeaderText = "Unit"
        Me.DGC_Unit.Name = "DGC_Unit"
        Me.DGC_Unit.ReadOnly = True
        '
        'CMS_RegisterList
        '
        Me.CMS_RegisterList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_Read, Me.TSMI_Write, Me.TSMI_Stop, Me.TSMI_Resume, Me.ToolStripSeparator2, Me.TSMI_Load, Me.TSMI_Save, Me.ToolStripSeparator1, Me.TSMI_Copy, Me.TSMI_Paste, Me.TSMI_Delete, Me.ToolStripSeparator3, Me.TSMI_SelectAll, Me.TSS2, Me.TSMI_Properties, Me.TSMI_EnableEdit})
        Me.CMS_RegisterList.Name = "CMS_RegisterList"
        Me.CMS_RegisterList.Size = New System.Drawing.Size(164, 292)
        '
        'TSMI_Read
        '
        Me.TSMI_Read.Name = "TSMI_Read"
        Me.TSMI_Read.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Read.Text = "read from device"
        '
        'TSMI_Write
        '
        Me.TSMI_Write.Name = "TSMI_Write"
        Me.TSMI_Write.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Write.Text = "write to device"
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_Load
        '
        Me.TSMI_Load.Name = "TSMI_Load"
        Me.TSMI_Load.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Load.Text = "load from file ..."
        '
        'TSMI_Save
        '
        Me.TSMI_Save.Name = "TSMI_Save"
        Me.TSMI_Save.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Save.Text = "save to file ..."
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_Copy
        '
        Me.TSMI_Copy.Name = "TSMI_Copy"
        Me.TSMI_Copy.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Copy.Text = "copy"
        '
        'TSMI_Paste
        '
        Me.TSMI_Paste.Name = "TSMI_Paste"
        Me.TSMI_Paste.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Paste.Text = "paste"
        '
        'TSMI_Delete
        '
        Me.TSMI_Delete.Name = "TSMI_Delete"
        Me.TSMI_Delete.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Delete.Text = "delete"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_SelectAll
        '
        Me.TSMI_SelectAll.Name = "TSMI_SelectAll"
        Me.TSMI_SelectAll.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_SelectAll.Text = "select all"
        '
        'TSS2
        '
        Me.TSS2.Name = "TSS2"
        Me.TSS2.Size = New System.Drawing.Size(160, 6)
        '
        'TSMI_Properties
        '
        Me.TSMI_Properties.Enabled = False
        Me.TSMI_Properties.Name = "TSMI_Properties"
        Me.TSMI_Properties.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_Properties.Text = "properties ..."
        '
        'TSMI_EnableEdit
        '
        Me.TSMI_EnableEdit.CheckOnClick = True
        Me.TSMI_EnableEdit.Name = "TSMI_EnableEdit"
        Me.TSMI_EnableEdit.Size = New System.Drawing.Size(163, 22)
        Me.TSMI_EnableEdit.Text = "enable edit"
        '
        'C_PageMemoryCellListBase
        '
        Me.Controls.Add(Me.DGV_Register)
        Me.Name = "C_PageMemoryCellListBase"
        Me.Size = New System.Drawing.Size(320, 420)
        CType(Me.DGV_Register, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_RegisterList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
