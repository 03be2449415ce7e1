Imports System.Net

Public Class DialogConnect

    ' is this class completely initiated by the configuration?
    Private Initialized As Boolean = False

    'Data communicated from and to the CallingForm
    Public MyData As C_ConnectionData

    ' system dictionary
    Private dic As C_DictionaryApp

    ' system map
    Private map As C_NbMap

    ' constructor
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub ' New

    ' here you set the dictionary and the map
    Public Sub Configure(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap)
        dic = NewDic
        map = NewMap
        CB_ReStart.Checked = False
    End Sub ' Configure()

    ' here you can preselct Your existing configuration
    Public Sub PreSelect(ByVal NewData As C_ConnectionData)
        'List all IO ports found in PC
        For Each sp As String In My.Computer.Ports.SerialPortNames
            CB_PortList.Items.Add(sp) 'add ports to list
        Next

        ' save connection datas
        Me.MyData = NewData

        ' configure the display
        NUD_DriveAddress.Maximum = MyData.GetBusAddressMax
        ' NumericUpDown throws when Value lies outside Minimum..Maximum, so the stored address is
        ' capped at the maximum first.
        If MyData.GetBusAddress <= MyData.GetBusAddressMax Then
            NUD_DriveAddress.Value = MyData.GetBusAddress
        Else
            NUD_DriveAddress.Value = MyData.GetBusAddressMax
        End If

        ' RefreshTime
        If MyData.RefreshTime > NUD_RefreshTime.Maximum Then
            MyData.RefreshTime = NUD_RefreshTime.Maximum
        ElseIf MyData.RefreshTime < NUD_RefreshTime.Minimum Then
            MyData.RefreshTime = NUD_RefreshTime.Minimum
        End If
        NUD_RefreshTime.Value = MyData.RefreshTime

        ' ip-address
        If String.Compare(MyData.IpAddress, "127.0.0.1") = 0 Then
            RB_ServerLocal.Checked = True
            RB_ServerNetwork.Checked = False
            TB_IPAddress.ReadOnly = True
            TB_IPAddress.Font = New Font(DefaultFont, FontStyle.Italic)
        Else
            RB_ServerNetwork.Checked = True
            RB_ServerLocal.Checked = False
            TB_IPAddress.ReadOnly = False
            TB_IPAddress.Font = New Font(DefaultFont, FontStyle.Regular)
        End If
        TB_IPAddress.Text = MyData.IpAddress

        ' done
        CB_ReStart.Checked = False
        Initialized = True
    End Sub ' PreSelect()

    ''' <summary>
    ''' Needs Configure and PreSelect first, since dic, map and MyData are used here.
    ''' </summary>
    Private Sub TakeSetting()
        'transfer data
        MyData.SetBusAddress(NUD_DriveAddress.Value)

        Dim CheckedRefreshTime As Integer = NUD_RefreshTime.Value
        MyData.RefreshTime = CheckedRefreshTime

        Try
            ' Parse throws on text that is not an address; the text is then replaced by the
            ' loopback address after the message.
            Dim ip As IPAddress = IPAddress.Parse(TB_IPAddress.Text)
            MyData.IpAddress = TB_IPAddress.Text
        Catch ex As Exception
            MessageBox.Show(ex.ToString + dic.GetMsg(C_DictionaryBase.E_Msg.IpAddressInvalid), dic.GetMsg(C_DictionaryBase.E_Msg.TitleIpAddress), MessageBoxButtons.OK, MessageBoxIcon.Error)
            MyData.IpAddress = "127.0.0.1"
        End Try
        ' The old connection is always closed; with no server chosen it stays closed.
        If CB_ReStart.Checked Then
            map.close()
            If Not RB_ServerNothing.Checked Then
                If Not map.open(MyData) Then
                    dic.Log("Dialog Connect.BN_ReStart.Checked click(): Cannot startet socket connection!")
                End If
            End If
        End If
    End Sub ' TakeSetting()

    ' ### EventHandler ###################################################

    ' initiate a connection to the localhost [no server]
    Private Sub RB_ServerNothing_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_ServerNothing.CheckedChanged
        ' CheckedChanged fires on both checking and unchecking, so this also runs when another
        ' server button is picked.
        TB_IPAddress.ReadOnly = True
        TB_IPAddress.Text = "127.0.0.1"
        CB_ReStart.Checked = True
    End Sub ' RB_ServerNothing_CheckedChanged()

    ' initiate a connection to the localhost [local server]
    Private Sub RB_ServerLocal_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_ServerLocal.CheckedChanged
        TB_IPAddress.ReadOnly = True
        TB_IPAddress.Text = "127.0.0.1"
        CB_ReStart.Checked = True
    End Sub ' RB_ServerLocal_Click()

    ' initiate a connection to the a network server
    Private Sub RB_ServerNetwork_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_ServerNetwork.CheckedChanged
        TB_IPAddress.ReadOnly = False
        ' This restores the stored address, not text typed earlier in this dialog.
        TB_IPAddress.Text = MyData.IpAddress
        CB_ReStart.Checked = True
    End Sub ' RB_ServerNetwork_Click()

    ' ok button
    Private Sub BN_Ok_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Accept.Click
        TakeSetting()
    End Sub 'BN_Ok_Click()

    ' select port
    Private Sub CB_Port_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If (Me.Visible) Then
            NUD_DriveAddress.Maximum = 254
            NUD_DriveAddress.Minimum = 0
        End If
    End Sub ' CB_Port_SelectedIndexChanged()

    Private Sub TB_IPAddress_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TB_IPAddress.TextChanged
        ' This also fires for changes made in code, so the server buttons can tick restart;
        ' PreSelect clears it again when it is done.
        CB_ReStart.Checked = True
    End Sub ' TB_IPAddress_TextChanged()

End Class ' DialogConnect
