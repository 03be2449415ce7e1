' Base page for a device-parameter UI whose subclasses override its empty or default hooks.
' PageInit stores the explorer, dictionary and map, sets visibility defaults and builds
' LocalMappingTable through VariablesDefines, so it must run before any other member that reads
' Dic, Map or the table. IsAllowedToDisplay checks user level, software version and that every
' table register exists. PageActive then reserves one PAGE_RT slot per table entry and maps each
' register. SysTick forwards the map's validity to the update hooks, and PageDeactive releases the
' slots.
Option Strict On
Option Explicit On
Option Infer Off

Partial Public Class C_PageBase

    Public Enum E_MT As Integer
        Name = 1
    End Enum

    Public Enum E_UserLevel As Integer
        COMPACT = 0
        STANDARD = 1
        EXPERT = 2
        EVTEZA = 3
    End Enum

    ' Alle page IDs definieren
    Public Enum E_PageContents As Integer
        undefined = 0
        CompanyLogo = 1
        TroubleShooting = 3
        ErrorHistory = 4
        ScopeSignal = 5
        RegisterConfigureable = 6
        RegisterEditable = 7
        RegisterXram = 8
        RegisterLogger = 9

        MotorConfiguration = 10
        CurrentController = 11
        SpeedController = 12
        PositionController = 13

        ScalingRawDevice = 20
        ScalingCurrent = 21
        ScalingSpeed = 22
        ScalingRamp = 23
        ScalingPosition = 24

        GearFactor = 25
        Stat = 26

        CanEvtezaMapping = 41
        JobControlGeneral = 50
        JobControlEditor = 51

        ExtMod40BusGeneral = 60
        ExtMod40BusInfo = 61
        ExtMod40BusSdo = 62
        ExtMod40BusInput = 63
        ExtMod40BusOutput = 64

        Factory40Burn = 91
        Factory40Test = 92
        Factory40Unlock = 93
        Factory40Write = 94
        Factory50TraceBus = 95
        Factory30ParamSys = 96
        Factory20Eeprom = 97
        Factory50ParamSys = 98
        Factory50Eeprom = 99
    End Enum

    ' member variables

    Protected Const NotVisibleSoftwareVersion As Integer = 9999

    Protected PageContentsId As E_PageContents
    Protected PageName As String
    Protected IsPageActive As Boolean
    Protected VisibleAtUserLevel As C_UserLevel.E_UserLevel
    Protected AllowChangeAtUserLevel As C_UserLevel.E_UserLevel
    ''' <summary>
    ''' A value of NotVisibleSoftwareVersion hides the page whatever software version the device
    ''' reports.
    ''' </summary>
    Protected VisibleAtSoftwareVersion As Integer
    ''' <summary>
    ''' Each entry pairs a register name with its mapping number, and the array length decides how
    ''' many PAGE_RT slots PageActive reserves.
    ''' </summary>
    Protected LocalMappingTable() As C_NovobusMapping
    Protected Explorer As C_DeviceExplorerDeviceBase
    Protected Dic As C_DictionaryApp

    Protected Map As C_NbMap

    Public TreeNode As TreeNode


    ' ***************************************************************************

    Public DefinedForSystem As Boolean
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ' inheritable members

    Public Overridable Sub VariablesUpdate()
    End Sub

    Public Overridable Sub VariablesInvalid()
    End Sub

    ' Pages fill their own table; the base page maps no register.
    Protected Overridable Sub VariablesDefines()
        LocalMappingTable = New C_NovobusMapping() {}
    End Sub

    ''' <summary>
    ''' The arguments are only stored, never reassigned. The defaults make the page visible from
    ''' SERVICE level, editable from STANDARD level and shown from software version 46 on.
    ''' VariablesDefines comes last so an override can already use Dic and Map.
    ''' </summary>
    Public Overridable Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)

        Explorer = NewExplorer
        Dic = NewDictionary
        Map = NewMap
        IsPageActive = False
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 46

        PageContentsId = E_PageContents.undefined

        VariablesDefines()

    End Sub

    ''' <summary>
    ''' Rebuilds only the table; slots already allocated in the map stay as they are until
    ''' PageActive runs again.
    ''' </summary>
    Public Overridable Sub FitToRegisterList()

        VariablesDefines()

    End Sub

    Protected Overridable Sub PageConfigure()
    End Sub

    Public Overridable Sub PageActive()

        ' Runs before the table length is read, so an override's setup is complete before mapping
        ' starts.
        PageConfigure()

        Dim k As Integer
        Dim ListEnd As Integer = LocalMappingTable.Length - 1
        Dim ValueInfo As C_DescriptionRegister

        ' An empty table frees the PAGE_RT slots instead of allocating zero of them.
        If (ListEnd < 0) Then
            Map.SubIndexFree(C_NbMap.E_MI.PAGE_RT)
        Else
            ' For example, three table entries give a ListEnd of 2 and allocate 3 slots.
            Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_RT, ListEnd + 1)
            For k = 0 To ListEnd

                ' Every allocated slot gets a mapping: a register missing from the dictionary is
                ' mapped to LanrivelType instead, so slot count always equals the table length.
                ValueInfo = Dic.RegisterByName(LocalMappingTable(k).Registername, 0, False)
                If (ValueInfo.IsValid()) Then
                    Map.setObj(C_NbMap.E_MI.PAGE_RT, LocalMappingTable(k).MappingNumber, ValueInfo.GetAddress(), ValueInfo.GetByteSize())
                Else
                    ValueInfo = Dic.RegisterByName("LanrivelType", 0, False)
                    Map.setObj(C_NbMap.E_MI.PAGE_RT, LocalMappingTable(k).MappingNumber, ValueInfo.GetAddress(), ValueInfo.GetByteSize())
                End If

            Next
        End If

        ' Set only after all slots are mapped, so isActive reports True only for a fully mapped
        ' page.
        IsPageActive = True
    End Sub

    Public Overridable Sub PageDeactive()

        Map.SubIndexFree(C_NbMap.E_MI.PAGE_RT)
        IsPageActive = False
    End Sub


    Protected Overridable Sub DisplayUpdate(ByVal IsDataValid As Boolean)

    End Sub

    ''' <summary>
    ''' Each tick runs exactly one of VariablesUpdate or VariablesInvalid, then DisplayUpdate with
    ''' the same validity flag.
    ''' </summary>
    Public Sub SysTick()
        If (Map.IsDataValid(C_NbMap.E_MI.PAGE_RT)) Then
            VariablesUpdate()
            DisplayUpdate(True)
        Else
            VariablesInvalid()
            DisplayUpdate(False)
        End If
    End Sub

    ' Standard members

    Public Function isActive() As Boolean
        Return IsPageActive
    End Function

    Public Overridable Function IsAllowedToDisplay() As Boolean

        ' Compares the enum values as integers, so any actual level below VisibleAtUserLevel hides
        ' the page and writes a log line.
        If (Dic.UserLevel.GetActual() < VisibleAtUserLevel) Then
            Dic.Log("[] page " & GetPageName() & " user level too low.")
            Return False
        End If

        Dim SrcSoftwareVersion As Integer = Dic.GetSoftwareVersionFull()
        ' A reported version of 0 hides the page without a log entry.
        If (SrcSoftwareVersion = 0) Then
            Return False

        End If
        ' Checked before the numeric comparison, because a device reporting 9999 or more would
        ' otherwise pass the version check.
        If (VisibleAtSoftwareVersion = NotVisibleSoftwareVersion) Then
            Return False

        End If

        ' With the default of 46, a device reporting 50 passes and one reporting 45 is rejected
        ' and logged.
        If (SrcSoftwareVersion < VisibleAtSoftwareVersion) Then
            Dic.Log("[] page " & GetPageName() & " software version too low.")
            Return False
        End If

        Dim k As Integer
        Dim ListEnd As Integer = LocalMappingTable.Length - 1
        ' One missing register is enough to hide the page; the first one found is logged and the
        ' loop stops.
        For k = 0 To ListEnd
            If (Not Dic.NameIsInDataBase(LocalMappingTable(k).Registername, False)) Then
                Dic.Log("[] page " & GetPageName() & " register " & LocalMappingTable(k).Registername & " not available.")
                Return False
            End If
        Next

        Return True
    End Function

    Public Function IsAllowedToChange() As Boolean

        ' Equal levels pass, so with the default a STANDARD user may change values.
        Return AllowChangeAtUserLevel <= Dic.UserLevel.GetActual()
    End Function


    Public Function GetPageContentsId() As E_PageContents
        Return PageContentsId
    End Function

    Public Function GetPageName() As String
        Dim ShowName As String

        ' Without a name, ErrorHistory yields "lost+found", the directory separator, then "page 4
        ' (ErrorHistory)", since an Integer-based enum's hash code is its numeric value.
        If (String.IsNullOrEmpty(PageName)) Then
            ShowName = "lost+found" & Dic.GetDirSeparator() & "page " & PageContentsId.GetHashCode().ToString() _
                & " (" & PageContentsId.ToString() & ")"
        Else
            ShowName = PageName
        End If
        Return ShowName

    End Function


    Public Overridable Sub SetPageName(ByVal NewName As String)

        PageName = NewName

    End Sub


    Public Function GetOptionsFileName() As String
        Dim ShowName As String
        Dim Subsystem As Integer

        ' Unnamed pages go under the "000" folder, using the same id text as GetPageName.
        If (String.IsNullOrEmpty(PageName)) Then
            ShowName = "000" & Dic.GetDirSeparator() & "page " & PageContentsId.GetHashCode().ToString() _
                & " (" & PageContentsId.ToString() & ")"
        Else
            Subsystem = Dic.GetSubsystemPrefixId()
            ' Device type 3 and subsystem 7 give the folder "307", because the subsystem is padded
            ' to two digits.
            ShowName = Dic.GetDeviceTypeId().ToString("0") & Subsystem.ToString("00") & Dic.GetDirSeparator() & PageName
        End If
        Return ShowName

    End Function


    Friend Sub ProvokeLockTree()
        Explorer.Lock(False)

    End Sub


    Friend Sub ProvokeUnlockTree()
        Explorer.Unlock()

    End Sub

    Private Sub PageBaseSizeChanged(sender As Object, e As System.EventArgs) Handles Me.SizeChanged
        ' SizeChanged can fire during InitializeComponent, before PageInit has set Dic, so logging
        ' waits until Dic exists.
        If Not IsNothing(Dic) Then
            Dic.Log("page base (" & GetPageName() & ") resizing AAAAA...")
        End If
    End Sub
End Class
