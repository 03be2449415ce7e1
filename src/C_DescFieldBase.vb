''' <summary>
''' Abstract description of one bit field inside an integer register. Subclasses decide how a value
''' is formatted, parsed and merged back into the register. A name written as "short:full" is split
''' at its first colon. GroupBits is the mask of register bits the field covers; it stays 0 until a
''' subclass constructor sets it.
''' </summary>
Public MustInherit Class C_DescFieldBase
    Protected FieldNameFull As String
    Protected FieldNameShort As String
    Protected GroupBits As Integer

    Public Sub New(ByVal NewFieldName As String)
        Dim PosComment As Integer
        PosComment = NewFieldName.IndexOf(":")

        ' A colon at position 0 does not split, so ":x" keeps the whole text. "EN: Enable" gives
        ' the short name "EN" and the full name "Enable".
        If 0 < PosComment Then
            FieldNameShort = NewFieldName.Substring(0, PosComment).Trim()
            FieldNameFull = NewFieldName.Substring(PosComment + 1).Trim()
        Else
            FieldNameShort = NewFieldName
            FieldNameFull = NewFieldName
        End If

        GroupBits = 0
    End Sub

    ''' <summary>
    ''' With the example above this returns "Enable (EN)". When there is no colon both names are
    ''' equal, and the plain name is returned.
    ''' </summary>
    Public Function GetFieldName() As String
        If String.IsNullOrEmpty(FieldNameShort) Then
            Return FieldNameFull
        ElseIf FieldNameFull = FieldNameShort Then
            Return FieldNameFull
        Else
            Return FieldNameFull + " (" + FieldNameShort + ")"
        End If
    End Function

    Public MustOverride Function GetGroupText(ByVal NewValue As Integer) As String
    Public MustOverride Function Value2String(ByVal NewValue As Integer) As String
    Public MustOverride Function MyParse(ByVal Text As String, ByRef NewValue As Integer) As Boolean
    Public MustOverride Function GetMyUnit() As String
    Public MustOverride Function GetFieldValue() As Integer
    Public MustOverride Function AreGroupBitsEqualValue(ByVal Value As Integer) As Boolean
    Public MustOverride Function AddFieldValue(ByVal RegisterValue As Integer, ByVal NewFieldValue As Integer) As Integer
    Public MustOverride Function IsEditable() As Boolean

    Public Function GetGroupBits() As Integer
        Return GroupBits
    End Function
End Class
