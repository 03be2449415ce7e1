Imports System.IO

''' <summary>
''' Starts the drive stand-in in this process and the program's main form against it, as the start
''' command does, and runs the program's message loop on request.
''' </summary>
Friend Class DriveSession
    Implements IDisposable

    ' Each session takes a port of its own, so a socket still closing never meets the next one.
    Private Shared NextPort As Integer = 12600

    ''' <summary>
    ''' The dictionary reads its options from the program folder; the runner starts there.
    ''' </summary>
    Public Shared Sub WriteOptions(ByVal Port As Integer, ByVal Level As String, ByVal Server As String)
        File.WriteAllLines(Path.Combine(Application.StartupPath, "options.txt"), _
            {"TcpPort=" & Port, "Level=" & Level, "NbServer=" & Server, "RefreshTime=50"})
    End Sub

    Public Shared Function PagesOf(ByVal Parent As Control) As List(Of C_PageBase)
        Dim Found As New List(Of C_PageBase)
        For Each Child As Control In Parent.Controls
            If TypeOf Child Is C_PageBase AndAlso Child IsNot CType(Parent, C_DeviceExplorerDeviceBase).PB_PageLocation Then
                Found.Add(CType(Child, C_PageBase))
            End If
        Next
        Return Found
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
