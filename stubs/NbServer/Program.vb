' Stand-in for the NbServer and the drive behind it: the console entry point.
'   NbServer [-STARTSERVER] [-port N] [-values FILE] [-database FILE]
' -STARTSERVER is how the program starts its local server; when the port is taken already (a
' server runs), the stand-in exits at once. Without -port the port is the TCPPort value that the
' program's C_NbServerOptions writes to HKCU\Software\EVTEZA\NBServer (default 11555).
Imports System.IO
Imports System.Net.Sockets
Imports System.Threading
Imports Microsoft.Win32

Public Module Program
    Private Const REGISTRY_KEY As String = "Software\EVTEZA\NBServer"
    Private Const DEFAULT_PORT As Integer = 11555
    Private Const DATABASE_NAME As String = "usr/401/RegUB0000.csv"

    Public Function Main(ByVal Args As String()) As Integer
        Dim StartServer As Boolean = False
        Dim Port As Integer = 0
        Dim ValueFile As String = Nothing
        Dim DatabaseFile As String = Nothing
        Dim ExeFolder As String = AppDomain.CurrentDomain.BaseDirectory

        Try
            Dim i As Integer = 0
            Do While i < Args.Length
                Select Case Args(i).ToLowerInvariant()
                    Case "-startserver"
                        StartServer = True
                    Case "-port"
                        i += 1
                        Port = Integer.Parse(Args(i))
                    Case "-values"
                        i += 1
                        ValueFile = Args(i)
                    Case "-database"
                        i += 1
                        DatabaseFile = Args(i)
                    Case Else
                        Throw New ArgumentException("unknown argument '" & Args(i) & "'")
                End Select
                i += 1
            Loop
        Catch ex As Exception
            Console.Error.WriteLine("NbServer stand-in: " & ex.Message)
            Console.Error.WriteLine("usage: NbServer [-STARTSERVER] [-port N] [-values FILE] [-database FILE]")
            Return 2
        End Try

        If Port <= 0 Then Port = RegistryPort()
        If ValueFile Is Nothing Then ValueFile = Path.Combine(ExeFolder, "drive.txt")
        If DatabaseFile Is Nothing Then DatabaseFile = DatabaseFind(ExeFolder)

        Dim Server As New DriveServer(Port, ValueFile, DatabaseFile)
        Try
            Server.Start()
        Catch ex As SocketException
            ' A server runs on this port already: with -STARTSERVER that is fine.
            If StartServer Then Return 0
            Console.Error.WriteLine("NbServer stand-in: port " & Port & " not available (" & ex.Message & ")")
            Return 1
        End Try

        Server.Log = Console.Out
        For Each Message As String In Server.Messages
            Console.WriteLine("NbServer stand-in: " & Message)
        Next
        Console.WriteLine("NbServer stand-in: listening on 127.0.0.1:" & Server.Port & ", values " & ValueFile & ", database " & DatabaseFile)
        Thread.Sleep(Timeout.Infinite)
        Return 0
    End Function

    Private Function RegistryPort() As Integer
        Try
            Dim Key As RegistryKey = Registry.CurrentUser.OpenSubKey(REGISTRY_KEY)
            If Key IsNot Nothing Then
                Dim Value As Object = Key.GetValue("TCPPort")
                Key.Close()
                If Value IsNot Nothing AndAlso 0 < CInt(Value) Then Return CInt(Value)
            End If
        Catch
        End Try
        Return DEFAULT_PORT
    End Function

    ' The program's database: in the current folder (the program's folder when it starts the
    ' server), next to this exe, or the program's shipped copy in the source tree above this exe.
    Private Function DatabaseFind(ByVal ExeFolder As String) As String
        Dim Candidate As String = Path.Combine(Environment.CurrentDirectory, DATABASE_NAME)
        If File.Exists(Candidate) Then Return Candidate
        Candidate = Path.Combine(ExeFolder, DATABASE_NAME)
        If File.Exists(Candidate) Then Return Candidate
        Dim Folder As DirectoryInfo = New DirectoryInfo(ExeFolder)
        Do While Folder IsNot Nothing
            Dim Shipped As String = Path.Combine(Folder.FullName, "src", "data", DATABASE_NAME)
            If File.Exists(Shipped) Then Return Shipped
            Folder = Folder.Parent
        Loop
        Return Path.Combine(Environment.CurrentDirectory, DATABASE_NAME)
    End Function
End Module
