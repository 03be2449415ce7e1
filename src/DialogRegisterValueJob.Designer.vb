<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterValueJob
    Inherits ZentaZo.C_DialogRegisterValueList

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DGVC_JobModeIndex As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Name As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVC_Hit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGV_List As System.Windows.Forms.DataGridView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterValueJob))
        Me.DGV_List = New System.Windows.Forms.DataGridView()
        Me.DGVC_JobModeIndex = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGVC_Name = New System.Windows.Forms.DataGridViewTextBoxColumn()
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
        Me.DGV_List.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVC_JobModeIndex, Me.DGVC_Name, Me.DGVC_Hit})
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
        'DGVC_JobModeIndex
        '
        Me.DGVC_JobModeIndex.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_JobModeIndex.FillWeight = 15.0!
        resources.ApplyResources(Me.DGVC_JobModeIndex, "DGVC_JobModeIndex")
        Me.DGVC_JobModeIndex.Name = "DGVC_JobModeIndex"
        Me.DGVC_JobModeIndex.ReadOnly = True
        '
        'DGVC_Name
        '
        Me.DGVC_Name.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Name.FillWeight = 75.0!
        resources.ApplyResources(Me.DGVC_Name, "DGVC_Name")
        Me.DGVC_Name.Name = "DGVC_Name"
        Me.DGVC_Name.ReadOnly = True
        '
        'DGVC_Hit
        '
        Me.DGVC_Hit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVC_Hit.FillWeight = 10.0!
        resources.ApplyResources(Me.DGVC_Hit, "DGVC_Hit")
        Me.DGVC_Hit.Name = "DGVC_Hit"
        Me.DGVC_Hit.ReadOnly = True
        '
        'DialogRegisterValueJob
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.DGV_List)
        Me.Name = "DialogRegisterValueJob"
        Me.Controls.SetChildIndex(Me.DGV_List, 0)
        CType(Me.DGV_List, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
