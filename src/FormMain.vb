''' <summary>
''' Main window: creates the dictionary, the NbServer map and connection, the explorer, and runs the
''' cycle that reads from and sends to the drive on every timer tick.
''' </summary>
Public Class FormMain

#Region "Members"
    ''' <summary>
    ''' Built once in New and then shared by the cycle, the menu handlers and FormMain_FormClosed,
    ''' so none of them may run before the constructor has finished.
    ''' </summary>
    Friend Dic As C_DictionaryApp
    Friend Map As C_NbMap
    Friend Conn As C_ConnectionData
    Friend ServerOptions As C_NbServerOptions
    Friend Explorer As C_DeviceExplorerApp

    ' Guards the cycle against re-entry while a tick is still running.
    Private CycleBusy As Boolean
    ' Steps through the four traffic images.
    Private TrafficStep As Integer

    ''' <summary>
    ''' FileDialog filter strings are description|pattern pairs, so the XRAM filter offers two
    ''' choices and the parameter filter offers one.
    ''' </summary>
    Private Const ParameterFilter As String = "ND40 Parameter (*.ND4)|*.ND4"
    Private Const XramFilter As String = "XRAM (*.txt)|*.txt|All files (*.*)|*.*"
#End Region

#Region "Construction"
    Public Sub New()
        InitializeComponent()
        Icon = My.Resources.LogoApplication

        ' The dictionary writes its log into the Log folder and writes none without it.
        IO.Directory.CreateDirectory(IO.Path.Combine(Application.StartupPath, "Log"))
        Dic = New C_DictionaryApp()
        ' Only the expert user level registers system access; every other level skips it.
        If Dic.UserLevel.GetActual() = C_UserLevel.E_UserLevel.EXPERT Then
            Dic.RegisterAccessAllowSys()
        End If

        Map = New C_NbMap()
        Conn = New C_ConnectionData()
        ' Conn.Read must run before ServerConfigure, so that the map is set up with the connection
        ' values just taken from the options.
        Conn.Read(Dic.Options)
        Conn.ServerConfigure(Map)

        ' NbServer reads its settings from the registry, so they are prepared before it starts.
        ServerOptions = New C_NbServerOptions(Dic)
        ' FormMain_FormClosed calls KeyCopyFromRegistry as the counterpart, after the timer has
        ' stopped.
        ServerOptions.KeyCopyToRegistry(False)

        Explorer = New C_DeviceExplorerApp()
        Explorer.Dock = DockStyle.Fill
        Controls.Add(Explorer)
        ' WinForms docks the front-most control last, so bringing the explorer to the front makes
        ' its Fill take only the space left by the other docked strips.
        Explorer.BringToFront()
        Dic.Configure(Explorer)
        Explorer.Configure(Dic, TimerCycle)

        Dic.ConnectToDevice(Map, False)
        ' A failed open does not stop start-up: the explorer is still connected and prepared, and
        ' the failure shows only as this log line and the message raised in FormMain_Shown.
        Dim IsOpened As Boolean = Map.open(Conn)
        Explorer.ConnectToDevice(Map)
        Explorer.PrepareForDeviceGeneric()
        If Not IsOpened Then
            Dic.Log("FormMain: no NbServer answered at " & Conn.IpAddress & ":" & Conn.TcpPort.ToString())
        End If
        ConnectionStateShow()

        ' Interval is in milliseconds; TsmConnection_Click applies it again after the settings
        ' change.
        TimerCycle.Interval = Conn.RefreshTime
        TimerCycle.Start()
    End Sub

    ' The tree brings its first page to the front when the form is shown (under Mono even after
    ' Shown), so the message is raised over it once the form has been shown.
    Private Sub FormMain_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        If Not Map.IsOpen() Then
            BeginInvoke(New MethodInvoker(Sub() Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.ErrorMark, _
                "No NbServer answered at " & Conn.IpAddress & ":" & Conn.TcpPort.ToString() & ".")))
        End If
    End Sub
#End Region

#Region "Cycle"
    Private Sub TimerCycle_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerCycle.Tick
        ' Timer ticks run on the UI thread, so re-entry can only come from message pumping inside
        ' CycleTick; such a tick is dropped, not queued.
        If CycleBusy Then
            Return
        End If
        CycleBusy = True
        Try
            CycleTick()
        Catch ex As Exception
            Dic.Log("FormMain cycle: " & ex.Message)
        Finally
            CycleBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Reads what the last send brought before sending again, since send marks every read slot
    ''' pending.
    ''' </summary>
    Friend Sub CycleTick()
        Conn.ServerUpdate(Map)
        Dic.VariablesUpdate()
        ' And evaluates both calls on every tick; the rebuild and the new window title happen only
        ' when the right device is connected and its database differs.
        If Dic.IsRightDeviceConnected() And Not Dic.IsDatabaseEqualDevice() Then
            Dic.RegisterTabCreate()
            Dic.ExtendedSet()
            Explorer.PrepareForDeviceActual()
            Text = "ZentaZo - " & Dic.GetHardwareDescription() & " " & Dic.DeviceId.ToString()
        End If
        Explorer.SysTick()
        Explorer.BackgroundTick()

        ' Answers to these six sends are collected by ServerUpdate on the next tick, so displayed
        ' values lag one refresh interval behind.
        Map.send(C_NbMap.E_MI.EXPLORER_RT)
        Map.send(C_NbMap.E_MI.DICTIONARY_BG_STD)
        Map.send(C_NbMap.E_MI.DICTIONARY_BG_EXT)
        Map.send(C_NbMap.E_MI.PAGE_RT)
        Map.send(C_NbMap.E_MI.SCOPE_CFG)
        Map.send(C_NbMap.E_MI.SERVER_INFO)
        ConnectionStateShow()
    End Sub

    Private Sub ConnectionStateShow()
        If Not Map.IsOpen() Then
            TsslConnection.Image = My.Resources.LineNoServer
            TsslConnection.Text = "no server"
        ElseIf Explorer.GetPageNovobusQuality() Then
            ' TrafficStep runs 0..3, so each tick with traffic loads the next of
            ' LineTraffic1..LineTraffic4; for example, step 3 wraps to 0 and loads LineTraffic1.
            TrafficStep = (TrafficStep + 1) Mod 4
            TsslConnection.Image = CType(My.Resources.ResourceManager.GetObject("LineTraffic" & (TrafficStep + 1).ToString()), Image)
            TsslConnection.Text = "traffic"
        Else
            TsslConnection.Image = My.Resources.LineOpen
            TsslConnection.Text = "open"
        End If
    End Sub
#End Region

#Region "Menu"
    Private Sub TsmConnection_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmConnection.Click
        Dim Dialog As New DialogConnect()
        Dialog.Configure(Dic, Map)
        Dialog.PreSelect(Conn)
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            ' Options are saved and the interval changed only when the dialog returns OK; any
            ' other result leaves both as they were.
            Conn.Write(Dic.Options)
            Dic.Options.Write()
            TimerCycle.Interval = Conn.RefreshTime
        End If
    End Sub

    Private Function FileChoose(ByVal Dialog As FileDialog, ByVal Filter As String) As String
        Dialog.Filter = Filter
        If Dialog.ShowDialog(Me) = DialogResult.OK Then
            Return Dialog.FileName
        End If
        ' An empty result means no file was chosen, and each menu handler below tests for it
        ' before creating its file dialog.
        Return String.Empty
    End Function

    Private Sub TsmParameterLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmParameterLoad.Click
        Dim FilePath As String = FileChoose(New OpenFileDialog(), ParameterFilter)
        If FilePath <> String.Empty Then
            Dim Dialog As New DialogFilePageLoad(Dic, Map, TimerCycle, Explorer, FilePath)
        End If
    End Sub

    Private Sub TsmParameterSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmParameterSave.Click
        Dim FilePath As String = FileChoose(New SaveFileDialog(), ParameterFilter)
        If FilePath <> String.Empty Then
            Dim Dialog As New DialogFilePageSave(Dic, Map, TimerCycle, Explorer, FilePath)
        End If
    End Sub

    Private Sub TsmXramLoad_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmXramLoad.Click
        Dim FilePath As String = FileChoose(New OpenFileDialog(), XramFilter)
        If FilePath <> String.Empty Then
            Dim Dialog As New DialogFileXramLoad(Dic, Map, TimerCycle, Explorer, FilePath)
        End If
    End Sub

    Private Sub TsmXramSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmXramSave.Click
        Dim FilePath As String = FileChoose(New SaveFileDialog(), XramFilter)
        If FilePath <> String.Empty Then
            Dim Dialog As New DialogFileXramSave(Dic, Map, TimerCycle, Explorer, FilePath)
        End If
    End Sub

    Private Sub TsmInfo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmInfo.Click
        Dim Dialog As New DialogInfo(Dic)
        Dialog.ShowDialog(Me)
    End Sub

    Private Sub TsmDeviceStop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmDeviceStop.Click
        Explorer.DeviceStop()
    End Sub

    Private Sub TsmExit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TsmExit.Click
        Close()
    End Sub

    Private Sub FormMain_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        ' The timer stops first so that no tick uses the map or the options while they are written
        ' and the map is closed.
        TimerCycle.Stop()
        Conn.Write(Dic.Options)
        Dic.Options.Write()
        ServerOptions.KeyCopyFromRegistry()
        Map.close()
    End Sub
#End Region

End Class
