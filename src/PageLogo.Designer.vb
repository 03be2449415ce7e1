<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PageLogo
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

    Friend WithEvents PB_Logo As System.Windows.Forms.PictureBox
    Friend WithEvents GB_Impressum As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents LB_Link As System.Windows.Forms.LinkLabel
    Friend WithEvents Label9 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageLogo))
        Me.PB_Logo = New System.Windows.Forms.PictureBox
        Me.GB_Impressum = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.LB_Link = New System.Windows.Forms.LinkLabel
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Impressum.SuspendLayout()
        Me.SuspendLayout()
        'PB_Logo
        Me.PB_Logo.Image = My.Resources.LogoEVTEZA
        resources.ApplyResources(Me.PB_Logo, "PB_Logo")
        Me.PB_Logo.Name = "PB_Logo"
        Me.PB_Logo.TabStop = False
        'GB_Impressum
        Me.GB_Impressum.Controls.Add(Me.Label9)
        Me.GB_Impressum.Controls.Add(Me.LB_Link)
        Me.GB_Impressum.Controls.Add(Me.Label5)
        Me.GB_Impressum.Controls.Add(Me.Label3)
        Me.GB_Impressum.Controls.Add(Me.Label8)
        Me.GB_Impressum.Controls.Add(Me.Label7)
        Me.GB_Impressum.Controls.Add(Me.Label6)
        Me.GB_Impressum.Controls.Add(Me.Label4)
        Me.GB_Impressum.Controls.Add(Me.Label2)
        Me.GB_Impressum.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GB_Impressum, "GB_Impressum")
        Me.GB_Impressum.Name = "GB_Impressum"
        Me.GB_Impressum.TabStop = False
        'Label9
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        'LB_Link
        resources.ApplyResources(Me.LB_Link, "LB_Link")
        Me.LB_Link.Name = "LB_Link"
        Me.LB_Link.TabStop = True
        'Label5
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        'Label3
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        'Label8
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        'Label7
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        'Label6
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        'Label4
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        'Label2
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        'Label1
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        'PageLogo
        Me.Controls.Add(Me.GB_Impressum)
        Me.Controls.Add(Me.PB_Logo)
        Me.Name = "PageLogo"
        resources.ApplyResources(Me, "$this")
        Me.Controls.SetChildIndex(Me.PB_Logo, 0)
        Me.Controls.SetChildIndex(Me.GB_Impressum, 0)
        CType(Me.PB_Logo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Impressum.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
