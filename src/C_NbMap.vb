' Keeps a TCP client link to a bus server and exchanges fixed 25-byte messages for tables of
' slots, where a main index picks the table and a sub index picks the slot. open creates and tunes
' the socket, may launch a local server, runs a polled four-byte handshake, and then arms an
' asynchronous receive that refills one 25-byte buffer over and over. send walks one table and
' encodes write requests before read requests. Replies arrive on a socket callback thread, are
' checked against that table's bus address and priority, and are passed to the matching slot. A
' monitor on the instance guards the slot tables, and slots must be allocated before setObj,
' setData or send use them.
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading

Public Class C_NbMap
    ' wire format message (25 bytes):
    '   header + command + checksum
    '
    '   15 bytes header:
    '       4 byte head code
    '       4 byte index (i): main index and sub index
    '       4 byte (c)
    '       1 byte (p)
    '       1 byte device bus address (d)
    '       1 byte priority (P)
    '
    '   6 bytes command: 2 byte address (a) + 4 byte data (d)
    '
    '   4 byte checksum (s)
    '

#Region "const, types, variables"
    ''' <summary>
    ''' Length of the whole message (header, command and checksum), not only the header; it sizes
    ''' both the transmit buffer and MyBufferRx.
    ''' </summary>
    Public Const HEADSIZE As Integer = 25

    ''' <summary>
    ''' Milliseconds ServerStartup sleeps after launching a local server, before it connects.
    ''' </summary>
    Public Const STARTUP_TIMEOUT As Integer = 2000
    Public Const LOCAL_HOST_IP As String = "127.0.0.1"

    ''' <summary>
    ''' Filled in the constructor; MessageEncode copies these four bytes to every outgoing message,
    ''' and MessageDecode rejects any reply that does not start with them.
    ''' </summary>
    Private HeadCode As Byte()
    ''' <summary>
    ''' Filled by the second handshake phase of ProtokollStartup and kept for the life of the
    ''' connection.
    ''' </summary>
    Private VersionString As Byte() = New Byte(3) {}

    ''' <summary>
    ''' Number of bytes of the current reply gathered so far in MyBufferRx; it is reset to 0 only
    ''' after a full reply has been handled or when a new connection starts.
    ''' </summary>
    Private MyBytesRx As Integer
    Private MyBufferRx As Byte() = New Byte(HEADSIZE - 1) {}

    ''' <summary>
    ''' Replaced on every open; the receive callback compares its async state against this field to
    ''' ignore completions from an earlier socket.
    ''' </summary>
    Private ClientSocket As Socket

    Public Enum E_MI
        EXPLORER_RT = 0
        DICTIONARY_BG_STD = 1
        DICTIONARY_BG_EXT = 2
        SERVER_INFO = 3
        PAGE_RT = 4
        PAGE_BG = 5
        FILE_TRANSFER = 6
        SCOPE_CFG = 7
        SCOPE_DATA = 8
        ''' <summary>
        ''' MAX is used as the last valid index rather than as a count, so Table has ten entries (0
        ''' to 9) and every loop up to MAX includes it.
        ''' </summary>
        MAX = 9
    End Enum

    Public Enum E_Priority
        NBP_HIGH = 0
        NBP_MEDIUM = 1
        NBP_LOW = 2
    End Enum

    Public Enum E_ObjSize
        ND_BYTE = 1
        ND_WORD = 2
        ND_LONG = 4
        ND_XWORD = 12 + 6
        ND_RESET = &H40
    End Enum

    Public Structure T_Table
        Public DevBusAddress As Integer
        Public Priority As E_Priority
        Public slot() As C_NbSlot
    End Structure
    ''' <summary>
    ''' Each entry keeps a slot array whose element 0 is never created or used; real sub indices run
    ''' from 1 to Length - 1.
    ''' </summary>
    Private Table(E_MI.MAX) As T_Table
#End Region

    Public dic As C_DictionaryBase

#Region "constructor"
    Public Sub New()
        HeadCode = System.Text.Encoding.ASCII.GetBytes("HEAD")

        For i As Integer = 0 To E_MI.MAX
            Table(i).DevBusAddress = 0
            Table(i).Priority = E_Priority.NBP_MEDIUM
            ' Gives each table a zero-length array rather than Nothing, so the Length checks in
            ' the rest of the class work before any allocation.
            ReDim Preserve Table(i).slot(-1)
        Next
    End Sub
#End Region

#Region "message theory"
    ''' <summary>
    ''' Plain unsigned byte sum of the first Items bytes. For example, the head code alone adds 274
    ''' (72+69+65+68). With 21 bytes the largest sum is 5355, so a Long never overflows.
    ''' </summary>
    Private Function MessageChecksum(ByVal Buffer As Byte(), ByVal Items As Integer) As Long
        Dim Checksum As Long = 0
        For i As Integer = 0 To (Items - 1)
            Checksum += CLng(Buffer(i))
        Next
        Return Checksum
    End Function

    Private Sub MessageEncode(ByVal Buffer As Byte(), ByVal mi As E_MI, ByVal si As Integer, ByVal WriteAction As Boolean)
        Dim Slot As New C_NbSlot
        Dim Category As Integer

        Buffer(0) = HeadCode(0)
        Buffer(1) = HeadCode(1)
        Buffer(2) = HeadCode(2)
        Buffer(3) = HeadCode(3)

        ' Main index goes in the high 16 bits and sub index in the low 16 bits. For example, mi =
        ' PAGE_RT (4) and si = 3 give &H00040003. MessageReceiveExecute splits a reply the same
        ' way.
        Category = ((CInt(mi) And &HFFFF) << (8 * 2)) Or ((si And &HFFFF) << (8 * 0))
        Slot.Int2Stream(Buffer, 4, Category)

        Buffer(12) = 0
        Buffer(13) = CByte(Table(mi).DevBusAddress)
        Buffer(14) = CByte(Table(mi).Priority)

        ' The slot writes its command part before the checksum is computed, so the checksum on the
        ' next line covers the command bytes.
        Table(mi).slot(si).MessageCommandEncode(Buffer, WriteAction)

        ' The checksum is written at offset 21 and covers bytes 0 to 20; Buffer.Length - 4 is 21
        ' because the buffer is always HEADSIZE long.
        Slot.Int2Stream(Buffer, 12 + 9, MessageChecksum(Buffer, Buffer.Length - 4))
    End Sub

    ''' <summary>
    ''' Checks the reply in a fixed order: head code, then id, address and priority, then checksum.
    ''' The first failure throws, and MessageReceiveExecute catches and logs it, so a bad reply is
    ''' dropped rather than passed to a slot.
    ''' </summary>
    Private Sub MessageDecode(ByVal Buffer As Byte(), ByRef MessageId As Integer, ByRef DeviceAddress As Byte, ByRef Priority As E_Priority)
        Dim Slot As New C_NbSlot
        Dim Checksum As Long
        Dim ValidCode As Boolean
        Dim priorityFound As Integer

        ' verify head code
        ValidCode = HeadCode(0) = Buffer(0) And _
            HeadCode(1) = Buffer(1) And _
            HeadCode(2) = Buffer(2) And _
            HeadCode(3) = Buffer(3)
        If Not ValidCode Then
            Throw New Exception("invalid HEAD format")
        End If

        ' message id
        MessageId = CInt(Slot.Stream2Int(Buffer, 4, 3))
        DeviceAddress = CByte(Slot.Stream2Int(Buffer, 12 + 1, 1))

        ' Only the three E_Priority values are accepted, so any other byte is rejected here before
        ' the table comparison in MessageReceiveExecute.
        priorityFound = CInt(Slot.Stream2Int(Buffer, 12 + 2, 1))
        Select Case priorityFound
            Case 0
                Priority = E_Priority.NBP_HIGH
            Case 1
                Priority = E_Priority.NBP_MEDIUM
            Case 2
                Priority = E_Priority.NBP_LOW
            Case Else
                Throw New Exception("message rx with wrong priority (" + priorityFound.ToString + ")")
        End Select

        ' verify checksum
        Checksum = MessageChecksum(Buffer, Buffer.Length - 4)
        If (Slot.Stream2Int(Buffer, Buffer.Length - 4, 4) <> Checksum) Then
            Throw New Exception("message rx with wrong checksum")
        End If
    End Sub

    ''' <summary>
    ''' Builds one log line for a 25-byte buffer. Each field is printed from its highest offset down
    ''' to its lowest, grouped by the letters of the wire format, and nothing is written when dic is
    ''' Nothing.
    ''' </summary>
    Private Sub MessageDump(ByVal Buffer As Byte(), ByVal Prefix As String)
        Dim index As Integer
        Dim Message As String

        Message = "NbMap message" + Prefix.PadLeft(8)
        For index = 4 - 1 To 0 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next
        Message += "  i="
        For index = 8 - 1 To 4 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next
        Message += "  c="
        For index = 12 - 1 To 8 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next
        Message += "  p="
        Message += " " + Buffer(12).ToString("X2")
        Message += "  d ="
        Message += " " + Buffer(13).ToString("X2")
        Message += "  P="
        Message += " " + Buffer(14).ToString("X2")
        Message += "  a="
        For index = 17 - 1 To 15 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next
        Message += "  d="
        For index = 21 - 1 To 17 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next
        Message += "  s="
        For index = 25 - 1 To 21 Step -1
            Message += " " + Buffer(index).ToString("X2")
        Next

        If Not IsNothing(dic) Then
            dic.Log(Message)
        End If
    End Sub
#End Region

#Region "message transmission"
    ''' <summary>
    ''' Errors are logged and swallowed, so send continues with the next slot even when one encode
    ''' or socket send fails.
    ''' </summary>
    Private Sub MessageTransmit(ByVal mi As E_MI, ByVal si As Integer, ByVal WriteAction As Boolean)
        Dim Buffer As Byte() = New Byte(HEADSIZE - 1) {}

        Try
            ' encode and send the message
            MessageEncode(Buffer, mi, si, WriteAction)
            ' A blocking send of the whole 25-byte message, called while send holds the instance
            ' monitor.
            ClientSocket.Send(Buffer, HEADSIZE, SocketFlags.None)

        Catch ex As Exception

            ' trace
            If Not IsNothing(dic) Then
                dic.Log("NbMap tab " + mi.ToString + " slot " + si.ToString + "transmit error " + ex.Message)
            End If

        End Try
    End Sub
#End Region
#Region "message receive"
    ''' <summary>
    ''' Reset is True only when a new message starts; a False call carries on filling MyBufferRx
    ''' from MyBytesRx, asking only for the bytes still missing.
    ''' </summary>
    Private Sub MessageReceiveInitiate(Optional ByVal Reset As Boolean = False)
        If (Reset) Then
            MyBytesRx = 0
        End If
        Try
            ' The socket itself is passed as async state so OnMessageReceiveHead can tell whether
            ' the completion belongs to the current ClientSocket.
            ClientSocket.BeginReceive(MyBufferRx, MyBytesRx, MyBufferRx.Length - MyBytesRx, SocketFlags.None, AddressOf OnMessageReceiveHead, ClientSocket)
        Catch ex As Exception
            If Not IsNothing(dic) Then
                dic.Log("NbMap tab receive error " + ex.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the socket callback thread once 25 bytes are in MyBufferRx. It holds the monitor so
    ''' slot decoding does not overlap send or the accessors, then always re-arms the receive with a
    ''' reset count.
    ''' </summary>
    Private Sub MessageReceiveExecute()
        Dim DeviceAddress As Byte
        Dim MessageId As Integer
        Dim mi As Integer
        Dim si As Integer
        Dim Priority As E_Priority

        Monitor.Enter(Me)
        Try
            MessageDecode(MyBufferRx, MessageId, DeviceAddress, Priority)
            mi = (MessageId >> (8 * 2)) And &HFFFF
            si = (MessageId >> (8 * 0)) And &HFFFF

            ' Rejects indices outside Table; the upper bound is inclusive because MAX itself is a
            ' table index.
            If mi < 0 Or E_MI.MAX < mi Then
                Throw New Exception("message received with invalid main index (" + mi.ToString + ")")
            End If
            If si < 0 Or Table(mi).slot.Length <= si Then
                Throw New Exception("message received with invalid sub index (" + si.ToString + ")")
            End If
            ' A reply is accepted only if its address and priority match what setConnection last
            ' set for that table, so a reply that arrives after a setConnection change is dropped
            ' and logged.
            If DeviceAddress <> Table(mi).DevBusAddress Then
                Throw New Exception("message received with invalid device address (" + DeviceAddress.ToString + ")")
            End If
            If Priority <> Table(mi).Priority Then
                Throw New Exception("message received with invalid priority (" + Priority.ToString + ")")
            End If

            ' decode the command
            Table(mi).slot(si).MessageCommandDecode(MyBufferRx)
        Catch ex As Exception

            ' trace
            If Not IsNothing(dic) Then
                ' If decoding failed before the index was split, mi and si still hold 0 in this
                ' message.
                dic.Log("NbMap tab " + mi.ToString + " slot " + si.ToString + " error " + ex.Message)
            End If
        End Try
        ' Reached after any exception as well, because the Catch handles all of them, so the
        ' monitor is released on every path.
        Monitor.Exit(Me)

        ' reload receive message initiat
        MessageReceiveInitiate(True)
    End Sub

    ''' <summary>
    ''' Completion handler for each partial or full read; it either asks for the rest of the 25
    ''' bytes or processes a full reply.
    ''' </summary>
    Private Sub OnMessageReceiveHead(ByVal AsynchronResult As IAsyncResult)
        Dim BytesRx As Integer

        ' Under Mono a closed socket's receive ends here after a reconnect and would break the new socket.
        If AsynchronResult.AsyncState IsNot ClientSocket Then
            Return
        End If

        ' receive bytes
        Try
            BytesRx = ClientSocket.EndReceive(AsynchronResult)
            ' Zero bytes means the peer closed the connection; the handler returns without
            ' re-arming, so no further replies are read until open is called again.
            If BytesRx = 0 Then
                If Not IsNothing(dic) Then
                    dic.Log("NbMap tab receive: connection closed by server")
                End If
                Return
            End If
            MyBytesRx += BytesRx

        Catch ex As Exception
            If Not IsNothing(dic) Then
                dic.Log("NbMap tab receive error " + ex.Message)
            End If
            ' A receive error also stops the cycle, because no new BeginReceive is issued after a
            ' failure.
            Return
        End Try

        ' check byte counter for further receive
        If MyBytesRx < MyBufferRx.Length Then
            Me.MessageReceiveInitiate(False)

        Else
            MessageReceiveExecute()

        End If
    End Sub
#End Region

#Region "connection close/open"
    ''' <summary>
    ''' Closes any earlier socket before replacing it, then requests 32 KB send and receive buffers.
    ''' It reads each value back and throws if the system reports anything other than exactly 32768,
    ''' which makes open fail.
    ''' </summary>
    Private Sub SocketCreateWithLogging()
        Dim Check As Object
        Dim SendBufferSize As Integer = 32768 ' 1024 * 32

        ' create new client socket
        If Not IsNothing(ClientSocket) Then
            ClientSocket.Close()
        End If
        ClientSocket = New Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp)
        ClientSocket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendBuffer, SendBufferSize)
        Check = ClientSocket.GetSocketOption(SocketOptionLevel.Socket, SocketOptionName.SendBuffer)
        If CLng(Check) <> SendBufferSize Then
            Throw New Exception("setsocketopt() not possible on new client socket.")
        End If
        ClientSocket.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveBuffer, SendBufferSize)
        Check = ClientSocket.GetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReceiveBuffer)
        If CLng(Check) <> SendBufferSize Then
            Throw New Exception("setsocketopt() not possible on new client socket.")
        End If

    End Sub

    Private Function ConnectToServer(ByVal ServerEndpoint As EndPoint) As Boolean
        Try
            ' Forced to blocking because ProtokollStartup may have left an earlier socket
            ' non-blocking, and Connect is expected to finish before the handshake starts.
            ClientSocket.Blocking = True
            ClientSocket.Connect(ServerEndpoint)
            Return True


        Catch ex As Exception
            If Not IsNothing(dic) Then
                dic.Log("NbMap error: No Server for out-path after automated server start.")
            End If
            Return False

        End Try
    End Function

    ''' <summary>
    ''' Parsing the address or resolving host names can throw; open catches this, closes the socket
    ''' and returns False.
    ''' </summary>
    Private Sub ServerStartup(ByVal ConnectionData As C_ConnectionData)
        Dim ServerAddr As IPAddress
        Dim ServerEndpoint As EndPoint

        ' create server endpoint
        ServerAddr = IPAddress.Parse(ConnectionData.IpAddress)
        ' The same endpoint is used whether or not a local server is launched.
        ServerEndpoint = New IPEndPoint(ServerAddr, ConnectionData.TcpPort)

        ' check if we want connect to server on local host
        Dim Host As IPHostEntry = Dns.GetHostEntry(Dns.GetHostName)
        Dim ThisIp As IPAddress = Host.AddressList(0)

        ' verify if we want to connect to the computer we are running on
        ThisIp = Dns.GetHostEntry(LOCAL_HOST_IP).AddressList(0)
        ' A local server is started only for a loopback target. Shell returns at once, so the
        ' connect waits STARTUP_TIMEOUT for the server to listen.
        If ThisIp.Equals(ServerAddr) Or ServerAddr.ToString() = LOCAL_HOST_IP Then

            ' execute program as if it was started with a shortcut icon 
            ' so the working directory gets the default local application directory
            Microsoft.VisualBasic.Shell((ConnectionData.ServerPath + " -STARTSERVER"), AppWinStyle.NormalFocus)
            Threading.Thread.Sleep(STARTUP_TIMEOUT)

        End If

        ' socket server connect
        ConnectToServer(ServerEndpoint)
    End Sub

    ''' <summary>
    ''' Runs a three-phase handshake on a non-blocking socket. It reads four bytes, answers with
    ''' four zero bytes, then reads a four-byte version and four more bytes. It restores blocking
    ''' mode at the end, and on failure it throws rather than returning False.
    ''' </summary>
    Private Function ProtokollStartup() As Boolean
        Dim BytesLeft As Integer
        Dim VersionBuffer As Byte() = New Byte(3) {}
        Dim NovoSystrmBuffer As Byte() = New Byte(4) {}
        Dim SocketId As Byte() = New Byte(3) {}
        Dim BytesRx As Integer
        Dim retry As Integer

        ' check timeout
        ClientSocket.Blocking = False
        BytesLeft = 0
        retry = 0
        Do
            ' receive new data
            BytesRx = 0
            Try
                BytesRx = ClientSocket.Receive(VersionBuffer, BytesLeft, 4 - BytesLeft, SocketFlags.None)
            Catch exceptionVar As SocketException
                ' 10035 is the Winsock would-block code, meaning no data has arrived yet; it
                ' counts as zero bytes for this attempt, while any other socket error aborts the
                ' handshake.
                If exceptionVar.ErrorCode <> 10035 Then
                    Throw New Exception("error " + exceptionVar.Message + "while receiving socket id [0] from server.")
                End If
            End Try
            BytesLeft += BytesRx
            If BytesLeft = 4 Then
                Exit Do
            End If

            ' sleep for next try
            Threading.Thread.CurrentThread.Sleep(200)
            ' retry runs from 0 to 10, giving 11 attempts with a 200 ms sleep after each miss, so
            ' a phase gives up after about 2.2 seconds.
            retry += 1
        Loop While retry <= 10

        ' check retry counter timeout
        If BytesLeft <> 4 Then
            Throw New Exception("timeout while receiving socket id [0] from server.")
        End If

        ' write 4 bytes socket id [0x00000000] to server
        For index As Integer = 0 To (4 - 1)
            SocketId(index) = CByte(0)
        Next index
        ' The number of bytes sent is stored but not checked.
        BytesRx = ClientSocket.Send(SocketId, 4, SocketFlags.None)

        ' read 4 byte version string from server
        BytesLeft = 0
        retry = 0
        Do
            BytesRx = 0
            Try
                ' Received straight into the VersionString field, so the version stays available
                ' after the handshake.
                BytesRx = ClientSocket.Receive(VersionString, BytesLeft, 4 - BytesLeft, SocketFlags.None)
            Catch exceptionVar1 As SocketException
                If exceptionVar1.ErrorCode <> 10035 Then
                    Throw New Exception("error " + exceptionVar1.Message + "while receiving version string from server.")
                End If
            End Try
            BytesLeft += BytesRx
            If BytesLeft = 4 Then
                Exit Do
            End If

            ' sleep for next try
            Threading.Thread.CurrentThread.Sleep(200)
            retry += 1
        Loop While retry <= 10

        ' check retry counter timeout
        If BytesLeft <> 4 Then
            Throw New Exception("timeout while receiving version string from server.")
        End If

        ' read four bytes IPCOMM.NOVOBUS.SLAVES from server
        'im Moment sind die 4 Bytes : 3 bytes teleg id, 1 byte request/response ID
        BytesLeft = 0
        retry = 0
        Do
            BytesRx = 0
            Try
                ' The array holds five bytes, but only the first four are filled.
                BytesRx = ClientSocket.Receive(NovoSystrmBuffer, BytesLeft, 4 - BytesLeft, SocketFlags.None)
            Catch exceptionVar2 As SocketException
                If exceptionVar2.ErrorCode <> 10035 Then
                    Throw New Exception("error " + exceptionVar2.Message + "receiving NOVOBUS slaves from server.")
                End If
            End Try
            BytesLeft += BytesRx
            If BytesLeft = 4 Then
                Exit Do
            End If

            ' sleep for next try
            Threading.Thread.CurrentThread.Sleep(200)
            retry += 1
        Loop While retry <= 10

        ' check retry counter timeout
        If BytesLeft <> 4 Then
            Throw New Exception("timeout receiving NOVOBUS slaves from server.")
        End If
        ' Blocking mode must be back on before open arms the asynchronous receive and send writes
        ' blocking messages.
        ClientSocket.Blocking = True


        Return True
    End Function

    ''' <summary>
    ''' Order matters: socket creation, then connect (and perhaps a server launch), then the
    ''' handshake, and only after that the receive cycle. Any exception closes the socket and
    ''' returns False without starting a receive.
    ''' </summary>
    Public Function open(ByVal ConnectionData As C_ConnectionData) As Boolean

        ' create client socket/connect to server/start protokoll
        Try
            SocketCreateWithLogging()
            ServerStartup(ConnectionData)
            ProtokollStartup()

        Catch ex As Exception

            ' trace
            If Not IsNothing(dic) Then
                dic.Log("NbMap open failed: " + ex.Message)
            End If
            If Not IsNothing(ClientSocket) Then
                ClientSocket.Close()
            End If

            Return False
        End Try

        ' trace
        If Not IsNothing(dic) Then
            dic.Log("NbMap: NOVOBUS server connected")
        End If

        ' start cyclic receive of incomming bytes
        MessageReceiveInitiate(True)

        Return True
    End Function

    ''' <summary>
    ''' Closing the socket ends any pending receive through OnMessageReceiveHead, which returns
    ''' without re-arming on either an error or zero bytes.
    ''' </summary>
    Public Sub close()
        Dim mi As E_MI
        Dim si As Integer

        ' close client socket
        If Not IsNothing(ClientSocket) Then
            ClientSocket.Close()
        End If

        ' reset all connected slots
        mi = E_MI.EXPLORER_RT
        Do While mi <= E_MI.MAX
            ' Slots are reset but kept, so the same allocation can be reused after a new open.
            For si = 1 To Table(mi).slot.Length - 1
                Table(mi).slot(si).Reset()
            Next si
            mi += 1
        Loop

        ' write to log file
        If Not IsNothing(dic) Then
            dic.Log("C_NBMap: Connection closed.")
        End If
    End Sub

    Public Function IsOpen() As Boolean
        ' Reflects the socket state as of its last operation, and throws if open or close has
        ' never created a socket.
        Return ClientSocket.Connected
    End Function

#End Region


#Region "access methods"
    ''' <summary>
    ''' Not taken under the monitor. The new address and priority are used for the next outgoing
    ''' headers and also become the values that incoming replies for this table must match.
    ''' </summary>
    Public Sub setConnection(ByVal mi As E_MI, ByVal NewNovobusSlave As Integer, ByVal NewPriority As E_Priority)
        Table(mi).DevBusAddress = NewNovobusSlave
        Table(mi).Priority = NewPriority

        ' trace
        If Not IsNothing(dic) Then
            dic.Log("NbMap tab " + mi.ToString + " change NOVOBUS slave to " + NewNovobusSlave.ToString)
        End If
    End Sub

    ''' <summary>
    ''' Unlike IsDataValid, an empty table counts as good, and the count is taken without the
    ''' monitor. For example, with slots 1 to 5 it is True only when all five report read data. A
    ''' dropped connection makes CountReadDone return 0, so any allocated table reports False.
    ''' </summary>
    Public Function ConnectionQuality(ByVal mi As E_MI) As Boolean
        Dim ValidCounter As Integer = 0

        ValidCounter = CountReadDone(mi)

        ' empty table
        If Table(mi).slot.Length < 1 Then
            Return True
        End If

        ' we got all data from nec
        If ValidCounter = (Table(mi).slot.Length - 1) Then
            Return True
        End If

        ' timeout
        Return False
    End Function

#End Region

#Region "telegram list control"
    ''' <summary>
    ''' Returns silently when there is no socket, and logs once when the socket is no longer
    ''' connected. It holds the monitor for the whole pass, so replies handled on the callback
    ''' thread wait until all requests of this table are sent.
    ''' </summary>
    Public Sub send(ByVal mi As E_MI)
        Dim si As Integer

        ' validate socket connected state
        If IsNothing(ClientSocket) Then
            Return
        End If
        If Not ClientSocket.Connected Then
            If Not IsNothing(dic) Then
                dic.Log("C_NBMap: Connection unexpected broken.")
            End If
            Return
        End If

        ' write task
        Monitor.Enter(Me)
        ' All pending writes go out before any reads, so in one call a read of a slot follows its
        ' write.
        For si = 1 To Table(mi).slot.Length - 1
            If Table(mi).slot(si).HaveWriteDataToSend Then
                MessageTransmit(mi, si, True)
            End If
        Next

        ' read cyclic task
        For si = 1 To Table(mi).slot.Length - 1
            If Table(mi).slot(si).HaveReadDataToSend Then
                MessageTransmit(mi, si, False)
            End If
        Next
        Monitor.Exit(Me)

    End Sub

    ''' <summary>
    ''' Grows or shrinks the slot array of one table to sub indices 1 to NewSiMax and keeps existing
    ''' slots. For example, from empty to 5 creates slots 1 to 5 and leaves slot 0 as Nothing;
    ''' growing to 8 then adds 6 to 8, and shrinking to 3 drops 4 and 5.
    ''' </summary>
    Public Sub SubIndexAllocate(ByVal mi As E_MI, ByVal NewSiMax As Integer)
        Dim i As Integer
        Dim OldSiMax As Integer

        Monitor.Enter(Me)

        OldSiMax = Me.Table(mi).slot.Length - 1
        ' A zero-length array gives -1 here; clamping to 0 means creation starts at index 1, never
        ' at 0.
        If OldSiMax < 1 Then
            OldSiMax = 0
        End If

        If NewSiMax < OldSiMax Then
            ' shrinking table
            ReDim Preserve Me.Table(mi).slot(0 To NewSiMax)

        ElseIf OldSiMax < NewSiMax Then
            ' resizing table
            ReDim Preserve Me.Table(mi).slot(0 To NewSiMax)

            ' initialize new part of the table
            For i = (OldSiMax + 1) To NewSiMax
                Me.Table(mi).slot(i) = New C_NbSlot
            Next i

        End If

        Monitor.Exit(Me)
    End Sub

    Public Sub SubIndexFree(ByVal mi As E_MI)
        Monitor.Enter(Me)
        ' Leaves a zero-length array rather than Nothing, so the Length checks and the loops from
        ' 1 stay valid.
        ReDim Me.Table(mi).slot(-1)
        Monitor.Exit(Me)
    End Sub

    Public Function GetSubIndices(ByVal mi As E_MI) As Integer
        ' Returns the highest sub index, or -1 after the constructor or SubIndexFree.
        Return Me.Table(mi).slot.Length - 1
    End Function

    ''' <summary>
    ''' Counts slots 1 and up whose read data is available, and returns 0 whenever the socket is not
    ''' connected. Callers take the monitor around it, except ConnectionQuality.
    ''' </summary>
    Private Function CountReadDone(ByVal mi As E_MI) As Integer
        Dim value As Integer = 0

        ' connection not active
        If ClientSocket.Connected = False Then
            Return 0
        End If

        For i As Integer = 1 To Me.Table(mi).slot.Length - 1
            If Me.Table(mi).slot(i).IsReadDataAvailable Then
                value += 1
            End If
        Next
        Return value
    End Function

    Public Function IsDataValid(ByVal mi As E_MI) As Boolean
        Dim ValidCounter As Integer = 0

        Monitor.Enter(Me)
        ValidCounter = CountReadDone(mi)
        Monitor.Exit(Me)

        ' empty table
        If Me.Table(mi).slot.Length < 2 Then
            Return False
        End If

        ' we got all data from nec
        If ValidCounter = (Me.Table(mi).slot.Length - 1) Then
            Return True
        End If

        ' timeout
        Return False
    End Function

    Public Function GetSubIndexProgress(ByVal mi As E_MI) As Integer
        Dim ValidCounter As Integer = 0
        Dim value As Double

        Monitor.Enter(Me)
        ValidCounter = CountReadDone(mi)
        Monitor.Exit(Me)

        ' Percentage of slots with read data; for example, 2 of 3 gives 66.67, which CInt rounds
        ' to 67. With a zero-length array the divisor is -1, so the result clamps to 0.
        value = CDbl(ValidCounter) / CDbl(Me.Table(mi).slot.Length - 1)
        value *= 100.0
        If value <= 0 Then
            Return 0
        ElseIf 100 <= value Then
            Return 100
        End If
        Return CInt(value)
    End Function

    ''' <summary>
    ''' The dic parameter shadows the dic field, so the lookup uses the caller's dictionary. If the
    ''' found register's name differs from the one asked for, the slot gets address -1 and byte
    ''' size.
    ''' </summary>
    Public Sub setObjByName(ByRef dic As C_DictionaryApp, ByVal mi As E_MI, ByVal si As Integer, ByVal name As String)
        Dim Register As C_DescriptionRegister
        Dim ObjSize As E_ObjSize

        Register = dic.RegisterByName(name, 0, False)
        If Register.GetName() = name Then
            ' Only bit sizes 8, 12, 16 and 32 set a size; any other leaves ObjSize at 0, which
            ' matches no E_ObjSize member, so getData then returns 0 for this slot.
            Select Case Register.GetBitSize()
                Case 8
                    ObjSize = E_ObjSize.ND_BYTE
                Case 12, 16
                    ObjSize = E_ObjSize.ND_WORD
                Case 32
                    ObjSize = E_ObjSize.ND_LONG
            End Select
            setObj(mi, si, Register.GetAddress(), ObjSize)
        Else
            setObj(mi, si, -1, E_ObjSize.ND_BYTE)
        End If
    End Sub

    ''' <summary>
    ''' Throws if si is beyond the allocated slots, or is 0, since slot 0 is never created.
    ''' </summary>
    Public Sub setObj(ByVal mi As E_MI, ByVal si As Integer, ByVal NewObjAddress As Integer, ByVal NewObjSize As E_ObjSize)
        Monitor.Enter(Me)
        Me.Table(mi).slot(si).SetObj(NewObjAddress, NewObjSize)
        Monitor.Exit(Me)
    End Sub

    Public Sub setData(ByVal mi As E_MI, ByVal si As Integer, ByVal NewData As Long)
        Monitor.Enter(Me)
        Me.Table(mi).slot(si).SetData(NewData)
        Monitor.Exit(Me)
    End Sub

    ''' <summary>
    ''' Masks the raw value to the slot's size outside the monitor; for example, &amp;H12345 with
    ''' ND_WORD returns &amp;H2345, and an unrecognised size returns 0.
    ''' </summary>
    Public Function getData(ByVal mi As E_MI, ByVal si As Integer) As Long
        Dim value As Long
        Dim Slot As E_ObjSize

        Monitor.Enter(Me)
        value = Me.Table(mi).slot(si).GetData()
        Slot = Me.Table(mi).slot(si).GetSize()
        Monitor.Exit(Me)

        Select Case Slot
            Case E_ObjSize.ND_BYTE, E_ObjSize.ND_RESET
                Return value And (2 ^ 8 - 1)
            Case E_ObjSize.ND_WORD, E_ObjSize.ND_XWORD
                Return value And (2 ^ 16 - 1)
            Case E_ObjSize.ND_LONG
                Return value And (2 ^ 32 - 1)
            Case Else
                Return 0
        End Select
    End Function

    Public Function getObjSize(ByVal mi As E_MI, ByVal si As Integer) As E_ObjSize
        Dim value As E_ObjSize

        Monitor.Enter(Me)
        value = Me.Table(mi).slot(si).GetSize()
        Monitor.Exit(Me)
        Return value
    End Function

    Public Function getAddr(ByVal mi As E_MI, ByVal si As Integer) As Integer
        Dim value As Integer

        Monitor.Enter(Me)
        value = Me.Table(mi).slot(si).GetAddress()
        Monitor.Exit(Me)
        Return value
    End Function
#End Region

    ''' <summary>
    ''' Writes one log line per table and one per allocated slot 1 and up. Any exception, such as
    ''' from a slot that is Nothing, ends the report with a single logged error.
    ''' </summary>
    Public Sub SaveStatus()
        Dim Entry As String
        Dim mi As E_MI
        Dim slot As Integer

        If IsNothing(dic) Then
            Return
        End If

        Try
            mi = E_MI.EXPLORER_RT
            Do While mi <= E_MI.MAX

                Entry = ("table [" + mi.ToString + "]")
                Entry += (", bus address=" + Table(mi).DevBusAddress.ToString)
                Entry += (", priority=" + Table(mi).Priority.ToString)
                dic.Log(Entry)

                For slot = 1 To Table(mi).slot.Length - 1
                    Entry = ("" & vbTab & "[" + slot.ToString.PadLeft(3) + "], ")
                    Entry += ("reg addr=" + Table(mi).slot(slot).GetAddress().ToString.PadLeft(6) + ", ")
                    Entry += ("size=" + Table(mi).slot(slot).GetSize().ToString + ", ")
                    Entry += ("read_done=" + Table(mi).slot(slot).IsReadDataAvailable().ToString + ", ")
                    Entry += ("data_r=" + Table(mi).slot(slot).GetRawReadData().ToString("X8") + ", ")
                    Entry += ("write_done=" + Table(mi).slot(slot).HaveWriteDataToSend().ToString + ", ")
                    Entry += ("data_w=" + Table(mi).slot(slot).GetRawWriteData().ToString("X8"))
                    dic.Log(Entry)
                Next

                mi += 1
            Loop

        Catch ex As Exception
            If Not IsNothing(dic) Then
                dic.Log("NbMap report status failed " + ex.Message)
            End If
        End Try

    End Sub

End Class
