''' <summary>
''' The program's map and connection data against the drive stand-in over 127.0.0.1.
''' </summary>
Public Class NbMapTests

    Private Drive As NbServer.DriveServer
    Private Map As C_NbMap
    Private Conn As C_ConnectionData

    ' Opens the map as the main form does, with the server already running.
    Private Sub Open()
        Drive = New NbServer.DriveServer(0, Path.Combine(Application.StartupPath, "drive.txt"), _
            Path.Combine(Application.StartupPath, "usr", "401", "RegUB0000.csv"))
        Drive.Start()
        Map = New C_NbMap()
        Map.dic = New C_DictionaryApp()
        Conn = New C_ConnectionData()
        Conn.ServerPath = "/bin/true"
        Conn.TcpPort = Drive.Port
        Conn.ServerConfigure(Map)
        Assert.True(Map.open(Conn))
        ' Two sub-indices are allocated and filled from 1: sub-index 1 is a word and sub-index 2 a
        ' long.
        Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_RT, 2)
        Map.setObj(C_NbMap.E_MI.PAGE_RT, 1, Drive.AddressOfName("AsDefSpeed"), C_NbMap.E_ObjSize.ND_WORD)
        Map.setObj(C_NbMap.E_MI.PAGE_RT, 2, Drive.AddressOfName("InverterId"), C_NbMap.E_ObjSize.ND_LONG)
    End Sub

    ''' <summary>
    ''' Sends once, then polls validity up to 100 times 10 ms apart, so it returns False after about
    ''' a second without a valid reply.
    ''' </summary>
    Private Function SendAndWait(ByVal mi As C_NbMap.E_MI) As Boolean
        Map.send(mi)
        For Tries As Integer = 1 To 100
            If Map.IsDataValid(mi) Then Return True
            Threading.Thread.Sleep(10)
        Next
        Return False
    End Function

    Private Sub Close()
        Map.close()
        Drive.Stop()
    End Sub

    <Fact>
    Public Sub ReadWriteAndServerInfoGoThroughTheServer()
        Open()
        Try
            Assert.True(Map.IsOpen())
            Drive.ValueByName("AsDefSpeed") = 321
            Assert.True(SendAndWait(C_NbMap.E_MI.PAGE_RT))
            Assert.Equal(321L, Map.getData(C_NbMap.E_MI.PAGE_RT, 1))
            ' InverterId "0500", the first character in the high byte.
            Assert.Equal(&H30353030L, Map.getData(C_NbMap.E_MI.PAGE_RT, 2))

            ' 0x12345 does not fit a word, so the drive keeps the low 16 bits, 0x2345, and the
            ' second send reads that back.
            Map.setData(C_NbMap.E_MI.PAGE_RT, 1, &H12345)
            Assert.True(SendAndWait(C_NbMap.E_MI.PAGE_RT))
            Assert.Equal(&H2345L, Drive.ValueByName("AsDefSpeed"))
            Assert.True(SendAndWait(C_NbMap.E_MI.PAGE_RT))
            Assert.Equal(&H2345L, Map.getData(C_NbMap.E_MI.PAGE_RT, 1))

            Assert.True(SendAndWait(C_NbMap.E_MI.SERVER_INFO))
            Assert.Equal(1L, Map.getData(C_NbMap.E_MI.SERVER_INFO, 1))
            Conn.ServerUpdate(Map)
            Assert.Equal(0, Conn.GetBusAddressMax())

            Map.close()
            ' After close, the data of the map index is invalid and reads as 0.
            Assert.False(Map.IsDataValid(C_NbMap.E_MI.PAGE_RT))
            Assert.Equal(0L, Map.getData(C_NbMap.E_MI.PAGE_RT, 1))

            ' A server that takes the connection but sends no handshake: open gives up.
            Dim Silent As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
            Silent.Start()
            Conn.TcpPort = CType(Silent.LocalEndpoint, Net.IPEndPoint).Port
            ' Open runs on a task, so a hang fails the 15 s wait instead of blocking the test; it
            ' must end in time and return False.
            Dim Opening As Threading.Tasks.Task(Of Boolean) = Threading.Tasks.Task.Run(Function() Map.open(Conn))
            Dim Ended As Boolean = Opening.Wait(15000)
            Silent.Stop()
            Assert.True(Ended)
            Assert.False(Opening.Result)
        Finally
            Close()
        End Try
    End Sub

    <Fact>
    Public Sub RepliesWithABadChecksumOrAnotherBusAddressAreRejected()
        Open()
        Try
            ' Each fault on its own makes the reply count as invalid; setting the bus address
            ' fault to -1 clears it, and the last send must then succeed.
            Drive.FaultChecksum = True
            Assert.False(SendAndWait(C_NbMap.E_MI.PAGE_RT))
            Drive.FaultChecksum = False
            Drive.FaultBusAddress = 3
            Assert.False(SendAndWait(C_NbMap.E_MI.PAGE_RT))
            Drive.FaultBusAddress = -1
            Assert.True(SendAndWait(C_NbMap.E_MI.PAGE_RT))
        Finally
            Close()
        End Try
    End Sub

End Class
