<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageGeneralScalingGearFactor
    Inherits C_PageBase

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageGeneralScalingGearFactor))
        Me.GB_GearFactor = New System.Windows.Forms.GroupBox()
        Me.LB_GearOutputUnit = New System.Windows.Forms.Label()
        Me.LB_QuestionGearFactor = New System.Windows.Forms.Label()
        Me.RB_GearFactorYes = New System.Windows.Forms.RadioButton()
        Me.RB_GearFactorNo = New System.Windows.Forms.RadioButton()
        Me.LB_MotorOutputUnit = New System.Windows.Forms.Label()
        Me.LB_GearOutput = New System.Windows.Forms.Label()
        Me.LB_MotorInput = New System.Windows.Forms.Label()
        Me.RB_GearOutput = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.TB_MotorInput = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.GB_BallScrew = New System.Windows.Forms.GroupBox()
        Me.RB_BallScrewYes = New System.Windows.Forms.RadioButton()
        Me.RB_BallScrewNo = New System.Windows.Forms.RadioButton()
        Me.LB_QuestionBallScrew = New System.Windows.Forms.Label()
        Me.LB_SrewPitch = New System.Windows.Forms.Label()
        Me.TB_ScrewPitch = New ZentaZo.C_RealTimeTextBoxAutomatic()
        Me.LB_SrewPitchUnit = New System.Windows.Forms.Label()
        Me.LB_GearCaution = New System.Windows.Forms.Label()
        Me.GB_GearFactor.SuspendLayout()
        Me.GB_BallScrew.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_GearFactor
        '
        Me.GB_GearFactor.Controls.Add(Me.LB_GearOutputUnit)
        Me.GB_GearFactor.Controls.Add(Me.LB_QuestionGearFactor)
        Me.GB_GearFactor.Controls.Add(Me.RB_GearFactorYes)
        Me.GB_GearFactor.Controls.Add(Me.RB_GearFactorNo)
        Me.GB_GearFactor.Controls.Add(Me.LB_MotorOutputUnit)
        Me.GB_GearFactor.Controls.Add(Me.LB_GearOutput)
        Me.GB_GearFactor.Controls.Add(Me.LB_MotorInput)
        Me.GB_GearFactor.Controls.Add(Me.RB_GearOutput)
        Me.GB_GearFactor.Controls.Add(Me.TB_MotorInput)
        resources.ApplyResources(Me.GB_GearFactor, "GB_GearFactor")
        Me.GB_GearFactor.Name = "GB_GearFactor"
        Me.GB_GearFactor.TabStop = False
        '
        'LB_GearOutputUnit
        '
        resources.ApplyResources(Me.LB_GearOutputUnit, "LB_GearOutputUnit")
        Me.LB_GearOutputUnit.Name = "LB_GearOutputUnit"
        '
        'LB_QuestionGearFactor
        '
        resources.ApplyResources(Me.LB_QuestionGearFactor, "LB_QuestionGearFactor")
        Me.LB_QuestionGearFactor.Name = "LB_QuestionGearFactor"
        '
        'RB_GearFactorYes
        '
        resources.ApplyResources(Me.RB_GearFactorYes, "RB_GearFactorYes")
        Me.RB_GearFactorYes.Name = "RB_GearFactorYes"
        '
        'RB_GearFactorNo
        '
        resources.ApplyResources(Me.RB_GearFactorNo, "RB_GearFactorNo")
        Me.RB_GearFactorNo.Checked = True
        Me.RB_GearFactorNo.Name = "RB_GearFactorNo"
        Me.RB_GearFactorNo.TabStop = True
        '
        'LB_MotorOutputUnit
        '
        resources.ApplyResources(Me.LB_MotorOutputUnit, "LB_MotorOutputUnit")
        Me.LB_MotorOutputUnit.Name = "LB_MotorOutputUnit"
        '
        'LB_GearOutput
        '
        resources.ApplyResources(Me.LB_GearOutput, "LB_GearOutput")
        Me.LB_GearOutput.Name = "LB_GearOutput"
        '
        'LB_MotorInput
        '
        resources.ApplyResources(Me.LB_MotorInput, "LB_MotorInput")
        Me.LB_MotorInput.Name = "LB_MotorInput"
        '
        'RB_GearOutput
        '
        resources.ApplyResources(Me.RB_GearOutput, "RB_GearOutput")
        Me.RB_GearOutput.Name = "RB_GearOutput"
        '
        'TB_MotorInput
        '
        resources.ApplyResources(Me.TB_MotorInput, "TB_MotorInput")
        Me.TB_MotorInput.Name = "TB_MotorInput"
        '
        'GB_BallScrew
        '
        Me.GB_BallScrew.Controls.Add(Me.RB_BallScrewYes)
        Me.GB_BallScrew.Controls.Add(Me.RB_BallScrewNo)
        Me.GB_BallScrew.Controls.Add(Me.LB_QuestionBallScrew)
        Me.GB_BallScrew.Controls.Add(Me.LB_SrewPitch)
        Me.GB_BallScrew.Controls.Add(Me.TB_ScrewPitch)
        Me.GB_BallScrew.Controls.Add(Me.LB_SrewPitchUnit)
        resources.ApplyResources(Me.GB_BallScrew, "GB_BallScrew")
        Me.GB_BallScrew.Name = "GB_BallScrew"
        Me.GB_BallScrew.TabStop = False
        '
        'RB_BallScrewYes
        '
        resources.ApplyResources(Me.RB_BallScrewYes, "RB_BallScrewYes")
        Me.RB_BallScrewYes.Name = "RB_BallScrewYes"
        '
        'RB_BallScrewNo
        '
        resources.ApplyResources(Me.RB_BallScrewNo, "RB_BallScrewNo")
        Me.RB_BallScrewNo.Checked = True
        Me.RB_BallScrewNo.Name = "RB_BallScrewNo"
        Me.RB_BallScrewNo.TabStop = True
        '
        'LB_QuestionBallScrew
        '
        resources.ApplyResources(Me.LB_QuestionBallScrew, "LB_QuestionBallScrew")
        Me.LB_QuestionBallScrew.Name = "LB_QuestionBallScrew"
        '
        'LB_SrewPitch
        '
        resources.ApplyResources(Me.LB_SrewPitch, "LB_SrewPitch")
        Me.LB_SrewPitch.Name = "LB_SrewPitch"
        '
        'TB_ScrewPitch
        '
        resources.ApplyResources(Me.TB_ScrewPitch, "TB_ScrewPitch")
        Me.TB_ScrewPitch.Name = "TB_ScrewPitch"
        '
        'LB_SrewPitchUnit
        '
        resources.ApplyResources(Me.LB_SrewPitchUnit, "LB_SrewPitchUnit")
        Me.LB_SrewPitchUnit.Name = "LB_SrewPitchUnit"
        '
        'LB_GearCaution
        '
        resources.ApplyResources(Me.LB_GearCaution, "LB_GearCaution")
        Me.LB_GearCaution.Name = "LB_GearCaution"
        '
        'PageGeneralScalingGearFactor
        '
        Me.Controls.Add(Me.LB_GearCaution)
        Me.Controls.Add(Me.GB_GearFactor)
        Me.Controls.Add(Me.GB_BallScrew)
        Me.Name = "PageGeneralScalingGearFactor"
        resources.ApplyResources(Me, "$this")
        Me.GB_GearFactor.ResumeLayout(False)
        Me.GB_GearFactor.PerformLayout()
        Me.GB_BallScrew.ResumeLayout(False)
        Me.GB_BallScrew.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents RB_GearFactorYes As System.Windows.Forms.RadioButton
    Friend WithEvents RB_GearFactorNo As System.Windows.Forms.RadioButton
    Friend WithEvents LB_QuestionGearFactor As System.Windows.Forms.Label
    Friend WithEvents LB_MotorInput As System.Windows.Forms.Label
    Friend WithEvents LB_GearOutput As System.Windows.Forms.Label
    Friend WithEvents LB_GearOutputUnit As System.Windows.Forms.Label
    Friend WithEvents LB_MotorOutputUnit As System.Windows.Forms.Label
    Friend WithEvents TB_MotorInput As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RB_GearOutput As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents LB_QuestionBallScrew As System.Windows.Forms.Label
    Friend WithEvents RB_BallScrewYes As System.Windows.Forms.RadioButton
    Friend WithEvents RB_BallScrewNo As System.Windows.Forms.RadioButton
    Friend WithEvents LB_SrewPitch As System.Windows.Forms.Label
    Friend WithEvents LB_SrewPitchUnit As System.Windows.Forms.Label
    Friend WithEvents GB_GearFactor As System.Windows.Forms.GroupBox
    Friend WithEvents GB_BallScrew As System.Windows.Forms.GroupBox
    Friend WithEvents TB_ScrewPitch As ZentaZo.C_RealTimeTextBoxAutomatic
    Friend WithEvents LB_GearCaution As System.Windows.Forms.Label

End Class
