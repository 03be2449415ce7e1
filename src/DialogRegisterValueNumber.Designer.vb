<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogRegisterValueNumber
    Inherits ZentaZo.C_DialogRegisterValueBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogRegisterValueNumber))
        Me.TB_Data = New System.Windows.Forms.TextBox()
        Me.LB_Unit = New System.Windows.Forms.Label()
        Me.BN_ChangeSign = New System.Windows.Forms.Button()
        Me.TBR_Data = New System.Windows.Forms.TrackBar()
        Me.RB_Keyboard = New System.Windows.Forms.RadioButton()
        Me.RB_SliderPositive = New System.Windows.Forms.RadioButton()
        Me.LB_Value = New System.Windows.Forms.Label()
        Me.TB_Value = New System.Windows.Forms.TextBox()
        Me.RB_SliderNegative = New System.Windows.Forms.RadioButton()
        CType(Me.TBR_Data, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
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
        'BN_ChangeSign
        '
        resources.ApplyResources(Me.BN_ChangeSign, "BN_ChangeSign")
        Me.BN_ChangeSign.Name = "BN_ChangeSign"
        Me.BN_ChangeSign.UseVisualStyleBackColor = True
        '
        'TBR_Data
        '
        resources.ApplyResources(Me.TBR_Data, "TBR_Data")
        Me.TBR_Data.Maximum = 100
        Me.TBR_Data.Name = "TBR_Data"
        Me.TBR_Data.TickFrequency = 10
        Me.TBR_Data.TickStyle = System.Windows.Forms.TickStyle.Both
        '
        'RB_Keyboard
        '
        resources.ApplyResources(Me.RB_Keyboard, "RB_Keyboard")
        Me.RB_Keyboard.Name = "RB_Keyboard"
        Me.RB_Keyboard.TabStop = True
        Me.RB_Keyboard.UseVisualStyleBackColor = True
        '
        'RB_SliderPositive
        '
        resources.ApplyResources(Me.RB_SliderPositive, "RB_SliderPositive")
        Me.RB_SliderPositive.Name = "RB_SliderPositive"
        Me.RB_SliderPositive.TabStop = True
        Me.RB_SliderPositive.UseVisualStyleBackColor = True
        '
        'LB_Value
        '
        Me.LB_Value.CausesValidation = False
        resources.ApplyResources(Me.LB_Value, "LB_Value")
        Me.LB_Value.Name = "LB_Value"
        '
        'TB_Value
        '
        resources.ApplyResources(Me.TB_Value, "TB_Value")
        Me.TB_Value.Name = "TB_Value"
        Me.TB_Value.ReadOnly = True
        Me.TB_Value.TabStop = False
        '
        'RB_SliderNegative
        '
        resources.ApplyResources(Me.RB_SliderNegative, "RB_SliderNegative")
        Me.RB_SliderNegative.Name = "RB_SliderNegative"
        Me.RB_SliderNegative.TabStop = True
        Me.RB_SliderNegative.UseVisualStyleBackColor = True
        '
        'DialogRegisterValueNumber
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.RB_SliderNegative)
        Me.Controls.Add(Me.LB_Value)
        Me.Controls.Add(Me.TB_Value)
        Me.Controls.Add(Me.RB_SliderPositive)
        Me.Controls.Add(Me.RB_Keyboard)
        Me.Controls.Add(Me.TBR_Data)
        Me.Controls.Add(Me.BN_ChangeSign)
        Me.Controls.Add(Me.LB_Unit)
        Me.Controls.Add(Me.TB_Data)
        Me.Name = "DialogRegisterValueNumber"
        Me.Controls.SetChildIndex(Me.TB_Data, 0)
        Me.Controls.SetChildIndex(Me.LB_Unit, 0)
        Me.Controls.SetChildIndex(Me.BN_ChangeSign, 0)
        Me.Controls.SetChildIndex(Me.TBR_Data, 0)
        Me.Controls.SetChildIndex(Me.RB_Keyboard, 0)
        Me.Controls.SetChildIndex(Me.RB_SliderPositive, 0)
        Me.Controls.SetChildIndex(Me.TB_Value, 0)
        Me.Controls.SetChildIndex(Me.LB_Value, 0)
        Me.Controls.SetChildIndex(Me.RB_SliderNegative, 0)
        CType(Me.TBR_Data, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TB_Data As System.Windows.Forms.TextBox
    Friend WithEvents LB_Unit As System.Windows.Forms.Label
    Friend WithEvents BN_ChangeSign As System.Windows.Forms.Button
    Friend WithEvents TBR_Data As System.Windows.Forms.TrackBar
    Friend WithEvents RB_Keyboard As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SliderPositive As System.Windows.Forms.RadioButton
    Friend WithEvents LB_Value As System.Windows.Forms.Label
    Friend WithEvents TB_Value As System.Windows.Forms.TextBox
    Friend WithEvents RB_SliderNegative As System.Windows.Forms.RadioButton

End Class
