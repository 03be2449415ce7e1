<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogInfo
    Inherits System.Windows.Forms.Form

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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogInfo))
        Me.LB_Name = New System.Windows.Forms.Label()
        Me.LB_Version = New System.Windows.Forms.Label()
        Me.BN_Ok = New System.Windows.Forms.Button()
        Me.LB_Copyright = New System.Windows.Forms.Label()
        Me.LB_TextBuild = New System.Windows.Forms.Label()
        Me.PB_ProgrammLogo = New System.Windows.Forms.PictureBox()
        Me.LB_TextMode = New System.Windows.Forms.Label()
        Me.Lb_Mode = New System.Windows.Forms.Label()
        Me.LB_Path = New System.Windows.Forms.Label()
        Me.LB_TextPath = New System.Windows.Forms.Label()
        Me.LB_TextDeviceId = New System.Windows.Forms.Label()
        Me.LB_DeviceId = New System.Windows.Forms.Label()
        CType(Me.PB_ProgrammLogo,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'LB_Name
        '
        resources.ApplyResources(Me.LB_Name, "LB_Name")
        Me.LB_Name.Name = "LB_Name"
        '
        'LB_Version
        '
        resources.ApplyResources(Me.LB_Version, "LB_Version")
        Me.LB_Version.Name = "LB_Version"
        '
        'BN_Ok
        '
        Me.BN_Ok.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.BN_Ok, "BN_Ok")
        Me.BN_Ok.Name = "BN_Ok"
        '
        'LB_Copyright
        '
        resources.ApplyResources(Me.LB_Copyright, "LB_Copyright")
        Me.LB_Copyright.Name = "LB_Copyright"
        '
        'LB_TextBuild
        '
        resources.ApplyResources(Me.LB_TextBuild, "LB_TextBuild")
        Me.LB_TextBuild.Name = "LB_TextBuild"
        '
        'PB_ProgrammLogo
        '
        resources.ApplyResources(Me.PB_ProgrammLogo, "PB_ProgrammLogo")
        Me.PB_ProgrammLogo.Name = "PB_ProgrammLogo"
        Me.PB_ProgrammLogo.TabStop = false
        '
        'LB_TextMode
        '
        resources.ApplyResources(Me.LB_TextMode, "LB_TextMode")
        Me.LB_TextMode.Name = "LB_TextMode"
        '
        'Lb_Mode
        '
        resources.ApplyResources(Me.Lb_Mode, "Lb_Mode")
        Me.Lb_Mode.Name = "Lb_Mode"
        '
        'LB_Path
        '
        resources.ApplyResources(Me.LB_Path, "LB_Path")
        Me.LB_Path.Name = "LB_Path"
        '
        'LB_TextPath
        '
        resources.ApplyResources(Me.LB_TextPath, "LB_TextPath")
        Me.LB_TextPath.Name = "LB_TextPath"
        '
        'LB_TextDeviceId
        '
        resources.ApplyResources(Me.LB_TextDeviceId, "LB_TextDeviceId")
        Me.LB_TextDeviceId.Name = "LB_TextDeviceId"
        '
        'LB_DeviceId
        '
        resources.ApplyResources(Me.LB_DeviceId, "LB_DeviceId")
        Me.LB_DeviceId.Name = "LB_DeviceId"
        '
        'DialogInfo
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LB_DeviceId)
        Me.Controls.Add(Me.LB_TextDeviceId)
        Me.Controls.Add(Me.LB_Path)
        Me.Controls.Add(Me.LB_TextPath)
        Me.Controls.Add(Me.Lb_Mode)
        Me.Controls.Add(Me.LB_TextMode)
        Me.Controls.Add(Me.LB_Copyright)
        Me.Controls.Add(Me.LB_TextBuild)
        Me.Controls.Add(Me.PB_ProgrammLogo)
        Me.Controls.Add(Me.LB_Version)
        Me.Controls.Add(Me.BN_Ok)
        Me.Controls.Add(Me.LB_Name)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "DialogInfo"
        Me.ShowInTaskbar = false
        Me.TopMost = true
        CType(Me.PB_ProgrammLogo,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents LB_Name As System.Windows.Forms.Label
    Friend WithEvents LB_Version As System.Windows.Forms.Label
    Friend WithEvents LB_Copyright As System.Windows.Forms.Label
    Friend WithEvents LB_TextBuild As System.Windows.Forms.Label
    Friend WithEvents PB_ProgrammLogo As System.Windows.Forms.PictureBox
    Friend WithEvents LB_TextMode As System.Windows.Forms.Label
    Friend WithEvents Lb_Mode As System.Windows.Forms.Label
    Friend WithEvents LB_Path As System.Windows.Forms.Label
    Friend WithEvents LB_TextPath As System.Windows.Forms.Label
    Friend WithEvents LB_TextDeviceId As System.Windows.Forms.Label
    Friend WithEvents LB_DeviceId As System.Windows.Forms.Label
    Friend WithEvents BN_Ok As System.Windows.Forms.Button
End Class
