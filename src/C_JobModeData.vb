''' <summary>
''' Describes one selectable job operation mode read from a CSV record: a number, display name,
''' comment, minimum software version and an environment value. Number 0 marks the placeholder entry
''' and makes IsValid return False.
''' </summary>
Public Class C_JobModeData
    Public Const JME_IO As Integer = 1
    Public Const JME_JC As Integer = 2
    Public Const JME_JCHEX As Integer = 4
    Public Const JME_JCBIN As Integer = 8
    ''' <summary>
    ''' JME_ALL is the sum of the four single-bit values 1, 2, 4 and 8.
    ''' </summary>
    Public Const JME_ALL As Integer = 15

    Private Number As Integer
    Private Name As String
    Private Comment As String
    Public SoftwareVersionMinimum As Integer
    Public UseInEnvironment As Integer

    Public Sub New()
        Number = 0
        Name = "Retain current operation mode"
        SoftwareVersionMinimum = &H0
        UseInEnvironment = 0
        Comment = "No comment"
    End Sub

    Public Sub New(ByRef Fields As C_CsvFields, ByRef dic As C_DictionaryBase)
        Try
            Number = Integer.Parse(Fields.Field(0))
            Name = Fields.Field(1)
            UseInEnvironment = Integer.Parse(Fields.Field(2))
            SoftwareVersionMinimum = Integer.Parse(Fields.Field(3))
            ' The comment column is optional. A four-field record gets an empty comment, while a
            ' parse failure gets "No comment" from the catch.
            If Fields.Items > 4 Then
                Comment = Fields.Field(4)
            Else
                Comment = String.Empty
            End If
        Catch
            ' Every member is reset even if earlier fields parsed, so a failing record always ends
            ' with Number 0 and is invalid.
            Number = 0
            Name = "Retain current operation mode"
            SoftwareVersionMinimum = &H0
            UseInEnvironment = 0
            Comment = "No comment"
        End Try
    End Sub

    Public Function GetNumber() As Integer
        Return Number
    End Function

    Public Function GetName() As String
        Return Name
    End Function

    Public Function GetComment() As String
        Return Comment
    End Function

    Public Function GetSoftwareVersionMinimum() As Integer
        Return SoftwareVersionMinimum
    End Function

    Public Function GetEnvironment() As Integer
        Return UseInEnvironment
    End Function

    Public Function IsValid() As Boolean
        If Number = 0 Then Return False
        Return True
    End Function

End Class
