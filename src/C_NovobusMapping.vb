''' <summary>
''' Pairs a register name with an integer mapping number, both set by the constructor.
''' </summary>
Public Structure C_NovobusMapping
    Public Registername As String
    Public MappingNumber As Integer

    Public Sub New(ByVal name As String, ByVal number As Integer)
        Registername = name
        MappingNumber = number
    End Sub
End Structure
