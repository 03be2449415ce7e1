' Loads and serves a device dictionary. It holds register descriptions, error texts, feedback
' definitions, job modes and SI units, all read from semicolon-separated files below a database
' directory, plus the options, a log file and fixed message texts. The constructor builds
' everything in a fixed order, and derived classes supply the device identity and a fallback
' register table through MustOverride members. After ConnectToDevice links a map, repeated
' VariablesUpdate calls refresh DeviceId, which IsDatabaseEqualDevice compares with the DatabaseId
' recorded when the tables were loaded. Every table keeps slot 0 as the entry that lookups return
' when nothing matches, and register lookups are further filtered by RegisterFlagMask.
Imports System.IO
Imports System.Text
Imports System.Resources

Public MustInherit Class C_DictionaryBase

#Region "public constants to be used for e.g. register access"
    ''' <summary>
    ''' Each member is a fixed 32-bit code. PR_BURN here and TR_BURN in E_TestRegister hold the same
    ''' value, so code that compares raw values across the two enums cannot tell them apart.
    ''' </summary>
    Public Enum E_ParamControl
        PR_ACKNOW = &H41434B4E
        PR_SAVE = &H53415645
        PR_LOAD = &H4C4F4144
        PR_DONE = &H444F4E45
        PR_FAIL = &H4641494C
        PR_FACTORY = &H46414354
        PR_BURN = &H4255524E
        PR_FORMAT = &H46524D54
        PR_TABLE = &H5441424C
        PR_PDOCONF = &H4843414E
        PR_EP_BURN = &H45504255
        PR_EP_READ = &H45505244
        PR_PDOMAP = &H504D4150
        PR_SAVEFCM = &H5346434D
        PR_LOADFCM = &H4C46434D
        PR_RESETFCM = &H5246434D
        PR_DEF_TECH8 = &H44544338
        PR_WRTP = &H57525450    'write protect to extend access time without reset
    End Enum
    Public Enum E_TestRegister
        TR_NDT1 = &H4E445431
        TR_BURN = &H4255524E
        TR_TPWR = &H54505752
        TR_RESO = &H5245534F
    End Enum
    ''' <summary>
    ''' One error or warning entry built from a three-field CSV line: the name or code, the class,
    ''' and a free comment text.
    ''' </summary>
    Public Class ErrorData_t
        Private sError As String
        Private sClass As String
        Private sComment As String

        Public Sub New()
            sError = String.Empty
            sClass = String.Empty
            sComment = String.Empty
        End Sub
        ''' <summary>
        ''' Fields 0 to 2 become name, class and comment. If any of these reads throws, all three
        ''' are reset to empty, so a bad line never leaves a half-filled entry. The dictionary
        ''' argument is not used.
        ''' </summary>
        Public Sub New(ByRef Fields As C_CsvFields, ByRef dic As C_DictionaryBase)
            Try
                sError = Fields.Field(0)
                sClass = Fields.Field(1)
                sComment = Fields.Field(2)
            Catch ex As Exception
                sError = String.Empty
                sClass = String.Empty
                sComment = String.Empty
            End Try
        End Sub
        ''' <summary>
        ''' Builds a three-part display text: a "W" or "E" prefix joined to the name, then the
        ''' class, then the comment broken into lines.
        ''' </summary>
        Public Function GetErrorSummary() As String
            Dim NL As String
            Dim sSummary As String
            Dim sTmp As String
            Dim i As Integer

            NL = vbNewLine

            ' Each ". " becomes a period followed by a line break: the space after the period is
            ' removed and the newline is inserted in its place. For example "Overheat. Check fan."
            ' becomes "Overheat." and "Check fan." on two lines. The loop ends because every pass
            ' removes one ". ".
            sTmp = sComment
            i = sTmp.IndexOf(". ")
            While 0 <= i
                sTmp = sTmp.Remove(i + 1, 1)
                sTmp = sTmp.Insert(i + 1, NL)
                i = sTmp.IndexOf(". ")
            End While

            ' Only the exact class text "WARNING" gets the "W" prefix. Any other class, including
            ' an empty one, is shown as an error.
            If sClass = "WARNING" Then
                sSummary = "W" & sError & NL
            Else
                sSummary = "E" & sError & NL
            End If
            sSummary &= sClass & NL & sTmp

            Return sSummary
        End Function
        Public Function GetName() As String
            Return sError
        End Function
        Public Function GetCode() As Integer
            ' Integer.Parse throws when the name is not a plain number, which includes the empty
            ' name of a default entry.
            Return Integer.Parse(sError)
        End Function
        Public Function GetClass() As String
            Return sClass
        End Function
        Public Function GetComment() As String
            Return sComment
        End Function
    End Class

    ''' <summary>
    ''' One candidate file found for a pattern: its name, the three-digit version read from that
    ''' name, and how far the desired version lies above that number.
    ''' </summary>
    Private Structure FileSelection
        Public Name As String
        Public Version As Integer
        Public Delta As Integer
    End Structure

    Public Enum E_Style
        ND30
        Modern
    End Enum

#End Region

#Region "public members to be used e.g. in the explorer"
    'a device is connected and the dictionary is set up to represent this
    'information must allow to detect if the right dictionary is set up for
    'this device, if not the dictionary must be completely reloaded.

    Public DatabaseId As C_DeviceId
    ''' <summary>
    ''' DeviceId is rebuilt from the connected device on every VariablesUpdate. DatabaseId records
    ''' which device the loaded tables belong to, and 0 there means no valid database.
    ''' </summary>
    Public DeviceId As C_DeviceId
    Public Types As C_RegisterTypes
    Public UserLevel As C_UserLevel

    'if a register inside the list should be changed ans the kind of
    'reset changes the dictionary
    Public LanrivelNeedsReset As Boolean

    ''' <summary>
    ''' Defaults to Modern unless a caller changes it.
    ''' </summary>
    Public Style As E_Style = E_Style.Modern
    Public DeviceDescription As String
    Public DeviceRatedVoltage As Integer
    Public DeviceRatedCurrent As Integer

#End Region

#Region "public general information e.g. for the explorer"

    ''' <summary>
    ''' Set to code page 28591 in SystemInfo. Every CSV reader and the log writer use it, so
    ''' database files must be stored in that single-byte encoding.
    ''' </summary>
    Public Encoding As Encoding

    Private DirSeparator As String
    Private ApplikationPath As String
    Private DataBasePath As String
    Private OptionPath As String
    Public Options As C_OptionList
    Protected Explorer As C_DeviceExplorerDeviceBase
    Private ErrorLogFile As StreamWriter
    ''' <summary>
    ''' Counts consecutive VariablesUpdate calls that found the standard data invalid; it is reset
    ''' on valid data and by the connect and set calls.
    ''' </summary>
    Private DeviceVariablesTimer As Integer

    ''' <summary>
    ''' Assigned by ConnectToDevice. The methods that use it assume ConnectToDevice has run first.
    ''' </summary>
    Public Map As C_NbMap
    Public ParameterSystemAvailable As Boolean = False

    'result of the function below is a filtered list of files which fit to
    'the given pattern, the list is sorted after an ascending list of
    'version numbers
    Private FileList As FileInfo()

    ' This table is optimised for fast searching
    ' this must be done using the register name.
    ' Therefore the register list must be sorted.
    Protected RegisterDescriptionTab As C_DescriptionRegister()
    ''' <summary>
    ''' Entries whose flags share no bit with this mask are hidden from filtered lookups. It is 0
    ''' until RegisterAccessReset runs as the constructor's last step, so filtered lookups made
    ''' during construction find nothing.
    ''' </summary>
    Private RegisterFlagMask As Integer = 0

    ''' <summary>
    ''' Slot 0 of this table and of the feedback, job mode and unit tables below holds a default
    ''' entry that lookups return on a miss. Real entries start at slot 1.
    ''' </summary>
    Private ErrorDataTab As ErrorData_t()
    Private FeedbackDataTab As C_FeedbackData()
    Private JobModeDataTab As C_JobModeData()

    Private SiUnitTab As C_SiUnit()

    Private MessageTab As String()

#End Region

#Region "public general constructor and configuration functions"
    'constructor to create the basic functionality
    'create the tabs
    'decode the user level title
    Public Sub New()

        ' The order matters. SystemInfo sets the encoding and application path that OptionLoad
        ' needs, OptionLoad sets the option path that LogCreate builds on, and the log writer must
        ' exist before the table loaders start logging.
        Call SystemInfo()
        Call OptionLoad()
        Call LogCreate()
        Call MessageCreate()

        ' UserLevel must exist before the tables are built, because the loaders read
        ' UserLevel.GetActual to decide whether to include system files. Both id objects must
        ' exist before RegisterTabCreate copies DeviceId into DatabaseId.
        Types = New C_RegisterTypes(Me)
        UserLevel = New C_UserLevel(Me)
        DatabaseId = New C_DeviceId
        DeviceId = New C_DeviceId

        Call RegisterTabCreate()
        Call ErrorDataTabCreate()
        Call FeedbackDataTabCreate()
        Call JobModeTabCreate()
        Call SiUnitTabCreate()

        ' Runs last and sets the access mask that every filtered register lookup depends on.
        Call RegisterAccessReset()

    End Sub
    'after connection to a device the main application may set the
    '1. start the main application
    '2. device detection
    '3. device connection
    '4. ZentaZo configuration via Internet usercontrol
    '5. ZentaZo.Map.dic = ZentaZo.dic
    '6. ZentaZo.ConnectToDevice
    '7. allow e.g. dependencies
    '8. setting of background map in read to use dictionary extensions like the RegisterTypes
    Public Sub Configure(ByVal NewExplorer As C_DeviceExplorerDeviceBase)
        ' RegisterTabFileRead shows its version warnings through this explorer. While it is
        ' Nothing, those warnings go to the log instead.
        Explorer = NewExplorer
    End Sub
    Private Sub SystemInfo()

        ' Code page 28591 is chosen once here and shared by every reader and writer in the class.
        Encoding = System.Text.Encoding.GetEncoding(28591)
        DirSeparator = Path.DirectorySeparatorChar
        ApplikationPath = Application.StartupPath

    End Sub
    Public Function GetDirSeparator() As String
        Return DirSeparator
    End Function
    Public Function GetDataBasePathBase() As String
        Return DataBasePath
    End Function
    Public Function GetDataBasePathUsrCommon() As String
        ' Shared folder "000" below "usr". The culture-specific error, feedback, job mode and unit
        ' files are read from here.
        Return DataBasePath & "usr" & GetDirSeparator() & "000" & GetDirSeparator()
    End Function
    Public Function GetDataBasePathSysCommon() As String
        Return DataBasePath & "sys" & GetDirSeparator() & "000" & GetDirSeparator()
    End Function
    Public Function GetDataBasePathUsrDevice() As String
        Dim Result As String

        ' The folder name is the device type (at least one digit) followed by the two-digit
        ' subsystem prefix. For example, type 5 with prefix 2 gives folder "502" below "usr".
        Result = DataBasePath & "usr" & GetDirSeparator() & _
            GetDeviceTypeId.ToString("0") & _
            GetSubsystemPrefixId.ToString("00") & _
            GetDirSeparator()

        GetDataBasePathUsrDevice = Result
    End Function
    Public Function GetDataBasePathSysDevice() As String
        Dim Result As String

        ' Same folder naming as the user path, but below "sys". System files from here are read
        ' only for user level 2 and above.
        Result = DataBasePath & "sys" & GetDirSeparator() & _
            GetDeviceTypeId.ToString("0") & _
            GetSubsystemPrefixId.ToString("00") & _
            GetDirSeparator()

        GetDataBasePathSysDevice = Result
    End Function
    Public Function GetOptionPath() As String
        Return OptionPath
    End Function
    Protected Sub OptionLoad()
        ' Options live in the application directory. DataBasePath is then read from the
        ' "DatabaseDir" option, with the application path passed as fallback, and always ends with
        ' a separator.
        OptionPath = ApplikationPath & DirSeparator
        Options = New C_OptionList("options", Me)

        ' the possibility to use this setup without the help of the installer 
        'bildet das GetItem die erforderliche Vorgabe.
        Options.GetItem("DatabaseDir", Application.StartupPath & DirSeparator)
        Options.GetItem("Language", "en-US")
        Options.Read()

        DataBasePath = Options.GetItem("DatabaseDir", "").GetText(ApplikationPath) & DirSeparator

        ' interprete commandline parameters
        For Each arg As String In My.Application.CommandLineArgs
            If arg.StartsWith("--level=") Then
                Call Options.GetItem("Level", "standard").SetText(arg.Substring(8))
            End If
            If arg.StartsWith("--nba=") Then
                Call Options.GetItem("BusAddress", "0").SetText(arg.Substring(6))
            End If
        Next


    End Sub
    ' start with zero and increment if needed
    Public Overloads Sub LogCreate(Optional ByVal InstanceId As Int32 = 0)
        Dim FileName As String = ""

        Try
            FileName = OptionPath & DirSeparator & "Log" & DirSeparator & My.Application.Info.AssemblyName & "-" & InstanceId.ToString & ".log"
            ErrorLogFile = New IO.StreamWriter(FileName, False, Encoding)
        Catch ex As Exception
            If InstanceId < 10 Then
                LogCreate(InstanceId + 1)
            Else
                ErrorLogFile = Nothing
            End If
        End Try
    End Sub
    Public Sub Log(ByVal Text As String)
        Dim TextNew As String

        ' Each line is prefixed with the current time and flushed at once, so the file is complete
        ' up to the last call even if the program ends abruptly.
        If Not IsNothing(ErrorLogFile) Then
            TextNew = TimeString & " > " & Text
            ErrorLogFile.WriteLine(TextNew)
            ErrorLogFile.Flush()
        End If
    End Sub
    Public Function GetCulture() As String
        ' The language text becomes part of culture-specific file names such as "Error-en-US.csv".
        ' SetCulture writes the option file at once but does not reload any table here.
        Return Options.GetItem("Language", "").GetText("")
    End Function
    Public Sub SetCulture(ByVal sCulture As String)
        Options.GetItem("Language", "").SetText(sCulture)
        Options.Write()
    End Sub

    'will first try to read the database from the FileSystem.
    'if a database is saved in the FLash of the device it may be loaded
    'after clicking on some kind of button.
    Public Sub ConnectToDevice(ByRef NewMap As C_NbMap, ByVal bReduced As Boolean) 'might be dropped
        Map = NewMap
        ' The back-reference lets the map reach this dictionary. Then the standard and extended
        ' variable definitions are installed on the map, and the grace counter is cleared.
        Map.dic = Me
        Call VariablesStdDefines()
        Call VariablesExtDefines()
        DeviceVariablesTimer = 0
    End Sub
    Public Sub ExtendedSet()
        Call VariablesExtDefines()
        DeviceVariablesTimer = 0
    End Sub
    Public Sub ReducedSet()
        ' Frees the extended part of the map. ExtendedSet defines it again, and both restart the
        ' grace counter.
        Map.SubIndexFree(C_NbMap.E_MI.DICTIONARY_BG_EXT)
        DeviceVariablesTimer = 0
    End Sub
    Public Sub VariablesUpdate()
        ' Invalid standard data is tolerated for three calls: the counter climbs from 0 to 3
        ' without action, and only the fourth consecutive invalid call runs VariablesStdInvalid.
        ' That handler then repeats on every further invalid call until valid data resets the
        ' counter. Extended data has no such grace period.
        If Map.IsDataValid(C_NbMap.E_MI.DICTIONARY_BG_STD) Then
            Call VariablesStdValid()
            DeviceVariablesTimer = 0
        ElseIf DeviceVariablesTimer < 3 Then
            DeviceVariablesTimer += 1
        Else
            Call VariablesStdInvalid()
        End If

        If Map.IsDataValid(C_NbMap.E_MI.DICTIONARY_BG_EXT) Then
            Call VariablesExtValid()
        Else
            Call VariablesExtInvalid()
        End If
        ' Rebuilt on every call from the derived getters, after the valid or invalid handlers have
        ' run.
        DeviceId.SetId(GetDeviceTypeId, GetSoftwareVersionFull, GetDeviceInverterId)
    End Sub

    'After the loading of an new database the databaseId shall be set to
    'the deviceId via SetId
    'Do to their different availability the databaseId could be set to
    'zero via this also where explicite described, the loading of a new
    'database might change it.
    Public Sub DatabaseInvalidate()
        ' Value 0 makes IsDatabaseEqualDevice return False until RegisterTabCreate copies the
        ' device id again.
        DatabaseId.SetId(0)
    End Sub
    Public Function GetDatabaseId() As C_DeviceId
        Return DatabaseId
    End Function

#End Region

#Region "protected constructor and configuration functions"
    ''' <summary>
    ''' Hooks for derived classes. RegisterTabExceptions runs right after the register table is cut
    ''' back to its two reserved slots, and RegisterTabCreateDefault runs when fewer than 20 slots
    ''' exist after loading.
    ''' </summary>
    Protected MustOverride Sub VariablesStdDefines()
    Protected MustOverride Sub VariablesStdValid()
    Protected MustOverride Sub VariablesStdInvalid()
    Protected MustOverride Sub RegisterTabExceptions()
    Protected MustOverride Function RegisterTabCreateDefault() As Integer

#End Region

#Region "The public device information of empty image"
    ''' <summary>
    ''' Device identity getters. Their values drive the device folder names, the file version
    ''' selection, DeviceId and the hardware description.
    ''' </summary>
    Public MustOverride Function GetDeviceTypeId() As Integer
    Public MustOverride Function GetDeviceInverterId() As Integer
    Public MustOverride Function GetSoftwareVersionFull() As Integer
    Public MustOverride Function GetSoftwareVersionPure() As Integer
    Public MustOverride Function GetSubsystemPrefixId() As Integer
    Public Function GetHardwareDescription() As String
        Dim Result As String
        ' Prefix 0 gives the plain description and 1 to 3 add a fixed suffix. Any other number is
        ' appended in parentheses, for example 7 gives "(7)".
        Dim SubsystemPrefixId As Integer = GetSubsystemPrefixId()
        Select Case SubsystemPrefixId
            Case 0
                Result = DeviceDescription
            Case 1
                Result = DeviceDescription & " (inverter)"
            Case 2
                Result = DeviceDescription & " (drive)"
            Case 3
                Result = DeviceDescription & " (application board 1)"
            Case Else
                Result = DeviceDescription & " (" & SubsystemPrefixId.ToString & ")"
        End Select
        Return Result
    End Function

#End Region

#Region "ability to set the dictionary to represent a device"
    ''' <summary>
    ''' Empty by default. Derived classes override these three to define and update extended map
    ''' entries.
    ''' </summary>
    Protected Overridable Sub VariablesExtDefines()
    End Sub
    Protected Overridable Sub VariablesExtValid()
    End Sub
    Protected Overridable Sub VariablesExtInvalid()
    End Sub
    Public Function IsDatabaseEqualDevice() As Boolean

        ' A match needs a nonzero database id equal to the device id. An id of 0 never matches,
        ' even when the device id is also 0.
        If IsNothing(DatabaseId) Then
            Return False
        End If
        If DatabaseId.Value = 0 Then
            Return False
        End If
        If DeviceId.Value = DatabaseId.Value Then
            Return True
        End If
        Return False

    End Function
    Public Function IsRightDeviceConnected() As Boolean
        ' Any positive full software version counts as a connected device. A version of 0 or below
        ' returns False.
        If (0 < GetSoftwareVersionFull()) Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "public const (type, transformation)"
    ''' <summary>
    ''' Rebuilds the register table from layered files. RegisterTabPut replaces entries of the same
    ''' name, so later files override earlier ones in this order: base, user defaults, culture,
    ''' hardware, then the two system files.
    ''' </summary>
    Public Overloads Sub RegisterTabCreate()
        Dim SubsystemVersion As Integer
        Dim firmwareVersion As Integer
        Dim FileName As String

        'updating of the register database means that the parameter system status 
        'will change because it depents on the database
        ParameterSystemAvailable = False
        ' Keeps only slots 0 and 1. Lookups return slot 0 for "not found" and slot 1 for an empty
        ' name, and RegisterTabPut only searches from slot 2.
        ReDim RegisterDescriptionTab(1)
        Call RegisterTabExceptions()

        'to ensure proper operation of the explorer the database id is set to
        'the device id, SdfUpdated must be caled for both ids to react on this
        DatabaseId.SetId(DeviceId.Value)

        ' Integer division rounds down to whole thousands, for example 2345 gives 2000. The
        ' fixed-name files are selected against this rounded value, and the wildcard default files
        ' against the full pure version.
        SubsystemVersion = (GetSoftwareVersionPure \ 1000) * 1000
        firmwareVersion = GetSoftwareVersionPure

        Log("+ reload register database for " & DatabaseId.ToString)
        'delete all parameter attributes
        DeviceDescription = "unknown"
        DeviceRatedVoltage = 0
        DeviceRatedCurrent = 0

        ' available register databases are selected dependend on the device type
        If 0 < GetDeviceTypeId() Then
            'first user base file to ensure that every needed register is present
            FileName = GetDataBasePathUsrDevice() & "RegUB0000.csv"
            Call RegisterTabFileRead(SubsystemVersion, FileName, True)

            'next the user default parameters with subsystem version to
            'replace especially the address of existing
            FileName = GetDataBasePathUsrDevice() & "RegUD0???.csv"
            Call RegisterTabFileRead(firmwareVersion, FileName, True)

            'may be the user would like to replace some of the previous
            'and so read the user system parameters
            FileName = GetDataBasePathUsrDevice() & "RegUC0000-" & GetCulture() & ".csv"
            Call RegisterTabFileRead(SubsystemVersion, FileName, True)

            'may be one or some hardware version specific database parameters
            FileName = GetDataBasePathUsrDevice() & "RegHw" & GetDeviceInverterId.ToString("00") & ".csv"
            Call RegisterTabFileRead(SubsystemVersion, FileName, True)

            If 2 <= UserLevel.GetActual Then
                FileName = GetDataBasePathSysDevice() & "RegSB0000.csv"
                ' System files are not mandatory, so a missing or inexact file here is only logged
                ' and never shown as a warning.
                Call RegisterTabFileRead(SubsystemVersion, FileName, False)

                'next the system default for all devices, revision 0000
                FileName = GetDataBasePathSysDevice() & "RegSD0???.csv"
                Call RegisterTabFileRead(firmwareVersion, FileName, False)
            End If
        Else
            Log("try nothing because no valid device")
        End If

        'allow regdb to fallback with default definition
        If RegisterDescriptionTab.Length < 20 Then
            Call RegisterTabCreateDefault()
        End If

    End Sub
    Private Sub FileListCreate(ByVal PathFilter As String, ByRef Info As FileInfo())
        Dim PathPart As String
        Dim FilterOnly As String
        Dim DirectoryInfo As DirectoryInfo

        ' Splits the pattern into its directory and its wildcard file name. A missing directory or
        ' any other error is logged and yields an empty array, so callers can loop over the result
        ' without a null check.
        PathPart = Path.GetDirectoryName(PathFilter)
        FilterOnly = Path.GetFileName(PathFilter)

        Try
            DirectoryInfo = New DirectoryInfo(PathPart)
            Info = DirectoryInfo.GetFiles(FilterOnly)
        Catch ex As Exception
            Call Log("- files not found '" & PathFilter & "' (" & ex.Message & ")")
            ReDim Info(-1)
        End Try

    End Sub
    ''' <summary>
    ''' Chooses one file for the pattern and loads all its lines. The version is read from the three
    ''' characters at positions 6 to 8 of the file name, so "RegUD0123.csv" gives 123; names that
    ''' are too short or not numeric there count as version 0. A file qualifies when the desired
    ''' version minus its version lies between 0 and 899, and the smallest difference wins, the
    ''' first file on ties. For example, desired version 250 with files 200, 240 and 260 gives
    ''' differences 50, 10 and -10, so 240 is used.
    ''' </summary>
    Private Sub RegisterTabFileRead(ByVal DesiredSoftwareVersion As Integer, ByVal FileNamePattern As String, ByVal Mandatory As Boolean)
        Dim Fields As C_CsvFields
        Dim Base As Integer
        Dim FileInfo As FileInfo
        Dim Line As String
        Dim CurrentDirectory As String
        Dim FileInfoList As FileInfo() = Nothing
        Dim AbsoluteFileName As String
        Dim SR As StreamReader
        Dim sVersion As String
        Dim i As Int32

        Dim MinimumIndex As Integer = -1
        Dim VersionString As String
        Dim MinimumValue As Int32 = 900
        Dim SortedFiles As FileSelection()

        CurrentDirectory = Path.GetDirectoryName(FileNamePattern) & GetDirSeparator()

        'with the help of the pattern a list of files is created
        Call FileListCreate(FileNamePattern, FileInfoList)

        'the list of files is filtered dependend on the version
        ReDim SortedFiles(FileInfoList.Length - 1)
        For i = 0 To FileInfoList.Length - 1

            ' find the highest matching version
            Try
                FileInfo = FileInfoList(i)
                VersionString = FileInfo.Name
                SortedFiles(i).Name = VersionString
                Base = 6
                sVersion = VersionString.Substring(Base, 3)
                SortedFiles(i).Version = Int32.Parse(sVersion)
            Catch ex As Exception
                SortedFiles(i).Version = 0
            End Try
            SortedFiles(i).Delta = DesiredSoftwareVersion - SortedFiles(i).Version
            If 0 <= SortedFiles(i).Delta And SortedFiles(i).Delta < MinimumValue Then
                MinimumValue = SortedFiles(i).Delta
                MinimumIndex = i
            End If
        Next i

        If -1 < MinimumIndex Then
            AbsoluteFileName = CurrentDirectory & SortedFiles(MinimumIndex).Name
            ' A mandatory file with a positive desired version that does not match exactly raises
            ' a warning, but the nearest lower file is still loaded.
            If Mandatory And 0 < DesiredSoftwareVersion And DesiredSoftwareVersion <> SortedFiles(MinimumIndex).Version Then
                If IsNothing(Explorer) Then
                    Call Log(GetMsg(E_Msg.ParameterDefinition))
                Else
                    Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.WarningMark, GetMsg(E_Msg.ParameterDefinition))
                End If
            End If
            Call Log("try file '" & AbsoluteFileName & "'")

            ' file decoder
            Try
                SR = MyFileOpen(AbsoluteFileName)
                ' Each line has its own Try, so a malformed line is logged as a syntax error and
                ' skipped while reading continues.
                While SR.Peek() > -1

                    Line = SR.ReadLine
                    Try
                        'combine lines
                        While Line.EndsWith("+") And SR.Peek() > -1
                            Line = Line.Remove(Line.Length - 1, 1)
                            Line = Line & SR.ReadLine
                        End While

                        'interprete line
                        Fields = New C_CsvFields(Line, ";")
                        ' Six or more fields form a register description. One to five fields are
                        ' header directives, of which only the first field is examined. Other
                        ' short lines are logged as dropped.
                        If 6 <= Fields.Items Then
                            Dim NewEntry As New C_DescriptionRegister(Fields, Me)
                            Call RegisterTabPut(NewEntry)
                        ElseIf 1 <= Fields.Items Then
                            If Fields.Field(0).StartsWith("$Description=") Then
                                ' The substring offsets equal the prefix lengths: 13 for
                                ' "$Description=" and 14 for both rated values. A non-numeric
                                ' rated value throws, which is logged as a syntax error and keeps
                                ' the earlier value.
                                DeviceDescription = Fields.Field(0).Substring(13)
                            ElseIf Fields.Field(0).StartsWith("$RatedVoltage=") Then
                                DeviceRatedVoltage = Integer.Parse(Fields.Field(0).Substring(14))
                            ElseIf Fields.Field(0).StartsWith("$RatedCurrent=") Then
                                DeviceRatedCurrent = Integer.Parse(Fields.Field(0).Substring(14))
                            Else
                                Call Log(vbTab & "- drop line '" & Fields.Field(0) & "'")
                            End If
                        End If
                        Line = String.Empty
                    Catch ex As Exception
                        Call Log(AbsoluteFileName & ": # syntax error '" & Line & "' !")
                    End Try
                End While
                SR.Close()
            Catch ex As Exception
                ' When MyFileOpen returned Nothing, the first Peek throws and ends up here as a
                ' file error.
                Call Log(AbsoluteFileName & ": # file error '" & ex.Message)
            End Try
        Else
            ' No file qualified at all. A mandatory load with a positive desired version warns the
            ' same way as an inexact match.
            If Mandatory And 0 < DesiredSoftwareVersion Then
                If IsNothing(Explorer) Then
                    Call Log(GetMsg(E_Msg.ParameterDefinition))
                Else
                    Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.WarningMark, GetMsg(E_Msg.ParameterDefinition))
                End If
            End If
            Call Log("No file for software version = " & DesiredSoftwareVersion.ToString("0000") & " and pattern = " & FileNamePattern & ".")
        End If

    End Sub
    'Put a register description into the register list. If there is already 
    'a register with the same name it will be reloadecd. if not a new entry is 
    'created and the list expanded.
    Protected Sub RegisterTabPut(ByRef RegDesc As C_DescriptionRegister)
        Dim Index As Integer
        Dim FoundAt As Integer = -1

        For Index = 2 To RegisterDescriptionTab.Length - 1
            If RegisterDescriptionTab(Index).GetName = RegDesc.GetName Then
                FoundAt = Index
            End If
        Next Index

        If 0 < FoundAt Then
            Call Log(vbTab & "redefine register '" & RegDesc.GetName() & "'")
            RegisterDescriptionTab(FoundAt) = RegDesc
        Else
            Index = RegisterDescriptionTab.Length
            ReDim Preserve RegisterDescriptionTab(Index)
            RegisterDescriptionTab(Index) = RegDesc
        End If
    End Sub
    Public Function GetSysParameterAvailable() As Boolean
        Return ParameterSystemAvailable
    End Function
    Public Function GetRegisterDatas() As Int32
        Return RegisterDescriptionTab.Length
    End Function
    Public Function RegisterByEnumerationIndex(ByVal Index As Integer, _
        Optional ByVal FlagsRequired As Integer = 0, _
        Optional ByVal DatabaseUnfiltered As Boolean = False) As C_DescriptionRegister
        Dim Flags As Int32
        Dim Entry As C_DescriptionRegister

        ' Index 0 or any index outside the table yields slot 0. VB's And binds tighter than Or, so
        ' the test reads: unfiltered, or (visible under the mask and holding every FlagsRequired
        ' bit). A FlagsRequired of 0 is always met.
        If 0 < Index And Index < RegisterDescriptionTab.Length Then
            Entry = RegisterDescriptionTab(Index)
            Flags = Entry.GetFlags
            If DatabaseUnfiltered Or _
                (Flags And RegisterFlagMask) <> 0 And _
                (Flags And FlagsRequired) = FlagsRequired Then
                Return Entry
            End If
        End If
        Return RegisterDescriptionTab(0)

    End Function
    Public Function NameIsInDataBase(ByVal Name As String, _
        Optional ByVal DatabaseUnfiltered As Boolean = False) As Boolean
        Dim Index As Integer
        Dim Flags As Int32
        Dim Entry As C_DescriptionRegister

        ' Checks only mask visibility, not required flags, and scans from slot 1.
        For Index = 1 To RegisterDescriptionTab.Length - 1
            Entry = RegisterDescriptionTab(Index)
            Flags = Entry.GetFlags
            If DatabaseUnfiltered Or _
                (Flags And RegisterFlagMask) <> 0 Then
                If RegisterDescriptionTab(Index).GetName = Name Then
                    Return True
                End If
            End If
        Next Index
        Return False

    End Function
    Public Function RegisterByName(ByVal RequiredName As String, _
        Optional ByVal FlagsRequired As Integer = 0, _
        Optional ByVal DatabaseUnfiltered As Boolean = False) As C_DescriptionRegister
        Dim Index As Integer
        Dim AdrString As String
        Dim Flags As Int32
        Dim Adr As Integer
        Dim Name As String
        Dim Result As C_DescriptionRegister
        Dim Entry As C_DescriptionRegister

        ' take care for reference indecator in the beginning
        If RequiredName.StartsWith("+") Then
            RequiredName = RequiredName.Substring(1)
        End If

        ' if there is no name
        If String.IsNullOrEmpty(RequiredName) Then
            Return RegisterDescriptionTab(1)
        End If

        ' The "%" form looks up by address, for example "%1234" gives address 1234. That lookup
        ' uses no required flags but is still mask-filtered. A number that cannot be parsed gives
        ' slot 1, while an unknown address gives slot 0.
        If RequiredName.StartsWith("%") Then
            Try
                AdrString = RequiredName.Substring(1)
                Adr = Integer.Parse(AdrString)
                Result = RegisterByAddress(Adr, 0, False)
            Catch ex As Exception
                Result = RegisterDescriptionTab(1)
            End Try

        Else

            ' Returns the first visible entry, from slot 1 on, whose name equals the request, and
            ' slot 0 when none does.
            For Index = 1 To RegisterDescriptionTab.Length - 1
                Entry = RegisterDescriptionTab(Index)
                Name = RegisterDescriptionTab(Index).GetName

                Flags = Entry.GetFlags
                If DatabaseUnfiltered Or _
                        (Flags And RegisterFlagMask) <> 0 And _
                        ((Flags And FlagsRequired) = FlagsRequired) Then
                    If Name = RequiredName Then
                        Return Entry
                    End If
                End If
            Next Index
            Return RegisterDescriptionTab(0)

        End If

        Return Result

    End Function
    Public Function AddressIsInDataBase(ByVal Address As Integer, _
        Optional ByVal DatabaseUnfiltered As Boolean = False) As Boolean
        Dim Index As Integer
        Dim Flags As Int32
        Dim Entry As C_DescriptionRegister

        For Index = 1 To RegisterDescriptionTab.Length - 1
            Entry = RegisterDescriptionTab(Index)
            Flags = Entry.GetFlags
            If DatabaseUnfiltered Or _
                (Flags And RegisterFlagMask) <> 0 Then
                If RegisterDescriptionTab(Index).GetAddress = Address Then
                    Return True
                End If
            End If
        Next Index
        Return False

    End Function
    Public Function RegisterByAddress(ByVal Address As Integer, _
        Optional ByVal FlagsRequired As Integer = 0, _
        Optional ByVal DatabaseUnfiltered As Boolean = False) As C_DescriptionRegister
        Dim Index As Integer
        Dim Flags As Int32
        Dim Entry As C_DescriptionRegister

        ' Returns the first visible entry, from slot 1 on, with that address and all required
        ' flags, and slot 0 otherwise.
        For Index = 1 To RegisterDescriptionTab.Length - 1
            Entry = RegisterDescriptionTab(Index)
            Flags = Entry.GetFlags
            If DatabaseUnfiltered Or _
                (Flags And RegisterFlagMask) <> 0 And _
                (Flags And FlagsRequired) = FlagsRequired Then
                If RegisterDescriptionTab(Index).GetAddress = Address Then
                    Return Entry
                End If
            End If
        Next Index
        Return RegisterDescriptionTab(0)

    End Function
    Private Sub RegisterAccessReset()
        ' The base mask 11 and the system bits 176 share no bit, so RegisterAccessDenySys clears
        ' exactly what RegisterAccessAllowSys added and the base bits stay set.
        RegisterFlagMask = 11
    End Sub
    Public Sub RegisterAccessAllowSys()
        RegisterFlagMask = RegisterFlagMask Or 176
    End Sub
    Public Sub RegisterAccessDenySys()
        RegisterFlagMask = RegisterFlagMask And Not 176
    End Sub

#End Region

#Region "Public error data dedinitions"
    ' create the table of error codes
    Public Sub ErrorDataTabCreate()
        Dim FileName As String

        ' Slot 0 gets an empty default entry, then the culture-specific error file from the shared
        ' user folder is appended.
        ReDim ErrorDataTab(0)
        ErrorDataTab(0) = New ErrorData_t()
        FileName = GetDataBasePathUsrCommon & "Error-" & GetCulture() & ".csv"
        Call ErrorDataTabFileRead(FileName)

    End Sub

    Public Sub ErrorDataTabFileRead(ByVal FileName As String)
        Dim Line As String
        Dim Fields As C_CsvFields
        Dim SR As StreamReader
        Dim oldCount As Integer

        Call Log("try file '" & FileName & "'")
        SR = MyFileOpen(FileName)
        Try
            oldCount = ErrorDataTab.Length
            While SR.Peek() > -1
                Line = SR.ReadLine()
                Fields = New C_CsvFields(Line, ";")
                ' Only lines with exactly three fields become entries; others are skipped without
                ' a log line. The array grows by one slot per entry.
                If 3 = Fields.Items Then
                    ReDim Preserve ErrorDataTab(oldCount)
                    ErrorDataTab(oldCount) = New ErrorData_t(Fields, Me)
                    oldCount += 1
                End If
            End While
            SR.Close()

        Catch ex As Exception
            Call Log("Read error in file '" & FileName & "' !" & ex.Message)
        End Try
    End Sub

    Public Function GetErrorDatas() As Integer
        Return ErrorDataTab.Length
    End Function
    ''' <summary>
    ''' A "WARNING" request matches only warning entries of that name. Any other class matches the
    ''' first non-warning entry of that name, whatever its class. The scan includes slot 0, and a
    ''' miss returns a generic text.
    ''' </summary>
    Public Function GetErrorDescription(ByVal sError As String, ByVal sClass As String) As String
        Dim i As Integer

        If sClass = "WARNING" Then
            For i = 0 To ErrorDataTab.Length - 1
                If ErrorDataTab(i).GetName = sError _
                And ErrorDataTab(i).GetClass = sClass Then
                    Return ErrorDataTab(i).GetErrorSummary
                End If
            Next i
            Return "Generic Warning"
        Else
            For i = 0 To ErrorDataTab.Length - 1
                If ErrorDataTab(i).GetName = sError _
                And ErrorDataTab(i).GetClass <> "WARNING" Then
                    Return ErrorDataTab(i).GetErrorSummary
                End If
            Next i
            Return "Generic Error"
        End If

    End Function
    Public Function GetErrorText(ByVal sError As String, ByVal sClass As String) As String
        Dim i As Integer

        ' Same matching rule as GetErrorDescription, but returns only the comment, with "Warning"
        ' or "Error" as the fallback.
        If sClass = "WARNING" Then
            For i = 0 To ErrorDataTab.Length - 1
                If ErrorDataTab(i).GetName = sError _
                And ErrorDataTab(i).GetClass = sClass Then
                    Return ErrorDataTab(i).GetComment
                End If
            Next i
            Return "Warning"
        Else
            For i = 0 To ErrorDataTab.Length - 1
                If ErrorDataTab(i).GetName = sError _
                And ErrorDataTab(i).GetClass <> "WARNING" Then
                    Return ErrorDataTab(i).GetComment
                End If
            Next i
            Return "Error"
        End If
    End Function
    Public Function ErrorDataByEnumerationIndex(ByVal Index As Integer) As ErrorData_t
        ' Slot 0 or any index outside the table returns the default entry.
        If 0 < Index And Index < ErrorDataTab.Length Then
            Return ErrorDataTab(Index)
        End If
        Return ErrorDataTab(0)

    End Function
#End Region

#Region "Public feedback data dedinitions"
    'Function to create the table of feedback definition strings usefull for error displays
    Public Sub FeedbackDataTabCreate()
        Dim FileName As String

        ' The culture file is read first and, for user level 2 and above, the debug file is
        ' appended after it. FeedbackByName returns the first match, so on a duplicate name the
        ' culture entry wins.
        ReDim FeedbackDataTab(0)
        FeedbackDataTab(0) = New C_FeedbackData
        FileName = GetDataBasePathUsrCommon() & "Feedback-" & GetCulture & ".csv"
        Call FeedbackTabFileRead(FileName)
        If 2 <= UserLevel.GetActual Then
            FileName = GetDataBasePathSysCommon() & "Feedback-dbg.csv"
            Call FeedbackTabFileRead(FileName)
        End If
    End Sub
    Private Sub FeedbackTabFileRead(ByVal FileName As String)
        Dim Fields As C_CsvFields
        Dim SR As StreamReader
        Dim index As Integer
        Dim Line As String

        Call Log("try file '" & FileName & "'")
        Try
            SR = MyFileOpen(FileName)
            index = FeedbackDataTab.Length
            While SR.Peek() > -1
                Line = SR.ReadLine
                Fields = New C_CsvFields(Line, ";")
                ' Lines with exactly 11 fields become entries. Lines with a different nonzero
                ' field count are logged, and lines with no fields are skipped silently.
                If 11 = Fields.Items Then
                    ReDim Preserve FeedbackDataTab(index)
                    FeedbackDataTab(index) = New C_FeedbackData(Fields, Me)
                    index = index + 1
                ElseIf 0 <> Fields.Items Then
                    Call Log(FileName & ": number of fields not 11! '" & Line & "'")
                End If
            End While
            SR.Close()
        Catch ex As Exception
            Call Log(FileName & ": file error '" & ex.Message)
        End Try

    End Sub
    Public Function GetFeedbacks() As Int32
        Return FeedbackDataTab.Length
    End Function
    Public Function FeedbackByName(ByVal Name As String) As C_FeedbackData
        Dim i As Integer
        Dim sFix As C_FeedbackData

        For i = 1 To FeedbackDataTab.Length - 1
            sFix = FeedbackDataTab(i)
            If FeedbackDataTab(i).GetName = Name Then
                Return sFix
            End If
        Next i
        Return FeedbackDataTab(0)

    End Function
    Public Function FeedbackByInfo(ByVal FeedbackInfo As Integer) As C_FeedbackData
        Dim i As Integer
        Dim sDescFb As C_FeedbackData
        ' This scan starts at slot 0, so an info value equal to the default entry's value also
        ' returns slot 0. ExistContentsOfPageFeedbackInfo starts at slot 1, so the default entry
        ' never counts there.
        For i = 0 To FeedbackDataTab.Length - 1
            sDescFb = FeedbackDataTab(i)
            If sDescFb.GetParameter().FeedbackInfo = FeedbackInfo Then
                Return sDescFb
            End If
        Next i
        Return FeedbackDataTab(0)
    End Function
    Public Function ExistContentsOfPageFeedbackInfo(ByVal iNr As Integer) As Boolean
        Dim i As Integer
        For i = 1 To FeedbackDataTab.Length - 1
            If iNr = (FeedbackDataTab(i).GetParameter().FeedbackInfo) Then
                Return True
            End If
        Next i
        Return False
    End Function

    Public Function FeedbackByEnumerationIndex(ByVal Index As Integer) As C_FeedbackData
        If 0 < Index And Index < FeedbackDataTab.Length Then
            Return FeedbackDataTab(Index)
        End If
        Return FeedbackDataTab(0)
    End Function
#End Region

#Region "Public job mode tab definitions"
    ' Function to create the table of job mode definition strings usefull for saving services
    Public Sub JobModeTabCreate()
        Dim FileName As String

        ' Slot 0 gets the default job mode. User level 2 and above also appends the debug file
        ' after the culture file.
        ReDim JobModeDataTab(0)
        JobModeDataTab(0) = New C_JobModeData
        FileName = GetDataBasePathUsrCommon() & "JobModes-" & GetCulture & ".csv"
        Call JobModeTabReadFile(FileName)
        If 2 <= UserLevel.GetActual Then
            FileName = GetDataBasePathSysCommon() & "JobModes-dbg.csv"
            Call JobModeTabReadFile(FileName)
        End If

    End Sub
    Private Sub JobModeTabReadFile(ByVal FileName As String)
        Dim Fields As C_CsvFields
        Dim SR As StreamReader
        Dim Line As String
        Dim index As Integer

        Call Log("try file '" & FileName & "'")
        Try
            SR = MyFileOpen(FileName)
            index = JobModeDataTab.Length
            While SR.Peek() > -1
                ' Lines are trimmed before splitting, and lines with fewer than four fields are
                ' skipped.
                Line = SR.ReadLine.Trim()
                Fields = New C_CsvFields(Line, ";")
                If 4 <= Fields.Items Then
                    ReDim Preserve JobModeDataTab(index)
                    JobModeDataTab(index) = New C_JobModeData(Fields, Me)
                    index = index + 1
                End If
            End While

            SR.Close()

        Catch ex As Exception
            Call Log(FileName & ": file error '" & ex.Message)
        End Try

    End Sub
    Public Function GetJobModes() As Int32
        Return JobModeDataTab.Length
    End Function
    Public Function JobModeByName(ByVal Name As String, ByVal UseInEnvironment As Integer) As C_JobModeData
        Dim Index As Integer
        Dim JobMode As C_JobModeData

        For Index = 1 To JobModeDataTab.Length - 1
            JobMode = JobModeDataTab(Index)
            ' AndAlso skips the rest only when IsValid fails; the other tests all run. The name
            ' must match, the minimum software version must not exceed the full device version,
            ' and the environment bits must overlap. For example, UseInEnvironment 2 against
            ' environment 3 gives 2 And 3 = 2, a match, while environment 1 gives 0, no match.
            If JobMode.IsValid AndAlso _
                JobModeDataTab(Index).GetName = Name And JobModeDataTab(Index).GetSoftwareVersionMinimum <= GetSoftwareVersionFull And (UseInEnvironment And JobModeDataTab(Index).GetEnvironment) <> 0 Then
                Return JobMode
            End If
        Next Index

        Return JobModeDataTab(0)

    End Function
    Public Function JobModeByNumber(ByVal Number As Integer, ByVal UseInEnvironment As Integer) As C_JobModeData
        Dim Index As Integer
        Dim JobMode As C_JobModeData

        For Index = 1 To JobModeDataTab.Length - 1
            JobMode = JobModeDataTab(Index)
            ' Same four conditions as JobModeByName, with the number in place of the name, and
            ' slot 0 on a miss.
            If JobMode.IsValid AndAlso _
                JobModeDataTab(Index).GetNumber = Number And JobModeDataTab(Index).GetSoftwareVersionMinimum <= GetSoftwareVersionFull And (UseInEnvironment And JobModeDataTab(Index).GetEnvironment) <> 0 Then
                Return JobMode
            End If
        Next Index
        Return JobModeDataTab(0)

    End Function
    Public Function JobModeByEnumerationIndex(ByVal Index As Integer) As C_JobModeData
        If 0 < Index And Index < JobModeDataTab.Length Then
            Return JobModeDataTab(Index)
        Else
            Return JobModeDataTab(0)
        End If
    End Function

#End Region

#Region "Public Unit association definitions"
    Public Sub SiUnitTabCreate()
        Dim FileName As String

        ' Slot 0 holds the default unit, and the culture-specific file is appended after it.
        ReDim SiUnitTab(0)
        ' Standard
        SiUnitTab(0) = New C_SiUnit
        FileName = GetDataBasePathUsrCommon() & "SiUnits-" & GetCulture() & ".csv"
        Call SiUnitTabFileRead(FileName)

    End Sub
    Private Sub SiUnitTabFileRead(ByVal FileName As String)
        Dim Line As String
        Dim Fields As C_CsvFields
        Dim SR As StreamReader
        Dim oldCount As Integer

        Call Log("try file '" & FileName & "'")
        Try
            SR = MyFileOpen(FileName)
            oldCount = SiUnitTab.Length
            While SR.Peek() > -1
                Line = SR.ReadLine()
                Fields = New C_CsvFields(Line, ";")
                If 6 <= Fields.Items Then
                    ReDim Preserve SiUnitTab(oldCount)
                    SiUnitTab(oldCount) = New C_SiUnit(Fields, Me)
                    oldCount += 1
                End If
            End While
            SR.Close()

        Catch ex As Exception
            Call Log("Read error in file '" & FileName & "' !" & ex.Message)
            ' Any error, including a missing file, since MyFileOpen then returns Nothing and Peek
            ' throws, replaces the whole table with four built-in entries. Lines already read are
            ' discarded.
            ReDim SiUnitTab(3)
            SiUnitTab(0) = New C_SiUnit
            Fields = New C_CsvFields("0;0;0;-?-", ";")
            SiUnitTab(1) = New C_SiUnit(Fields, Me)
            Fields = New C_CsvFields("0;0;0;incr.", ";")
            SiUnitTab(2) = New C_SiUnit(Fields, Me)
            Fields = New C_CsvFields("0;1;0;%", ";")
            SiUnitTab(3) = New C_SiUnit(Fields, Me)
        End Try

    End Sub
    Public Function GetSiUnits() As Integer
        Return SiUnitTab.Length
    End Function
    Public Function SiUnitByCode(ByVal Code As Integer) As C_SiUnit
        Dim index As Integer

        ' The scan starts at slot 0 and returns the first entry with that code, or slot 0 on a
        ' miss.
        For index = 0 To SiUnitTab.Length - 1
            If Code = SiUnitTab(index).Getcode Then
                Return SiUnitTab(index)
            End If
        Next index
        Return SiUnitTab(0)
    End Function
    Public Function SiUnitBySplittedCode(ByVal MainIndex As Int32, ByVal SubIndex As Int32) As C_SiUnit
        ' The code is packed from the main index shifted left by 10 and the sub index shifted left
        ' by 6. Shifts bind tighter than Or. For example, main 3 and sub 2 give 3072 Or 128 =
        ' 3200.
        Return SiUnitByCode(MainIndex << 10 Or SubIndex << 6)
    End Function
    Public Function SiUnitBySplittedCode(ByVal MainIndex As Int32, ByVal SubIndex As Int32, ByVal DecimalPlaces As Int32) As C_SiUnit
        ' Decimal places fill the low bits, for example main 3, sub 2 and decimals 1 give 3201.
        ' The parts do not overlap while the sub index stays below 16 and the decimal places below
        ' 64.
        Return SiUnitByCode(MainIndex << 10 Or SubIndex << 6 Or DecimalPlaces << 0)
    End Function
    Public Function SiUnitByEnumerationIndex(ByVal Index As Integer) As C_SiUnit
        If 0 < Index And Index < SiUnitTab.Length Then
            Return SiUnitTab(Index)
        Else
            Return SiUnitTab(0)
        End If
    End Function

#End Region

#Region "Public utility functions"
    ' a convinient file open function for the databases
    Public Function MyFileOpen(ByVal FileName As String) As System.IO.StreamReader

        Dim Newfile As StreamReader
        Try
            Newfile = New StreamReader(FileName, Encoding)
            Newfile.BaseStream.Seek(0, SeekOrigin.Begin)
        Catch ex As Exception
            Newfile = Nothing
            Call Log("can't open file '" & FileName & "'")
        End Try
        Return Newfile

    End Function
#End Region

#Region "messages"
    Public Enum E_Msg
        TitleLoadFromFile
        TitleSaveToFile
        OpenFileFailed
        ReadingFileFailed
        WritingFileFailed
        TitleIpAddress
        IpAddressInvalid
        JcGotoJob
        LabelInvalid
        LabelEndInvalid
        LabelStartInvalid
        TitleFeedbackSystem
        FeedbackSystemNotSupported
        FeedbackConfigurationInvalid
        HardwareInvalid
        MotorpolePairsErrornous
        UnknownRegister
        ParameterDefinition
        ''' <summary>
        ''' Max follows the last message, so it equals the number of messages, 18.
        ''' </summary>
        Max
    End Enum
    Public Sub MessageCreate()
        Dim Translate As System.Resources.ResourceManager
        Translate = New System.Resources.ResourceManager("ND40Cfg.InstantMessages", GetType(DialogFilePageLoad).Assembly)
        ' Slots 0 to 18 cover every E_Msg value including Max. Any slot not assigned below, such
        ' as Max, stays Nothing.
        ReDim MessageTab(18)

        MessageTab(E_Msg.TitleLoadFromFile) = "Load from file"
        MessageTab(E_Msg.TitleSaveToFile) = "Save to file"
        MessageTab(E_Msg.OpenFileFailed) = "Open of file failed."
        MessageTab(E_Msg.ReadingFileFailed) = "Reading from file failed."
        MessageTab(E_Msg.WritingFileFailed) = "Writing to file failed."
        MessageTab(E_Msg.UnknownRegister) = "Unknown register '"
        MessageTab(E_Msg.TitleIpAddress) = "IP-Address"
        MessageTab(E_Msg.IpAddressInvalid) = "IP-Address invalid"
        MessageTab(E_Msg.JcGotoJob) = "Got job"
        ' The three label messages are deliberately set to empty text.
        MessageTab(E_Msg.LabelInvalid) = String.Empty
        MessageTab(E_Msg.LabelEndInvalid) = String.Empty
        MessageTab(E_Msg.LabelStartInvalid) = String.Empty
        MessageTab(E_Msg.TitleFeedbackSystem) = "Feedback system"
        MessageTab(E_Msg.FeedbackSystemNotSupported) = "The feedback system is not suported by the LANRIVEL."
        MessageTab(E_Msg.FeedbackConfigurationInvalid) = "The feedback configuration is not set properly."
        MessageTab(E_Msg.HardwareInvalid) = "The parameter set was created for a different Hardware."
        MessageTab(E_Msg.MotorpolePairsErrornous) = "The motor pole pairs or pole distance are errornous."
        MessageTab(E_Msg.ParameterDefinition) = "There is no suitable register definition for this LANRIVEL software version present. It is possible that parameters gone lost by saving or loading the parameter set or that some functions are not available. Please update the setup software. "
    End Sub
    Public Function GetMsg(ByVal Index As E_Msg) As String
        ' A negative index or one beyond the table returns the placeholder "-?-" instead of
        ' throwing.
        If Index < 0 Then Return "-?-"
        If Index < MessageTab.Length Then Return MessageTab(Index)
        Return "-?-"
    End Function
#End Region

End Class
