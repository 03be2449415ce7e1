' Stand-in for the NbServer and the drive behind it: a plain register store that speaks the
' NbServer's TCP handshake and 25-byte frames on 127.0.0.1 and does the few things the drive does
' on its own that the program waits for. Drive rules find their registers by NAME through the
' program's register database (usr/401/RegUB0000.csv), never by fixed addresses.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Public Class DriveServer

#Region "constants"
    Public Const FRAME_SIZE As Integer = 25
    Public Const SERVER_BUS_ADDRESS As Integer = 255
    Public Const SERVER_INFO_DRIVES As Integer = 65024
    Public Const DRIVE_COUNT As Integer = 1
    Public Const SERVER_VERSION As Integer = 100
    Public Const SCOPE_LENGTH As Integer = 128

    ' Commands in bytes 8-11 of a frame.
    Public Enum E_Command
        GETSTATUS = 0
        RESETH8
        READBYTE
        READWORD
        READWORDX
        READLONG
        WRITEBYTE
        WRITEWORD
        WRITEWORDX
        WRITELONG
    End Enum

    ' A failed request is answered with the negated code in the command field.
    Public Enum E_Error
        UNKNOWN_COMMAND = 1
        NO_DRIVE = 2
        BAD_CHECKSUM = 3
    End Enum

    ' ParamControl command words (four characters, the first in the high byte).
    Public Const PR_ACKNOW As Long = &H41434B4EL ' "ACKN"
    Public Const PR_SAVE As Long = &H53415645L   ' "SAVE"
    Public Const PR_LOAD As Long = &H4C4F4144L   ' "LOAD"
    Public Const PR_FACTORY As Long = &H46414354L ' "FACT"
    Public Const PR_PDOMAP As Long = &H504D4150L ' "PMAP"
    Public Const PR_DONE As Long = &H444F4E45L   ' "DONE"
#End Region

#Region "variables"
    Private ListenPort As Integer
    Private Listener As TcpListener
    Private ReadOnly Clients As New List(Of Socket)
    Private ConnectionCount As Integer
    Private ReadOnly Clock As Stopwatch = Stopwatch.StartNew()
    ' When the statistics last restarted: a new RegIndexQuery starts the Timer at 0 again.
    Private StatStart As Double

    ' The store: registers and XRAM by address, all 0 at first.
    Private ReadOnly Store As New Object
    Private ReadOnly Regs(65535) As Long
    Private ReadOnly Xram(65535) As Long
    Private ReadOnly Waves As New Dictionary(Of Integer, Double())   ' address -> {kind, a, b, c, bits}
    Private ReadOnly Errors As New Dictionary(Of Integer, Long())    ' history entry -> {code, hour, info0, info1}
    Private ReadOnly Cells As New Dictionary(Of Integer, Long)       ' ring buffer cell -> value
    Private ReadOnly PdoMapAddresses As New List(Of Integer)

    ' The database: register name -> address, address -> bit size.
    Private ReadOnly Names As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
    Private ReadOnly Bits As New Dictionary(Of Integer, Integer)

    Public ReadOnly ValueFile As String
    Public ReadOnly DatabaseFile As String
    ''' <summary>Warnings from reading the database and the value file.</summary>
    Public ReadOnly Messages As New List(Of String)
    ''' <summary>Connection log; Nothing keeps quiet.</summary>
    Public Log As TextWriter
    ''' <summary>RESETH8 requests seen.</summary>
    Public ResetCount As Integer
    ''' <summary>Every word written to ParamControl, in order.</summary>
    Public ReadOnly ParamCommands As New List(Of Long)
    ''' <summary>Test faults: replies with a wrong checksum, or (0 and up) with this bus address.</summary>
    Public FaultChecksum As Boolean
    Public FaultBusAddress As Integer = -1
    ''' <summary>Bus address of the one drive.</summary>
    Public DriveBusAddress As Integer = 0
#End Region

#Region "constructor, start, stop"
    Public Sub New(ByVal Port As Integer, ByVal NewValueFile As String, ByVal NewDatabaseFile As String)
        ListenPort = Port
        ValueFile = NewValueFile
        DatabaseFile = NewDatabaseFile
        DatabaseRead()
        ValueFileRead()
    End Sub

    ''' <summary>The port listened on (the one given, or the one the system chose for 0).</summary>
    Public ReadOnly Property Port As Integer
        Get
            Return ListenPort
        End Get
    End Property

    ''' <summary>Listens on 127.0.0.1; throws a SocketException when the port is taken.</summary>
    Public Sub Start()
        Listener = New TcpListener(IPAddress.Loopback, ListenPort)
        Listener.ExclusiveAddressUse = True
        Listener.Start()
        ListenPort = CType(Listener.LocalEndpoint, IPEndPoint).Port
        Dim T As New Thread(AddressOf AcceptLoop)
        T.IsBackground = True
        T.Start()
    End Sub

    Public Sub [Stop]()
        If Listener IsNot Nothing Then Listener.Stop()
        SyncLock Clients
            For Each Client As Socket In Clients
                Try
                    Client.Close()
                Catch
                End Try
            Next
            Clients.Clear()
        End SyncLock
    End Sub
#End Region

#Region "public access to the store"
    ''' <summary>A register's value by address (time-varying ones as they are now).</summary>
    Public Property Value(ByVal Address As Integer) As Long
        Get
            SyncLock Store
                Return Live(Address, Seconds())
            End SyncLock
        End Get
        Set(ByVal NewValue As Long)
            SyncLock Store
                Put(Address, NewValue)
            End SyncLock
        End Set
    End Property

    Public Property XramValue(ByVal Address As Integer) As Long
        Get
            SyncLock Store
                Return Xram(Address And &HFFFF)
            End SyncLock
        End Get
        Set(ByVal NewValue As Long)
            SyncLock Store
                Xram(Address And &HFFFF) = NewValue And &HFFFFL
            End SyncLock
        End Set
    End Property

    ''' <summary>A register's address by name from the database, -1 when it has none.</summary>
    Public Function AddressOfName(ByVal Name As String) As Integer
        Dim Address As Integer
        If Names.TryGetValue(Name, Address) Then Return Address
        Return -1
    End Function

    Public Property ValueByName(ByVal Name As String) As Long
        Get
            Return Value(AddressOfName(Name))
        End Get
        Set(ByVal NewValue As Long)
            Value(AddressOfName(Name)) = NewValue
        End Set
    End Property
#End Region

#Region "connections"
    Private Sub AcceptLoop()
        Do
            Dim Client As Socket
            Try
                Client = Listener.AcceptSocket()
            Catch
                Return ' listener stopped
            End Try
            SyncLock Clients
                Clients.Add(Client)
            End SyncLock
            Dim T As New Thread(AddressOf ClientLoop)
            T.IsBackground = True
            T.Start(Client)
        Loop
    End Sub

    ' Handshake: send a socket id, take the client's 4 bytes, send version and drive count. Then
    ' 25-byte frames; a read can hold several frames or part of one, so bytes are buffered.
    Private Sub ClientLoop(ByVal State As Object)
        Dim Client As Socket = CType(State, Socket)
        Dim Pending As New List(Of Byte)
        Dim Chunk(4095) As Byte
        Dim Id As Integer = Interlocked.Increment(ConnectionCount)
        Try
            Client.NoDelay = True
            Client.Send(Int32Bytes(Id))
            Dim Got As Integer = 0
            Do While Got < 4
                Dim N As Integer = Client.Receive(Chunk, Got, 4 - Got, SocketFlags.None)
                If N <= 0 Then Throw New IOException("closed during handshake")
                Got += N
            Loop
            Dim Hello As New List(Of Byte)(Int32Bytes(SERVER_VERSION))
            Hello.AddRange(Int32Bytes(DRIVE_COUNT))
            Client.Send(Hello.ToArray())
            WriteLog("client " & Id & " connected")

            Do
                Dim N As Integer = Client.Receive(Chunk)
                If N <= 0 Then Exit Do
                Pending.AddRange(Chunk.Take(N))
                Dim Replies As New List(Of Byte)
                Do While Pending.Count >= FRAME_SIZE
                    ' Resynchronise on "HEAD" after garbage.
                    If Text.Encoding.ASCII.GetString(Pending.GetRange(0, 4).ToArray()) <> "HEAD" Then
                        Pending.RemoveAt(0)
                        Continue Do
                    End If
                    Dim Frame As Byte() = Pending.GetRange(0, FRAME_SIZE).ToArray()
                    Pending.RemoveRange(0, FRAME_SIZE)
                    Replies.AddRange(FrameHandle(Frame))
                Loop
                If Replies.Count > 0 Then Client.Send(Replies.ToArray())
            Loop
        Catch ex As Exception
            WriteLog("client " & Id & ": " & ex.Message)
        End Try
        SyncLock Clients
            Clients.Remove(Client)
        End SyncLock
        Try
            Client.Close()
        Catch
        End Try
        WriteLog("client " & Id & " closed")
    End Sub

    ''' <summary>Answers one request frame: bytes 0..14 echoed, command, address, data, checksum.</summary>
    Private Function FrameHandle(ByVal Frame As Byte()) As Byte()
        Dim Reply(FRAME_SIZE - 1) As Byte
        Array.Copy(Frame, Reply, FRAME_SIZE)
        Dim Command As Integer = BitConverter.ToInt32(Frame, 8)
        Dim Bus As Integer = Frame(13)
        Dim Address As Integer = Frame(15) Or (CInt(Frame(16)) << 8)
        Dim Data As Long = BitConverter.ToUInt32(Frame, 17)
        Dim Result As Long = Data
        Dim ErrorCode As E_Error = 0

        If Checksum(Frame) <> BitConverter.ToUInt32(Frame, 21) Then
            ErrorCode = E_Error.BAD_CHECKSUM
        ElseIf Bus = SERVER_BUS_ADDRESS Then
            If Command = E_Command.READWORD And Address = SERVER_INFO_DRIVES Then
                Result = DRIVE_COUNT
            Else
                ErrorCode = E_Error.UNKNOWN_COMMAND
            End If
        ElseIf Bus <> DriveBusAddress Then
            ErrorCode = E_Error.NO_DRIVE
        Else
            SyncLock Store
                Select Case Command
                    Case E_Command.RESETH8
                        ' The drive restarts; values written since start stay.
                        ResetCount += 1
                    Case E_Command.READBYTE
                        Result = Live(Address, Seconds()) And &HFFL
                    Case E_Command.READWORD
                        Result = Live(Address, Seconds()) And &HFFFFL
                    Case E_Command.READLONG
                        Result = Live(Address, Seconds()) And &HFFFFFFFFL
                    Case E_Command.READWORDX
                        Result = Xram(Address) And &HFFFFL
                    Case E_Command.WRITEBYTE
                        Result = Data And &HFFL
                        Write(Address, Result)
                    Case E_Command.WRITEWORD
                        Result = Data And &HFFFFL
                        Write(Address, Result)
                    Case E_Command.WRITELONG
                        Result = Data And &HFFFFFFFFL
                        Write(Address, Result)
                    Case E_Command.WRITEWORDX
                        Result = Data And &HFFFFL
                        Xram(Address) = Result
                    Case Else
                        ErrorCode = E_Error.UNKNOWN_COMMAND
                End Select
            End SyncLock
        End If

        If ErrorCode <> 0 Then
            Int32Bytes(-CInt(ErrorCode)).CopyTo(Reply, 8)
        End If
        Int32Bytes(Result).CopyTo(Reply, 17)
        If FaultBusAddress >= 0 Then Reply(13) = CByte(FaultBusAddress And &HFF)
        Dim Sum As Long = Checksum(Reply)
        If FaultChecksum Then Sum += 1
        Int32Bytes(Sum).CopyTo(Reply, 21)
        Return Reply
    End Function

    Private Shared Function Checksum(ByVal Frame As Byte()) As Long
        Dim Sum As Long = 0
        For i As Integer = 0 To 20
            Sum += Frame(i)
        Next
        Return Sum
    End Function

    ' The low 32 bits, little-endian.
    Private Shared Function Int32Bytes(ByVal Value As Long) As Byte()
        Return New Byte() {CByte(Value And &HFF), CByte((Value >> 8) And &HFF), CByte((Value >> 16) And &HFF), CByte((Value >> 24) And &HFF)}
    End Function

    Private Sub WriteLog(ByVal Text As String)
        If Log IsNot Nothing Then Log.WriteLine("NbServer stand-in: " & Text)
    End Sub
#End Region

#Region "store"
    Private Function Seconds() As Double
        Return Clock.Elapsed.TotalSeconds
    End Function

    ' A register's value at time T: the statistics Timer counts seconds 0..30, a wave follows its
    ' rule, anything else is what was stored.
    Private Function Live(ByVal Address As Integer, ByVal T As Double) As Long
        If Address < 0 Then Return 0
        Address = Address And &HFFFF
        If Address = A("Timer") Then Return CLng(Math.Floor(T - StatStart)) Mod 31
        Dim W As Double() = Nothing
        If Waves.TryGetValue(Address, W) Then
            Dim V As Double
            If W(0) = 0 Then
                V = W(1) + W(2) * Math.Sin(2 * Math.PI * T / W(3)) ' sine base amplitude period
            Else
                V = W(1) + W(2) * T                                ' ramp start rate
            End If
            Return CLng(Math.Round(V)) And Mask(CInt(W(4)))
        End If
        Return Regs(Address)
    End Function

    ' Stores a value (a written register stops moving).
    Private Sub Put(ByVal Address As Integer, ByVal NewValue As Long)
        If Address < 0 Then Return
        Address = Address And &HFFFF
        Waves.Remove(Address)
        Regs(Address) = NewValue And &HFFFFFFFFL
    End Sub

    Private Shared Function Mask(ByVal BitCount As Integer) As Long
        Return (1L << BitCount) - 1
    End Function

    Private Function A(ByVal Name As String) As Integer
        Return AddressOfName(Name)
    End Function

    Private Function GetName(ByVal Name As String) As Long
        Return Live(A(Name), Seconds())
    End Function

    Private Sub SetName(ByVal Name As String, ByVal NewValue As Long)
        Put(A(Name), NewValue)
    End Sub
#End Region

#Region "drive behaviour"
    ' A write from the program, then what the drive does on it.
    Private Sub Write(ByVal Address As Integer, ByVal NewValue As Long)
        Dim Old As Long = Live(Address, Seconds())
        Put(Address, NewValue)

        If Address = A("Control") Then
            ' Rising edge of bit 5: the drive takes OperationMode as its actual mode.
            If (Old And &H20) = 0 And (NewValue And &H20) <> 0 Then
                SetName("ActualOperationMode", GetName("OperationMode"))
                SetName("Status", GetName("Status") And Not 1L)
            End If
        ElseIf Address = A("NumberRequest") Then
            ' Error history: the requested entry, 0 where there is none.
            Dim Entry As Long() = Nothing
            If Not Errors.TryGetValue(CInt(NewValue And &HFFFFL), Entry) Then Entry = New Long() {0, 0, 0, 0}
            SetName("NumberReturn", NewValue)
            SetName("ErrorCode", Entry(0))
            SetName("ErrorHour", Entry(1))
            SetName("Info0", Entry(2))
            SetName("Info1", Entry(3))
        ElseIf Address = A("RegIndexQuery") Then
            SetName("RegIndexShow", NewValue)
            StatStart = Seconds()
        ElseIf Address = A("ParamControl") Then
            ParamCommands.Add(NewValue)
            Select Case NewValue
                Case PR_PDOMAP
                    SetName("PdoMappingState", 0)
                    Put(Address, PR_DONE)
                Case PR_SAVE, PR_LOAD, PR_FACTORY
                    Put(Address, PR_DONE)
                Case PR_ACKNOW
                    Put(Address, 0)
            End Select
        ElseIf Address = A("EepromControl") Then
            ' Ring buffer: EepromBuffer holds the cell index; &H85 fetches that cell.
            If NewValue = &H85 Then
                Dim Index As Integer = CInt(GetName("EepromBuffer") And &HFFFFL)
                Dim Cell As Long
                If Not Cells.TryGetValue(Index, Cell) Then Cell = (CLng(Index) << 16) Or Index
                SetName("EepromBuffer", Cell)
                Put(Address, NewValue Or &H20)
            End If
        ElseIf Address = A("ScopeControl") Then
            If (Old And 1) = 0 And (NewValue And 1) <> 0 Then
                ScopeRecord()
            ElseIf (NewValue And 1) = 0 Then
                SetName("ScopeStatus", 0)
            End If
        ElseIf PdoMapAddresses.Contains(Address) And Old <> NewValue Then
            ' A changed PDO mapping needs a remap.
            SetName("PdoMappingState", 1)
        End If

        CommutationCheck()
    End Sub

    ' Automatic commutation adjustment (mode 3) or angle check (mode 4): with the inverter and the
    ' setpoint enabled (Control bits 0 and 7 clear) the drive reports the action done in Status
    ' bit 0; the adjustment also leaves a new McAngleOffset.
    Private Sub CommutationCheck()
        Dim Mode As Long = GetName("ActualOperationMode")
        If (Mode = 3 Or Mode = 4) And (GetName("Control") And &H81) = 0 And (GetName("Status") And 1) = 0 And A("Status") >= 0 Then
            SetName("Status", GetName("Status") Or 1)
            If Mode = 3 Then SetName("McAngleOffset", (GetName("McAngleOffset") + &H400) And &HFFF)
        End If
    End Sub

    ' Scope: 128 entries of the four channel registers ScopeSignal1..4 (address in bits 0-9, in
    ' bits 14-15 the byte to take counted from the register's top byte, as the page packs a gain),
    ' channel 1 in byte 3 .. channel 4 in byte 0, one entry every ScopeTimer x 102.4 us; ScopePtr
    ' points at the newest entry.
    Private Sub ScopeRecord()
        Dim Base As Integer = A("ScopeData")
        If Base < 0 Then Return
        Dim Interval As Double = Math.Max(1, GetName("ScopeTimer") And &HFFFF) * 0.0001024
        Dim T0 As Double = Seconds()
        For k As Integer = 0 To SCOPE_LENGTH - 1
            Dim Entry As Long = 0
            For Channel As Integer = 1 To 4
                Dim Signal As Long = GetName("ScopeSignal" & Channel) And &HFFFF
                Dim Address As Integer = CInt(Signal And &H3FF)
                Dim Sample As Long = Live(Address, T0 + k * Interval)
                Dim Shift As Integer = Math.Max(0, If(Bits.ContainsKey(Address), Bits(Address), 8) \ 8 - 1 - CInt((Signal >> 14) And 3))
                Dim SelectedByte As Long = (Sample >> (8 * Shift)) And &HFF
                Entry = Entry Or (SelectedByte << (8 * (4 - Channel)))
            Next
            Put(Base + k, Entry)
        Next
        SetName("ScopePtr", 4 * (SCOPE_LENGTH - 1))
        SetName("ScopeStatus", 3)
    End Sub
#End Region

#Region "database and value file"
    ' usr/401/RegUB0000.csv: address;class;size;access;type;name;... ("+" at a line's end joins
    ' the next line, "#" starts a comment line, quotes count as blanks).
    Private Sub DatabaseRead()
        If Not File.Exists(DatabaseFile) Then
            Messages.Add("database not found: " & DatabaseFile)
            Return
        End If
        Dim Joined As String = ""
        For Each Raw As String In File.ReadAllLines(DatabaseFile)
            Dim Line As String = Joined & Raw
            Joined = ""
            If Line.EndsWith("+") Then
                Joined = Line.Substring(0, Line.Length - 1)
                Continue For
            End If
            Line = Line.Replace("""", " ").Trim()
            If Line = "" OrElse Line.StartsWith("#") Then Continue For
            Dim F As String() = Line.Split(";"c)
            If F.Length < 6 Then Continue For
            Try
                ' The address is decimal, or hex after "x" or "0x".
                Dim AddressText As String = F(0).Trim()
                If AddressText.StartsWith("x") Then AddressText = "0" & AddressText
                Dim Address As Integer = CInt(ParseNumber(AddressText)) And &HFFFF
                Dim Name As String = F(5).Trim().TrimStart("+"c)
                If Name = "" Then Continue For
                Names(Name) = Address
                Select Case F(2).Trim()
                    Case "INT16" : Bits(Address) = 16
                    Case "INT32" : Bits(Address) = 32
                    Case Else : Bits(Address) = 8
                End Select
                If Name Like "Pdo*Byte_*" Or Name Like "CanPdo*Id" Then PdoMapAddresses.Add(Address)
            Catch
            End Try
        Next
    End Sub

    ' Lines "key = value", "#" starts a comment. Keys: a register name or address; Error[n] (an
    ' error history entry: code, hour, info0, info1); Cell[n] (a ring buffer cell); X[n] (an XRAM
    ' word). Values: a number (decimal, &H.., 0x..); "TEXT" (characters packed first one in the
    ' high byte); float X (a 32-bit float); sine BASE AMPLITUDE PERIOD_S; ramp START RATE_PER_S.
    Private Sub ValueFileRead()
        If Not File.Exists(ValueFile) Then
            Messages.Add("value file not found: " & ValueFile)
            Return
        End If
        Dim Lines As String() = File.ReadAllLines(ValueFile)
        For i As Integer = 0 To Lines.Length - 1
            Dim Line As String = Lines(i)
            Line = Line.Trim()
            If Line = "" OrElse Line.StartsWith("#") Then Continue For
            ' A comment may follow the value, after any quoted text.
            Dim Hash As Integer = Line.IndexOf("#"c, Line.LastIndexOf(""""c) + 1)
            If Hash >= 0 Then Line = Line.Substring(0, Hash).Trim()
            Try
                Dim Eq As Integer = Line.IndexOf("="c)
                If Eq < 1 Then Throw New FormatException("no '='")
                ValueLineApply(Line.Substring(0, Eq).Trim(), Line.Substring(Eq + 1).Trim())
            Catch ex As Exception
                Messages.Add(Path.GetFileName(ValueFile) & " line " & (i + 1) & ": " & ex.Message)
            End Try
        Next
    End Sub

    Private Sub ValueLineApply(ByVal Key As String, ByVal Text As String)
        Dim Index As Integer
        If IndexedKey(Key, "Error", Index) Then
            Dim Parts As String() = Text.Split(New Char() {","c, " "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
            Dim Entry(3) As Long
            For k As Integer = 0 To Math.Min(3, Parts.Length - 1)
                Entry(k) = ParseNumber(Parts(k)) And &HFFFFFFFFL
            Next
            Errors(Index) = Entry
            Return
        ElseIf IndexedKey(Key, "Cell", Index) Then
            Cells(Index) = ParseNumber(Text) And &HFFFFFFFFL
            Return
        ElseIf IndexedKey(Key, "X", Index) Then
            Xram(Index And &HFFFF) = ParseNumber(Text) And &HFFFFL
            Return
        End If

        Dim Address As Integer
        Dim BitCount As Integer = 32
        If Char.IsDigit(Key(0)) Or Key.StartsWith("&") Then
            Address = CInt(ParseNumber(Key)) And &HFFFF
        ElseIf Names.TryGetValue(Key, Address) Then
            BitCount = Bits(Address)
        Else
            Throw New FormatException("register '" & Key & "' is not in the database")
        End If

        Dim Words As String() = Text.Split(New Char() {" "c, ChrW(9)}, StringSplitOptions.RemoveEmptyEntries)
        If Text.StartsWith("""") Then
            Dim Chars As String = Text.Trim(""""c)
            Dim Packed As Long = 0
            For k As Integer = 0 To BitCount \ 8 - 1
                Packed <<= 8
                If k < Chars.Length Then Packed = Packed Or (AscW(Chars(k)) And &HFF)
            Next
            Put(Address, Packed)
        ElseIf Words(0).ToLowerInvariant() = "float" Then
            Put(Address, BitConverter.ToInt32(BitConverter.GetBytes(CSng(ParseReal(Words(1)))), 0))
        ElseIf Words(0).ToLowerInvariant() = "sine" Or Words(0).ToLowerInvariant() = "ramp" Then
            Dim Kind As Double = If(Words(0).ToLowerInvariant() = "sine", 0, 1)
            Dim Wave As Double() = {Kind, ParseReal(Words(1)), ParseReal(Words(2)), If(Kind = 0, ParseReal(Words(3)), 0), BitCount}
            Waves(Address) = Wave
        Else
            Put(Address, ParseNumber(Text) And Mask(BitCount))
        End If
    End Sub

    ' "Error[3]" with Prefix "Error" gives Index 3.
    Private Shared Function IndexedKey(ByVal Key As String, ByVal Prefix As String, ByRef Index As Integer) As Boolean
        If Not Key.StartsWith(Prefix & "[", StringComparison.OrdinalIgnoreCase) Or Not Key.EndsWith("]") Then Return False
        Index = CInt(ParseNumber(Key.Substring(Prefix.Length + 1, Key.Length - Prefix.Length - 2)))
        Return True
    End Function

    Private Shared Function ParseNumber(ByVal Text As String) As Long
        Text = Text.Trim()
        Dim Negative As Boolean = Text.StartsWith("-")
        If Negative Then Text = Text.Substring(1)
        Dim V As Long
        If Text.StartsWith("&H", StringComparison.OrdinalIgnoreCase) Then
            V = Long.Parse(Text.Substring(2), Globalization.NumberStyles.HexNumber)
        ElseIf Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then
            V = Long.Parse(Text.Substring(2), Globalization.NumberStyles.HexNumber)
        Else
            V = Long.Parse(Text, Globalization.CultureInfo.InvariantCulture)
        End If
        Return If(Negative, -V, V)
    End Function

    Private Shared Function ParseReal(ByVal Text As String) As Double
        If Text.StartsWith("&H", StringComparison.OrdinalIgnoreCase) Or Text.StartsWith("0x", StringComparison.OrdinalIgnoreCase) Then Return ParseNumber(Text)
        Return Double.Parse(Text, Globalization.CultureInfo.InvariantCulture)
    End Function
#End Region

End Class
