Partial Class C_PageScale
    Inherits ZentaZo.C_PageBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TB_ScaleFactor As System.Windows.Forms.Label
    Friend WithEvents TB_Range As System.Windows.Forms.Label
    Friend WithEvents TB_Resolution As System.Windows.Forms.Label
    Friend WithEvents LB_Resolution As System.Windows.Forms.Label
    Friend WithEvents LB_Range As System.Windows.Forms.Label
    Friend WithEvents RB_NegativeDirection As System.Windows.Forms.RadioButton
    Friend WithEvents RB_PositiveDirection As System.Windows.Forms.RadioButton
    Friend WithEvents LB_ScaleFactor As System.Windows.Forms.Label
    Friend WithEvents DGVT_Selection As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents DGVT_Code As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Format As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Unit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGVT_Class As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents DGV_SiUnit As System.Windows.Forms.DataGridView


    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TB_ScaleFactor = New System.Windows.Forms.Label
        Me.TB_Range = New System.Windows.Forms.Label
        Me.TB_Resolution = New System.Windows.Forms.Label
        Me.LB_Resolution = New System.Windows.Forms.Label
        Me.LB_Range = New System.Windows.Forms.Label
        Me.RB_NegativeDirection = New System.Windows.Forms.RadioButton
        Me.RB_PositiveDirection = New System.Windows.Forms.RadioButton
        Me.LB_ScaleFactor = New System.Windows.Forms.Label
        Me.DGV_SiUnit = New System.Windows.Forms.DataGridView
        Me.DGVT_Selection = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.DGVT_Code = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Format = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Unit = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DGVT_Class = New System.Windows.Forms.DataGridViewImageColumn
        CType(Me.DGV_SiUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TB_ScaleFactor
        '
        Me.TB_ScaleFactor.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TB_ScaleFactor.Location = New System.Drawing.Point(128, 292)
        Me.TB_ScaleFactor.Name = "TB_ScaleFactor"
        Me.TB_ScaleFactor.Size = New System.Drawing.Size(188, 20)
        Me.TB_ScaleFactor.TabIndex = 999
        Me.TB_ScaleFactor.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_Range
        '
        Me.TB_Range.ForeColor = System.Drawing.SystemColors.InfoText
        Me.TB_Range.Location = New System.Drawing.Point(128, 340)
        Me.TB_Range.Name = "TB_Range"
        Me.TB_Range.Size = New System.Drawing.Size(185, 20)
        Me.TB_Range.TabIndex = 999
        Me.TB_Range.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TB_Resolution
        '
        Me.TB_Resolution.ForeColor = System.Drawing.SystemColors.InfoText
        Me.TB_Resolution.Location = New System.Drawing.Point(128, 316)
        Me.TB_Resolution.Name = "TB_Resolution"
        Me.TB_Resolution.Size = New System.Drawing.Size(185, 20)
        Me.TB_Resolution.TabIndex = 999
        Me.TB_Resolution.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Resolution
        '
        Me.LB_Resolution.AutoSize = True
        Me.LB_Resolution.Location = New System.Drawing.Point(5, 320)
        Me.LB_Resolution.Name = "LB_Resolution"
        Me.LB_Resolution.Size = New System.Drawing.Size(52, 13)
        Me.LB_Resolution.TabIndex = 999
        Me.LB_Resolution.Text = "resolution"
        Me.LB_Resolution.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_Range
        '
        Me.LB_Range.AutoSize = True
        Me.LB_Range.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_Range.Location = New System.Drawing.Point(5, 344)
        Me.LB_Range.Name = "LB_Range"
        Me.LB_Range.Size = New System.Drawing.Size(34, 13)
        Me.LB_Range.TabIndex = 999
        Me.LB_Range.Text = "range"
        Me.LB_Range.UseMnemonic = False
        '
        'RB_NegativeDirection
        '
        Me.RB_NegativeDirection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RB_NegativeDirection.Location = New System.Drawing.Point(8, 371)
        Me.RB_NegativeDirection.Name = "RB_NegativeDirection"
        Me.RB_NegativeDirection.Size = New System.Drawing.Size(148, 40)
        Me.RB_NegativeDirection.TabIndex = 2
        Me.RB_NegativeDirection.TabStop = True
        Me.RB_NegativeDirection.Text = "Move reverse direction as  position feedback system"
        Me.RB_NegativeDirection.UseVisualStyleBackColor = True
        '
        'RB_PositiveDirection
        '
        Me.RB_PositiveDirection.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.RB_PositiveDirection.Location = New System.Drawing.Point(160, 371)
        Me.RB_PositiveDirection.Name = "RB_PositiveDirection"
        Me.RB_PositiveDirection.Size = New System.Drawing.Size(154, 40)
        Me.RB_PositiveDirection.TabIndex = 3
        Me.RB_PositiveDirection.TabStop = True
        Me.RB_PositiveDirection.Text = "Move same direction as position feedback system"
        Me.RB_PositiveDirection.UseVisualStyleBackColor = True
        '
        'LB_ScaleFactor
        '
        Me.LB_ScaleFactor.AutoSize = True
        Me.LB_ScaleFactor.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_ScaleFactor.Location = New System.Drawing.Point(5, 296)
        Me.LB_ScaleFactor.Name = "LB_ScaleFactor"
        Me.LB_ScaleFactor.Size = New System.Drawing.Size(82, 13)
        Me.LB_ScaleFactor.TabIndex = 999
        Me.LB_ScaleFactor.Text = "unit scale factor"
        Me.LB_ScaleFactor.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DGV_SiUnit
        '
        Me.DGV_SiUnit.AllowUserToAddRows = False
        Me.DGV_SiUnit.AllowUserToDeleteRows = False
        Me.DGV_SiUnit.AllowUserToResizeRows = False
        Me.DGV_SiUnit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DGV_SiUnit.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGVT_Selection, Me.DGVT_Code, Me.DGVT_Format, Me.DGVT_Unit, Me.DGVT_Class})
        Me.DGV_SiUnit.Location = New System.Drawing.Point(4, 4)
        Me.DGV_SiUnit.MultiSelect = False
        Me.DGV_SiUnit.Name = "DGV_SiUnit"
        Me.DGV_SiUnit.RowHeadersVisible = False
        Me.DGV_SiUnit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DGV_SiUnit.Size = New System.Drawing.Size(312, 280)
        Me.DGV_SiUnit.TabIndex = 1
        '
        'DGVT_Selection
        '
        Me.DGVT_Selection.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Selection.FillWeight = 10.0!
        Me.DGVT_Selection.HeaderText = ""
        Me.DGVT_Selection.Name = "DGVT_Selection"
        Me.DGVT_Selection.ReadOnly = True
        Me.DGVT_Selection.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVT_Selection.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'DGVT_Code
        '
        Me.DGVT_Code.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Code.FillWeight = 20.0!
        Me.DGVT_Code.HeaderText = "code"
        Me.DGVT_Code.Name = "DGVT_Code"
        Me.DGVT_Code.ReadOnly = True
        '
        'DGVT_Format
        '
        Me.DGVT_Format.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Format.FillWeight = 30.0!
        Me.DGVT_Format.HeaderText = "format"
        Me.DGVT_Format.Name = "DGVT_Format"
        Me.DGVT_Format.ReadOnly = True
        '
        'DGVT_Unit
        '
        Me.DGVT_Unit.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Unit.FillWeight = 20.0!
        Me.DGVT_Unit.HeaderText = "unit"
        Me.DGVT_Unit.Name = "DGVT_Unit"
        Me.DGVT_Unit.ReadOnly = True
        '
        'DGVT_Class
        '
        Me.DGVT_Class.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DGVT_Class.FillWeight = 20.0!
        Me.DGVT_Class.HeaderText = "class"
        Me.DGVT_Class.Name = "DGVT_Class"
        Me.DGVT_Class.ReadOnly = True
        Me.DGVT_Class.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DGVT_Class.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'C_PageScale
        '
        Me.Controls.Add(Me.DGV_SiUnit)
        Me.Controls.Add(Me.LB_ScaleFactor)
        Me.Controls.Add(Me.RB_PositiveDirection)
        Me.Controls.Add(Me.RB_NegativeDirection)
        Me.Controls.Add(Me.LB_Range)
        Me.Controls.Add(Me.LB_Resolution)
        Me.Controls.Add(Me.TB_Resolution)
        Me.Controls.Add(Me.TB_Range)
        Me.Controls.Add(Me.TB_ScaleFactor)
        Me.Name = "C_PageScale"
        Me.Size = New System.Drawing.Size(320, 420)
        CType(Me.DGV_SiUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
