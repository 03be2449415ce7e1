''' <summary>
''' Adds a pattern text box where every edit calls the overridable PatternChanged and then
''' ValueChanged, both empty here for subclasses to fill.
''' </summary>
Public Class C_DialogRegisterValueList
    Inherits C_DialogRegisterValueBase


    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overridable Sub PatternChanged()
    End Sub

    Protected Overridable Sub ValueChanged()
    End Sub


    Private Sub TB_Pattern_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_Pattern.TextChanged
        PatternChanged()
        ValueChanged()
    End Sub

End Class
