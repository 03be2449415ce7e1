''' <summary>
''' Splits one delimited text line into trimmed strings in Field, with their count in Items. Double
''' quotes become spaces first. A blank line, or one whose first non-blank character is #, yields no
''' fields.
''' </summary>
Public Class C_CsvFields
    Protected Separator As String = ";"

    Public Items As Integer = 0
    Public Field() As String = {}

    Public Sub New()

    End Sub

    Public Sub New(ByVal Line As String, Optional ByVal NewSeparator As String = ";")
        Dim PosNext As Integer
        Dim Counter As Integer

        Separator = NewSeparator

        ' Quotes are only blanked out, so a separator inside quotes still splits the field.
        Line = Line.Replace(ChrW(&H22), " ")
        Line = Trim(Line)
        If Line = String.Empty Then
            ' ReDim to -1 leaves a zero-length array, so callers can loop over Field safely.
            ReDim Field(-1)
            Items = 0
            Return
        End If
        If Line.Length < 1 Then
            ReDim Field(-1)
            Items = 0
            Return
        ElseIf Line.Substring(0, 1) = "#" Then
            ReDim Field(-1)
            Items = 0
            Return
        End If

        ' "a; b;c" gives "a","b","c" with Items 3. "a;;b" keeps an empty middle field. "a;" yields
        ' only "a", because the loop stops once the rest is empty.
        While Line <> String.Empty
            PosNext = Line.IndexOf(Separator)
            If PosNext < 0 Then
                ReDim Preserve Field(Counter)
                Field(Counter) = Line
                Line = String.Empty
                Field(Counter) = Trim(Field(Counter))
                Counter += 1
            Else
                ReDim Preserve Field(Counter)
                Field(Counter) = Line.Substring(0, PosNext)
                Line = Line.Remove(0, PosNext + 1)
                Field(Counter) = Trim(Field(Counter))
                Counter += 1
            End If
        End While
        Items = Counter
    End Sub
End Class
