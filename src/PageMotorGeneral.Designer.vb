<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageMotorGeneral
    Inherits ZentaZo.C_PageBase

    'UserControl overrides dispose to clean up the component list.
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageMotorGeneral))
        Me.GB_Motor = New System.Windows.Forms.GroupBox()
        Me.RTTB_PoleDistance = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BN_Calculate = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.LB_WarningMotorCommutation = New System.Windows.Forms.Label()
        Me.RTTB_Poles = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.GB_Commutation = New System.Windows.Forms.GroupBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RTTB_McAngle = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.BN_Autojustage = New System.Windows.Forms.Button()
        Me.BN_Cancel = New System.Windows.Forms.Button()
        Me.RTTB_McAngleOffset = New ZentaZo.C_RealTimeTextBoxBasic()
        Me.GB_FeedbackSystem = New System.Windows.Forms.GroupBox()
        Me.BN_FeedbackChoose = New System.Windows.Forms.Button()
        Me.LB_FBInfoName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LB_WarningFeedbackConfiguration = New System.Windows.Forms.Label()
        Me.PageToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.GB_Motor.SuspendLayout()
        Me.GB_Commutation.SuspendLayout()
        Me.GB_FeedbackSystem.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Motor
        '
        resources.ApplyResources(Me.GB_Motor, "GB_Motor")
        Me.GB_Motor.Controls.Add(Me.RTTB_PoleDistance)
        Me.GB_Motor.Controls.Add(Me.Label3)
        Me.GB_Motor.Controls.Add(Me.Label4)
        Me.GB_Motor.Controls.Add(Me.Label5)
        Me.GB_Motor.Controls.Add(Me.BN_Calculate)
        Me.GB_Motor.Controls.Add(Me.Label9)
        Me.GB_Motor.Controls.Add(Me.LB_WarningMotorCommutation)
        Me.GB_Motor.Controls.Add(Me.RTTB_Poles)
        Me.GB_Motor.Name = "GB_Motor"
        Me.GB_Motor.TabStop = False
        Me.PageToolTip.SetToolTip(Me.GB_Motor, resources.GetString("GB_Motor.ToolTip"))
        '
        'RTTB_PoleDistance
        '
        resources.ApplyResources(Me.RTTB_PoleDistance, "RTTB_PoleDistance")
        Me.RTTB_PoleDistance.Name = "RTTB_PoleDistance"
        Me.PageToolTip.SetToolTip(Me.RTTB_PoleDistance, resources.GetString("RTTB_PoleDistance.ToolTip"))
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.PageToolTip.SetToolTip(Me.Label3, resources.GetString("Label3.ToolTip"))
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        Me.PageToolTip.SetToolTip(Me.Label4, resources.GetString("Label4.ToolTip"))
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        Me.PageToolTip.SetToolTip(Me.Label5, resources.GetString("Label5.ToolTip"))
        '
        'BN_Calculate
        '
        resources.ApplyResources(Me.BN_Calculate, "BN_Calculate")
        Me.BN_Calculate.Name = "BN_Calculate"
        Me.PageToolTip.SetToolTip(Me.BN_Calculate, resources.GetString("BN_Calculate.ToolTip"))
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        Me.PageToolTip.SetToolTip(Me.Label9, resources.GetString("Label9.ToolTip"))
        '
        'LB_WarningMotorCommutation
        '
        resources.ApplyResources(Me.LB_WarningMotorCommutation, "LB_WarningMotorCommutation")
        Me.LB_WarningMotorCommutation.ForeColor = System.Drawing.Color.Red
        Me.LB_WarningMotorCommutation.Name = "LB_WarningMotorCommutation"
        Me.PageToolTip.SetToolTip(Me.LB_WarningMotorCommutation, resources.GetString("LB_WarningMotorCommutation.ToolTip"))
        '
        'RTTB_Poles
        '
        resources.ApplyResources(Me.RTTB_Poles, "RTTB_Poles")
        Me.RTTB_Poles.Name = "RTTB_Poles"
        Me.PageToolTip.SetToolTip(Me.RTTB_Poles, resources.GetString("RTTB_Poles.ToolTip"))
        '
        'GB_Commutation
        '
        resources.ApplyResources(Me.GB_Commutation, "GB_Commutation")
        Me.GB_Commutation.Controls.Add(Me.Label11)
        Me.GB_Commutation.Controls.Add(Me.Label12)
        Me.GB_Commutation.Controls.Add(Me.Label10)
        Me.GB_Commutation.Controls.Add(Me.Label8)
        Me.GB_Commutation.Controls.Add(Me.RTTB_McAngle)
        Me.GB_Commutation.Controls.Add(Me.BN_Autojustage)
        Me.GB_Commutation.Controls.Add(Me.BN_Cancel)
        Me.GB_Commutation.Controls.Add(Me.RTTB_McAngleOffset)
        Me.GB_Commutation.Name = "GB_Commutation"
        Me.GB_Commutation.TabStop = False
        Me.PageToolTip.SetToolTip(Me.GB_Commutation, resources.GetString("GB_Commutation.ToolTip"))
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        Me.PageToolTip.SetToolTip(Me.Label11, resources.GetString("Label11.ToolTip"))
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        Me.PageToolTip.SetToolTip(Me.Label12, resources.GetString("Label12.ToolTip"))
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        Me.PageToolTip.SetToolTip(Me.Label10, resources.GetString("Label10.ToolTip"))
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        Me.PageToolTip.SetToolTip(Me.Label8, resources.GetString("Label8.ToolTip"))
        '
        'RTTB_McAngle
        '
        resources.ApplyResources(Me.RTTB_McAngle, "RTTB_McAngle")
        Me.RTTB_McAngle.Name = "RTTB_McAngle"
        Me.RTTB_McAngle.ReadOnly = True
        Me.PageToolTip.SetToolTip(Me.RTTB_McAngle, resources.GetString("RTTB_McAngle.ToolTip"))
        '
        'BN_Autojustage
        '
        resources.ApplyResources(Me.BN_Autojustage, "BN_Autojustage")
        Me.BN_Autojustage.Name = "BN_Autojustage"
        Me.PageToolTip.SetToolTip(Me.BN_Autojustage, resources.GetString("BN_Autojustage.ToolTip"))
        '
        'BN_Cancel
        '
        resources.ApplyResources(Me.BN_Cancel, "BN_Cancel")
        Me.BN_Cancel.Name = "BN_Cancel"
        Me.PageToolTip.SetToolTip(Me.BN_Cancel, resources.GetString("BN_Cancel.ToolTip"))
        '
        'RTTB_McAngleOffset
        '
        resources.ApplyResources(Me.RTTB_McAngleOffset, "RTTB_McAngleOffset")
        Me.RTTB_McAngleOffset.Name = "RTTB_McAngleOffset"
        Me.PageToolTip.SetToolTip(Me.RTTB_McAngleOffset, resources.GetString("RTTB_McAngleOffset.ToolTip"))
        '
        'GB_FeedbackSystem
        '
        resources.ApplyResources(Me.GB_FeedbackSystem, "GB_FeedbackSystem")
        Me.GB_FeedbackSystem.Controls.Add(Me.BN_FeedbackChoose)
        Me.GB_FeedbackSystem.Controls.Add(Me.LB_FBInfoName)
        Me.GB_FeedbackSystem.Controls.Add(Me.Label1)
        Me.GB_FeedbackSystem.Controls.Add(Me.LB_WarningFeedbackConfiguration)
        Me.GB_FeedbackSystem.Name = "GB_FeedbackSystem"
        Me.GB_FeedbackSystem.TabStop = False
        Me.PageToolTip.SetToolTip(Me.GB_FeedbackSystem, resources.GetString("GB_FeedbackSystem.ToolTip"))
        '
        'BN_FeedbackChoose
        '
        resources.ApplyResources(Me.BN_FeedbackChoose, "BN_FeedbackChoose")
        Me.BN_FeedbackChoose.Name = "BN_FeedbackChoose"
        Me.PageToolTip.SetToolTip(Me.BN_FeedbackChoose, resources.GetString("BN_FeedbackChoose.ToolTip"))
        '
        'LB_FBInfoName
        '
        resources.ApplyResources(Me.LB_FBInfoName, "LB_FBInfoName")
        Me.LB_FBInfoName.Name = "LB_FBInfoName"
        Me.PageToolTip.SetToolTip(Me.LB_FBInfoName, resources.GetString("LB_FBInfoName.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        Me.PageToolTip.SetToolTip(Me.Label1, resources.GetString("Label1.ToolTip"))
        '
        'LB_WarningFeedbackConfiguration
        '
        resources.ApplyResources(Me.LB_WarningFeedbackConfiguration, "LB_WarningFeedbackConfiguration")
        Me.LB_WarningFeedbackConfiguration.ForeColor = System.Drawing.Color.Red
        Me.LB_WarningFeedbackConfiguration.Name = "LB_WarningFeedbackConfiguration"
        Me.PageToolTip.SetToolTip(Me.LB_WarningFeedbackConfiguration, resources.GetString("LB_WarningFeedbackConfiguration.ToolTip"))
        '
        'PageToolTip
        '
        Me.PageToolTip.ToolTipTitle = "Motor\General"
        '
        '$this
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.GB_FeedbackSystem)
        Me.Controls.Add(Me.GB_Motor)
        Me.Controls.Add(Me.GB_Commutation)
        Me.Name = "PageMotorGeneral"
        Me.PageToolTip.SetToolTip(Me, resources.GetString("$this.ToolTip"))
        Me.GB_Motor.ResumeLayout(False)
        Me.GB_Motor.PerformLayout()
        Me.GB_Commutation.ResumeLayout(False)
        Me.GB_Commutation.PerformLayout()
        Me.GB_FeedbackSystem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GB_Motor As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents RTTB_PoleDistance As C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_McAngle As C_RealTimeTextBoxBasic
    Friend WithEvents BN_Calculate As System.Windows.Forms.Button
    Friend WithEvents GB_Commutation As System.Windows.Forms.GroupBox
    Friend WithEvents GB_FeedbackSystem As System.Windows.Forms.GroupBox
    Friend WithEvents BN_FeedbackChoose As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents LB_FBInfoName As System.Windows.Forms.Label
    Friend WithEvents LB_WarningFeedbackConfiguration As System.Windows.Forms.Label
    Friend WithEvents LB_WarningMotorCommutation As System.Windows.Forms.Label
    Friend WithEvents BN_Autojustage As System.Windows.Forms.Button
    Friend WithEvents BN_Cancel As System.Windows.Forms.Button
    Friend WithEvents RTTB_McAngleOffset As C_RealTimeTextBoxBasic
    Friend WithEvents PageToolTip As ToolTip
    Friend WithEvents RTTB_Poles As C_RealTimeTextBoxBasic

End Class
