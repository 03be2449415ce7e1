''' <summary>
''' Keeps a device ID as one Int32, set directly or packed from type, software-version and inverter
''' fields, and formats it with separators for display.
''' </summary>
Public Class C_DeviceId
    Private Id As Int32

    Public Sub New()
        ' A value of zero has only one digit, so ToString returns "unknown ID" until SetId stores
        ' a larger value.
        SetId(0, 0, 0)
    End Sub 'New

    Public Function Value() As Int32
        Return Id
    End Function

    Public Sub SetId(ByVal NewId As Int32)
        Id = NewId
    End Sub

    Public Sub SetId(ByVal DeviceTypeId As Int32, ByVal SoftwareVersionFull As Int32, ByVal DeviceInverterId As Int32)
        ' Packs the fields as decimal digits, e.g. 1, 2345, 6 gives 1234506, shown as
        ' "1.2-3.45-06".
        Id = DeviceTypeId * 1000000
        ' Fields keep separate digits only while SoftwareVersionFull stays below 10000 and
        ' DeviceInverterId below 100.
        Id += SoftwareVersionFull * 100
        Id += DeviceInverterId * 1
    End Sub 'SetId


    Public Overloads Function ToString() As String
        Try
            ToString = Id.ToString("0")
            ' Fewer than five digits makes a later Insert throw, which the Catch turns into
            ' "unknown ID".
            ToString = ToString.Insert(1, ".")
            ToString = ToString.Insert(3, "-")
            ToString = ToString.Insert(5, ".")
            ToString = ToString.Insert(8, "-")
        Catch
            ToString = "unknown ID"
        End Try
    End Function

End Class
