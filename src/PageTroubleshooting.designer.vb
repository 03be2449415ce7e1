Partial Class PageTroubleshooting
    Inherits C_PageBase

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents PB_MotorBlocked As System.Windows.Forms.PictureBox
    Friend WithEvents LB_DcbVoltage As System.Windows.Forms.Label
    Friend WithEvents LB_DcbValue As System.Windows.Forms.Label
    Friend WithEvents PB_ErrorState As System.Windows.Forms.PictureBox
    Friend WithEvents PB_DcbVoltageTooLow As System.Windows.Forms.PictureBox
    Friend WithEvents LB_SpeedSetpoint As System.Windows.Forms.Label
    Friend WithEvents PB_LimitSwitch As System.Windows.Forms.PictureBox
    Friend WithEvents PB_GpInStop As System.Windows.Forms.PictureBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents PB_GpInDisabled As System.Windows.Forms.PictureBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents LB_CheckRegister As System.Windows.Forms.Label
    Friend WithEvents PB_ReferencePositionLost As System.Windows.Forms.PictureBox
    Friend WithEvents LB_SpeedSetpointValue As System.Windows.Forms.Label
    Friend WithEvents LB_RegisterValue As System.Windows.Forms.Label
    Friend WithEvents PB_FeedbackNotReady As System.Windows.Forms.PictureBox
    Friend WithEvents PB_ReadyToOperate As System.Windows.Forms.PictureBox
    Friend WithEvents PB_ControlStop As System.Windows.Forms.PictureBox
    Friend WithEvents PB_ControlDisable As System.Windows.Forms.PictureBox
    Friend WithEvents PB_CheckRegister As System.Windows.Forms.PictureBox
    Friend WithEvents GB_Causes As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Control As System.Windows.Forms.GroupBox
    Friend WithEvents LB_ReadyToOperate As System.Windows.Forms.Label
    Friend WithEvents LB_ReferencePositionLost As System.Windows.Forms.Label
    Friend WithEvents LB_FeedbackNotReady As System.Windows.Forms.Label
    Friend WithEvents LB_MotorBlocked As System.Windows.Forms.Label
    Friend WithEvents LB_LimitSwitch As System.Windows.Forms.Label
    Friend WithEvents LB_ErrorState As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents PB_SpeedSetpointZero As System.Windows.Forms.PictureBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GB_Causes = New System.Windows.Forms.GroupBox()
        Me.LB_SpeedSetpointValue = New System.Windows.Forms.Label()
        Me.LB_DcbValue = New System.Windows.Forms.Label()
        Me.PB_LimitSwitch = New System.Windows.Forms.PictureBox()
        Me.PB_ErrorState = New System.Windows.Forms.PictureBox()
        Me.PB_CheckRegister = New System.Windows.Forms.PictureBox()
        Me.LB_SpeedSetpoint = New System.Windows.Forms.Label()
        Me.PB_DcbVoltageTooLow = New System.Windows.Forms.PictureBox()
        Me.PB_MotorBlocked = New System.Windows.Forms.PictureBox()
        Me.LB_DcbVoltage = New System.Windows.Forms.Label()
        Me.LB_RegisterValue = New System.Windows.Forms.Label()
        Me.LB_CheckRegister = New System.Windows.Forms.Label()
        Me.PB_ReferencePositionLost = New System.Windows.Forms.PictureBox()
        Me.PB_FeedbackNotReady = New System.Windows.Forms.PictureBox()
        Me.PB_ReadyToOperate = New System.Windows.Forms.PictureBox()
        Me.LB_ReadyToOperate = New System.Windows.Forms.Label()
        Me.LB_FeedbackNotReady = New System.Windows.Forms.Label()
        Me.LB_MotorBlocked = New System.Windows.Forms.Label()
        Me.LB_LimitSwitch = New System.Windows.Forms.Label()
        Me.LB_ErrorState = New System.Windows.Forms.Label()
        Me.LB_ReferencePositionLost = New System.Windows.Forms.Label()
        Me.PB_SpeedSetpointZero = New System.Windows.Forms.PictureBox()
        Me.GB_Control = New System.Windows.Forms.GroupBox()
        Me.PB_ControlStop = New System.Windows.Forms.PictureBox()
        Me.PB_GpInStop = New System.Windows.Forms.PictureBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.PB_GpInDisabled = New System.Windows.Forms.PictureBox()
        Me.PB_ControlDisable = New System.Windows.Forms.PictureBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.GB_Causes.SuspendLayout()
        CType(Me.PB_LimitSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ErrorState, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_CheckRegister, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_DcbVoltageTooLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_MotorBlocked, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ReferencePositionLost, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_FeedbackNotReady, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ReadyToOperate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_SpeedSetpointZero, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Control.SuspendLayout()
        CType(Me.PB_ControlStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_GpInStop, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_GpInDisabled, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_ControlDisable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GB_Causes
        '
        Me.GB_Causes.BackColor = System.Drawing.SystemColors.Control
        Me.GB_Causes.Controls.Add(Me.LB_SpeedSetpointValue)
        Me.GB_Causes.Controls.Add(Me.LB_DcbValue)
        Me.GB_Causes.Controls.Add(Me.PB_LimitSwitch)
        Me.GB_Causes.Controls.Add(Me.PB_ErrorState)
        Me.GB_Causes.Controls.Add(Me.PB_CheckRegister)
        Me.GB_Causes.Controls.Add(Me.LB_SpeedSetpoint)
        Me.GB_Causes.Controls.Add(Me.PB_DcbVoltageTooLow)
        Me.GB_Causes.Controls.Add(Me.PB_MotorBlocked)
        Me.GB_Causes.Controls.Add(Me.LB_DcbVoltage)
        Me.GB_Causes.Controls.Add(Me.LB_RegisterValue)
        Me.GB_Causes.Controls.Add(Me.LB_CheckRegister)
        Me.GB_Causes.Controls.Add(Me.PB_ReferencePositionLost)
        Me.GB_Causes.Controls.Add(Me.PB_FeedbackNotReady)
        Me.GB_Causes.Controls.Add(Me.PB_ReadyToOperate)
        Me.GB_Causes.Controls.Add(Me.LB_ReadyToOperate)
        Me.GB_Causes.Controls.Add(Me.LB_FeedbackNotReady)
        Me.GB_Causes.Controls.Add(Me.LB_MotorBlocked)
        Me.GB_Causes.Controls.Add(Me.LB_LimitSwitch)
        Me.GB_Causes.Controls.Add(Me.LB_ErrorState)
        Me.GB_Causes.Controls.Add(Me.LB_ReferencePositionLost)
        Me.GB_Causes.Controls.Add(Me.PB_SpeedSetpointZero)
        Me.GB_Causes.Location = New System.Drawing.Point(6, 6)
        Me.GB_Causes.Name = "GB_Causes"
        Me.GB_Causes.Size = New System.Drawing.Size(306, 273)
        Me.GB_Causes.TabIndex = 562
        Me.GB_Causes.TabStop = False
        Me.GB_Causes.Text = "Possible causes"
        '
        'LB_SpeedSetpointValue
        '
        Me.LB_SpeedSetpointValue.BackColor = System.Drawing.SystemColors.Control
        Me.LB_SpeedSetpointValue.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_SpeedSetpointValue.Location = New System.Drawing.Point(195, 213)
        Me.LB_SpeedSetpointValue.Name = "LB_SpeedSetpointValue"
        Me.LB_SpeedSetpointValue.Size = New System.Drawing.Size(101, 20)
        Me.LB_SpeedSetpointValue.TabIndex = 0
        Me.LB_SpeedSetpointValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_DcbValue
        '
        Me.LB_DcbValue.BackColor = System.Drawing.SystemColors.Control
        Me.LB_DcbValue.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_DcbValue.Location = New System.Drawing.Point(195, 186)
        Me.LB_DcbValue.Name = "LB_DcbValue"
        Me.LB_DcbValue.Size = New System.Drawing.Size(101, 20)
        Me.LB_DcbValue.TabIndex = 1
        Me.LB_DcbValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_LimitSwitch
        '
        Me.PB_LimitSwitch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_LimitSwitch.Location = New System.Drawing.Point(6, 50)
        Me.PB_LimitSwitch.Name = "PB_LimitSwitch"
        Me.PB_LimitSwitch.Size = New System.Drawing.Size(20, 20)
        Me.PB_LimitSwitch.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_LimitSwitch.TabIndex = 0
        Me.PB_LimitSwitch.TabStop = False
        '
        'PB_ErrorState
        '
        Me.PB_ErrorState.Location = New System.Drawing.Point(6, 24)
        Me.PB_ErrorState.Name = "PB_ErrorState"
        Me.PB_ErrorState.Size = New System.Drawing.Size(20, 20)
        Me.PB_ErrorState.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_ErrorState.TabIndex = 2
        Me.PB_ErrorState.TabStop = False
        '
        'PB_CheckRegister
        '
        Me.PB_CheckRegister.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_CheckRegister.Location = New System.Drawing.Point(6, 240)
        Me.PB_CheckRegister.Name = "PB_CheckRegister"
        Me.PB_CheckRegister.Size = New System.Drawing.Size(20, 20)
        Me.PB_CheckRegister.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_CheckRegister.TabIndex = 1
        Me.PB_CheckRegister.TabStop = False
        '
        'LB_SpeedSetpoint
        '
        Me.LB_SpeedSetpoint.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_SpeedSetpoint.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_SpeedSetpoint.Location = New System.Drawing.Point(40, 212)
        Me.LB_SpeedSetpoint.Name = "LB_SpeedSetpoint"
        Me.LB_SpeedSetpoint.Size = New System.Drawing.Size(152, 20)
        Me.LB_SpeedSetpoint.TabIndex = 0
        Me.LB_SpeedSetpoint.Text = "Speed setpoint"
        Me.LB_SpeedSetpoint.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB_DcbVoltageTooLow
        '
        Me.PB_DcbVoltageTooLow.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_DcbVoltageTooLow.Location = New System.Drawing.Point(6, 185)
        Me.PB_DcbVoltageTooLow.Name = "PB_DcbVoltageTooLow"
        Me.PB_DcbVoltageTooLow.Size = New System.Drawing.Size(20, 20)
        Me.PB_DcbVoltageTooLow.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_DcbVoltageTooLow.TabIndex = 0
        Me.PB_DcbVoltageTooLow.TabStop = False
        '
        'PB_MotorBlocked
        '
        Me.PB_MotorBlocked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB_MotorBlocked.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_MotorBlocked.Location = New System.Drawing.Point(6, 77)
        Me.PB_MotorBlocked.Name = "PB_MotorBlocked"
        Me.PB_MotorBlocked.Size = New System.Drawing.Size(20, 20)
        Me.PB_MotorBlocked.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_MotorBlocked.TabIndex = 0
        Me.PB_MotorBlocked.TabStop = False
        '
        'LB_DcbVoltage
        '
        Me.LB_DcbVoltage.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_DcbVoltage.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_DcbVoltage.Location = New System.Drawing.Point(40, 185)
        Me.LB_DcbVoltage.Name = "LB_DcbVoltage"
        Me.LB_DcbVoltage.Size = New System.Drawing.Size(152, 20)
        Me.LB_DcbVoltage.TabIndex = 0
        Me.LB_DcbVoltage.Text = "DC link voltage"
        Me.LB_DcbVoltage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_RegisterValue
        '
        Me.LB_RegisterValue.BackColor = System.Drawing.SystemColors.Control
        Me.LB_RegisterValue.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_RegisterValue.Location = New System.Drawing.Point(195, 240)
        Me.LB_RegisterValue.Name = "LB_RegisterValue"
        Me.LB_RegisterValue.Size = New System.Drawing.Size(101, 20)
        Me.LB_RegisterValue.TabIndex = 2
        Me.LB_RegisterValue.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_CheckRegister
        '
        Me.LB_CheckRegister.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_CheckRegister.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_CheckRegister.Location = New System.Drawing.Point(40, 240)
        Me.LB_CheckRegister.Name = "LB_CheckRegister"
        Me.LB_CheckRegister.Size = New System.Drawing.Size(152, 20)
        Me.LB_CheckRegister.TabIndex = 0
        Me.LB_CheckRegister.Text = "Check register"
        Me.LB_CheckRegister.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB_ReferencePositionLost
        '
        Me.PB_ReferencePositionLost.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_ReferencePositionLost.Location = New System.Drawing.Point(6, 158)
        Me.PB_ReferencePositionLost.Name = "PB_ReferencePositionLost"
        Me.PB_ReferencePositionLost.Size = New System.Drawing.Size(20, 20)
        Me.PB_ReferencePositionLost.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_ReferencePositionLost.TabIndex = 0
        Me.PB_ReferencePositionLost.TabStop = False
        '
        'PB_FeedbackNotReady
        '
        Me.PB_FeedbackNotReady.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_FeedbackNotReady.Location = New System.Drawing.Point(6, 131)
        Me.PB_FeedbackNotReady.Name = "PB_FeedbackNotReady"
        Me.PB_FeedbackNotReady.Size = New System.Drawing.Size(20, 20)
        Me.PB_FeedbackNotReady.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_FeedbackNotReady.TabIndex = 0
        Me.PB_FeedbackNotReady.TabStop = False
        '
        'PB_ReadyToOperate
        '
        Me.PB_ReadyToOperate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PB_ReadyToOperate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_ReadyToOperate.Location = New System.Drawing.Point(6, 104)
        Me.PB_ReadyToOperate.Name = "PB_ReadyToOperate"
        Me.PB_ReadyToOperate.Size = New System.Drawing.Size(20, 20)
        Me.PB_ReadyToOperate.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_ReadyToOperate.TabIndex = 0
        Me.PB_ReadyToOperate.TabStop = False
        '
        'LB_ReadyToOperate
        '
        Me.LB_ReadyToOperate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_ReadyToOperate.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_ReadyToOperate.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_ReadyToOperate.Location = New System.Drawing.Point(40, 104)
        Me.LB_ReadyToOperate.Name = "LB_ReadyToOperate"
        Me.LB_ReadyToOperate.Size = New System.Drawing.Size(256, 20)
        Me.LB_ReadyToOperate.TabIndex = 0
        Me.LB_ReadyToOperate.Text = "LANRIVEL is not ready to operate"
        Me.LB_ReadyToOperate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_FeedbackNotReady
        '
        Me.LB_FeedbackNotReady.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_FeedbackNotReady.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_FeedbackNotReady.Location = New System.Drawing.Point(40, 131)
        Me.LB_FeedbackNotReady.Name = "LB_FeedbackNotReady"
        Me.LB_FeedbackNotReady.Size = New System.Drawing.Size(256, 20)
        Me.LB_FeedbackNotReady.TabIndex = 0
        Me.LB_FeedbackNotReady.Text = "Feedback acquisition is not ok"
        Me.LB_FeedbackNotReady.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_MotorBlocked
        '
        Me.LB_MotorBlocked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LB_MotorBlocked.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_MotorBlocked.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_MotorBlocked.Location = New System.Drawing.Point(40, 77)
        Me.LB_MotorBlocked.Name = "LB_MotorBlocked"
        Me.LB_MotorBlocked.Size = New System.Drawing.Size(256, 20)
        Me.LB_MotorBlocked.TabIndex = 0
        Me.LB_MotorBlocked.Text = "Motor is blocked or commutation failed"
        Me.LB_MotorBlocked.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_LimitSwitch
        '
        Me.LB_LimitSwitch.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_LimitSwitch.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_LimitSwitch.Location = New System.Drawing.Point(40, 50)
        Me.LB_LimitSwitch.Name = "LB_LimitSwitch"
        Me.LB_LimitSwitch.Size = New System.Drawing.Size(256, 20)
        Me.LB_LimitSwitch.TabIndex = 0
        Me.LB_LimitSwitch.Text = "Limit switch"
        Me.LB_LimitSwitch.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_ErrorState
        '
        Me.LB_ErrorState.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_ErrorState.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_ErrorState.Location = New System.Drawing.Point(40, 24)
        Me.LB_ErrorState.Name = "LB_ErrorState"
        Me.LB_ErrorState.Size = New System.Drawing.Size(256, 20)
        Me.LB_ErrorState.TabIndex = 0
        Me.LB_ErrorState.Text = "In error state"
        Me.LB_ErrorState.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LB_ReferencePositionLost
        '
        Me.LB_ReferencePositionLost.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.LB_ReferencePositionLost.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.LB_ReferencePositionLost.Location = New System.Drawing.Point(40, 158)
        Me.LB_ReferencePositionLost.Name = "LB_ReferencePositionLost"
        Me.LB_ReferencePositionLost.Size = New System.Drawing.Size(256, 20)
        Me.LB_ReferencePositionLost.TabIndex = 0
        Me.LB_ReferencePositionLost.Text = "Reference for absolute position is lost"
        Me.LB_ReferencePositionLost.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PB_SpeedSetpointZero
        '
        Me.PB_SpeedSetpointZero.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_SpeedSetpointZero.Location = New System.Drawing.Point(6, 212)
        Me.PB_SpeedSetpointZero.Name = "PB_SpeedSetpointZero"
        Me.PB_SpeedSetpointZero.Size = New System.Drawing.Size(20, 20)
        Me.PB_SpeedSetpointZero.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_SpeedSetpointZero.TabIndex = 0
        Me.PB_SpeedSetpointZero.TabStop = False
        '
        'GB_Control
        '
        Me.GB_Control.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.GB_Control.BackColor = System.Drawing.SystemColors.Control
        Me.GB_Control.Controls.Add(Me.PB_ControlStop)
        Me.GB_Control.Controls.Add(Me.PB_GpInStop)
        Me.GB_Control.Controls.Add(Me.Label5)
        Me.GB_Control.Controls.Add(Me.Label6)
        Me.GB_Control.Controls.Add(Me.Label9)
        Me.GB_Control.Controls.Add(Me.Label10)
        Me.GB_Control.Controls.Add(Me.PB_GpInDisabled)
        Me.GB_Control.Controls.Add(Me.PB_ControlDisable)
        Me.GB_Control.Controls.Add(Me.Label11)
        Me.GB_Control.Controls.Add(Me.Label12)
        Me.GB_Control.Location = New System.Drawing.Point(6, 285)
        Me.GB_Control.Name = "GB_Control"
        Me.GB_Control.Size = New System.Drawing.Size(306, 126)
        Me.GB_Control.TabIndex = 563
        Me.GB_Control.TabStop = False
        Me.GB_Control.Text = "User control"
        '
        'PB_ControlStop
        '
        Me.PB_ControlStop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_ControlStop.Location = New System.Drawing.Point(241, 54)
        Me.PB_ControlStop.Name = "PB_ControlStop"
        Me.PB_ControlStop.Size = New System.Drawing.Size(20, 20)
        Me.PB_ControlStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_ControlStop.TabIndex = 0
        Me.PB_ControlStop.TabStop = False
        '
        'PB_GpInStop
        '
        Me.PB_GpInStop.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_GpInStop.Location = New System.Drawing.Point(241, 84)
        Me.PB_GpInStop.Name = "PB_GpInStop"
        Me.PB_GpInStop.Size = New System.Drawing.Size(20, 20)
        Me.PB_GpInStop.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_GpInStop.TabIndex = 0
        Me.PB_GpInStop.TabStop = False
        '
        'Label5
        '
        Me.Label5.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label5.Location = New System.Drawing.Point(6, 84)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 24)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "dig. Input"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label6.Location = New System.Drawing.Point(6, 54)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(112, 24)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "Register Control"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label9.Location = New System.Drawing.Point(210, 24)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(88, 24)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "Stopped by"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label10.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label10.Location = New System.Drawing.Point(104, 24)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(88, 24)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "Disabled by"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PB_GpInDisabled
        '
        Me.PB_GpInDisabled.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_GpInDisabled.Location = New System.Drawing.Point(130, 84)
        Me.PB_GpInDisabled.Name = "PB_GpInDisabled"
        Me.PB_GpInDisabled.Size = New System.Drawing.Size(20, 20)
        Me.PB_GpInDisabled.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_GpInDisabled.TabIndex = 0
        Me.PB_GpInDisabled.TabStop = False
        '
        'PB_ControlDisable
        '
        Me.PB_ControlDisable.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.PB_ControlDisable.Location = New System.Drawing.Point(130, 54)
        Me.PB_ControlDisable.Name = "PB_ControlDisable"
        Me.PB_ControlDisable.Size = New System.Drawing.Size(20, 20)
        Me.PB_ControlDisable.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PB_ControlDisable.TabIndex = 0
        Me.PB_ControlDisable.TabStop = False
        '
        'Label11
        '
        Me.Label11.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label11.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label11.Location = New System.Drawing.Point(195, 84)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 24)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "GPIN2"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label12.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label12.Location = New System.Drawing.Point(84, 84)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(40, 24)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "GPIN1"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label16.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label16.Location = New System.Drawing.Point(40, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(256, 20)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "In error state"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PageTroubleshooting
        '
        Me.Controls.Add(Me.GB_Causes)
        Me.Controls.Add(Me.GB_Control)
        Me.Name = "PageTroubleshooting"
        Me.Size = New System.Drawing.Size(320, 420)
        Me.GB_Causes.ResumeLayout(False)
        CType(Me.PB_LimitSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ErrorState, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_CheckRegister, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_DcbVoltageTooLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_MotorBlocked, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ReferencePositionLost, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_FeedbackNotReady, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ReadyToOperate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_SpeedSetpointZero, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Control.ResumeLayout(False)
        CType(Me.PB_ControlStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_GpInStop, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_GpInDisabled, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_ControlDisable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
