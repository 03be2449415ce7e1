Partial Class C_DialogFilePageBase
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Protected WithEvents LB_FilePath As System.Windows.Forms.Label
    Protected WithEvents GB_FileOption As System.Windows.Forms.GroupBox
    Friend WithEvents CB_ParamUsr As System.Windows.Forms.CheckBox
    Protected WithEvents RTB_Comment As System.Windows.Forms.RichTextBox
    Protected WithEvents LB_DeviceType As System.Windows.Forms.Label
    Friend WithEvents CB_ParamJob As System.Windows.Forms.CheckBox
    Friend WithEvents CB_ParamSys As System.Windows.Forms.CheckBox
    Friend WithEvents CB_EepromStore As System.Windows.Forms.CheckBox
    Protected WithEvents PB_Progress As System.Windows.Forms.ProgressBar
    Protected WithEvents BN_Cancel As System.Windows.Forms.Button
    Friend WithEvents CB_MotorAndFeedback As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Controller As System.Windows.Forms.CheckBox
    Friend WithEvents CB_BusSystems As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Other As System.Windows.Forms.CheckBox
    Protected WithEvents BN_Close As System.Windows.Forms.Button
    Friend WithEvents PB_Success As System.Windows.Forms.PictureBox
    Protected WithEvents BN_Continue As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(C_DialogFilePageBase))
        Me.LB_FilePath = New System.Windows.Forms.Label()
        Me.GB_FileOption = New System.Windows.Forms.GroupBox()
        Me.CB_Other = New System.Windows.Forms.CheckBox()
        Me.CB_BusSystems = New System.Windows.Forms.CheckBox()
        Me.CB_Controller = New System.Windows.Forms.CheckBox()
        Me.CB_MotorAndFeedback = New System.Windows.Forms.CheckBox()
        Me.CB_EepromStore = New System.Windows.Forms.CheckBox()
        Me.CB_ParamSys = New System.Windows.Forms.CheckBox()
        Me.CB_ParamUsr = New System.Windows.Forms.CheckBox()
        Me.CB_ParamJob = New System.Windows.Forms.CheckBox()
        Me.RTB_Comment = New System.Windows.Forms.RichTextBox()
        Me.LB_DeviceType = New System.Windows.Forms.Label()
        Me.BN_Continue = New System.Windows.Forms.Button()
        Me.PB_Progress = New System.Windows.Forms.ProgressBar()
        Me.BN_Cancel = New System.Windows.Forms.Button()
        Me.BN_Close = New System.Windows.Forms.Button()
        Me.PB_Success = New System.Windows.Forms.PictureBox()
        Me.GB_FileOption.SuspendLayout()
        CType(Me.PB_Success, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LB_FilePath
        '
        Me.LB_FilePath.AutoEllipsis = True
        Me.LB_FilePath.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LB_FilePath, "LB_FilePath")
        Me.LB_FilePath.Name = "LB_FilePath"
        '
        'GB_FileOption
        '
        Me.GB_FileOption.Controls.Add(Me.CB_Other)
        Me.GB_FileOption.Controls.Add(Me.CB_BusSystems)
        Me.GB_FileOption.Controls.Add(Me.CB_Controller)
        Me.GB_FileOption.Controls.Add(Me.CB_MotorAndFeedback)
        Me.GB_FileOption.Controls.Add(Me.CB_EepromStore)
        Me.GB_FileOption.Controls.Add(Me.CB_ParamSys)
        Me.GB_FileOption.Controls.Add(Me.CB_ParamUsr)
        Me.GB_FileOption.Controls.Add(Me.CB_ParamJob)
        resources.ApplyResources(Me.GB_FileOption, "GB_FileOption")
        Me.GB_FileOption.Name = "GB_FileOption"
        Me.GB_FileOption.TabStop = False
        '
        'CB_Other
        '
        resources.ApplyResources(Me.CB_Other, "CB_Other")
        Me.CB_Other.Name = "CB_Other"
        Me.CB_Other.UseVisualStyleBackColor = True
        '
        'CB_BusSystems
        '
        resources.ApplyResources(Me.CB_BusSystems, "CB_BusSystems")
        Me.CB_BusSystems.Name = "CB_BusSystems"
        Me.CB_BusSystems.UseVisualStyleBackColor = True
        '
        'CB_Controller
        '
        resources.ApplyResources(Me.CB_Controller, "CB_Controller")
        Me.CB_Controller.Name = "CB_Controller"
        Me.CB_Controller.UseVisualStyleBackColor = True
        '
        'CB_MotorAndFeedback
        '
        resources.ApplyResources(Me.CB_MotorAndFeedback, "CB_MotorAndFeedback")
        Me.CB_MotorAndFeedback.Name = "CB_MotorAndFeedback"
        Me.CB_MotorAndFeedback.UseVisualStyleBackColor = True
        '
        'CB_EepromStore
        '
        resources.ApplyResources(Me.CB_EepromStore, "CB_EepromStore")
        Me.CB_EepromStore.Name = "CB_EepromStore"
        '
        'CB_ParamSys
        '
        resources.ApplyResources(Me.CB_ParamSys, "CB_ParamSys")
        Me.CB_ParamSys.Name = "CB_ParamSys"
        '
        'CB_ParamUsr
        '
        resources.ApplyResources(Me.CB_ParamUsr, "CB_ParamUsr")
        Me.CB_ParamUsr.Name = "CB_ParamUsr"
        '
        'CB_ParamJob
        '
        resources.ApplyResources(Me.CB_ParamJob, "CB_ParamJob")
        Me.CB_ParamJob.Name = "CB_ParamJob"
        '
        'RTB_Comment
        '
        resources.ApplyResources(Me.RTB_Comment, "RTB_Comment")
        Me.RTB_Comment.Name = "RTB_Comment"
        '
        'LB_DeviceType
        '
        Me.LB_DeviceType.AutoEllipsis = True
        Me.LB_DeviceType.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        resources.ApplyResources(Me.LB_DeviceType, "LB_DeviceType")
        Me.LB_DeviceType.Name = "LB_DeviceType"
        '
        'BN_Continue
        '
        resources.ApplyResources(Me.BN_Continue, "BN_Continue")
        Me.BN_Continue.Name = "BN_Continue"
        '
        'PB_Progress
        '
        resources.ApplyResources(Me.PB_Progress, "PB_Progress")
        Me.PB_Progress.Name = "PB_Progress"
        Me.PB_Progress.Step = 5
        Me.PB_Progress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        '
        'BN_Cancel
        '
        resources.ApplyResources(Me.BN_Cancel, "BN_Cancel")
        Me.BN_Cancel.Name = "BN_Cancel"
        '
        'BN_Close
        '
        resources.ApplyResources(Me.BN_Close, "BN_Close")
        Me.BN_Close.Name = "BN_Close"
        '
        'PB_Success
        '
        Me.PB_Success.Image = Global.ZentaZo.My.Resources.Resources.ResultOk
        resources.ApplyResources(Me.PB_Success, "PB_Success")
        Me.PB_Success.Name = "PB_Success"
        Me.PB_Success.TabStop = False
        '
        'C_DialogFilePageBase
        '
        Me.Controls.Add(Me.PB_Success)
        Me.Controls.Add(Me.BN_Close)
        Me.Controls.Add(Me.PB_Progress)
        Me.Controls.Add(Me.BN_Cancel)
        Me.Controls.Add(Me.BN_Continue)
        Me.Controls.Add(Me.RTB_Comment)
        Me.Controls.Add(Me.GB_FileOption)
        Me.Controls.Add(Me.LB_FilePath)
        Me.Controls.Add(Me.LB_DeviceType)
        Me.Name = "C_DialogFilePageBase"
        resources.ApplyResources(Me, "$this")
        Me.GB_FileOption.ResumeLayout(False)
        Me.GB_FileOption.PerformLayout()
        CType(Me.PB_Success, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
