''' <summary>
''' Describes one fixed value, ConstValueBits, inside GroupBits, rather than a free number. It
''' matches a register when the masked bits equal that constant, and it is applied by writing the
''' constant into the group. It is not editable, and parsing always yields 0.
''' </summary>
Public MustInherit Class C_DescFieldEnumeration
    Inherits C_DescFieldBase

    Protected ConstValueBits As Integer

    Public Sub New(ByVal NewName As String)
        MyBase.New(NewName)
    End Sub

    Public Overrides Function GetGroupText(ByVal NewValue As Integer) As String
        ' A field with no group bits never produces text.
        If GroupBits = 0 Then
            Return Nothing
        ElseIf (NewValue And GroupBits) = ConstValueBits Then
            Return FieldNameShort
        Else
            Return Nothing
        End If
    End Function

    Public Overrides Function Value2String(ByVal NewValue As Integer) As String
        ' Shows the constant as 4 hex digits, whatever the register holds.
        Return ConstValueBits.ToString("X4")
    End Function

    Public Overrides Function MyParse(ByVal Text As String, ByRef NewValue As Integer) As Boolean
        NewValue = 0
        Return True
    End Function

    Public Overrides Function GetMyUnit() As String
        Return "hex"
    End Function

    Public Overrides Function GetFieldValue() As Integer
        Return ConstValueBits
    End Function

    Public Overrides Function AreGroupBitsEqualValue(ByVal Value As Integer) As Boolean
        Return (Value And GroupBits) = ConstValueBits
    End Function

    Public Overrides Function AddFieldValue(ByVal RegisterValue As Integer, ByVal FieldValue As Integer) As Integer
        ' A nonzero FieldValue writes the constant into the group and zero clears the group. With
        ' register &HFF, group &H0F and constant &H05 this gives &HF5, or &HF0 for zero.
        If 0 <> FieldValue Then
            Return ((RegisterValue And Not GroupBits) Or (ConstValueBits And GroupBits))
        Else
            Return ((RegisterValue And Not GroupBits) Or (0 And GroupBits))
        End If
    End Function

    Public Overrides Function IsEditable() As Boolean
        Return False
    End Function

End Class
