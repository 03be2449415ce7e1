<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterPassword
    Inherits C_DialogRegisterValueBase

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

    'La description de procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterPassword))
        Me.TB_Data = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'TB_Data
        '
        resources.ApplyResources(Me.TB_Data, "TB_Data")
        Me.TB_Data.Name = "TB_Data"
        Me.TB_Data.UseSystemPasswordChar = True
        '
        'DialogRegisterPassword
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.TB_Data)
        Me.Name = "DialogRegisterPassword"
        Me.Controls.SetChildIndex(Me.TB_Data, 0)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_Data As System.Windows.Forms.TextBox
End Class
