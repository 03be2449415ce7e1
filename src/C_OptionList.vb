' Keeps named options in memory and stores them as Name=Value lines in a text file named after the
' list, in the dictionary's option path. Read merges the file into the list, GetItem looks up or
' creates entries, and Write overwrites the file with the whole list. Item 0 is always the "$File"
' entry holding the list name, so it becomes the first line of the file and CopyFrom leaves it
' alone.
Option Strict On

Imports System.IO

Public Class C_OptionList
    Private Const Separator As String = "="
    Private Const FileSuffix As String = ".txt"

    Protected Name As String
    Protected List() As C_OptionItem
    Protected dic As C_DictionaryBase

    Public Sub New(ByVal NewName As String, ByVal NewDic As C_DictionaryBase)
        Name = NewName
        dic = NewDic
        ReDim List(0)
        List(0) = New C_OptionItem("$File", Name)
    End Sub

    Public Sub Read()
        Dim File As StreamReader = Nothing
        Dim Line As String
        Dim FilePath, DirName As String
        Dim CsvFields As C_CsvFields
        Dim i As Integer = 0
        Dim Found As Boolean

        ' GetOptionPath is joined by plain concatenation, so it must already end with a directory
        ' separator.
        FilePath = dic.GetOptionPath & Name & FileSuffix
        DirName = Path.GetDirectoryName(FilePath)
        Try
            Directory.CreateDirectory(DirName)
            ' A missing or unreadable file throws here and is only logged, and the list keeps its
            ' current values.
            File = New StreamReader(FilePath, dic.Encoding)
            Do While File.Peek > -1
                Line = File.ReadLine
                CsvFields = New C_CsvFields(Line, Separator)
                ' Found stays True until a matching item is updated, so True after the loop means
                ' the name is new and must be appended. Lines that C_CsvFields does not split into
                ' exactly two fields are skipped. When a name appears twice, the value from its
                ' last line wins.
                Found = True
                If CsvFields.Items = 2 Then
                    For i = 0 To List.Length - 1
                        If List(i).IsName(CsvFields.Field(0)) Then
                            List(i).SetText(CsvFields.Field(1))
                            Found = False
                            Exit For
                        End If
                    Next i
                    If Found Then
                        i = List.Length ' create new item and append it
                        ReDim Preserve List(i)
                        List(i) = New C_OptionItem(CsvFields.Field(0), CsvFields.Field(1))
                    End If
                End If
            Loop
            File.Close()
        Catch ex As Exception
            If File IsNot Nothing Then File.Close()
            dic.Log("read error in option file '" & FilePath & "' (" & ex.Message & ")")
        End Try
    End Sub

    Public Sub Write()
        Dim File As TextWriter = Nothing
        Dim FilePath, DirName As String
        Dim i As Integer

        FilePath = dic.GetOptionPath & Name & FileSuffix
        DirName = Path.GetDirectoryName(FilePath)
        Try
            Directory.CreateDirectory(DirName)
            File = New StreamWriter(FilePath, False, dic.Encoding)
            For i = 0 To List.Length - 1
                ' GetText("") makes an empty value come out as "Name=" rather than dropping the
                ' line.
                File.WriteLine(List(i).GetName & Separator & List(i).GetText(""))
            Next i
            File.Close()
        Catch ex As Exception
            If File IsNot Nothing Then
                Try
                    File.Close()
                Catch
                End Try
            End If
            dic.Log("write error in option file '" & FilePath & "' (" & ex.Message & ")")
        End Try
    End Sub

    ''' <summary>
    ''' Searches the list by name in order. DefaultValue only applies when the item is created:
    ''' after GetItem("TCPPort", "11555"), a call to GetItem("TCPPort", "1") still returns the item
    ''' holding "11555".
    ''' </summary>
    Public Function GetItem(ByVal NewName As String, Optional ByVal DefaultValue As String = "") As C_OptionItem
        Dim Item As C_OptionItem

        For Each Item In List
            If Item.IsName(NewName) Then
                Return Item
            End If
        Next
        Return CreateItem(NewName, DefaultValue)
    End Function

    ''' <summary>
    ''' Grows the array by one through ReDim Preserve, which copies the whole array on each call.
    ''' </summary>
    Protected Function CreateItem(ByVal Name As String, Optional ByVal DefaultValue As String = "") As C_OptionItem
        Dim i As Integer

        i = List.Length
        ReDim Preserve List(i)
        List(i) = New C_OptionItem(Name, DefaultValue)
        Return List(i)
    End Function

    ''' <summary>
    ''' Other values are copied as text into items of the same name, creating any item the target
    ''' lacks. The target keeps its own $File entry.
    ''' </summary>
    Public Sub CopyFrom(ByVal Source As C_OptionList)
        For Each SourceOption As C_OptionItem In Source.List
            ' don't copy the file options
            If Not SourceOption.GetName.StartsWith("$") Then
                GetItem(SourceOption.GetName).SetText(SourceOption.GetText)
            End If
        Next
    End Sub
End Class
