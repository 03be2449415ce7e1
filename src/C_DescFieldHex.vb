''' <summary>
''' A numeric field shown and edited in hex. CSV field 0 is its hex mask, and field 2 must be "hex".
''' The offset and width come from that mask. Any failure, such as missing fields, the wrong unit or
''' bad hex, falls back to a 1-bit field at offset 0, with GroupBits left at 0.
''' </summary>
Public Class C_DescFieldHex
    Inherits C_DescFieldNumber

    Public Sub New(ByVal NewName As String, ByVal NewFields As C_CsvFields)
        MyBase.New(NewName)
        Try
            If Not NewFields.Field(2) = "hex" Then
                Throw New Exception("# invalid field hex specifier " & NewName & "!")
            End If
            GroupBits = Integer.Parse(NewFields.Field(0), Globalization.NumberStyles.AllowHexSpecifier)
            CreateInfoFromGroupBits()
        Catch ex As Exception
            CreateInfoAfterCrash()
        End Try
    End Sub

    Public Overrides Function Value2String(ByVal NewValue As Integer) As String
        'convert register value into field content
        Dim Content As Integer
        Try
            Content = NewValue
            ' The shift on Integer keeps the sign, and the BitMask step removes it. With mask
            ' &H0F00 and register &H1234, the shift gives &H12, masking gives &H2, and the text is
            ' "00000002".
            Content >>= BitOffset
            Content = Content And BitMask
            Return Content.ToString("X8")
        Catch ex As Exception
            Return "overflow"
        End Try
    End Function


    Public Overrides Function MyParse(ByVal Text As String, ByRef NewValue As Integer) As Boolean
        'update register value according content in Text
        Dim Entry As Integer
        Dim NewContent As Integer
        Try
            ' "1F" against MaxValue &HF is clamped to &HF. "FFFFFFFF" parses as -1 and becomes 0.
            Entry = Integer.Parse(Text, Globalization.NumberStyles.AllowHexSpecifier)
            If Entry < 0 Then
                Entry = 0
            ElseIf MaxValue < Entry Then
                Entry = MaxValue
            End If
            NewContent = Entry And BitMask
            NewContent <<= BitOffset
            ' Only the group bits of NewValue change. Unparsable text returns False and leaves
            ' NewValue untouched.
            NewValue = (NewValue And Not GroupBits) Or (NewContent And GroupBits)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Overrides Function GetMyUnit() As String
        Return "hex"
    End Function
End Class
