Partial Class PageJobControlGeneral
    Inherits ZentaZo.C_PageBase

    'Form 重写 Dispose，以清理组件列表。
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GB_Default As System.Windows.Forms.GroupBox
    Friend WithEvents LB_Deceleration As System.Windows.Forms.Label
    Friend WithEvents LB_Acceleration As System.Windows.Forms.Label
    Friend WithEvents LB_Speed As System.Windows.Forms.Label
    Friend WithEvents LB_AccelerationUnit As System.Windows.Forms.Label
    Friend WithEvents LB_SpeedUnit As System.Windows.Forms.Label
    Friend WithEvents LB_DecelerationUnit As System.Windows.Forms.Label
    Friend WithEvents RTTB_Speed As ZentaZo.C_RealTimeTextBoxAutomatic
    Friend WithEvents RTTB_Deceleration As ZentaZo.C_RealTimeTextBoxAutomatic
    Friend WithEvents RTTB_Acceleration As ZentaZo.C_RealTimeTextBoxAutomatic
    Friend WithEvents RB_GPIN As System.Windows.Forms.RadioButton
    Friend WithEvents GB_Control As System.Windows.Forms.GroupBox
    Friend WithEvents RB_Busmaster As System.Windows.Forms.RadioButton
    Friend WithEvents RB_Deactivate As System.Windows.Forms.RadioButton
    Friend WithEvents RB_ControlbySetupSoftware As System.Windows.Forms.RadioButton

    'ANMERKUNG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageJobControlGeneral))
        Me.GB_Default = New System.Windows.Forms.GroupBox()
        Me.LB_AccelerationUnit = New System.Windows.Forms.Label()
        Me.LB_SpeedUnit = New System.Windows.Forms.Label()
        Me.LB_DecelerationUnit = New System.Windows.Forms.Label()
        Me.RTTB_Speed = New ZentaZo.C_RealTimeTextBoxAutomatic()
        Me.RTTB_Deceleration = New ZentaZo.C_RealTimeTextBoxAutomatic()
        Me.RTTB_Acceleration = New ZentaZo.C_RealTimeTextBoxAutomatic()
        Me.LB_Deceleration = New System.Windows.Forms.Label()
        Me.LB_Acceleration = New System.Windows.Forms.Label()
        Me.LB_Speed = New System.Windows.Forms.Label()
        Me.GB_Control = New System.Windows.Forms.GroupBox()
        Me.RB_ControlbySetupSoftware = New System.Windows.Forms.RadioButton()
        Me.RB_GPIN = New System.Windows.Forms.RadioButton()
        Me.RB_Deactivate = New System.Windows.Forms.RadioButton()
        Me.RB_Busmaster = New System.Windows.Forms.RadioButton()
        Me.GB_Default.SuspendLayout()
        Me.GB_Control.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Default
        '
        Me.GB_Default.Controls.Add(Me.LB_AccelerationUnit)
        Me.GB_Default.Controls.Add(Me.LB_SpeedUnit)
        Me.GB_Default.Controls.Add(Me.LB_DecelerationUnit)
        Me.GB_Default.Controls.Add(Me.RTTB_Speed)
        Me.GB_Default.Controls.Add(Me.RTTB_Deceleration)
        Me.GB_Default.Controls.Add(Me.RTTB_Acceleration)
        Me.GB_Default.Controls.Add(Me.LB_Deceleration)
        Me.GB_Default.Controls.Add(Me.LB_Acceleration)
        Me.GB_Default.Controls.Add(Me.LB_Speed)
        resources.ApplyResources(Me.GB_Default, "GB_Default")
        Me.GB_Default.Name = "GB_Default"
        Me.GB_Default.TabStop = False
        '
        'LB_AccelerationUnit
        '
        resources.ApplyResources(Me.LB_AccelerationUnit, "LB_AccelerationUnit")
        Me.LB_AccelerationUnit.Name = "LB_AccelerationUnit"
        '
        'LB_SpeedUnit
        '
        resources.ApplyResources(Me.LB_SpeedUnit, "LB_SpeedUnit")
        Me.LB_SpeedUnit.Name = "LB_SpeedUnit"
        '
        'LB_DecelerationUnit
        '
        resources.ApplyResources(Me.LB_DecelerationUnit, "LB_DecelerationUnit")
        Me.LB_DecelerationUnit.Name = "LB_DecelerationUnit"
        '
        'RTTB_Speed
        '
        resources.ApplyResources(Me.RTTB_Speed, "RTTB_Speed")
        Me.RTTB_Speed.Name = "RTTB_Speed"
        '
        'RTTB_Deceleration
        '
        resources.ApplyResources(Me.RTTB_Deceleration, "RTTB_Deceleration")
        Me.RTTB_Deceleration.Name = "RTTB_Deceleration"
        '
        'RTTB_Acceleration
        '
        resources.ApplyResources(Me.RTTB_Acceleration, "RTTB_Acceleration")
        Me.RTTB_Acceleration.Name = "RTTB_Acceleration"
        '
        'LB_Deceleration
        '
        resources.ApplyResources(Me.LB_Deceleration, "LB_Deceleration")
        Me.LB_Deceleration.Name = "LB_Deceleration"
        '
        'LB_Acceleration
        '
        resources.ApplyResources(Me.LB_Acceleration, "LB_Acceleration")
        Me.LB_Acceleration.Name = "LB_Acceleration"
        '
        'LB_Speed
        '
        resources.ApplyResources(Me.LB_Speed, "LB_Speed")
        Me.LB_Speed.Name = "LB_Speed"
        '
        'GB_Control
        '
        Me.GB_Control.Controls.Add(Me.RB_ControlbySetupSoftware)
        Me.GB_Control.Controls.Add(Me.RB_GPIN)
        Me.GB_Control.Controls.Add(Me.RB_Deactivate)
        Me.GB_Control.Controls.Add(Me.RB_Busmaster)
        resources.ApplyResources(Me.GB_Control, "GB_Control")
        Me.GB_Control.Name = "GB_Control"
        Me.GB_Control.TabStop = False
        '
        'RB_ControlbySetupSoftware
        '
        resources.ApplyResources(Me.RB_ControlbySetupSoftware, "RB_ControlbySetupSoftware")
        Me.RB_ControlbySetupSoftware.Name = "RB_ControlbySetupSoftware"
        '
        'RB_GPIN
        '
        resources.ApplyResources(Me.RB_GPIN, "RB_GPIN")
        Me.RB_GPIN.Name = "RB_GPIN"
        '
        'RB_Deactivate
        '
        resources.ApplyResources(Me.RB_Deactivate, "RB_Deactivate")
        Me.RB_Deactivate.Name = "RB_Deactivate"
        '
        'RB_Busmaster
        '
        resources.ApplyResources(Me.RB_Busmaster, "RB_Busmaster")
        Me.RB_Busmaster.Name = "RB_Busmaster"
        '
        'PageJobControlGeneral
        '
        Me.Controls.Add(Me.GB_Default)
        Me.Controls.Add(Me.GB_Control)
        Me.Name = "PageJobControlGeneral"
        resources.ApplyResources(Me, "$this")
        Me.GB_Default.ResumeLayout(false)
        Me.GB_Default.PerformLayout
        Me.GB_Control.ResumeLayout(false)
        Me.ResumeLayout(false)

End Sub

End Class
