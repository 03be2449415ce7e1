<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageScaleInformation
    Inherits ZentaZo.C_PageBase

    'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageScaleInformation))
        Me.GB_ScaleInfo = New System.Windows.Forms.GroupBox()
        Me.Label_SpeedScale = New System.Windows.Forms.Label()
        Me.LB_Warning = New System.Windows.Forms.Label()
        Me.Label_PhaseCurrent = New System.Windows.Forms.Label()
        Me.Label_DcBusVoltage = New System.Windows.Forms.Label()
        Me.Label_CurrentScale = New System.Windows.Forms.Label()
        Me.Label_RampScale = New System.Windows.Forms.Label()
        Me.Label_PositionScale = New System.Windows.Forms.Label()
        Me.LB_speed = New System.Windows.Forms.Label()
        Me.LB_Position = New System.Windows.Forms.Label()
        Me.LB_Ramp = New System.Windows.Forms.Label()
        Me.LB_Current = New System.Windows.Forms.Label()
        Me.LB_DCBusVoltage = New System.Windows.Forms.Label()
        Me.LB_PhaseCurrent = New System.Windows.Forms.Label()
        Me.GB_ScaleInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_ScaleInfo
        '
        Me.GB_ScaleInfo.Controls.Add(Me.Label_SpeedScale)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_Warning)
        Me.GB_ScaleInfo.Controls.Add(Me.Label_PhaseCurrent)
        Me.GB_ScaleInfo.Controls.Add(Me.Label_DcBusVoltage)
        Me.GB_ScaleInfo.Controls.Add(Me.Label_CurrentScale)
        Me.GB_ScaleInfo.Controls.Add(Me.Label_RampScale)
        Me.GB_ScaleInfo.Controls.Add(Me.Label_PositionScale)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_speed)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_Position)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_Ramp)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_Current)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_DCBusVoltage)
        Me.GB_ScaleInfo.Controls.Add(Me.LB_PhaseCurrent)
        resources.ApplyResources(Me.GB_ScaleInfo, "GB_ScaleInfo")
        Me.GB_ScaleInfo.Name = "GB_ScaleInfo"
        Me.GB_ScaleInfo.TabStop = False
        '
        'Label_SpeedScale
        '
        Me.Label_SpeedScale.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_SpeedScale, "Label_SpeedScale")
        Me.Label_SpeedScale.Name = "Label_SpeedScale"
        '
        'LB_Warning
        '
        Me.LB_Warning.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.LB_Warning, "LB_Warning")
        Me.LB_Warning.Name = "LB_Warning"
        '
        'Label_PhaseCurrent
        '
        Me.Label_PhaseCurrent.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_PhaseCurrent, "Label_PhaseCurrent")
        Me.Label_PhaseCurrent.Name = "Label_PhaseCurrent"
        '
        'Label_DcBusVoltage
        '
        Me.Label_DcBusVoltage.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_DcBusVoltage, "Label_DcBusVoltage")
        Me.Label_DcBusVoltage.Name = "Label_DcBusVoltage"
        '
        'Label_CurrentScale
        '
        Me.Label_CurrentScale.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_CurrentScale, "Label_CurrentScale")
        Me.Label_CurrentScale.Name = "Label_CurrentScale"
        '
        'Label_RampScale
        '
        Me.Label_RampScale.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_RampScale, "Label_RampScale")
        Me.Label_RampScale.Name = "Label_RampScale"
        '
        'Label_PositionScale
        '
        Me.Label_PositionScale.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.Label_PositionScale, "Label_PositionScale")
        Me.Label_PositionScale.Name = "Label_PositionScale"
        '
        'LB_speed
        '
        Me.LB_speed.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_speed, "LB_speed")
        Me.LB_speed.Name = "LB_speed"
        '
        'LB_Position
        '
        Me.LB_Position.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_Position, "LB_Position")
        Me.LB_Position.Name = "LB_Position"
        '
        'LB_Ramp
        '
        Me.LB_Ramp.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_Ramp, "LB_Ramp")
        Me.LB_Ramp.Name = "LB_Ramp"
        '
        'LB_Current
        '
        Me.LB_Current.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_Current, "LB_Current")
        Me.LB_Current.Name = "LB_Current"
        '
        'LB_DCBusVoltage
        '
        Me.LB_DCBusVoltage.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_DCBusVoltage, "LB_DCBusVoltage")
        Me.LB_DCBusVoltage.Name = "LB_DCBusVoltage"
        '
        'LB_PhaseCurrent
        '
        Me.LB_PhaseCurrent.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.LB_PhaseCurrent, "LB_PhaseCurrent")
        Me.LB_PhaseCurrent.Name = "LB_PhaseCurrent"
        '
        'PageScaleInformation
        '
        Me.Controls.Add(Me.GB_ScaleInfo)
        Me.Name = "PageScaleInformation"
        resources.ApplyResources(Me, "$this")
        Me.GB_ScaleInfo.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_ScaleInfo As System.Windows.Forms.GroupBox
    Friend WithEvents LB_speed As System.Windows.Forms.Label
    Friend WithEvents LB_Position As System.Windows.Forms.Label
    Friend WithEvents LB_Ramp As System.Windows.Forms.Label
    Friend WithEvents LB_Current As System.Windows.Forms.Label
    Friend WithEvents LB_DCBusVoltage As System.Windows.Forms.Label
    Friend WithEvents LB_PhaseCurrent As System.Windows.Forms.Label
    Friend WithEvents Label_PhaseCurrent As System.Windows.Forms.Label
    Friend WithEvents Label_DcBusVoltage As System.Windows.Forms.Label
    Friend WithEvents Label_CurrentScale As System.Windows.Forms.Label
    Friend WithEvents Label_RampScale As System.Windows.Forms.Label
    Friend WithEvents Label_PositionScale As System.Windows.Forms.Label
    Friend WithEvents Label_SpeedScale As System.Windows.Forms.Label
    Friend WithEvents LB_Warning As System.Windows.Forms.Label

End Class
