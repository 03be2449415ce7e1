<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterValueFields
    Inherits ZentaZo.C_DialogRegisterValueList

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

    Friend WithEvents DGV_List As System.Windows.Forms.DataGridView
    Friend WithEvents DGVC_Checked As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGVC_Value As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Description As System.Windows.Forms.DataGridViewTextBoxColumn
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterValueFields))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DGV_List = New System.Windows.Forms.DataGridView()
        Me.DGVC_Checked = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.DGVC_Value = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Description = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DGV_List
        '
        Me.DGV_List.AllowUserToAddRows = False
        Me.DGV_List.AllowUserToDeleteRows = False
        Me.DGV_List.AllowUserToResizeRows = False
        Me.DGV_List.ClipboardCopyMode = System.Windows.Forms.DataGridViewClipboardCopyMode.Disable
        Me.DGV_List.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVC_Checked, Me.DGVC_Value, Me.DGVC_Unit, Me.DGVC_Description})
        resources.ApplyResources(Me.DGV_List, "DGV_List")
        Me.DGV_List.MultiSelect = False
        Me.DGV_List.Name = "DGV_List"
        Me.DGV_List.RowHeadersVisible = False
        Me.DGV_List.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_List.ShowCellErrors = False
        Me.DGV_List.ShowEditingIcon = False
        Me.DGV_List.ShowRowErrors = False
        '
        'DGVC_Checked
        '
        Me.DGVC_Checked.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Checked.FillWeight = 10.0!
        resources.ApplyResources(Me.DGVC_Checked, "DGVC_Checked")
        Me.DGVC_Checked.Name = "DGVC_Checked"
        '
        'DGVC_Value
        '
        Me.DGVC_Value.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DGVC_Value.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGVC_Value.FillWeight = 20.0!
        resources.ApplyResources(Me.DGVC_Value, "DGVC_Value")
        Me.DGVC_Value.Name = "DGVC_Value"
        '
        'DGVC_Unit
        '
        Me.DGVC_Unit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Unit.FillWeight = 10.0!
        resources.ApplyResources(Me.DGVC_Unit, "DGVC_Unit")
        Me.DGVC_Unit.Name = "DGVC_Unit"
        Me.DGVC_Unit.ReadOnly = True
        '
        'DGVC_Description
        '
        Me.DGVC_Description.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Description.FillWeight = 60.0!
        resources.ApplyResources(Me.DGVC_Description, "DGVC_Description")
        Me.DGVC_Description.Name = "DGVC_Description"
        Me.DGVC_Description.ReadOnly = True
        '
        'DialogRegisterValueFields
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.DGV_List)
        Me.Name = "DialogRegisterValueFields"
        Me.Controls.SetChildIndex(Me.DGV_List, 0)
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
