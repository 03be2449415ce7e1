<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterDescription
    Inherits C_DialogRegisterValueList

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'La description de procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterDescription))
        Me.DGV_List = New System.Windows.Forms.DataGridView()
        Me.DGVC_Address = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Class = New System.Windows.Forms.DataGridViewImageColumn()
        Me.DGVC_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Unit = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Hit = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.DGV_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVC_Address, Me.DGVC_Class, Me.DGVC_Name, Me.DGVC_Unit, Me.DGVC_Hit})
        resources.ApplyResources(Me.DGV_List, "DGV_List")
        Me.DGV_List.MultiSelect = False
        Me.DGV_List.Name = "DGV_List"
        Me.DGV_List.ReadOnly = True
        Me.DGV_List.RowHeadersVisible = False
        Me.DGV_List.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_List.ShowCellErrors = False
        Me.DGV_List.ShowEditingIcon = False
        Me.DGV_List.ShowRowErrors = False
        '
        'DGVC_Address
        '
        Me.DGVC_Address.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Address.FillWeight = 15.0!
        resources.ApplyResources(Me.DGVC_Address, "DGVC_Address")
        Me.DGVC_Address.Name = "DGVC_Address"
        Me.DGVC_Address.ReadOnly = True
        '
        'DGVC_Class
        '
        Me.DGVC_Class.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Class.FillWeight = 15.0!
        resources.ApplyResources(Me.DGVC_Class, "DGVC_Class")
        Me.DGVC_Class.Name = "DGVC_Class"
        Me.DGVC_Class.ReadOnly = True
        Me.DGVC_Class.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVC_Class.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DGVC_Name
        '
        Me.DGVC_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Name.FillWeight = 45.0!
        resources.ApplyResources(Me.DGVC_Name, "DGVC_Name")
        Me.DGVC_Name.Name = "DGVC_Name"
        Me.DGVC_Name.ReadOnly = True
        '
        'DGVC_Unit
        '
        Me.DGVC_Unit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Unit.FillWeight = 15.0!
        resources.ApplyResources(Me.DGVC_Unit, "DGVC_Unit")
        Me.DGVC_Unit.Name = "DGVC_Unit"
        Me.DGVC_Unit.ReadOnly = True
        '
        'DGVC_Hit
        '
        Me.DGVC_Hit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Hit.FillWeight = 10.0!
        resources.ApplyResources(Me.DGVC_Hit, "DGVC_Hit")
        Me.DGVC_Hit.Name = "DGVC_Hit"
        Me.DGVC_Hit.ReadOnly = True
        '
        'DialogRegisterDescription
        '
        Me.AcceptButton = Me.BN_Accept
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.DGV_List)
        Me.Name = "DialogRegisterDescription"
        Me.Controls.SetChildIndex(Me.DGV_List, 0)
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents DGV_List As System.Windows.Forms.DataGridView
    Friend WithEvents DGVC_Address As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Class As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGVC_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Hit As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
