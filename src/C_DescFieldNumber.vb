''' <summary>
''' Base for free numeric fields. It derives BitOffset, BitMask and MaxValue from GroupBits so that
''' subclasses can shift values out of the register and back in. These fields are always editable,
''' match any register value, and show their text as "full=value".
''' </summary>
Public MustInherit Class C_DescFieldNumber
    Inherits C_DescFieldBase

    Protected BitMask As Integer
    Protected BitOffset As Integer
    Protected MaxValue As Integer

    Public Sub New(ByVal NewName As String)
        MyBase.New(NewName)
    End Sub

    Public Overrides Function GetGroupText(ByVal NewValue As Integer) As String
        'convert register value into text
        Return FieldNameFull + "=" + Value2String(NewValue)
    End Function

    Public Overrides Function GetFieldValue() As Integer
        Return 0
    End Function

    Public Overrides Function AddFieldValue(ByVal RegisterValue As Integer, ByVal FieldValue As Integer) As Integer
        ' FieldValue must already be shifted into position; this only masks it into the group.
        Return (RegisterValue And Not GroupBits) Or (FieldValue And GroupBits)
    End Function

    Public Overrides Function IsEditable() As Boolean
        Return True
    End Function

    Public Overrides Function AreGroupBitsEqualValue(ByVal Value As Integer) As Boolean
        ' Always True, so a numeric field applies whatever the register holds.
        Return True
    End Function

    ''' <summary>
    ''' Counts the trailing zero bits for the offset, then the ones that follow for the width.
    ''' Clearing the top bit after each shift lets the loops end even for negative masks. With
    ''' &amp;H0F00 this gives offset 8, width 4 and BitMask &amp;HF.
    ''' </summary>
    Protected Sub CreateInfoFromGroupBits()
        'find out bit offset and bitmask
        Dim TempGroupBits As Integer
        Dim Offset As Integer
        Dim Length As Integer
        TempGroupBits = GroupBits
        Offset = 0
        Length = 0
        While TempGroupBits <> 0 AndAlso (TempGroupBits And &H1) = 0
            TempGroupBits = (TempGroupBits >> 1) And &H7FFFFFFF
            Offset += 1
        End While
        ' Only the first run of ones is counted, so a mask with gaps loses its upper part.
        While (TempGroupBits And &H1) = &H1
            TempGroupBits = (TempGroupBits >> 1) And &H7FFFFFFF
            Length += 1
        End While
        BitOffset = Offset
        Select Case Length
            Case 1 : BitMask = &H1
            Case 2 : BitMask = &H3
            Case 3 : BitMask = &H7
            Case 4 : BitMask = &HF
            Case 5 : BitMask = &H1F
            Case 6 : BitMask = &H3F
            Case 7 : BitMask = &H7F
            Case 8 : BitMask = &HFF
            Case 9 : BitMask = &H1FF
            Case 10 : BitMask = &H3FF
            Case 11 : BitMask = &H7FF
            Case 12 : BitMask = &HFFF
            Case 13 : BitMask = &H1FFF
            Case 14 : BitMask = &H3FFF
            Case 15 : BitMask = &H7FFF
            ' A width of 0, which happens when GroupBits is 0, or a width above 15 both give
            ' &HFFFF.
            Case Else : BitMask = &HFFFF
        End Select
        MaxValue = BitMask
    End Sub

    Protected Sub CreateInfoAfterCrash()
        BitMask = &H1
        BitOffset = 0
        MaxValue = &H1
    End Sub


End Class
