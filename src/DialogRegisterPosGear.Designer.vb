<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterPosGear
    Inherits C_DialogRegisterValueBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents TB_Mul As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents TB_Div As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents LB_DistanceIncrementsValue As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents LB_DistanceIncrementsLabel As System.Windows.Forms.Label
    Friend WithEvents LB_DistanceSiUnitsValue As System.Windows.Forms.Label
    Friend WithEvents LB_Hline As System.Windows.Forms.Label
    Friend WithEvents LB_Equal As System.Windows.Forms.Label
    Friend WithEvents LB_Multiplier As System.Windows.Forms.Label
    Friend WithEvents LB_DistanceSiUnitsLabel As System.Windows.Forms.Label
    Friend WithEvents RB_QuadratureCounter As System.Windows.Forms.RadioButton
    Friend WithEvents RB_DirectionStep As System.Windows.Forms.RadioButton
    Friend WithEvents Rb_InvalidSelection As System.Windows.Forms.RadioButton
    Friend WithEvents DGV_List As System.Windows.Forms.DataGridView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TB_Mul = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.TB_Div = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.LB_DistanceIncrementsValue = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.LB_DistanceIncrementsLabel = New System.Windows.Forms.Label()
        Me.LB_DistanceSiUnitsValue = New System.Windows.Forms.Label()
        Me.LB_Hline = New System.Windows.Forms.Label()
        Me.LB_Equal = New System.Windows.Forms.Label()
        Me.LB_Multiplier = New System.Windows.Forms.Label()
        Me.LB_DistanceSiUnitsLabel = New System.Windows.Forms.Label()
        Me.RB_QuadratureCounter = New System.Windows.Forms.RadioButton()
        Me.RB_DirectionStep = New System.Windows.Forms.RadioButton()
        Me.Rb_InvalidSelection = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'TB_Mul
        '
        Me.TB_Mul.Location = New System.Drawing.Point(128, 28)
        Me.TB_Mul.Name = "TB_Mul"
        Me.TB_Mul.Size = New System.Drawing.Size(96, 20)
        Me.TB_Mul.TabIndex = 1086
        Me.TB_Mul.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'TB_Div
        '
        Me.TB_Div.Location = New System.Drawing.Point(128, 64)
        Me.TB_Div.Name = "TB_Div"
        Me.TB_Div.Size = New System.Drawing.Size(96, 20)
        Me.TB_Div.TabIndex = 1087
        Me.TB_Div.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LB_DistanceIncrementsValue
        '
        Me.LB_DistanceIncrementsValue.Location = New System.Drawing.Point(252, 44)
        Me.LB_DistanceIncrementsValue.Name = "LB_DistanceIncrementsValue"
        Me.LB_DistanceIncrementsValue.Size = New System.Drawing.Size(88, 20)
        Me.LB_DistanceIncrementsValue.TabIndex = 1088
        Me.LB_DistanceIncrementsValue.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LB_DistanceIncrementsLabel
        '
        Me.LB_DistanceIncrementsLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_DistanceIncrementsLabel.Location = New System.Drawing.Point(252, 16)
        Me.LB_DistanceIncrementsLabel.Name = "LB_DistanceIncrementsLabel"
        Me.LB_DistanceIncrementsLabel.Size = New System.Drawing.Size(88, 20)
        Me.LB_DistanceIncrementsLabel.TabIndex = 1090
        Me.LB_DistanceIncrementsLabel.Text = "steps / period"
        Me.LB_DistanceIncrementsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_DistanceSiUnitsValue
        '
        Me.LB_DistanceSiUnitsValue.Location = New System.Drawing.Point(8, 44)
        Me.LB_DistanceSiUnitsValue.Name = "LB_DistanceSiUnitsValue"
        Me.LB_DistanceSiUnitsValue.Size = New System.Drawing.Size(96, 24)
        Me.LB_DistanceSiUnitsValue.TabIndex = 1092
        Me.LB_DistanceSiUnitsValue.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LB_Hline
        '
        Me.LB_Hline.BackColor = System.Drawing.SystemColors.ControlText
        Me.LB_Hline.Location = New System.Drawing.Point(128, 52)
        Me.LB_Hline.Name = "LB_Hline"
        Me.LB_Hline.Size = New System.Drawing.Size(96, 8)
        Me.LB_Hline.TabIndex = 1093
        '
        'LB_Equal
        '
        Me.LB_Equal.Location = New System.Drawing.Point(108, 44)
        Me.LB_Equal.Name = "LB_Equal"
        Me.LB_Equal.Size = New System.Drawing.Size(16, 24)
        Me.LB_Equal.TabIndex = 1094
        Me.LB_Equal.Text = "="
        Me.LB_Equal.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Multiplier
        '
        Me.LB_Multiplier.Location = New System.Drawing.Point(232, 44)
        Me.LB_Multiplier.Name = "LB_Multiplier"
        Me.LB_Multiplier.Size = New System.Drawing.Size(16, 24)
        Me.LB_Multiplier.TabIndex = 1095
        Me.LB_Multiplier.Text = "X"
        Me.LB_Multiplier.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_DistanceSiUnitsLabel
        '
        Me.LB_DistanceSiUnitsLabel.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_DistanceSiUnitsLabel.Location = New System.Drawing.Point(8, 16)
        Me.LB_DistanceSiUnitsLabel.Name = "LB_DistanceSiUnitsLabel"
        Me.LB_DistanceSiUnitsLabel.Size = New System.Drawing.Size(96, 20)
        Me.LB_DistanceSiUnitsLabel.TabIndex = 1096
        Me.LB_DistanceSiUnitsLabel.Text = "Distance"
        Me.LB_DistanceSiUnitsLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'RB_QuadratureCounter
        '
        Me.RB_QuadratureCounter.Location = New System.Drawing.Point(12, 144)
        Me.RB_QuadratureCounter.Name = "RB_QuadratureCounter"
        Me.RB_QuadratureCounter.Size = New System.Drawing.Size(324, 40)
        Me.RB_QuadratureCounter.TabIndex = 1097
        Me.RB_QuadratureCounter.TabStop = True
        Me.RB_QuadratureCounter.Text = "Calculation for quadrature counting (encoder). The field ""steps/period"" is used a" & _
    "s encoder period length."
        Me.RB_QuadratureCounter.UseVisualStyleBackColor = True
        '
        'RB_DirectionStep
        '
        Me.RB_DirectionStep.AutoEllipsis = True
        Me.RB_DirectionStep.Location = New System.Drawing.Point(12, 100)
        Me.RB_DirectionStep.Name = "RB_DirectionStep"
        Me.RB_DirectionStep.Size = New System.Drawing.Size(324, 40)
        Me.RB_DirectionStep.TabIndex = 1098
        Me.RB_DirectionStep.TabStop = True
        Me.RB_DirectionStep.Text = "Calculation for direction + step counting. The field ""steps/period"" is used as cou" & _
    "nting steps."
        Me.RB_DirectionStep.UseVisualStyleBackColor = True
        '
        'Rb_InvalidSelection
        '
        Me.Rb_InvalidSelection.Location = New System.Drawing.Point(12, 188)
        Me.Rb_InvalidSelection.Name = "Rb_InvalidSelection"
        Me.Rb_InvalidSelection.Size = New System.Drawing.Size(324, 40)
        Me.Rb_InvalidSelection.TabIndex = 1099
        Me.Rb_InvalidSelection.TabStop = True
        Me.Rb_InvalidSelection.Text = "Invalid selection of calculation mode."
        Me.Rb_InvalidSelection.UseVisualStyleBackColor = True
        '
        'DialogRegisterPosGear
        '
        Me.ClientSize = New System.Drawing.Size(344, 276)
        Me.Controls.Add(Me.Rb_InvalidSelection)
        Me.Controls.Add(Me.RB_DirectionStep)
        Me.Controls.Add(Me.RB_QuadratureCounter)
        Me.Controls.Add(Me.LB_DistanceSiUnitsLabel)
        Me.Controls.Add(Me.LB_Multiplier)
        Me.Controls.Add(Me.LB_Equal)
        Me.Controls.Add(Me.LB_Hline)
        Me.Controls.Add(Me.LB_DistanceSiUnitsValue)
        Me.Controls.Add(Me.LB_DistanceIncrementsLabel)
        Me.Controls.Add(Me.LB_DistanceIncrementsValue)
        Me.Controls.Add(Me.TB_Div)
        Me.Controls.Add(Me.TB_Mul)
        Me.Name = "DialogRegisterPosGear"
        Me.Controls.SetChildIndex(Me.TB_Mul, 0)
        Me.Controls.SetChildIndex(Me.TB_Div, 0)
        Me.Controls.SetChildIndex(Me.LB_DistanceIncrementsValue, 0)
        Me.Controls.SetChildIndex(Me.LB_DistanceIncrementsLabel, 0)
        Me.Controls.SetChildIndex(Me.LB_DistanceSiUnitsValue, 0)
        Me.Controls.SetChildIndex(Me.LB_Hline, 0)
        Me.Controls.SetChildIndex(Me.LB_Equal, 0)
        Me.Controls.SetChildIndex(Me.LB_Multiplier, 0)
        Me.Controls.SetChildIndex(Me.LB_DistanceSiUnitsLabel, 0)
        Me.Controls.SetChildIndex(Me.RB_QuadratureCounter, 0)
        Me.Controls.SetChildIndex(Me.RB_DirectionStep, 0)
        Me.Controls.SetChildIndex(Me.Rb_InvalidSelection, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
