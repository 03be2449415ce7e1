<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogWarningScaling
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents RTB_Caution As System.Windows.Forms.RichTextBox
    Friend WithEvents BN_Accept As System.Windows.Forms.Button
    Friend WithEvents BN_Cancel As System.Windows.Forms.Button
    Friend WithEvents LB_Image As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogWarningScaling))
        Me.BN_Accept = New System.Windows.Forms.Button()
        Me.BN_Cancel = New System.Windows.Forms.Button()
        Me.RTB_Caution = New System.Windows.Forms.RichTextBox()
        Me.LB_Image = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'BN_Accept
        '
        Me.BN_Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.BN_Accept, "BN_Accept")
        Me.BN_Accept.Name = "BN_Accept"
        '
        'BN_Cancel
        '
        Me.BN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.BN_Cancel, "BN_Cancel")
        Me.BN_Cancel.Name = "BN_Cancel"
        '
        'RTB_Caution
        '
        Me.RTB_Caution.BackColor = System.Drawing.SystemColors.Control
        Me.RTB_Caution.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.RTB_Caution, "RTB_Caution")
        Me.RTB_Caution.Cursor = System.Windows.Forms.Cursors.Default
        Me.RTB_Caution.DetectUrls = False
        Me.RTB_Caution.ForeColor = System.Drawing.Color.Red
        Me.RTB_Caution.Name = "RTB_Caution"
        Me.RTB_Caution.ReadOnly = True
        Me.RTB_Caution.ShowSelectionMargin = True
        Me.RTB_Caution.TabStop = False
        '
        'LB_Image
        '
        Me.LB_Image.ForeColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.LB_Image, "LB_Image")
        Me.LB_Image.Name = "LB_Image"
        '
        'DialogWarningScaling
        '
        Me.AcceptButton = Me.BN_Accept
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.BN_Cancel
        Me.Controls.Add(Me.LB_Image)
        Me.Controls.Add(Me.RTB_Caution)
        Me.Controls.Add(Me.BN_Accept)
        Me.Controls.Add(Me.BN_Cancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogWarningScaling"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
End Class
