Imports System.Windows.Forms
Partial Class PageStat
    Inherits C_PageBase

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

    Friend WithEvents BN_Register As System.Windows.Forms.Button
    Friend WithEvents PB_Timer As System.Windows.Forms.ProgressBar

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BN_Register = New System.Windows.Forms.Button()
        Me.PB_Timer = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'BN_Register
        '
        Me.BN_Register.Location = New System.Drawing.Point(212, 8)
        Me.BN_Register.Name = "BN_Register"
        Me.BN_Register.Size = New System.Drawing.Size(108, 23)
        Me.BN_Register.TabIndex = 1
        Me.BN_Register.UseVisualStyleBackColor = True
        '
        'PB_Timer
        '
        Me.PB_Timer.Location = New System.Drawing.Point(216, 396)
        Me.PB_Timer.Maximum = 30
        Me.PB_Timer.Name = "PB_Timer"
        Me.PB_Timer.Size = New System.Drawing.Size(96, 11)
        Me.PB_Timer.Step = 1
        Me.PB_Timer.TabIndex = 2
        '
        'PageStat
        '
        Me.Controls.Add(Me.PB_Timer)
        Me.Controls.Add(Me.BN_Register)
        Me.Name = "PageStat"
        Me.ResumeLayout(False)

    End Sub

End Class
