<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogXramAddress
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents BN_Cancel As System.Windows.Forms.Button
    Friend WithEvents BN_Accept As System.Windows.Forms.Button
    Friend WithEvents TB_Data As System.Windows.Forms.TextBox
    Friend WithEvents LB_Unit As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogXramAddress))
        Me.BN_Cancel = New System.Windows.Forms.Button()
        Me.BN_Accept = New System.Windows.Forms.Button()
        Me.TB_Data = New System.Windows.Forms.TextBox()
        Me.LB_Unit = New System.Windows.Forms.Label()
        Me.BN_Apply = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'BN_Cancel
        '
        Me.BN_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.BN_Cancel, "BN_Cancel")
        Me.BN_Cancel.Name = "BN_Cancel"
        '
        'BN_Accept
        '
        Me.BN_Accept.DialogResult = System.Windows.Forms.DialogResult.OK
        resources.ApplyResources(Me.BN_Accept, "BN_Accept")
        Me.BN_Accept.Name = "BN_Accept"
        '
        'TB_Data
        '
        resources.ApplyResources(Me.TB_Data, "TB_Data")
        Me.TB_Data.Name = "TB_Data"
        '
        'LB_Unit
        '
        resources.ApplyResources(Me.LB_Unit, "LB_Unit")
        Me.LB_Unit.Name = "LB_Unit"
        '
        'BN_Apply
        '
        resources.ApplyResources(Me.BN_Apply, "BN_Apply")
        Me.BN_Apply.Name = "BN_Apply"
        '
        'DialogXramAddress
        '
        Me.AcceptButton = Me.BN_Accept
        resources.ApplyResources(Me, "$this")
        Me.CancelButton = Me.BN_Cancel
        Me.Controls.Add(Me.BN_Apply)
        Me.Controls.Add(Me.LB_Unit)
        Me.Controls.Add(Me.TB_Data)
        Me.Controls.Add(Me.BN_Cancel)
        Me.Controls.Add(Me.BN_Accept)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogXramAddress"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents BN_Apply As System.Windows.Forms.Button
End Class
