<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class C_PageMonitorBaseV3
    Inherits ZentaZo.C_PageBase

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

    'Hinweis: Die folgende Prozedur ist für den Windows Form Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.RTB_Comment = New System.Windows.Forms.RichTextBox()
        Me.DGV_Register = New System.Windows.Forms.DataGridView()
        Me.ColumnRegister = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.IoClass = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColumnValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnUnit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CMS_RegisterList = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_UnitUser = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_UnitRaw = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_UnitHex = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSS_Separator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_EditValue = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSS_Separator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_DeleteRegister = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_SelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Properties = New System.Windows.Forms.ToolStripMenuItem()
        Me.PB_Image = New System.Windows.Forms.PictureBox()
        CType(Me.DGV_Register, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CMS_RegisterList.SuspendLayout()
        CType(Me.PB_Image, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RTB_Comment
        '
        Me.RTB_Comment.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.RTB_Comment.Location = New System.Drawing.Point(0, 48)
        Me.RTB_Comment.Name = "RTB_Comment"
        Me.RTB_Comment.ReadOnly = True
        Me.RTB_Comment.Size = New System.Drawing.Size(322, 52)
        Me.RTB_Comment.TabIndex = 2
        Me.RTB_Comment.Text = ""
        '
        'DGV_Register
        '
        Me.DGV_Register.AllowUserToAddRows = False
        Me.DGV_Register.AllowUserToDeleteRows = False
        Me.DGV_Register.AllowUserToResizeRows = False
        Me.DGV_Register.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DGV_Register.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.EnableWithoutHeaderText
        Me.DGV_Register.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.DGV_Register.ColumnHeadersVisible = False
        Me.DGV_Register.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnRegister, Me.IoClass, Me.ColumnValue, Me.ColumnUnit})
        Me.DGV_Register.ContextMenuStrip = Me.CMS_RegisterList
        Me.DGV_Register.Cursor = System.Windows.Forms.Cursors.Default
        Me.DGV_Register.EnableHeadersVisualStyles = False
        Me.DGV_Register.Location = New System.Drawing.Point(0, 100)
        Me.DGV_Register.Name = "DGV_Register"
        Me.DGV_Register.ReadOnly = True
        Me.DGV_Register.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.None
        Me.DGV_Register.RowHeadersVisible = False
        Me.DGV_Register.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.DGV_Register.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_Register.ShowCellErrors = False
        Me.DGV_Register.ShowRowErrors = False
        Me.DGV_Register.Size = New System.Drawing.Size(322, 322)
        Me.DGV_Register.TabIndex = 3
        '
        'ColumnRegister
        '
        Me.ColumnRegister.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnRegister.FillWeight = 30.0!
        Me.ColumnRegister.HeaderText = ""
        Me.ColumnRegister.Name = "ColumnRegister"
        Me.ColumnRegister.ReadOnly = True
        Me.ColumnRegister.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'IoClass
        '
        Me.IoClass.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.IoClass.FillWeight = 6.0!
        Me.IoClass.HeaderText = ""
        Me.IoClass.Image = My.Resources.Resources.IoClassHeader
        Me.IoClass.Name = "IoClass"
        Me.IoClass.ReadOnly = True
        '
        'ColumnValue
        '
        Me.ColumnValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnValue.FillWeight = 49.0!
        Me.ColumnValue.HeaderText = ""
        Me.ColumnValue.Name = "ColumnValue"
        Me.ColumnValue.ReadOnly = True
        Me.ColumnValue.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnUnit
        '
        Me.ColumnUnit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.ColumnUnit.FillWeight = 15.0!
        Me.ColumnUnit.HeaderText = ""
        Me.ColumnUnit.Name = "ColumnUnit"
        Me.ColumnUnit.ReadOnly = True
        Me.ColumnUnit.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'CMS_RegisterList
        '
        Me.CMS_RegisterList.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_UnitUser, Me.TSMI_UnitRaw, Me.TSMI_UnitHex, Me.TSS_Separator2, Me.TSMI_EditValue, Me.TSMI_Copy, Me.TSS_Separator3, Me.TSMI_DeleteRegister, Me.ToolStripSeparator1, Me.TSMI_SelectAll, Me.ToolStripMenuItem1, Me.TSMI_Properties})
        Me.CMS_RegisterList.Name = "CMS_RegisterList"
        Me.CMS_RegisterList.Size = New System.Drawing.Size(188, 226)
        '
        'TSMI_UnitUser
        '
        Me.TSMI_UnitUser.Name = "TSMI_UnitUser"
        Me.TSMI_UnitUser.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_UnitUser.Text = "show user unit values"
        '
        'TSMI_UnitRaw
        '
        Me.TSMI_UnitRaw.Name = "TSMI_UnitRaw"
        Me.TSMI_UnitRaw.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_UnitRaw.Text = "show raw values"
        '
        'TSMI_UnitHex
        '
        Me.TSMI_UnitHex.Name = "TSMI_UnitHex"
        Me.TSMI_UnitHex.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_UnitHex.Text = "show hex values"
        '
        'TSS_Separator2
        '
        Me.TSS_Separator2.Name = "TSS_Separator2"
        Me.TSS_Separator2.Size = New System.Drawing.Size(184, 6)
        '
        'TSMI_EditValue
        '
        Me.TSMI_EditValue.Name = "TSMI_EditValue"
        Me.TSMI_EditValue.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_EditValue.Text = "edit"
        '
        'TSMI_Copy
        '
        Me.TSMI_Copy.Name = "TSMI_Copy"
        Me.TSMI_Copy.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_Copy.Text = "copy"
        '
        'TSS_Separator3
        '
        Me.TSS_Separator3.Name = "TSS_Separator3"
        Me.TSS_Separator3.Size = New System.Drawing.Size(184, 6)
        '
        'TSMI_DeleteRegister
        '
        Me.TSMI_DeleteRegister.Name = "TSMI_DeleteRegister"
        Me.TSMI_DeleteRegister.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_DeleteRegister.Text = "delete entry"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(184, 6)
        '
        'TSMI_SelectAll
        '
        Me.TSMI_SelectAll.Name = "TSMI_SelectAll"
        Me.TSMI_SelectAll.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_SelectAll.Text = "select all"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(184, 6)
        '
        'TSMI_Properties
        '
        Me.TSMI_Properties.Name = "TSMI_Properties"
        Me.TSMI_Properties.Size = New System.Drawing.Size(187, 22)
        Me.TSMI_Properties.Text = "properties ..."
        '
        'PB_Image
        '
        Me.PB_Image.Location = New System.Drawing.Point(0, 0)
        Me.PB_Image.Name = "PB_Image"
        Me.PB_Image.Size = New System.Drawing.Size(322, 50)
        Me.PB_Image.TabIndex = 1
        Me.PB_Image.TabStop = False
        '
        'C_PageMonitorBaseV3
        '
        Me.Controls.Add(Me.PB_Image)
        Me.Controls.Add(Me.RTB_Comment)
        Me.Controls.Add(Me.DGV_Register)
        Me.Name = "C_PageMonitorBaseV3"
        CType(Me.DGV_Register, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CMS_RegisterList.ResumeLayout(False)
        CType(Me.PB_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents RTB_Comment As System.Windows.Forms.RichTextBox
    Friend WithEvents DGV_Register As System.Windows.Forms.DataGridView
    Friend WithEvents CMS_RegisterList As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_Copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Properties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSS_Separator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSS_Separator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_UnitUser As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_UnitRaw As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_EditValue As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_DeleteRegister As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents PB_Image As System.Windows.Forms.PictureBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_SelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ColumnRegister As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents IoClass As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ColumnValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TSMI_UnitHex As System.Windows.Forms.ToolStripMenuItem
End Class
