' Loads and saves a device parameter set as a line-oriented text file made of a header, a comment
' block, system and user register sections and a flow-control section of sentence lines.
' ContentsRead classifies each line through ParseNd40Line and hands it to DecodeSpecial,
' DecodeRegister or DecodeParamJob. Those methods append entries to RegParamSys, RegParamUsr and
' RegParamJob. ContentsWrite builds the header, the comments, each non-empty section and a footer
' from the same arrays. Slot 0 of every array is unused, so an array of length 1 means an empty
' section. Reading appends to whatever the arrays already hold, so the Reset methods are called
' first when a load should contain only the file's entries.
Option Strict Off
Option Explicit On

Public Class C_FileND4
    Inherits C_FileBase

    ''' <summary>
    ''' Markers are found with Contains on the trimmed line, so a marker counts anywhere in the
    ''' line, and the test order in ParseNd40Line decides which marker wins.
    ''' </summary>
    Protected Const SIGN_COMMENT_BEGIN As String = ";Comments"
    Protected Const SIGN_COMMENT_END As String = ";End of comments"
    Protected Const SIGN_CONTENTS As String = ";Contents:"
    ''' <summary>
    ''' Any line containing this word is parsed as a fixed-layout sentence line, and this test runs
    ''' before the leading ';' comment test.
    ''' </summary>
    Protected Const SIGN_PARAM_JOB As String = "Sentence"        ' Flow control

    ''' <summary>
    ''' Precedes the $Name=value device lines, which read back as Special lines.
    ''' </summary>
    Protected Const SIGN_DEVICE_INFO As String = ";LANRIVEL information"

    ''' <summary>
    ''' Section begin and end lines are written, but on reading they are only comment lines outside
    ''' the comment block and are ignored. A register line is routed by its own description, not by
    ''' the section it stands in.
    ''' </summary>
    Protected Const SIGN_PARAM_SYS_BEGIN As String = ";Sys parameters"
    Protected Const SIGN_PARAM_SYS_END As String = ";End sys parameters"
    Protected Const SIGN_PARAM_USR_BEGIN As String = ";Parameters"
    Protected Const SIGN_PARAM_USR_END As String = ";End parameters"


    Protected Const SIGN_PARAM_JOB_BEGIN As String = ";Flow control"
    Protected Const SIGN_PARAM_JOB_END As String = ";End flow control"

    ''' <summary>
    ''' Class of one parsed line. Contents lines are recognised, but their flags are not used on
    ''' reading.
    ''' </summary>
    Public Enum E_LineClass
        Empty
        Comment
        CommentBegin
        CommentEnd
        Contents
        Register
        Job
        Special
    End Enum

    ''' <summary>
    ''' One parsed line. Name holds the register name, the special key or the three-digit sentence
    ''' number. Contents holds the text after '=' or ':', or after the leading ';'.
    ''' </summary>
    Structure ND4Line_t
        Dim Prefix As E_LineClass
        Dim Name As String
        Dim Contents As String
    End Structure

#Region "--- PUBLIC DEFINITIONS -------------------------------------------"

    ''' <summary>
    ''' Hardware version as a whole number, written as NN.00 after multiplying by 100.
    ''' </summary>
    Public iHwVersion As Integer
    ''' <summary>
    ''' Software version in the form major*100+minor, which VersionParse returns and VersionToString
    ''' expects.
    ''' </summary>
    Public iSwVersion As Integer

    ''' <summary>
    ''' Each array keeps index 0 unused, so real entries start at 1.
    ''' </summary>
    Public RegParamSys() As RegList_t
    Public RegParamUsr() As RegList_t
    Public RegParamJob() As RegList_t

#End Region

#Region "--- CONSTRUCTION / DESTRUCTION -----------------------------------"
    ''' <summary>
    ''' Starts with all three sections empty, each holding only the unused slot 0, and with both
    ''' versions at 0.
    ''' </summary>
    Public Sub New(ByRef newDic As C_DictionaryApp, ByRef NewExplorer As C_DeviceExplorerDeviceBase)
        MyBase.New(newDic, NewExplorer)
        iHwVersion = 0
        iSwVersion = 0
        ParamSysReset()
        ParamUsrReset()
        ParamJobReset()
    End Sub

#End Region

#Region "--- REGISTER SYS ------------------------------------------------"

    Public Sub ParamSysReset()
        ReDim RegParamSys(0)
    End Sub

    ''' <summary>
    ''' Makes two passes over the dictionary, up to GetRegisterDatas() inclusive. The first pass
    ''' counts system parameters to size the array, and the second fills slots 1..count with zero
    ''' values. Example: 5 matching registers give an array of length 6 with slots 1 to 5 filled.
    ''' </summary>
    Public Overridable Sub ParamSysPrepare()
        Dim idx0 As Integer
        Dim cSys As Integer = 0
        Dim i As Integer
        Dim RegItem As C_DescriptionRegister
        For i = 0 To dic.GetRegisterDatas()
            RegItem = dic.RegisterByEnumerationIndex(i, 0, False)
            If RegItem.IsSysParameter() Then cSys += 1
        Next i

        ReDim RegParamSys(cSys)

        idx0 = 1                                      ' zero is reserved for special purpose
        For i = 0 To dic.GetRegisterDatas()
            RegItem = dic.RegisterByEnumerationIndex(i, 0, False)
            If RegItem.IsSysParameter() Then
                RegParamSys(idx0).Description = RegItem
                RegParamSys(idx0).Value = 0
                idx0 += 1
            End If
        Next i
    End Sub

#End Region


#Region "--- REGISTER USR ------------------------------------------------"

    Public Sub ParamUsrReset()
        ReDim RegParamUsr(0)
    End Sub

    ''' <summary>
    ''' Same two-pass count-then-fill as ParamSysPrepare, but for user parameters.
    ''' </summary>
    Public Sub ParamUsrPrepare()
        Dim idx0 As Integer
        Dim cUsr As Integer = 0
        Dim i As Integer
        Dim RegItem As C_DescriptionRegister
        For i = 0 To dic.GetRegisterDatas()
            RegItem = dic.RegisterByEnumerationIndex(i, 0, False)
            If RegItem.IsUsrParameter() Then cUsr += 1
        Next i

        ReDim RegParamUsr(cUsr)

        idx0 = 1                                      ' zero is reserved for special purpose
        For i = 0 To dic.GetRegisterDatas()
            RegItem = dic.RegisterByEnumerationIndex(i, 0, False)
            If RegItem.IsUsrParameter() Then
                RegParamUsr(idx0).Description = RegItem
                RegParamUsr(idx0).Value = 0
                idx0 += 1
            End If
        Next i
    End Sub

#End Region

#Region "--- REGISTER JOB ------------------------------------------------"

    Public Sub ParamJobReset()
        ReDim RegParamJob(0)
    End Sub

    ''' <summary>
    ''' Builds a blank table of 128 sentences of 8 words each, which is 1024 slots after slot 0.
    ''' Slot i maps to XRAM address XRAM_START_SENTENCE + i - 1, so sentence n occupies slots 8n+1
    ''' to 8n+8.
    ''' </summary>
    Public Sub ParamJobPrepare()
        Dim i As Integer
        ReDim RegParamJob(0 + 8 * 128)
        For i = 1 To RegParamJob.Length - 1
            RegParamJob(i).Description = New C_DescriptionXram(C_JobData.XRAM_START_SENTENCE + i - 1, Nothing)
            RegParamJob(i).Value = 0
        Next i
    End Sub

#End Region

#Region "--- INTERNAL FUNCTIONS ------------------------------------------------"


    ''' <summary>
    ''' A length of 1 means only the reserved slot is present, so the section is empty and is not
    ''' written.
    ''' </summary>
    Public Function ContainsParamSys() As Boolean
        Return RegParamSys.Length > 1
    End Function

    Public Function ContainsParamUsr() As Boolean
        Return RegParamUsr.Length > 1
    End Function

    Public Function ContainsParamJob() As Boolean
        Return RegParamJob.Length > 1
    End Function

    ''' <summary>
    ''' Returns False only when the file cannot be opened, and shows a message then only if NeedOpen
    ''' is set. Any exception while parsing closes the file, shows the error and stops at that line.
    ''' What was decoded so far is kept, and the function still returns True.
    ''' </summary>
    Protected Overrides Function ContentsRead(ByVal NeedOpen As Boolean) As Boolean
        Dim FileStream As System.IO.StreamReader = Nothing
        Dim ReadBuffer As String
        Dim InComment As Boolean = False
        Dim Lineitem As ND4Line_t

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
            Lineitem.Prefix = E_LineClass.Empty
            Lineitem.Name = "unknown"
            Lineitem.Contents = "-?-"
            ' Comments are rebuilt from the file. Only ';' lines between the begin and end markers
            ' are kept.
            CommentClear()
            While FileStream.Peek > -1
                ReadBuffer = FileStream.ReadLine()
                ' Lineitem is reused for every line, and ParseNd40Line overwrites all three fields
                ' each time.
                ParseNd40Line(ReadBuffer, Lineitem)
                Select Case Lineitem.Prefix
                    Case E_LineClass.Empty
                    Case E_LineClass.Comment : If InComment Then CommentAdd(Lineitem.Contents)
                    Case E_LineClass.CommentBegin : InComment = True
                    Case E_LineClass.CommentEnd : InComment = False
                    Case E_LineClass.Contents
                    Case E_LineClass.Special : DecodeSpecial(Lineitem)
                    Case E_LineClass.Register : DecodeRegister(Lineitem)
                    Case E_LineClass.Job : DecodeParamJob(Lineitem)
                End Select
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
    ''' Section flags are summed: system 4, user 1, flow control 2. For example, user and flow
    ''' control only give 3. A write failure shows a message but the function still returns True, so
    ''' only a failed open returns False.
    ''' </summary>
    Protected Overrides Function ContentsWrite() As Boolean
        Dim FileStream As System.IO.StreamWriter = Nothing
        Dim ContentFlags As Integer

        Try
            FileStream = New System.IO.StreamWriter(FileName, False, dic.Encoding, 4096)
        Catch ex As Exception
            If Not IsNothing(FileStream) Then FileStream.Flush() : FileStream.Close()
            Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, dic.GetMsg(C_DictionaryBase.E_Msg.OpenFileFailed))
            Return False
        End Try

        Try
            ContentFlags = 0
            If ContainsParamSys() Then ContentFlags += 4
            If ContainsParamUsr() Then ContentFlags += 1
            If ContainsParamJob() Then ContentFlags += 2

            WriteHeader(FileStream, ContentFlags)
            WriteComment(FileStream)
            If ContainsParamSys() Then WriteParamSys(FileStream)
            If ContainsParamUsr() Then WriteParamUsr(FileStream)
            If ContainsParamJob() Then WriteParamJob(FileStream)
            WriteFooter(FileStream)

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

    Private Sub WriteHeader(ByVal Filestream As System.IO.StreamWriter, ByVal ContentFlags As Integer)

        Filestream.WriteLine(";#######################")
        Filestream.WriteLine(";Parameter set LANRIVEL")
        Filestream.WriteLine(";#######################")
        Filestream.WriteLine("")
        ' The Generated and Saved-by lines are plain comments and are ignored when read back.
        Filestream.WriteLine(";Generated: " & System.DateTime.Today.ToLongDateString)
        Filestream.WriteLine(";Saved by: " & Application.ProductName & " Ver." & Application.ProductVersion)
        Filestream.WriteLine(SIGN_CONTENTS & ContentFlags.ToString("0"))
        Filestream.WriteLine("")
        Filestream.WriteLine(SIGN_DEVICE_INFO)
        ' On reading, this line sets iHwVersion from the dictionary's inverter id rather than from
        ' its text.
        Filestream.WriteLine("$LanrivelType=" & dic.DeviceDescription)

        ' Example: iHwVersion 3 gives 300, which is written as 03.00. This line is ignored on
        ' reading.
        Filestream.WriteLine("$Hardware version=" & VersionToString(iHwVersion * 100))
        ' iSwVersion 123 is written as 01.23, and VersionParse reads it back as 123.
        Filestream.WriteLine("$Software version=" & VersionToString(iSwVersion))
        Filestream.WriteLine("")

    End Sub

    ''' <summary>
    ''' Each comment line gets a ';' prefix, which the reader strips. Read lines are trimmed and
    ''' their quotes become spaces, so leading or trailing blanks and quote characters do not
    ''' survive a round trip.
    ''' </summary>
    Private Sub WriteComment(ByVal Filestream As System.IO.StreamWriter)
        Filestream.WriteLine(SIGN_COMMENT_BEGIN)
        For cn = 0 To Comment.Length - 1
            Filestream.WriteLine(";" & Comment(cn))
        Next cn
        Filestream.WriteLine(SIGN_COMMENT_END)
        Filestream.WriteLine("")

    End Sub


    Private Sub WriteFooter(ByVal Filestream As System.IO.StreamWriter)

        Filestream.WriteLine(";##############################")
        Filestream.WriteLine(";End of LANRIVEL parameter set")
        Filestream.WriteLine(";##############################")

    End Sub

    ''' <summary>
    ''' Writes one Name=0x... line per slot from 1, with the value formatted by IncrementsToString
    ''' in the register's packed type. DecodeRegister reads it back with HexStr2Int at the
    ''' register's bit size.
    ''' </summary>
    Private Sub WriteParamSys(ByVal Filestream As System.IO.StreamWriter)
        Dim TypePacked As C_RegisterTypes.E_DataType
        Dim TypeUnpacked As C_RegisterTypes.E_DataType
        Dim aDesignator As C_DescriptionBase
        Dim ct As Integer
        Dim sDesignation As String
        Dim sName As String
        Dim iValue As Integer

        Filestream.WriteLine(SIGN_PARAM_SYS_BEGIN)
        For ct = 1 To RegParamSys.Length - 1
            aDesignator = RegParamSys(ct).Description
            sName = aDesignator.GetName()
            TypePacked = aDesignator.GetPackedType()
            TypeUnpacked = aDesignator.GetUsrDataType()
            iValue = RegParamSys(ct).Value

            sDesignation = sName & "=0x" & dic.Types.IncrementsToString(iValue, TypePacked, True, 1.0)
            Filestream.WriteLine(sDesignation)
        Next
        Filestream.WriteLine(SIGN_PARAM_SYS_END)
        Filestream.WriteLine("")
    End Sub

    ''' <summary>
    ''' Same line format as WriteParamSys, applied to the user array.
    ''' </summary>
    Private Sub WriteParamUsr(ByVal Filestream As System.IO.StreamWriter)
        Dim TypePacked As C_RegisterTypes.E_DataType
        Dim TypeUnpacked As C_RegisterTypes.E_DataType
        Dim aDesignator As C_DescriptionBase
        Dim ct As Integer
        Dim sDesignation As String
        Dim sName As String
        Dim iValue As Integer

        Filestream.WriteLine(SIGN_PARAM_USR_BEGIN)
        For ct = 1 To RegParamUsr.Length - 1
            aDesignator = RegParamUsr(ct).Description
            sName = aDesignator.GetName()
            TypePacked = aDesignator.GetPackedType()
            TypeUnpacked = aDesignator.GetUsrDataType()
            iValue = RegParamUsr(ct).Value

            sDesignation = sName & "=0x" & dic.Types.IncrementsToString(iValue, TypePacked, True, 1.0)
            Filestream.WriteLine(sDesignation)

        Next
        Filestream.WriteLine(SIGN_PARAM_USR_END)
        Filestream.WriteLine("")

    End Sub

    ''' <summary>
    ''' Writes one line per group of 8 slots, starting at slot 1. The sentence number is ix \ 8, so
    ''' ix 1, 9 and 17 give 000, 001 and 002; it comes from position in the array, not from the slot
    ''' descriptions. Length-1 must be a multiple of 8, which ParamJobPrepare and DecodeParamJob
    ''' both keep.
    ''' </summary>
    Private Sub WriteParamJob(ByVal Filestream As System.IO.StreamWriter)
        Dim ix As Integer
        Dim s As String
        Filestream.WriteLine(SIGN_PARAM_JOB_BEGIN)
        For ix = 1 To RegParamJob.Length - 1 Step 8
            s = "Sentence[" & (ix \ 8).ToString("000") & "]="

            ' Words 0 and 2 are each split into two 8-bit fields, byte 1 first. DecodeParamJob
            ' rebuilds them as (first << 8) Or second.
            s &= "0x" & dic.Types.Int2HexStr(8, dic.Types.GetInt8uFromInteger(RegParamJob(ix).Value, 1)) & ","
            s &= "0x" & dic.Types.Int2HexStr(8, dic.Types.GetInt8uFromInteger(RegParamJob(ix).Value, 0)) & ","
            s &= "0x" & dic.Types.Int2HexStr(16, RegParamJob(ix + 1).Value) & ","
            s &= "0x" & dic.Types.Int2HexStr(8, dic.Types.GetInt8uFromInteger(RegParamJob(ix + 2).Value, 1)) & ","
            s &= "0x" & dic.Types.Int2HexStr(8, dic.Types.GetInt8uFromInteger(RegParamJob(ix + 2).Value, 0)) & ","
            s &= "0x" & dic.Types.Int2HexStr(16, RegParamJob(ix + 3).Value) & ","
            s &= "0x" & dic.Types.Int2HexStr(16, RegParamJob(ix + 4).Value) & ","
            s &= "0x" & dic.Types.Int2HexStr(16, RegParamJob(ix + 5).Value) & ","
            ' Words 6 and 7 are joined with no separator into one 32-bit hex field, which
            ' DecodeParamJob splits back into two 16-bit words.
            s &= "0x" & dic.Types.Int2HexStr(16, RegParamJob(ix + 6).Value) & dic.Types.Int2HexStr(16, RegParamJob(ix + 7).Value)
            Filestream.WriteLine(s)
        Next ix
        Filestream.WriteLine(SIGN_PARAM_JOB_END)
        Filestream.WriteLine("")

    End Sub

    ''' <summary>
    ''' Quotes become spaces and the line is trimmed before testing. The tests run in a fixed order:
    ''' comment markers, the contents marker, any line containing 'Sentence', a leading ';' or '$',
    ''' and finally Name=Value as a register. A line matching none of these is Empty.
    ''' </summary>
    Private Sub ParseNd40Line(ByVal Line As String, ByRef Item As ND4Line_t)
        Dim iHash As Integer
        Line = Line.Replace(Chr(34), " ")   ' search for (")
        Line = Trim(Line)
        If Line = String.Empty Then
            Item.Prefix = E_LineClass.Empty
            Item.Name = ""
            Item.Contents = ""
        ElseIf Line.Length < 1 Then
            Item.Prefix = E_LineClass.Empty
            Item.Name = ""
            Item.Contents = ""
        ElseIf Line.Contains(SIGN_COMMENT_BEGIN) Then
            Item.Prefix = E_LineClass.CommentBegin
            Item.Name = ""
            Item.Contents = ""
        ElseIf Line.Contains(SIGN_COMMENT_END) Then
            Item.Prefix = E_LineClass.CommentEnd
            Item.Name = ""
            Item.Contents = ""
        ElseIf Line.Contains(SIGN_CONTENTS) Then
            Item.Prefix = E_LineClass.Contents
            Item.Name = ""
            iHash = Line.IndexOf(":")
            Item.Contents = Line.Substring(iHash + 1).Trim()
        ElseIf Line.Contains(SIGN_PARAM_JOB) Then
            Item.Prefix = E_LineClass.Job
            ' Fixed offsets for 'Sentence[nnn]=': characters 9 to 11 hold the three-digit number
            ' and the contents start at 14. For example, 'Sentence[005]=0x01,...' gives Name
            ' '005'.
            Item.Name = Line.Substring(9, 3).Trim()
            Item.Contents = Line.Substring(14).Trim()
        ElseIf Line.Substring(0, 1) = ";" Then
            Item.Prefix = E_LineClass.Comment
            Item.Name = ""
            Item.Contents = Line.Substring(1)
        ElseIf Line.Substring(0, 1) = "$" Then
            Item.Prefix = E_LineClass.Special
            ' A '$' line without '=' makes the substring length negative and throws, which ends
            ' the read in ContentsRead.
            iHash = Line.IndexOf("=")
            Item.Name = Line.Substring(1, iHash - 1).Trim()
            Item.Contents = Line.Substring(iHash + 1).Trim()
        Else
            iHash = Line.IndexOf("=")
            If 0 <= iHash Then
                Item.Prefix = E_LineClass.Register
                Item.Name = Line.Substring(0, iHash).Trim()
                Item.Contents = Line.Substring(iHash + 1).Trim()
            Else
                Item.Prefix = E_LineClass.Empty
                Item.Name = ""
                Item.Contents = Line
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the type key, the legacy InverterId key and the software version change state. The
    ''' hardware version, the rated values and unknown keys are ignored.
    ''' </summary>
    Private Sub DecodeSpecial(ByVal Item As ND4Line_t)
        Select Case Item.Name
            Case "LanrivelType"
                iHwVersion = dic.GetDeviceInverterId()

            Case "Hardware version"

            Case "InverterId"           ' Old format up to ND40 4.4
                iHwVersion = VersionParse(Item.Contents)

            Case "Software version"
                iSwVersion = VersionParse(Item.Contents)

            Case "Rated voltage", "Rated current"

            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' Looks the name up in the dictionary and appends it to the system and/or user array by
    ''' growing that array one slot, so a register that is both lands in both. An unknown name only
    ''' produces a warning, and its line is skipped.
    ''' </summary>
    Protected Overridable Sub DecodeRegister(ByVal Item As ND4Line_t)
        Dim RegItem As C_DescriptionRegister
        Dim size As Integer

        RegItem = dic.RegisterByName(Item.Name, 0, False)
        If RegItem.IsValid() Then
            If RegItem.IsSysParameter() Then
                size = RegParamSys.Length
                ReDim Preserve RegParamSys(size)
                RegParamSys(size).Description = RegItem
                RegParamSys(size).Value = dic.Types.HexStr2Int(RegItem.GetBitSize(), Item.Contents)
            End If
            If RegItem.IsUsrParameter() Then
                size = RegParamUsr.Length
                ReDim Preserve RegParamUsr(size)
                RegParamUsr(size).Description = RegItem
                RegParamUsr(size).Value = dic.Types.HexStr2Int(RegItem.GetBitSize(), Item.Contents)
            End If
        Else
            Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.WarningMark, dic.GetMsg(C_DictionaryBase.E_Msg.UnknownRegister) & Item.Name & "'")
        End If
    End Sub

    ''' <summary>
    ''' Appends 8 slots for sentence number n, with XRAM addresses XRAM_START_SENTENCE + 8n to + 8n
    ''' + 7, after whatever the array already holds.
    ''' </summary>
    Private Sub DecodeParamJob(ByVal Item As ND4Line_t)
        Dim p1, bx As Integer
        Dim aParamText(8) As String
        Dim aParamValue(8) As Integer
        Dim iParamData As Integer
        Dim ix As Integer
        Dim sx As String
        Dim size As Integer

        ' Integer.Parse throws on a non-numeric sentence number, which ends the read.
        iParamData = Integer.Parse(Item.Name)
        size = RegParamJob.Length
        ReDim Preserve RegParamJob(size + 7)

        For bx = 0 To 7
            ix = C_JobData.XRAM_START_SENTENCE + 8 * iParamData + bx
            RegParamJob(size + bx).Description = New C_DescriptionXram(ix, Nothing)
        Next bx

        p1 = 0
        sx = Item.Contents
        ' Splits on the first 8 commas into 9 fields, with the last holding the rest. With fewer
        ' than 8 commas, IndexOf returns -1 and Substring throws.
        For bx = 0 To 7
            p1 = sx.IndexOf(",")
            aParamText(bx) = sx.Substring(0, p1)
            sx = sx.Substring(p1 + 1)
        Next

        aParamText(8) = sx

        aParamValue(0) = dic.Types.HexStr2Int(8, aParamText(0))
        aParamValue(1) = dic.Types.HexStr2Int(8, aParamText(1))
        aParamValue(2) = dic.Types.HexStr2Int(16, aParamText(2))
        aParamValue(3) = dic.Types.HexStr2Int(8, aParamText(3))
        aParamValue(4) = dic.Types.HexStr2Int(8, aParamText(4))
        aParamValue(5) = dic.Types.HexStr2Int(16, aParamText(5))
        aParamValue(6) = dic.Types.HexStr2Int(16, aParamText(6))
        aParamValue(7) = dic.Types.HexStr2Int(16, aParamText(7))
        aParamValue(8) = dic.Types.HexStr2Int(32, aParamText(8))

        ' Example: fields 0x12 and 0x34 give the word 0x1234.
        RegParamJob(size + 0).Value = (aParamValue(0) << 8) Or aParamValue(1)
        RegParamJob(size + 1).Value = aParamValue(2)
        RegParamJob(size + 2).Value = (aParamValue(3) << 8) Or aParamValue(4)
        RegParamJob(size + 3).Value = aParamValue(5)
        RegParamJob(size + 4).Value = aParamValue(6)
        RegParamJob(size + 5).Value = aParamValue(7)
        ' The 32-bit last field is split: part 1 goes to slot 6 and part 0 to slot 7, undoing the
        ' writer's concatenation of words 6 and 7.
        RegParamJob(size + 6).Value = dic.Types.GetInt16uFromInteger(aParamValue(8), 1)
        RegParamJob(size + 7).Value = dic.Types.GetInt16uFromInteger(aParamValue(8), 0)

    End Sub

#Region "--- VERSION CONVENIENCE FUNCTIONS -------------------------------"

    ''' <summary>
    ''' Splits major*100+minor into two-digit parts: 123 gives 01.23, and 205 gives 02.05.
    ''' </summary>
    Public Function VersionToString(ByVal Value As Integer) As String
        Dim a, b As Integer
        Dim res As String

        a = Value \ 100
        b = Value Mod 100
        res = a.ToString("00") & "." & b.ToString("00")
        Return res
    End Function

    ''' <summary>
    ''' Inverse of VersionToString: 01.23 gives 123. The part after the dot counts hundredths, so
    ''' 2.5 gives 205, not 250. Text without a dot, or with non-numeric parts, gives 0.
    ''' </summary>
    Public Function VersionParse(ByVal Text As String) As Integer
        Dim idx As Integer
        Dim a, b As Integer

        idx = Text.IndexOf(".")
        Try
            a = Integer.Parse(Text.Substring(0, idx))
            b = Integer.Parse(Text.Substring(idx + 1))
        Catch ex As Exception
            a = 0
            b = 0
        End Try

        Return a * 100 + b
    End Function
#End Region

#End Region

End Class
