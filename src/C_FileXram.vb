' Holds a 4096-word XRAM image and loads or saves it as a text file of semicolon-separated address
' and value lines, plus '#' comment lines. Slot i of RegPageBuffer holds XRAM address i-1 and slot
' 0 is unused, so address a is stored at slot a+1. XramPrepare builds the blank buffer.
' ContentsRead calls it first, so every load starts from all zeros, and the comments are cleared
' even if the file cannot be opened. ContentsWrite writes the comments and then every slot, so a
' prepared buffer is saved as 4096 data lines.
Option Strict Off
Option Explicit On

Public Class C_FileXram
    Inherits C_FileBase

#Region "--- PUBLIC DEFINITIONS -------------------------------------------"

    Public RegPageBuffer() As RegList_t

#End Region

#Region "--- CONSTRUCTION / DESTRUCTION -----------------------------------"
    Public Sub New(ByRef newDic As C_DictionaryApp, ByRef NewExplorer As C_DeviceExplorerDeviceBase)
        MyBase.New(newDic, NewExplorer)
        XramReset()
    End Sub
#End Region

    ''' <summary>
    ''' Leaves only slot 0, so ContentsWrite then writes the comments and no data lines.
    ''' </summary>
    Public Sub XramReset()
        ReDim RegPageBuffer(0)
    End Sub

    ''' <summary>
    ''' Creates 4096 zero slots after slot 0, covering addresses 0 to 4095.
    ''' </summary>
    Public Sub XramPrepare()
        Dim i As Integer
        ReDim RegPageBuffer(0 + 4096)
        For i = 1 To RegPageBuffer.Length - 1
            RegPageBuffer(i).Description = New C_DescriptionXram(0 + i - 1, Nothing)
            RegPageBuffer(i).Value = 0
        Next i
    End Sub

#Region "--- INTERNAL FUNCTIONS ------------------------------------------------"

    ''' <summary>
    ''' Only a failed open returns False. A parse error or an address above 4095 closes the file,
    ''' shows the message and stops reading, keeping the slots written so far, and the function
    ''' still returns True.
    ''' </summary>
    Protected Overrides Function ContentsRead(ByVal NeedOpen As Boolean) As Boolean
        Dim FileStream As System.IO.StreamReader = Nothing
        Dim ReadBuffer As String
        Dim ix As Integer
        Dim value As Integer
        Dim items As C_CsvFields

        CommentClear()
        XramPrepare()
        Try
            FileStream = New System.IO.StreamReader(FileName, dic.Encoding, False, 4096)
        Catch ex As Exception
            If Not IsNothing(FileStream) Then FileStream.Close()
            If NeedOpen Then
                Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, dic.GetMsg(C_DictionaryBase.E_Msg.OpenFileFailed))
            End If
            Return False
        End Try

        Try
            FileStream.BaseStream.Seek(0, IO.SeekOrigin.Begin)

            ix = 0
            While FileStream.Peek > -1
                ReadBuffer = FileStream.ReadLine()
                If ReadBuffer.Length = 0 Then Continue While ' empty line
                ' The comment text is the rest of the line after '#', untrimmed.
                If ReadBuffer(0) = "#" Then
                    CommentAdd(ReadBuffer.Substring(1))
                    Continue While
                End If
                items = New C_CsvFields(ReadBuffer, ";")
                ' A single-column line takes the slot after the one last written, slot 1 (address
                ' 0) when none was.
                If items.Items = 1 Then ' 1 column - address is generated automaticly
                    ix += 1
                    value = Integer.Parse(items.Field(0))
                ElseIf items.Items >= 2 Then
                    ' Address and value are decimal. Address 10 goes to slot 11, and a following
                    ' single-value line goes to slot 12, which is address 11.
                    ix = Integer.Parse(items.Field(0)) + 1
                    value = Integer.Parse(items.Field(1))
                End If
                RegPageBuffer(ix).Value = value

            End While

            FileStream.Close()

        Catch ex As Exception
            FileStream.Close()
            Explorer.ShowMessage( _
                C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, _
                dic.GetMsg(C_DictionaryBase.E_Msg.ReadingFileFailed) & " " & ex.Message)
        End Try
        Return True
    End Function


    ''' <summary>
    ''' Writes address;value in decimal for each slot. The blank line after the comments is skipped
    ''' on reading, so the values load back into the same slots. A failed open shows the
    ''' TitleSaveToFile text and returns False.
    ''' </summary>
    Protected Overrides Function ContentsWrite() As Boolean
        Dim FileStream As System.IO.StreamWriter = Nothing
        Dim ix As Integer
        Dim dataline As String

        Try
            FileStream = New System.IO.StreamWriter(FileName, False, dic.Encoding, 4096)
        Catch ex As Exception
            If Not IsNothing(FileStream) Then FileStream.Flush() : FileStream.Close()
            Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, dic.GetMsg(C_DictionaryBase.E_Msg.TitleSaveToFile))
            Return False
        End Try

        Try
            WriteComment(FileStream)
            For ix = 1 To RegPageBuffer.Length - 1
                dataline = (ix - 1).ToString & ";" & RegPageBuffer(ix).Value.ToString
                FileStream.WriteLine(dataline)
            Next ix
            FileStream.Close()

        Catch ex As Exception
            Try
                FileStream.Close()
            Catch
            End Try
            Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, dic.GetMsg(C_DictionaryBase.E_Msg.WritingFileFailed))
        End Try
        Return True
    End Function

    Private Sub WriteComment(ByVal Filestream As System.IO.StreamWriter)
        For cn = 0 To Comment.Length - 1
            Filestream.WriteLine("#" & Comment(cn))
        Next cn
        Filestream.WriteLine("")
    End Sub

#End Region

End Class
