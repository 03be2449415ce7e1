' Mirrors the NbServer option file into a fixed subkey under HKEY_CURRENT_USER and back again. The
' constructor loads the options through C_OptionList. After that, KeyCopyToRegistry writes them to
' the registry, KeyCopyFromRegistry pulls registry values back into the options and saves the
' file, and KeyRemove deletes the subkey tree. Both private copy helpers walk the same fixed set
' of value names, so a name added to one must be added to the other. Registry failures are caught
' and logged through Dic instead of being thrown to the caller.
Imports Microsoft.Win32

Public Class C_NbServerOptions
    Private Dic As C_DictionaryApp
    Private Options As C_OptionList

    ''' <summary>
    ''' Relative to HKEY_CURRENT_USER; the three public methods open, create or delete this same
    ''' subkey.
    ''' </summary>
    Private Const Path As String = "Software\EVTEZA\NBServer"

    Public Sub New(ByVal NewDic As C_DictionaryApp)
        Dic = NewDic
        ' The option list is named "NbServer", so C_OptionList reads and writes NbServer.txt in
        ' the dictionary's option path.
        Options = New C_OptionList("NbServer", Dic)
        ' Optionen einlesen
        Options.Read()
    End Sub

    ''' <summary>
    ''' Writes each known option to Key: integers become DWORD values and the log file name becomes
    ''' a string value. GetItem adds a missing option with the given default, so this also fills the
    ''' in-memory list with those defaults. The default only counts when the option is absent. A
    ''' present but non-numeric entry such as "TCPPort=abc" makes GetInteger fall back to its own
    ''' default of 0, so 0 is written instead of 11555.
    ''' </summary>
    Private Sub CopyOptionToRegistry(ByVal Key As RegistryKey)
        Dim Name As String
        Dim ValInt32 As Int32
        Dim ValStr As String

        Name = "ServerPriority"
        ValInt32 = Options.GetItem(Name, "-1").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "TCPPort"
        ValInt32 = Options.GetItem(Name, "11555").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "StatisticInterval"
        ValInt32 = Options.GetItem(Name, "1000").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComMaxPacketSize"
        ValInt32 = Options.GetItem(Name, "64").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "AutoShutdown"
        ValInt32 = Options.GetItem(Name, "1").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "StartMinimized"
        ValInt32 = Options.GetItem(Name, "1").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "AllowForeignClients"
        ValInt32 = Options.GetItem(Name, "0").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "MaxRetries"
        ValInt32 = Options.GetItem(Name, "3").GetInteger
        Key.SetValue(Name, ValInt32)

        ' The three WaitTimeout1 entries are indexed names, each stored as a separate registry
        ' value rather than as one array value.
        Name = "WaitTimeout1[0]"
        ValInt32 = Options.GetItem(Name, "500").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "WaitTimeout1[1]"
        ValInt32 = Options.GetItem(Name, "1000").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "WaitTimeout1[2]"
        ValInt32 = Options.GetItem(Name, "5000").GetInteger
        Key.SetValue(Name, ValInt32)

        ' This is the only string option; passing a String to SetValue stores a string value
        ' instead of a DWORD.
        Name = "ServerLogFileName"
        ValStr = Options.GetItem(Name, "Log\NbServer.log").GetText
        Key.SetValue(Name, ValStr)

        Name = "ComPortEnable[0]"
        ValInt32 = Options.GetItem(Name, "1").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComPortEnable[1]"
        ValInt32 = Options.GetItem(Name, "0").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComPortEnable[2]"
        ValInt32 = Options.GetItem(Name, "0").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComSpeed[0]"
        ValInt32 = Options.GetItem(Name, "38400").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComSpeed[1]"
        ValInt32 = Options.GetItem(Name, "38400").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "ComSpeed[2]"
        ValInt32 = Options.GetItem(Name, "38400").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "PortNumber[0]"
        ValInt32 = Options.GetItem(Name, "1").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "PortNumber[1]"
        ValInt32 = Options.GetItem(Name, "0").GetInteger
        Key.SetValue(Name, ValInt32)

        Name = "PortNumber[2]"
        ValInt32 = Options.GetItem(Name, "0").GetInteger
        Key.SetValue(Name, ValInt32)
    End Sub

    ''' <summary>
    ''' Reads the same names back from Key into the options. GetItem is called without a default, so
    ''' a name not yet in the list is first created empty and then set. Key.GetValue gives Nothing
    ''' for a value missing from the key, and that result is converted implicitly to the setter's
    ''' parameter type.
    ''' </summary>
    Private Sub CopyRegistryToOption(ByVal Key As RegistryKey)
        Dim Name As String

        Name = "ServerPriority"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "TCPPort"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "StatisticInterval"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComMaxPacketSize"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "AutoShutdown"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "StartMinimized"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "AllowForeignClients"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "MaxRetries"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "WaitTimeout1[0]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "WaitTimeout1[1]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "WaitTimeout1[2]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ServerLogFileName"
        Options.GetItem(Name).SetText(Key.GetValue(Name))

        Name = "ComPortEnable[0]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComPortEnable[1]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComPortEnable[2]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComSpeed[0]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComSpeed[1]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "ComSpeed[2]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "PortNumber[0]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "PortNumber[1]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))

        Name = "PortNumber[2]"
        Options.GetItem(Name).SetInteger(Key.GetValue(Name))
    End Sub

    ''' <summary>
    ''' With Force set, the registry is rewritten from the options every time. Otherwise an existing
    ''' subkey is left untouched, and only a missing one is created and filled.
    ''' </summary>
    Public Sub KeyCopyToRegistry(ByVal Force As Boolean)
        Dim Key As RegistryKey

        If Force Then
            Try
                ' CreateSubKey opens the subkey for writing if it already exists, so values are
                ' overwritten by name and any other values stay. If CopyOptionToRegistry throws,
                ' Key.Close is skipped.
                Key = Registry.CurrentUser.CreateSubKey(Path)
                CopyOptionToRegistry(Key)
                Key.Close()
            Catch ex As Exception
                Dic.Log("Can't create registry for NbServer!")
            End Try
        Else
            Try
                ' OpenSubKey returns Nothing when the subkey is missing, so Key.Close throws and
                ' the Catch below creates and fills the subkey.
                Key = Registry.CurrentUser.OpenSubKey(Path)
                Key.Close()
                Dic.Log("Registry always prepared.")
            Catch
                Try
                    Key = Registry.CurrentUser.CreateSubKey(Path)
                    CopyOptionToRegistry(Key)
                    Key.Close()
                Catch ex As Exception
                    Dic.Log("Can't create registry for NbServer!")
                End Try
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Copies the registry values into the options and then saves the option file. CreateSubKey
    ''' also creates an empty subkey if none exists, and in that case every name is read from a
    ''' missing value. Options.Write runs even when the registry step failed, saving whatever the
    ''' list holds at that point.
    ''' </summary>
    Public Sub KeyCopyFromRegistry()
        Dim Key As RegistryKey
        Try
            Key = Registry.CurrentUser.CreateSubKey(Path)
            CopyRegistryToOption(Key)
            Key.Flush()
            Key.Close()
        Catch ex As Exception
            Dic.Log("Can't create registry for NbServer!")
        End Try
        Options.Write()
    End Sub

    ''' <summary>
    ''' DeleteSubKeyTree throws when the subkey does not exist, so a second removal only logs the
    ''' delete error.
    ''' </summary>
    Public Sub KeyRemove()
        Try
            Registry.CurrentUser.DeleteSubKeyTree(Path)
        Catch ex As Exception
            Dic.Log("Can't delete registry for NbServer!")
        End Try
    End Sub

End Class
