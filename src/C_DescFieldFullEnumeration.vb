''' <summary>
''' An enumeration whose group is the whole register, with CSV field 0 as its hex constant. If
''' parsing fails, both the constant and the group are 0, so GetGroupText returns Nothing.
''' </summary>
Public Class C_DescFieldFullEnumeration
    Inherits C_DescFieldEnumeration

    Public Sub New(ByVal NewName As String, ByVal NewFields As C_CsvFields)
        MyBase.New(NewName)

        'get ConstValue
        Try
            ConstValueBits = Integer.Parse(NewFields.Field(0), Globalization.NumberStyles.AllowHexSpecifier)
            ' As an Integer, &HFFFFFFFF is -1, which has all 32 bits set.
            GroupBits = &HFFFFFFFF
        Catch ex As Exception
            ConstValueBits = 0
            GroupBits = 0
        End Try
    End Sub

End Class
