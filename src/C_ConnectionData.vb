''' <summary>
''' Keeps the connection settings (server path, bus address, IP address, TCP port and refresh time),
''' loads and saves them through a C_OptionList, and binds the items of a C_NbMap to the chosen bus
''' address. ServerConfigure must run before SetBusAddress, because ReAddress uses the stored Map.
''' ServerUpdate reads the slave count from the SERVER_INFO item into BusAddressMax, which
''' IsBusAddressValid then compares against the wanted address. SetBusAddress stores a new wanted
''' address and rebinds every item at once.
''' </summary>
Public Class C_ConnectionData

    Public ServerPath As String = "NbServer.exe"
    Protected BusAddressReal As Integer = 0
    Public BusAddressWanted As Integer
    Protected BusAddressMax As Integer = 0
    Public IpAddress As String = "127.0.0.1"
    Public TcpPort As Integer = 11555
    Public RefreshTime As Integer = 500

    Protected Map As C_NbMap

    ''' <summary>
    ''' Stores the map, binds the device items to the current address, then sets up SERVER_INFO with
    ''' one sub-index at address 255 and low priority, apart from the device address.
    ''' </summary>
    Public Sub ServerConfigure(ByVal NewMap As C_NbMap)
        Map = NewMap
        ReAddress()
        NewMap.SubIndexAllocate(C_NbMap.E_MI.SERVER_INFO, 1)
        NewMap.setObj(C_NbMap.E_MI.SERVER_INFO, 1, 65024, C_NbMap.E_ObjSize.ND_WORD)
        NewMap.setConnection(C_NbMap.E_MI.SERVER_INFO, 255, C_NbMap.E_Priority.NBP_LOW)
    End Sub

    ''' <summary>
    ''' Missing options fall back to the given defaults. Read does not call ReAddress, so a new
    ''' BusAddressWanted only takes effect at the next ServerConfigure or SetBusAddress.
    ''' </summary>
    Public Sub Read(ByVal Options As C_OptionList)
        ServerPath = Options.GetItem("NbServer", "").GetText("NbServer")
        BusAddressWanted = Options.GetItem("BusAddress", "").GetInteger(0)
        IpAddress = Options.GetItem("IpAddress", "").GetText("127.0.0.1")
        TcpPort = Options.GetItem("TcpPort", "").GetInteger(11555)
        RefreshTime = Options.GetItem("RefreshTime", "").GetInteger(500)
    End Sub

    Public Sub Write(ByVal Options As C_OptionList)
        Options.GetItem("NbServer", "").SetText(ServerPath)
        Options.GetItem("BusAddress", "").SetInteger(BusAddressWanted)
        Options.GetItem("IpAddress", "").SetText(IpAddress)
        Options.GetItem("TcpPort", "").SetInteger(TcpPort)
        Options.GetItem("RefreshTime", "").SetInteger(RefreshTime)
    End Sub

    Public Sub ServerUpdate(ByVal map As C_NbMap)
        If map.IsDataValid(C_NbMap.E_MI.SERVER_INFO) Then
            Dim NumberOfSlaves As Integer
            ' Sub-index 1 is the one allocated in ServerConfigure; 4 slaves gives BusAddressMax 3.
            NumberOfSlaves = CType(map.getData(C_NbMap.E_MI.SERVER_INFO, 1), Integer)
            BusAddressMax = NumberOfSlaves - 1
        Else
            ' Without valid server data only address 0 counts as valid.
            BusAddressMax = 0
        End If
    End Sub

    Public Sub SetBusAddress(ByVal NewAddress As Integer)
        BusAddressWanted = NewAddress
        ReAddress()
    End Sub

    Public Function GetBusAddress() As Integer
        Return BusAddressReal
    End Function

    Public Function GetBusAddressMax() As Integer
        Return BusAddressMax
    End Function

    Public Function IsBusAddressValid() As Boolean
        ' There is no lower bound check; a negative wanted address passes here, and ReAddress
        ' turns it into 0.
        Return BusAddressWanted <= BusAddressMax
    End Function

    ''' <summary>
    ''' A negative wanted address becomes 0, and any other wanted address is used unchanged. Map
    ''' must already be set by ServerConfigure.
    ''' </summary>
    Protected Sub ReAddress()
        If BusAddressWanted < 0 Then
            BusAddressReal = 0
        ElseIf BusAddressMax <= BusAddressWanted Then
            BusAddressReal = BusAddressWanted
        Else
            BusAddressReal = BusAddressWanted
        End If

        ' The eight device items are rebound to the same address, each with its own priority.
        Map.setConnection(C_NbMap.E_MI.EXPLORER_RT, BusAddressReal, C_NbMap.E_Priority.NBP_HIGH)
        Map.setConnection(C_NbMap.E_MI.DICTIONARY_BG_STD, BusAddressReal, C_NbMap.E_Priority.NBP_HIGH)
        Map.setConnection(C_NbMap.E_MI.DICTIONARY_BG_EXT, BusAddressReal, C_NbMap.E_Priority.NBP_HIGH)
        Map.setConnection(C_NbMap.E_MI.PAGE_RT, BusAddressReal, C_NbMap.E_Priority.NBP_MEDIUM)
        Map.setConnection(C_NbMap.E_MI.SCOPE_CFG, BusAddressReal, C_NbMap.E_Priority.NBP_MEDIUM)
        Map.setConnection(C_NbMap.E_MI.PAGE_BG, BusAddressReal, C_NbMap.E_Priority.NBP_LOW)
        Map.setConnection(C_NbMap.E_MI.SCOPE_DATA, BusAddressReal, C_NbMap.E_Priority.NBP_LOW)
        Map.setConnection(C_NbMap.E_MI.FILE_TRANSFER, BusAddressReal, C_NbMap.E_Priority.NBP_LOW)
    End Sub

End Class
