''' <summary>
''' The file formats the file dialogs and the memory cell page read and write: parameter files
''' (*.ND4), XRAM dumps and EEPROM cell lists.
''' </summary>
Public Class FileFormatTests

    ' A dictionary holding one system and two user parameters beside its default registers.
    Private Class DictionaryWithParameters
        Inherits C_DictionaryApp
        ''' <summary>
        ''' Registers 300 to 302 give one 16-bit system word, one signed 32-bit user parameter and
        ''' one 8-bit user parameter, so the reads and writes cover each width.
        ''' </summary>
        Public Sub New()
            RegisterTabPut(New C_DescriptionRegister(New C_CsvFields("300;PRMSYS;INT16;RW;UNSIGNED;SysWord", ";"), Me))
            RegisterTabPut(New C_DescriptionRegister(New C_CsvFields("301;PRMUSR;INT32;RW;SIGNED;UsrLong", ";"), Me))
            RegisterTabPut(New C_DescriptionRegister(New C_CsvFields("302;PRMUSR;INT08;RW;UNSIGNED;UsrByte", ";"), Me))
            RegisterAccessAllowSys()
        End Sub
    End Class

    Private Function TempFile(ByVal Text As String) As String
        ' GetTempFileName creates an empty file, which the text then overwrites.
        Dim Path As String = IO.Path.GetTempFileName()
        IO.File.WriteAllText(Path, Text)
        Return Path
    End Function

    ' "address=value" of each register of a list, slot 0 left out.
    Private Function Cells(ByVal List As C_FileBase.RegList_t()) As String()
        ' The lists keep slot 0 unused, so a list of n registers has length n + 1.
        Return List.Skip(1).Select(Function(R) R.Description.GetAddress() & "=" & R.Value).ToArray()
    End Function

    <Fact>
    Public Sub Nd4ReadTakesCommentSpecialsRegistersAndSentencesAndSkipsUnknownNames()
        Dim Dic As New DictionaryWithParameters()
        Dim Explorer As New C_DeviceExplorerApp()
        Dim File As New C_FileND4(Dic, Explorer)
        Dim Path As String = TempFile(String.Join(vbCrLf, New String() {
            ";Parameter set LANRIVEL", ";Generated: today", ";Contents:7", "$Software version=11.00",
            ";Comments", ";first line", ";second line", ";End of comments",
            ";Sys parameters", "SysWord=0x1234", ";End sys parameters",
            ";Parameters", "UsrLong=0xFFFFFFFE", "NoSuchRegister=0x0001", """UsrByte""=0x2A", ";End parameters",
            ";Flow control", "Sentence[002]=0x12,0x34,0x5678,0x9A,0xBC,0xDEF0,0x1111,0x2222,0x33334444", ";End flow control"}))

        Assert.True(File.Read(Path, True))

        Assert.Equal(2, File.CommentLines())
        Assert.Equal("first line", File.CommentGetLine(0))
        Assert.Equal("second line", File.CommentGetLine(1))
        ' The software version 11.00 is read as 1100.
        Assert.Equal(1100, File.iSwVersion)
        Assert.Equal(2, File.RegParamSys.Length)
        Assert.Equal("SysWord", File.RegParamSys(1).Description.GetName())
        Assert.Equal(&H1234, File.RegParamSys(1).Value)
        ' Length 3 is the unused slot plus UsrLong and UsrByte; NoSuchRegister is left out.
        Assert.Equal(3, File.RegParamUsr.Length)
        ' 0xFFFFFFFE in a signed 32-bit register reads as -2.
        Assert.Equal(-2, File.RegParamUsr(1).Value)
        ' A name in double quotes is matched without its quotes.
        Assert.Equal("UsrByte", File.RegParamUsr(2).Description.GetName())
        Assert.Equal(&H2A, File.RegParamUsr(2).Value)
        Assert.Contains("Unknown register 'NoSuchRegister'", Explorer.TB_Message.Text)
        ' Sentence 2 is the words 8208..8215, bytes joined high first, the last field split in two.
        Assert.Equal(9, File.RegParamJob.Length)
        Assert.Equal(8208, File.RegParamJob(1).Description.GetAddress())
        Assert.Equal(8215, File.RegParamJob(8).Description.GetAddress())
        Assert.Equal(New Integer() {&H1234, &H5678, &H9ABC, &HDEF0, &H1111, &H2222, &H3333, &H4444},
                     File.RegParamJob.Skip(1).Select(Function(R) R.Value).ToArray())
    End Sub

    <Fact>
    Public Sub Nd4WriteThenReadGivesTheSameSetBack()
        Dim Dic As New DictionaryWithParameters()
        Dim Explorer As New C_DeviceExplorerApp()
        Dim Written As New C_FileND4(Dic, Explorer)
        Dim Path As String = IO.Path.GetTempFileName()
        ' The prepare calls fill each list from the dictionary's registers of that kind before any
        ' values are set.
        Written.ParamSysPrepare()
        Written.ParamUsrPrepare()
        Written.ParamJobPrepare()
        Written.RegParamSys(1).Value = &HFFFF
        For Index As Integer = 1 To Written.RegParamUsr.Length - 1
            ' The 32-bit register takes -2 and the others take 0x2A, which fits the 8-bit one.
            Written.RegParamUsr(Index).Value = If(Written.RegParamUsr(Index).Description.GetBitSize() = 32, -2, &H2A)
        Next
        For Index As Integer = 1 To Written.RegParamJob.Length - 1
            ' Multiples of 4099 (&H1003) are masked to 16 bits: slot 1 gets &H1003, and slot 8
            ' gets 32792, which is &H8018.
            Written.RegParamJob(Index).Value = (Index * 4099) And &HFFFF
        Next
        Written.iSwVersion = 1100
        Written.CommentClear()
        Written.CommentAdd("line one")

        Assert.True(Written.Write(Path))
        Dim Text As String = IO.File.ReadAllText(Path)
        Assert.Contains(";Contents:7", Text)
        ' Splitting on Sentence[ gives one piece more than the number of occurrences.
        Assert.Equal(128, Text.Split(New String() {"Sentence["}, StringSplitOptions.None).Length - 1)
        Assert.Contains("Sentence[127]=", Text)

        Dim Read As New C_FileND4(Dic, Explorer)
        Read.Read(Path, True)
        Assert.Equal(1100, Read.iSwVersion)
        Assert.Equal(New String() {"line one"}, Enumerable.Range(0, Read.CommentLines()).Select(Function(I) Read.CommentGetLine(I)).ToArray())
        ' Comparing the address=value strings checks the register order as well as the values.
        Assert.Equal(Cells(Written.RegParamSys), Cells(Read.RegParamSys))
        Assert.Equal(Cells(Written.RegParamUsr), Cells(Read.RegParamUsr))
        Assert.Equal(Cells(Written.RegParamJob), Cells(Read.RegParamJob))
    End Sub

    <Fact>
    Public Sub XramWriteThenReadKeepsCommentAndWords()
        Dim Dic As New C_DictionaryApp()
        Dim Explorer As New C_DeviceExplorerApp()
        Dim Written As New C_FileXram(Dic, Explorer)
        Dim Path As String = IO.Path.GetTempFileName()
        ' XramPrepare gives 4097 slots: one for each address from 0 to 4095, plus the unused slot
        ' 0.
        Written.XramPrepare()
        ' Slot 1 is address 0 and slot 4096 is address 4095, the two ends of the buffer.
        Written.RegPageBuffer(1).Value = -1
        Written.RegPageBuffer(2000).Value = 1234
        Written.RegPageBuffer(4096).Value = 32767
        Written.CommentClear()
        Written.CommentAdd("dump")
        Written.Write(Path)

        Dim Read As New C_FileXram(Dic, Explorer)
        Read.Read(Path, True)
        Assert.Equal(1, Read.CommentLines())
        Assert.Equal("dump", Read.CommentGetLine(0))
        ' Every slot is compared, so words that were never set must also come back as written.
        Assert.Equal(Written.RegPageBuffer.Select(Function(R) R.Value), Read.RegPageBuffer.Select(Function(R) R.Value))
    End Sub

    <Fact>
    Public Sub XramReadPutsOneColumnLinesAfterTheLastAddress()
        Dim Dic As New C_DictionaryApp()
        Dim Explorer As New C_DeviceExplorerApp()
        Dim File As New C_FileXram(Dic, Explorer)
        File.Read(TempFile("#note" & vbCrLf & vbCrLf & "3" & vbCrLf & "10;-5" & vbCrLf & "7" & vbCrLf & "8" & vbCrLf), True)

        Assert.Equal(4097, File.RegPageBuffer.Length)
        ' Slot = address + 1; a first line without address is address 0.
        Assert.Equal(3, File.RegPageBuffer(1).Value)
        Assert.Equal(-5, File.RegPageBuffer(11).Value)
        Assert.Equal(7, File.RegPageBuffer(12).Value)
        Assert.Equal(8, File.RegPageBuffer(13).Value)
        ' The absolute values sum to 3 + 5 + 7 + 8 = 23, so no other slot was filled.
        Assert.Equal(23, File.RegPageBuffer.Sum(Function(R) Math.Abs(R.Value)))
        ' An empty message box shows that the read reported nothing.
        Assert.Equal("", Explorer.TB_Message.Text)
    End Sub

    <Fact>
    Public Sub EepromReadsCellLinesByNameAndWritesThemBack()
        Dim Dic As New C_DictionaryApp()
        Dim Explorer As New C_DeviceExplorerApp()
        ' The last argument sets the cell count to 64, which fills slots 1 to 64.
        Dim File As New C_FileEeprom(Dic, Explorer, 64)
        Dim Path As String = IO.Path.GetTempFileName()
        File.Read(TempFile(";Sys parameters" & vbCrLf & "page000.05=0x2A" & vbCrLf & "page001.31=0xFF" & vbCrLf & "page002.00=0x01" & vbCrLf), True)

        ' Cells are 32 to a page; address 64 lies past the list and is reported.
        Assert.Equal(65, File.RegParamSys.Length)
        ' Cell number is page × 32 + cell: page000.05 is cell 5, held in slot 6, and page001.31 is
        ' 1 × 32 + 31 = 63, held in slot 64.
        Assert.Equal(&H2A, File.RegParamSys(6).Value)
        Assert.Equal(&HFF, File.RegParamSys(64).Value)
        Assert.Contains("Unknown register 'page002.00'", Explorer.TB_Message.Text)

        File.Write(Path)
        Dim Lines As String() = IO.File.ReadAllLines(Path)
        Assert.Contains("page000.05=0x2A", Lines)
        Assert.Contains("page001.31=0xFF", Lines)
        ' The write emits a line for each of the 64 cells, not only the cells that were read.
        Assert.Equal(64, Lines.Count(Function(L) L.StartsWith("page")))
    End Sub

End Class
