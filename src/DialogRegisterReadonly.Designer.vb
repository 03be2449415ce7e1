<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterReadonly
    Inherits C_DialogRegisterValueBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents LB_Message As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterReadonly))
        Me.LB_Message = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'LB_Message
        '
        Me.LB_Message.Location = New System.Drawing.Point(8, 8)
        Me.LB_Message.Name = "LB_Message"
        Me.LB_Message.Size = New System.Drawing.Size(328, 224)
        Me.LB_Message.TabIndex = 14
        Me.LB_Message.Text = "This cell is read only and can not be changed."
        '
        'DialogRegisterReadonly
        '
        Me.ClientSize = New System.Drawing.Size(344, 276)
        Me.Controls.Add(Me.LB_Message)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "DialogRegisterReadonly"
        Me.Text = "Register Data Input"
        Me.Controls.SetChildIndex(Me.LB_Message, 0)
        Me.ResumeLayout(False)

    End Sub

End Class
