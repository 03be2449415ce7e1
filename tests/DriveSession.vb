''' <summary>
''' Starts the drive stand-in in this process and the program's main form against it, as the start
''' command does, and runs the program's message loop on request.
''' </summary>
Friend Class DriveSession
    Implements IDisposable

    Public ReadOnly Drive As NbServer.DriveServer
    Public ReadOnly Form As FormMain

    ''' <summary>
    ''' The dictionary reads its options from the program folder; the runner starts there.
    ''' </summary>
    Public Shared Sub WriteOptions(ByVal Port As Integer, ByVal Level As String, ByVal Server As String, ByVal ParamArray More() As String)
        File.WriteAllLines(Path.Combine(Application.StartupPath, "options.txt"), _
            {"TcpPort=" & Port, "Level=" & Level, "NbServer=" & Server, "RefreshTime=50"}.Concat(More))
    End Sub

    Public Shared Function PagesOf(ByVal Explorer As C_DeviceExplorerDeviceBase) As List(Of C_PageBase)
        Dim Found As New List(Of C_PageBase)
        For Each Child As Control In Explorer.Controls
            If TypeOf Child Is C_PageBase AndAlso Child IsNot Explorer.PB_PageLocation Then
                Found.Add(CType(Child, C_PageBase))
            End If
        Next
        Return Found
    End Function

    ''' <summary>
    ''' The stand-in takes a free port; the program's own server start is pointed at a program that
    ''' does nothing, since the server already runs.
    ''' </summary>
    Public Sub New(Optional ByVal Level As String = "expert", Optional ByVal DatabaseDir As String = "")
        Dim Folder As String = Application.StartupPath
        Drive = New NbServer.DriveServer(0, Path.Combine(Folder, "drive.txt"), Path.Combine(Folder, "usr", "401", "RegUB0000.csv"))
        Drive.Start()
        WriteOptions(Drive.Port, Level, "/bin/true", "DatabaseDir=" & DatabaseDir)
        Form = New FormMain()
        Form.Show()
        WaitFor(Function() Form.Dic.IsRightDeviceConnected() AndAlso Form.Dic.IsDatabaseEqualDevice() _
            AndAlso Form.Map.IsDataValid(C_NbMap.E_MI.EXPLORER_RT))
    End Sub

    ''' <summary>Runs the message loop, and with it the program's timer cycle.</summary>
    Public Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While Date.Now < Until
    End Sub

    Public Sub WaitFor(ByVal Condition As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 10000)
        Dim Until As Date = Date.Now.AddMilliseconds(Milliseconds)
        Do Until Condition()
            Assert.True(Date.Now < Until, "timed out waiting for the program")
            Pump(20)
        Loop
    End Sub

    ''' <summary>Selects the page in the explorer's tree, as a click does.</summary>
    Public Function ShowPage(Of T As C_PageBase)() As T
        Dim Page As T = PagesOf(Form.Explorer).OfType(Of T)().First()
        Form.Explorer.TC_PageTree.SelectedNode = Page.TreeNode
        Pump(300)
        Return Page
    End Function

    Public Function Reg(ByVal Name As String) As Integer
        Return Form.Dic.RegisterByName(Name, 0, True).GetAddress()
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Form.Close()
        Form.Dispose()
        Drive.Stop()
    End Sub
End Class
