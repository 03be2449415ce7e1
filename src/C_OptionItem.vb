' Holds one named option whose value is always stored as text. The typed setters convert to a
' string and the getters parse it back, returning a default when the text is empty.
Option Strict On

Public Class C_OptionItem
    Private Name As String
    Private Value As String

    Public Sub New(ByVal NewName As String, Optional ByVal NewValue As String = "")
        Name = NewName
        Value = NewValue
    End Sub

    Public Function GetName() As String
        Return Name
    End Function

    Public Function IsName(ByVal NewName As String) As Boolean
        If Name = NewName Then Return True
        Return False
    End Function

    Public Sub SetText(ByVal NewValue As String)
        Value = NewValue
    End Sub

    Public Function GetText(Optional ByVal DefaultValue As String = "") As String
        If String.IsNullOrEmpty(Value) Then Return DefaultValue
        Return Value
    End Function

    Public Sub SetBoolean(ByVal NewValue As Boolean)
        Value = NewValue.ToString
    End Sub

    ''' <summary>
    ''' Unlike the numeric getters, this one does not catch text that Boolean.Parse rejects, so that
    ''' exception reaches the caller.
    ''' </summary>
    Public Function GetBoolean(Optional ByVal DefaultValue As Boolean = False) As Boolean
        If String.IsNullOrEmpty(Value) Then Return DefaultValue
        Return Boolean.Parse(Value)
    End Function

    Public Sub SetInteger(ByVal NewValue As Integer)
        Value = NewValue.ToString
    End Sub

    ''' <summary>
    ''' Empty text and unparsable text both return DefaultValue, so both "abc" and "" read as 0 when
    ''' no default is passed.
    ''' </summary>
    Public Function GetInteger(Optional ByVal DefaultValue As Integer = 0) As Integer
        If String.IsNullOrEmpty(Value) Then Return DefaultValue
        Try
            Return Integer.Parse(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

    ''' <summary>
    ''' ToString and Double.Parse both use the current culture, so the text reads back the same only
    ''' while that culture stays unchanged.
    ''' </summary>
    Public Sub SetFloat(ByVal NewValue As Double)
        Value = NewValue.ToString
    End Sub

    Public Function GetFloat(Optional ByVal DefaultValue As Double = 0.0) As Double
        If String.IsNullOrEmpty(Value) Then Return DefaultValue
        Try
            Return Double.Parse(Value)
        Catch ex As Exception
            Return DefaultValue
        End Try
    End Function

End Class
