''' <summary>
''' Runs a five-channel sampling scope on the connected device. User settings live in ScopeInput and
''' SignalName and persist in workspace option files, workspace 0 being the live set. BackgroundTick
''' steps a state machine that writes them to the SCOPE_CFG mapping, sets the start bit, and waits
''' on the control and status readback in ScopeOutput. It then fetches the 128-entry SCOPE_DATA ring
''' and hands it to the DialogScopeScreen. PageInit must run first to allocate the channel arrays
''' and build the mappings, SetScopeWindow must run before any tick, and PageActive moves the
''' machine out of NotReadyToOperate. Most control handlers edit ScopeInput, write a stop and save
''' workspace 0.
''' </summary>
Public Class PageScopeSignal

    ''' <summary>
    ''' States of BackgroundTick, which moves at most one step per call. The normal cycle is Idle,
    ''' Prepare, Start, Recording, Accomplished, PreTransfer, Transfer, then back to Idle.
    ''' NotReadyToOperate is held from PageInit until PageActive sets Idle. Display has no case of
    ''' its own and would fall to Case Else.
    ''' </summary>
    Private Enum E_FlowState As Integer
        NotReadyToOperate = 0
        Idle
        Prepare
        Start
        Recording
        Accomplished
        PreTransfer
        Transfer
        Display
    End Enum

    ''' <summary>
    ''' Converts trigger delay between divisions and samples. The loaded Delay in samples is shown
    ''' as Delay / 20 divisions, so 30 samples shows as 1.5. NUD_TriggerDelayPerDiv_ValueChanged
    ''' multiplies by a literal 20 rather than by this constant.
    ''' </summary>
    Private Const SamplesPerDiv As Integer = 20
    ''' <summary>
    ''' Number of sample entries in SCOPE_DATA: subindices 1 to 128 hold samples and subindex 129
    ''' holds ScopePtr. ScopeReadRecord also uses the literals 127 and 129, which match this value.
    ''' </summary>
    Private Const ScopeRecordLength As Integer = 128

    ''' <summary>
    ''' PageInit overwrites this with NotReadyToOperate, and PageActive overwrites it with Idle.
    ''' </summary>
    Private ActionState As E_FlowState = E_FlowState.Prepare
    ''' <summary>
    ''' Tick counter reset on entering Recording and PreTransfer. In Recording it only feeds the
    ''' status text. In Transfer it is the timeout: the transfer is abandoned on the tick it passes
    ''' 50.
    ''' </summary>
    Private DataTransferWaitTimer As Integer
    ''' <summary>
    ''' True when the database has ScopeSignalFlags0. It selects the 16-slot SCOPE_CFG layout,
    ''' SignalFlagsPackND50 and gains counted as single-bit shifts (0..31). When false, the 11-slot
    ''' layout and SignalFlagsPackND40 are used, and gains count whole bytes (0..3).
    ''' </summary>
    Private IsSignalFlagsAvailable As Boolean
    ''' <summary>
    ''' Five elements are allocated in PageInit, but only indices 1 and 3 are read or written. They
    ''' pair channels 1+2 and 3+4 into one 16-bit signal and are persisted as Signal1Bit16 and
    ''' Signal3Bit16.
    ''' </summary>
    Private IsSignalBit16 As Boolean()
    ''' <summary>
    ''' Index into ScaleXTab and into CB_TimeScaleX.Items, which are filled in the same order. It is
    ''' persisted as ScaleXIndex.
    ''' </summary>
    Private TimeScaleXIndex As Integer

    ''' <summary>
    ''' Settings this page writes to SCOPE_CFG. Control holds trigger mode and slope bits. The start
    ''' bit is added only at write time by ScopeStartSampling.
    ''' </summary>
    Private ScopeInput As Variable_s
    ''' <summary>
    ''' Values read back from SCOPE_CFG on each valid tick. BackgroundTick derives ScopeState from
    ''' its Control and Status, and ScopeReadRecord takes delay, trigger level and gains from it.
    ''' </summary>
    Private ScopeOutput As Variable_s
    ''' <summary>
    ''' Register name per channel 0..4, persisted as signal0..signal4 with the default Status16.
    ''' ScopeReadRecord resolves these names again to get registers.
    ''' </summary>
    Private SignalName(4) As String
    ''' <summary>
    ''' Register descriptions resolved from SignalName or chosen in the register dialog. Their
    ''' addresses become the channel Signal values written to the device.
    ''' </summary>
    Private SignalRegister(4) As C_DescriptionRegister
    Private ScopeParameter As ScopeParameter_t
    ''' <summary>
    ''' One mapping per SCOPE_CFG slot, with slot n at index n-1. Its length, 11 or 16, tells
    ''' VariablesScopeUpdate whether flag slots 12..16 exist.
    ''' </summary>
    Private ScopeMappingTable As C_NovobusMapping()

    ''' <summary>
    ''' Option list of workspace 0. Every settings handler saves into it, and BN_Save copies it into
    ''' the selected workspace slot.
    ''' </summary>
    Private OptionActive As C_OptionList
    ''' <summary>
    ''' Set by SetScopeWindow. BackgroundTick writes its status label on every tick and passes
    ''' finished records to it.
    ''' </summary>
    Private ScopeScreen As DialogScopeScreen

    Private Structure ScopeParameter_t
        Dim TimeBase As Integer
        Dim TimeDelay As Integer
        Dim TriggerBits As Integer
        Dim TriggerLevel As Integer
        Dim SignalRegister As Integer()               ' link into object dictionary 
        Dim SignalAmplifierAndGain As Integer()       ' Amplifier and Gain per signal
    End Structure

    ''' <summary>
    ''' Bit layout of a channel flags word: bits 0..4 hold the gain or shift, bit 8 selects AC and
    ''' bit 10 selects Diff. GainDisplay, AcChange and DiffChange each rewrite only their own field.
    ''' </summary>
    Public Enum SignalFlags_E As Integer
        GainMask = &H1F   ' 5 bit gain (32 bit, 0..31 => 1..2^31)
        Ac = &H100     ' AC amplifier
        Diff = &H400     ' differential limit amplifier
    End Enum

    ''' <summary>
    ''' Mirror of the SCOPE_CFG slots: Status 1, Control 2, Signal 3..7, Delay 8, Timer 9,
    ''' TriggerLevel 10, TriggerBits 11, SignalFlags 12..16. Signal and SignalFlags arrays are
    ''' allocated in PageInit, and ScopeOutput slots are read back in VariablesScopeUpdate.
    ''' </summary>
    Private Structure Variable_s
        Dim Control As Integer
        Dim Status As Integer
        Dim Signal As Integer()
        Dim SignalFlags As Integer()
        Dim Delay As Integer
        Dim Timer As Integer
        Dim TriggerLevel As Integer
        Dim TriggerBits As Integer
        Dim ScopePtr As Integer
    End Structure

    ''' <summary>
    ''' One time-base choice. TimerValue is written to SCOPE_CFG slot 9 and scales the sample
    ''' period, and TimeBaseName is the text listed in CB_TimeScaleX.
    ''' </summary>
    Public Structure ScaleXData
        Dim TimerValue As Integer
        Dim TimeBaseName As String
        Dim FrequenzBaseName As String

        Public Sub New(ByVal NewTimerValue As Integer, ByVal NewTimeBaseName As String, ByVal NewFrequenzBaseName As String)
            TimerValue = NewTimerValue
            TimeBaseName = NewTimeBaseName
            FrequenzBaseName = NewFrequenzBaseName
        End Sub
    End Structure

    ''' <summary>
    ''' ScopeReadRecord takes 102.4 microseconds times TimerValue as the sample period, and a
    ''' division is 20 samples. For TimerValue 1 that gives 2.048 ms per division, shown as "2 ms".
    ''' For TimerValue 500 it gives 1.024 s, shown as "1 s". Device type 4 is limited to index 9.
    ''' </summary>
    Private ScaleXTab As ScaleXData() = New ScaleXData() {
        New ScaleXData(1, "2 ms", "762,9 Hz"),
        New ScaleXData(2, "4 ms", "381,4 Hz"),
        New ScaleXData(5, "10 ms", "152,6 Hz"),
        New ScaleXData(10, "20 ms", "76,3 Hz"),
        New ScaleXData(25, "50 ms", "30,5 Hz"),
        New ScaleXData(50, "100 ms", "15,3 Hz"),
        New ScaleXData(100, "200 ms", "7,6 Hz"),
        New ScaleXData(250, "500 ms", "3,1 Hz"),
        New ScaleXData(500, "1 s", "1,500 Hz"),
        New ScaleXData(1000, "2 s", "0,800 Hz"),
        New ScaleXData(2500, "5 s", "--- Hz"),
        New ScaleXData(5000, "10 s", "--- Hz"),
        New ScaleXData(10000, "20 s", "--- Hz"),
        New ScaleXData(25000, "50 s", "--- Hz")}

    Public Structure ScaleYData
        Dim GainValue As Integer
        Dim Name As String

        Public Sub New(ByVal NewGainValue As Integer, ByVal NewName As String)
            GainValue = NewGainValue
            Name = NewName
        End Sub
    End Structure


    Public Sub New()
        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
    End Sub

    ''' <summary>
    ''' Left empty; scope values are refreshed by BackgroundTick instead.
    ''' </summary>
    Public Overrides Sub VariablesUpdate()
    End Sub

    ''' <summary>
    ''' Left empty. When WorkspaceDataLoad catches an exception and calls this, fields read before
    ''' the failure keep their new values and the rest keep their old ones.
    ''' </summary>
    Public Overrides Sub VariablesInvalid()
    End Sub

    ''' <summary>
    ''' Prepares the page once: allocates the channel arrays, builds the scope mappings, fills the
    ''' time-base list and loads workspace 0. The scope is left NotReadyToOperate until PageActive
    ''' runs.
    ''' </summary>
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        ' These arrays must exist before WorkspaceDataLoad writes flags and before
        ' VariablesScopeUpdate or VariablesScopeInvalid write ScopeOutput. Each holds channels
        ' 0..4.
        ScopeInput.Signal = New Integer(4) {}
        ScopeInput.SignalFlags = New Integer(4) {}
        ScopeOutput.Signal = New Integer(4) {}
        ScopeOutput.SignalFlags = New Integer(4) {}

        ReDim IsSignalBit16(4)

        ' Builds the SCOPE_CFG and SCOPE_DATA mappings. It also sets IsSignalFlagsAvailable, which
        ' the gain ranges and packing read later.
        FitToRegisterList()

        CB_TimeScaleX.Items.Clear()
        For k As Integer = 0 To ScaleXTab.Length - 1
            CB_TimeScaleX.Items.Add(ScaleXTab(k).TimeBaseName)
        Next

        ' workspace #0
        OptionActive = New C_OptionList(GetWorkspacePath(0), Dic)
        ' Fills SignalName, ScopeInput, TimeScaleXIndex and IsSignalBit16. PageActive repeats the
        ' load and then updates the controls.
        OptionActive.Read()
        WorkspaceDataLoad(OptionActive)

        ' No sampling starts until PageActive; until then, ticks only show "scope off".
        ActionState = E_FlowState.NotReadyToOperate

        ' default to auto mode
        RB_RunModeAuto.Checked = True

        ' common data
        PageContentsId = E_PageContents.ScopeSignal
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        VisibleAtSoftwareVersion = 46
    End Sub   'Init

    ''' <summary>
    ''' Maps only the status register through the shared table. The scope slots get their own layout
    ''' in VariablesScopeDefines.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        LocalMappingTable = New C_NovobusMapping() {New C_NovobusMapping("ScopeStatus", E_MT.ScopeStatus)}
    End Sub

    ''' <summary>
    ''' Maps SCOPE_CFG (slot = E_ST value; the signal flags only where the database has them) and
    ''' SCOPE_DATA (the 128 sample longs from ScopeData on, then ScopePtr on slot 129).
    ''' </summary>
    Private Sub VariablesScopeDefines()
        ' The presence of this single register name decides between the 11-slot and 16-slot
        ' layouts for the whole page.
        IsSignalFlagsAvailable = Dic.NameIsInDataBase("ScopeSignalFlags0", False)
        Dim LastSlot As E_ST = E_ST.ScopeTriggerBits
        If IsSignalFlagsAvailable Then
            LastSlot = E_ST.ScopeSignalFlags4
        End If
        ' An upper bound of LastSlot-1 gives LastSlot elements. With flags that is 16 (indices
        ' 0..15), without flags 11.
        ScopeMappingTable = New C_NovobusMapping(LastSlot - 1) {}
        For Slot As E_ST = E_ST.ScopeStatus To LastSlot
            ' The register name is the enum member's name, so each E_ST name must match a database
            ' register name. Names not found map to LanrivelType instead.
            ScopeMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString(), Slot)
        Next

        ' Subindices are allocated before any setObj call on that index.
        Map.SubIndexAllocate(C_NbMap.E_MI.SCOPE_CFG, ScopeMappingTable.Length)
        For Each Entry As C_NovobusMapping In ScopeMappingTable
            ScopeMapRegister(C_NbMap.E_MI.SCOPE_CFG, Entry.MappingNumber, Entry.Registername, 0)
        Next
        Map.SubIndexAllocate(C_NbMap.E_MI.SCOPE_DATA, ScopeRecordLength + 1)
        ' Each data subindex k points k-1 past the ScopeData address with the ScopeData size. For
        ' example, subindex 1 gets offset 0 and subindex 128 gets offset 127.
        For k As Integer = 1 To ScopeRecordLength
            ScopeMapRegister(C_NbMap.E_MI.SCOPE_DATA, k, "ScopeData", k - 1)
        Next
        ' Subindex 129 holds ScopePtr, which ScopeReadRecord uses to find where the ring of
        ' samples starts.
        ScopeMapRegister(C_NbMap.E_MI.SCOPE_DATA, ScopeRecordLength + 1, "ScopePtr", 0)
    End Sub

    ' A name the database lacks maps LanrivelType, as C_PageBase.PageActive does.
    Private Sub ScopeMapRegister(ByVal mi As C_NbMap.E_MI, ByVal si As Integer, ByVal Name As String, ByVal Offset As Integer)
        Dim Register As C_DescriptionRegister = Dic.RegisterByName(Name, 0, False)
        If Not Register.IsValid() Then
            Register = Dic.RegisterByName("LanrivelType", 0, False)
        End If
        ' Binds one subindex to the register address plus Offset, using the register's own byte
        ' size. The 128 data entries therefore all share the ScopeData size.
        Map.setObj(mi, si, Register.GetAddress() + Offset, Register.GetByteSize())
    End Sub

    ''' <summary>
    ''' Rebuilds both scope mappings and rereads IsSignalFlagsAvailable from the current database.
    ''' </summary>
    Public Overrides Sub FitToRegisterList()
        VariablesScopeDefines()
    End Sub

    ''' <summary>
    ''' Reloads workspace 0 into the fields, arms the state machine and pushes the loaded values
    ''' into every control.
    ''' </summary>
    Public Overrides Sub PageActive()
        MyBase.PageActive()

        ' workspace #0
        OptionActive = New C_OptionList(GetWorkspacePath(0), Dic)
        OptionActive.Read()
        WorkspaceDataLoad(OptionActive)

        ' Idle is the only state from which a new record can start.
        ActionState = E_FlowState.Idle
        DisplayUpdateAfterWorkspaceDataLoad()
    End Sub

    ''' <summary>
    ''' Left empty; the status text and the record are drawn through ScopeScreen by BackgroundTick.
    ''' </summary>
    Protected Overrides Sub DisplayUpdate(IsdataValid As Boolean)

    End Sub

    Enum E_MT As Integer
        ScopeStatus = 1
    End Enum

    ''' <summary>
    ''' SCOPE_CFG subindices. VariablesScopeUpdate and ScopeRecordPrepare address the slots with
    ''' these same numbers as literals, so the order must stay as it is.
    ''' </summary>
    Enum E_ST As Integer
        ScopeStatus = 1
        ScopeControl
        ScopeSignal0
        ScopeSignal1
        ScopeSignal2
        ScopeSignal3
        ScopeSignal4
        ScopeDelay
        ScopeTimer
        ScopeTriggerLevel
        ScopeTriggerBits
        ScopeSignalFlags0
        ScopeSignalFlags1
        ScopeSignalFlags2
        ScopeSignalFlags3
        ScopeSignalFlags4
    End Enum

    ''' <summary>
    ''' Moves the scope state machine by one step. It must be called repeatedly, and ScopeScreen
    ''' must already be set. While SCOPE_CFG data is invalid, nothing advances: ScopeOutput is reset
    ''' and "lost" is shown.
    ''' </summary>
    Public Sub BackgroundTick()

        ' read scope registers from network
        If Map.IsDataValid(C_NbMap.E_MI.SCOPE_CFG) Then
            VariablesScopeUpdate()
            ' Packs the readback into 0..7: bit 2 is Control bit 0 (the start bit), and bits 0..1
            ' are the low two bits of Status. For example, Control 1 and Status 3 give 4 Or 3 = 7,
            ' while Control 0 and Status 0 give 0.
            Dim ScopeState As Integer = ((ScopeOutput.Control And &H1) << 2) Or (ScopeOutput.Status And &H3)
            Select Case ActionState
                Case E_FlowState.NotReadyToOperate
                    ScopeScreen.LB_ScopeState.Text = "scope off"
                    ActionState = E_FlowState.NotReadyToOperate
                Case E_FlowState.Idle
                    ScopeScreen.LB_ScopeState.Text = "idle"

                    ' In standby the whole page is disabled and stays Idle, and the refresh
                    ' warning is cleared.
                    If ScopeScreen.IsStandby Then
                        ActionState = E_FlowState.Idle
                        ScopeScreen.SetRefreshRateTooHighDisplay(False)
                        Enabled = False
                    Else
                        Enabled = True
                        ' A new record starts only once the readback is fully zero. Until then a
                        ' stop is written on each tick. Run mode Stop stays Idle.
                        If 0 < ScopeState Then
                            ' stop
                            ScopeStop()
                        ElseIf RB_RunModeAuto.Checked Or RB_RunModeSingle.Checked Then
                            ActionState = E_FlowState.Prepare
                        End If
                    End If

                ' Moves on to Start before writing, so the configuration is written exactly once
                ' per record.
                Case E_FlowState.Prepare
                    ScopeScreen.LB_ScopeState.Text = "prepare"
                    ActionState = E_FlowState.Start
                    ScopeRecordPrepare()
                Case E_FlowState.Start
                    ScopeScreen.LB_ScopeState.Text = "start"

                    ' The start bit is written on every Start tick. States 0 and 4 mean the device
                    ' has not moved on yet. Any other value resets the wait counter and moves to
                    ' Recording.
                    Select Case ScopeState
                        Case 0, 4 ' prepare, manual, no sample
                            ActionState = E_FlowState.Start
                        Case Else
                            DataTransferWaitTimer = 0
                            ActionState = E_FlowState.Recording
                    End Select

                    ScopeStartSampling()
                    ScopeScreen.RemoveTriggerMark()
                Case E_FlowState.Recording
                    ScopeScreen.LB_ScopeState.Text = "recording " & DataTransferWaitTimer.ToString()

                    DataTransferWaitTimer += 1

                    ' States 4 and 5 keep waiting, and 3 and 7 mean the record is done. Any other
                    ' state, such as 0 after a stop written from a control change, drops back to
                    ' Idle without fetching data.
                    Select Case ScopeState
                        Case 4, 5 ' manual, no sample, manual, sample
                            ActionState = E_FlowState.Recording
                        Case 3, 7
                            ActionState = E_FlowState.Accomplished
                        Case Else
                            ActionState = E_FlowState.Idle
                    End Select
                Case E_FlowState.Accomplished
                    ScopeScreen.LB_ScopeState.Text = "accomplished"

                    ' A stop is written on each tick, and the data block is requested only after
                    ' the readback returns to 0.
                    Select Case ScopeState
                        Case 0
                            ActionState = E_FlowState.PreTransfer
                        Case Else
                            ActionState = E_FlowState.Accomplished
                    End Select

                    ScopeStop()
                Case E_FlowState.PreTransfer
                    ScopeScreen.LB_ScopeState.Text = "pre transfer"

                    DataTransferWaitTimer = 0
                    ActionState = E_FlowState.Transfer

                    ' Asks the map to fetch the SCOPE_DATA block. Transfer then polls whether it
                    ' has arrived.
                    Map.send(C_NbMap.E_MI.SCOPE_DATA)
                Case E_FlowState.Transfer
                    ' Shows the transfer progress with one decimal, for example "transfer 42.5%".
                    ScopeScreen.LB_ScopeState.Text = "transfer " & Map.GetSubIndexProgress(C_NbMap.E_MI.SCOPE_DATA).ToString("00.0") & "%"

                    ' Once the block is valid, the record is read and shown. In Single mode, Stop
                    ' is then selected, so the following Idle ticks do not start another record.
                    If Map.IsDataValid(C_NbMap.E_MI.SCOPE_DATA) Then
                        ScopeStop()
                        ScopeReadRecord()

                        ScopeScreen.SetRefreshRateTooHighDisplay(False)

                        If RB_RunModeSingle.Checked Then
                            RB_RunModeStop.Checked = True
                        End If
                        ActionState = E_FlowState.Idle
                    Else
                        DataTransferWaitTimer += 1

                        ' The counter was zeroed in PreTransfer, so the tick on which it reaches
                        ' 51 gives up. The refresh warning is shown, and in Auto mode Idle starts
                        ' a fresh record.
                        If 50 < DataTransferWaitTimer Then
                            ActionState = E_FlowState.Idle

                            ScopeScreen.SetRefreshRateTooHighDisplay(True)
                        Else
                            ActionState = E_FlowState.Transfer
                        End If
                    End If
                ' NotReadyToOperate-like states with no case, such as Display, do nothing here.
                Case Else
            End Select
        Else
            VariablesScopeInvalid()
            ScopeScreen.LB_ScopeState.Text = "lost"
        End If
    End Sub

    ''' <summary>
    ''' Must be called before BackgroundTick, which writes to this window on every tick. Clears its
    ''' refresh warning.
    ''' </summary>
    Public Sub SetScopeWindow(ByVal NewScopeWindow As DialogScopeScreen)
        ScopeScreen = NewScopeWindow

        ScopeScreen.SetRefreshRateTooHighDisplay(False)
    End Sub

    ''' <summary>
    ''' Decodes each SCOPE_CFG slot with the data type that matches its register. Slot numbers
    ''' follow E_ST.
    ''' </summary>
    Private Sub VariablesScopeUpdate()
        ScopeOutput.Control = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 2), C_RegisterTypes.E_DataType.PBULBS8)
        ScopeOutput.Status = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 1), C_RegisterTypes.E_DataType.PBULBS8)

        ScopeOutput.Signal(0) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 3), C_RegisterTypes.E_DataType.HEX32)
        ScopeOutput.Signal(1) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 4), C_RegisterTypes.E_DataType.HEX32)
        ScopeOutput.Signal(2) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 5), C_RegisterTypes.E_DataType.HEX32)
        ScopeOutput.Signal(3) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 6), C_RegisterTypes.E_DataType.HEX32)
        ScopeOutput.Signal(4) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 7), C_RegisterTypes.E_DataType.HEX32)

        ScopeOutput.Delay = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 8), C_RegisterTypes.E_DataType.SIGNED8)
        ScopeOutput.Timer = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 9), C_RegisterTypes.E_DataType.SIGNED16)
        ScopeOutput.TriggerLevel = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 10), C_RegisterTypes.E_DataType.SIGNED8)
        ScopeOutput.TriggerBits = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 11), C_RegisterTypes.E_DataType.PBULBS8)

        ' Only the 16-slot layout has flag slots. Otherwise the local flags are copied, so
        ' ScopeReadRecord still sees the gains the user chose.
        If 12 < ScopeMappingTable.Length Then
            ScopeOutput.SignalFlags(0) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 12), C_RegisterTypes.E_DataType.HEX32)
            ScopeOutput.SignalFlags(1) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 13), C_RegisterTypes.E_DataType.HEX32)
            ScopeOutput.SignalFlags(2) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 14), C_RegisterTypes.E_DataType.HEX32)
            ScopeOutput.SignalFlags(3) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 15), C_RegisterTypes.E_DataType.HEX32)
            ScopeOutput.SignalFlags(4) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_CFG, 16), C_RegisterTypes.E_DataType.HEX32)
        Else
            ScopeOutput.SignalFlags(0) = ScopeInput.SignalFlags(0)
            ScopeOutput.SignalFlags(1) = ScopeInput.SignalFlags(1)
            ScopeOutput.SignalFlags(2) = ScopeInput.SignalFlags(2)
            ScopeOutput.SignalFlags(3) = ScopeInput.SignalFlags(3)
            ScopeOutput.SignalFlags(4) = ScopeInput.SignalFlags(4)
        End If
    End Sub

    ''' <summary>
    ''' Fills ScopeOutput with fixed placeholder values while the configuration link is invalid.
    ''' Control and Status become 0, so ScopeState reads 0.
    ''' </summary>
    Public Sub VariablesScopeInvalid()
        ScopeOutput.Control = 0
        ScopeOutput.Status = 0

        For k As Integer = 0 To 4
            ScopeOutput.Signal(k) = 250
            ScopeOutput.SignalFlags(k) = 0
        Next

        ScopeOutput.Delay = 0
        ScopeOutput.Timer = 1
        ScopeOutput.TriggerLevel = 0

        ScopeOutput.TriggerBits = 0
    End Sub


    ''' <summary>
    ''' Pushes the loaded settings into the controls. For each channel it resolves the register,
    ''' sets the gain track bar range through RegisterUpdate, clamps the gain into it, then writes
    ''' the gain and label back through GainDisplay. Setting control values raises their change
    ''' handlers, which act only while IsPageActive is set.
    ''' </summary>
    Private Sub DisplayUpdateAfterWorkspaceDataLoad()
        Dim NewGain As Integer
        Dim NewShift As Integer

        SignalRegister(0) = Dic.RegisterByName(SignalName(0))
        ' RegisterUpdate also writes a stop to the device, so reloading settings interrupts a
        ' running record.
        RegisterUpdate(0, BN_Signal0, TB_Gain0)
        NewGain = ScopeInput.SignalFlags(0) And SignalFlags_E.GainMask
        GainSet(TB_Gain0, NewGain)
        ' Channel 0 has no AC or Diff boxes. Its shift is kept so the trigger bit boxes can be
        ' labelled with the bit numbers they refer to.
        NewShift = GainDisplay(0, NewGain, LB_Gain0)

        SignalRegister(1) = Dic.RegisterByName(SignalName(1))
        RegisterUpdate(1, BN_Signal1, TB_Gain1)
        NewGain = ScopeInput.SignalFlags(1) And SignalFlags_E.GainMask
        GainSet(TB_Gain1, NewGain)
        ' GainDisplay gets the loaded gain, not the clamped track bar value. If clamping happened,
        ' the flags keep the loaded gain while the track bar shows a smaller one.
        GainDisplay(1, NewGain, LB_Gain1)
        AcUpdate(1, CB_Ac1)
        DiffUpdate(1, CB_Diff1)

        SignalRegister(2) = Dic.RegisterByName(SignalName(2))
        RegisterUpdate(2, BN_Signal2, TB_Gain2)
        NewGain = ScopeInput.SignalFlags(2) And SignalFlags_E.GainMask
        GainSet(TB_Gain2, NewGain)
        GainDisplay(2, NewGain, LB_Gain2)
        AcUpdate(2, CB_Ac2)
        DiffUpdate(2, CB_Diff2)

        SignalRegister(3) = Dic.RegisterByName(SignalName(3))
        RegisterUpdate(3, BN_Signal3, TB_Gain3)
        NewGain = ScopeInput.SignalFlags(3) And SignalFlags_E.GainMask
        GainSet(TB_Gain3, NewGain)
        GainDisplay(3, NewGain, LB_Gain3)
        AcUpdate(3, CB_Ac3)
        DiffUpdate(3, CB_Diff3)

        SignalRegister(4) = Dic.RegisterByName(SignalName(4))
        RegisterUpdate(4, BN_Signal4, TB_Gain4)
        NewGain = ScopeInput.SignalFlags(4) And SignalFlags_E.GainMask
        GainSet(TB_Gain4, NewGain)
        GainDisplay(4, NewGain, LB_Gain4)
        AcUpdate(4, CB_Ac4)
        DiffUpdate(4, CB_Diff4)

        ' The change trigger is offered only on device type id 5 and up. It is still checked below
        ' if loaded Control asks for it.
        If 5 <= Dic.GetDeviceTypeId() Then
            RB_ChangeTrigger.Visible = True
        Else
            RB_ChangeTrigger.Visible = False
        End If

        ' The trigger mode field covers bits 1, 3 and 4 (mask 0x1A). 0x2 or 0xA means auto, 0
        ' level, 0x8 bit and 0x10 change. Other combinations, such as 0x12, leave the radio
        ' buttons as they were.
        Select Case ScopeInput.Control And &H1A
            Case 2, &HA : RB_AutoTrigger.Checked = True
            Case 0 : RB_LevelTrigger.Checked = True
            Case 8 : RB_BitTrigger.Checked = True
            Case 16 : RB_ChangeTrigger.Checked = True
        End Select

        Select Case ScopeInput.Control And &H4
            Case 0 : RB_SlopeNegativ.Checked = True
            Case 4 : RB_SlopePositiv.Checked = True
        End Select

        ' TriggerLevel is a signed byte shown as percent of 127. For example, 64 shows as 50.39%,
        ' and the handler turns 50% back into CInt(63.5) = 64.
        NUD_TriggerLevelPercent.Value = New Decimal(ScopeInput.TriggerLevel / 127 * 100)
        ' Trigger bit labels are offset by channel 0's shift; NewShift was returned by GainDisplay
        ' for channel 0.
        TriggerBitsUpdate(NewShift)

        ' The delay in samples is divided by 20 samples per division, so a Delay of 30 shows as
        ' 1.5 divisions.
        NUD_TriggerDelayPerDiv.Value = Decimal.Divide(New Decimal(ScopeInput.Delay), New Decimal(SamplesPerDiv))

        ' Raises CB_TimeScaleX_SelectedIndexChanged, which clamps the index and may save the
        ' workspace.
        CB_TimeScaleX.SelectedIndex = TimeScaleXIndex

        CB_Signal1Bit16.Checked = IsSignalBit16(1)
        CB_Signal3Bit16.Checked = IsSignalBit16(3)
    End Sub

    ''' <summary>
    ''' Opens the register picker with the current button text selected. On OK, the channel gets the
    ''' new register and the controls are refreshed. On cancel, nothing changes, though the caller
    ''' still saves the workspace.
    ''' </summary>
    Private Sub RegisterChange(ByVal Channel As Integer, ByRef SignalButton As Button, ByRef GainTrackBar As TrackBar)
        Dim ButtonText As String
        Dim RegisterDialog As DialogRegisterDescription
        Dim Result As DialogResult

        ButtonText = SignalButton.Text
        RegisterDialog = New DialogRegisterDescription
        RegisterDialog.Configure(Dic, 0)
        RegisterDialog.PreSelect(ButtonText)
        Result = RegisterDialog.ShowDialogInsideWindow()

        If Result = DialogResult.OK Then
            SignalRegister(Channel) = RegisterDialog.SelectionGetRegDesc
            RegisterUpdate(Channel, SignalButton, GainTrackBar)
        End If
    End Sub

    ''' <summary>
    ''' Only a real register updates SignalName and the gain range. Otherwise the stored name stays
    ''' on a grey button and the track bar keeps its old range. Either way the tooltip is refreshed
    ''' and a stop is written.
    ''' </summary>
    Private Sub RegisterUpdate(ByVal Channel As Integer, ByRef SignalButton As Button, ByRef GainTrackBar As TrackBar)
        If SignalRegister(Channel).IsReal Then
            SignalName(Channel) = SignalRegister(Channel).GetName()

            SignalButton.Text = SignalName(Channel)
            SignalButton.ForeColor = SystemColors.WindowText

            GainSetRange(SignalRegister(Channel).GetByteSize(), GainTrackBar)
        Else
            SignalButton.Text = SignalName(Channel)
            SignalButton.ForeColor = SystemColors.GrayText
        End If

        ButtonToolTip.SetToolTip(SignalButton, SignalRegister(Channel).GetDescriptionLong())

        ScopeStop()
    End Sub

    ''' <summary>
    ''' With flags, the gain is a bit shift up to the register width minus one: 7, 15 or 31 for
    ''' byte, word or long. Without flags, it counts whole bytes: 0, 1 or 3. Any other size leaves
    ''' the track bar unchanged.
    ''' </summary>
    Private Sub GainSetRange(ByRef ByteSize As C_NbMap.E_ObjSize, ByRef TrackBar As TrackBar)
        If IsSignalFlagsAvailable Then
            ' M5 does support shift
            Select Case ByteSize
                Case C_NbMap.E_ObjSize.ND_BYTE : TrackBar.Maximum = 7 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 4 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
                Case C_NbMap.E_ObjSize.ND_WORD : TrackBar.Maximum = 15 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 4 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
                Case C_NbMap.E_ObjSize.ND_LONG : TrackBar.Maximum = 31 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 4 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
            End Select
        Else
            Select Case ByteSize
                Case C_NbMap.E_ObjSize.ND_BYTE : TrackBar.Maximum = 0 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 1 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
                Case C_NbMap.E_ObjSize.ND_WORD : TrackBar.Maximum = 1 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 1 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
                Case C_NbMap.E_ObjSize.ND_LONG : TrackBar.Maximum = 3 : TrackBar.Minimum = 0 : TrackBar.TickFrequency = 1 : TrackBar.LargeChange = 1 : TrackBar.SmallChange = 1
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Keeps the 5-bit gain field and clamps it into the track bar range. For example, a loaded
    ''' gain of 20 on a word register (range 0..15) shows as 15.
    ''' </summary>
    Private Sub GainSet(ByRef TrackBar As TrackBar, ByVal NewGain As Integer)
        NewGain = NewGain And SignalFlags_E.GainMask

        If NewGain < TrackBar.Minimum Then
            NewGain = TrackBar.Minimum
        ElseIf TrackBar.Maximum < NewGain Then
            NewGain = TrackBar.Maximum
        End If

        TrackBar.Value = NewGain
    End Sub

    ''' <summary>
    ''' Stores the gain in the channel's low 5 flag bits, keeping AC, Diff and other bits. It writes
    ''' the increments-per-division text and returns the shift in bits. With flags, gain 3 gives
    ''' "256 Inc/div", "bit 10...3" and returns 3. Without flags, gain 3 gives 32 &lt;&lt; 8 = "8192
    ''' Inc/div (high word)" and returns 24.
    ''' </summary>
    Private Function GainDisplay(ByVal Channel As Integer, ByVal NewGain As Integer, ByVal Label As Label) As Integer
        Dim Bits As Integer
        Dim Gain As Integer

        Gain = NewGain And &H1F

        Bits = ScopeInput.SignalFlags(Channel) And Not &H1F
        ScopeInput.SignalFlags(Channel) = Gain Or Bits

        If IsSignalFlagsAvailable Then
            ' M5 does support shift
            If 15 < Gain Then
                Label.Text = (&H20 << (Gain - 16)).ToString("0 Inc/div (high word)") & vbCrLf & "bit " & (7 + Gain).ToString & "..." & Gain.ToString
            Else
                Label.Text = (&H20 << (Gain - 0)).ToString("0 Inc/div") & vbCrLf & "bit " & (7 + Gain).ToString & "..." & Gain.ToString
            End If
            Bits = Gain
        Else
            If 1 < Gain Then
                Label.Text = (&H20 << (8 * (Gain - 2))).ToString("0 Inc/div (high word)")
            Else
                Label.Text = (&H20 << (8 * (Gain - 0))).ToString("0 Inc/div")
            End If
            Bits = 8 * Gain
        End If

        Return Bits
    End Function

    ''' <summary>
    ''' Labels the eight trigger bit boxes with the sample bit numbers they test (for example, shift
    ''' 8 gives labels 8..15) and checks them from the low byte of TriggerBits.
    ''' </summary>
    Private Sub TriggerBitsUpdate(ByVal Shift As Integer)
        CB_Bit0.Text = (0 + Shift).ToString
        CB_Bit1.Text = (1 + Shift).ToString
        CB_Bit2.Text = (2 + Shift).ToString
        CB_Bit3.Text = (3 + Shift).ToString
        CB_Bit4.Text = (4 + Shift).ToString
        CB_Bit5.Text = (5 + Shift).ToString
        CB_Bit6.Text = (6 + Shift).ToString
        CB_Bit7.Text = (7 + Shift).ToString

        CB_Bit0.Checked = 0 <> (ScopeInput.TriggerBits And &H1)
        CB_Bit1.Checked = 0 <> (ScopeInput.TriggerBits And &H2)
        CB_Bit2.Checked = 0 <> (ScopeInput.TriggerBits And &H4)
        CB_Bit3.Checked = 0 <> (ScopeInput.TriggerBits And &H8)
        CB_Bit4.Checked = 0 <> (ScopeInput.TriggerBits And &H10)
        CB_Bit5.Checked = 0 <> (ScopeInput.TriggerBits And &H20)
        CB_Bit6.Checked = 0 <> (ScopeInput.TriggerBits And &H40)
        CB_Bit7.Checked = 0 <> (ScopeInput.TriggerBits And &H80)
    End Sub

    ''' <summary>
    ''' Shows the channel's AC flag (bit 8) in its box.
    ''' </summary>
    Private Sub AcUpdate(ByVal Channel As Integer, ByVal Checkbox As CheckBox)
        Dim Flag As Integer

        Flag = ScopeInput.SignalFlags(Channel) And SignalFlags_E.Ac

        If 0 <> Flag Then
            Checkbox.Checked = True
        Else
            Checkbox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sets or clears only the AC bit in the channel flags, leaving the gain and Diff bits as they
    ''' are.
    ''' </summary>
    Private Sub AcChange(ByVal Channel As Integer, ByVal Checkbox As CheckBox)
        Dim Flag As Integer
        Dim Other As Integer

        Other = ScopeInput.SignalFlags(Channel) And Not SignalFlags_E.Ac

        If Checkbox.Checked Then
            Flag = SignalFlags_E.Ac
        Else
            Flag = 0
        End If

        ScopeInput.SignalFlags(Channel) = Other Or Flag
    End Sub

    ''' <summary>
    ''' Shows the channel's Diff flag (bit 10) in its box.
    ''' </summary>
    Private Sub DiffUpdate(ByVal Channel As Integer, ByVal Checkbox As CheckBox)
        Dim Flag As Integer

        Flag = ScopeInput.SignalFlags(Channel) And SignalFlags_E.Diff

        If 0 <> Flag Then
            Checkbox.Checked = True
        Else
            Checkbox.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Sets or clears only the Diff bit in the channel flags, leaving the gain and AC bits as they
    ''' are.
    ''' </summary>
    Private Sub DiffChange(ByVal Channel As Integer, ByVal Checkbox As CheckBox)
        Dim Flag As Integer
        Dim Other As Integer

        Other = ScopeInput.SignalFlags(Channel) And Not SignalFlags_E.Diff

        If Checkbox.Checked Then
            Flag = SignalFlags_E.Diff
        Else
            Flag = 0
        End If

        ScopeInput.SignalFlags(Channel) = Other Or Flag
    End Sub

    ''' <summary>
    ''' Packs the channel for the 11-slot layout, which has no flag slots. It keeps the low 10
    ''' address bits and encodes the gain as a byte selector in bits 14..15. A long register at
    ''' 0x123 with gain 1 becomes 0x8123, and with gain 3 or more it stays 0x123. An invalid
    ''' register writes 0. A size outside byte, word or long keeps the full address.
    ''' </summary>
    Private Sub SignalFlagsPackND40(ByVal Channel As Integer)
        Dim Gain As Integer
        Dim GainMask As Integer
        Dim SignalRegister As Integer

        Gain = ScopeInput.SignalFlags(Channel) And SignalFlags_E.GainMask
        SignalRegister = ScopeInput.Signal(Channel) And &H3FF

        If Me.SignalRegister(Channel).IsValid Then
            Select Case Me.SignalRegister(Channel).GetByteSize()
                Case C_NbMap.E_ObjSize.ND_BYTE : ScopeInput.Signal(Channel) = SignalRegister
                Case C_NbMap.E_ObjSize.ND_WORD
                    If Gain = 0 Then
                        GainMask = &H4000
                        ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                    Else
                        GainMask = &H0
                        ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                    End If
                Case C_NbMap.E_ObjSize.ND_LONG
                    If Gain = 0 Then
                        GainMask = &HC000
                        ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                    Else
                        If Gain = 1 Then
                            GainMask = &H8000
                            ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                        Else
                            If Gain = 2 Then
                                GainMask = &H4000
                                ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                            Else
                                GainMask = &H0
                                ScopeInput.Signal(Channel) = SignalRegister Or GainMask
                            End If
                        End If
                    End If
            End Select
        Else
            ScopeInput.Signal(Channel) = 0
        End If
    End Sub

    ''' <summary>
    ''' Packs the channel for the 16-slot layout. Flags are reduced to gain, AC and Diff, so 0x1F3
    ''' becomes 0x113, and the address keeps its low 10 bits.
    ''' </summary>
    Private Sub SignalFlagsPackND50(ByVal Channel As Integer)
        Dim Gain As Integer
        Dim AC As Integer
        Dim Diff As Integer
        Dim SignalRegister As Integer

        Gain = ScopeInput.SignalFlags(Channel) And SignalFlags_E.GainMask
        AC = ScopeInput.SignalFlags(Channel) And SignalFlags_E.Ac
        Diff = ScopeInput.SignalFlags(Channel) And SignalFlags_E.Diff
        SignalRegister = ScopeInput.Signal(Channel) And &H3FF

        ScopeInput.SignalFlags(Channel) = Gain Or AC Or Diff
        ScopeInput.Signal(Channel) = SignalRegister
    End Sub

    ''' <summary>
    ''' Writes the complete configuration before a record. The addresses come from the current
    ''' registers, the timer value from the selected time base, and Control is written without the
    ''' start bit. Status in slot 1 is never written.
    ''' </summary>
    Private Sub ScopeRecordPrepare() ' write registers to network

        ScopeInput.Signal(0) = SignalRegister(0).GetAddress
        ScopeInput.Signal(1) = SignalRegister(1).GetAddress
        ScopeInput.Signal(2) = SignalRegister(2).GetAddress
        ScopeInput.Signal(3) = SignalRegister(3).GetAddress
        ScopeInput.Signal(4) = SignalRegister(4).GetAddress

        If IsSignalFlagsAvailable Then
            SignalFlagsPackND50(0)
            SignalFlagsPackND50(1)
            SignalFlagsPackND50(2)
            SignalFlagsPackND50(3)
            SignalFlagsPackND50(4)
        Else
            SignalFlagsPackND40(0)
            SignalFlagsPackND40(1)
            SignalFlagsPackND40(2)
            SignalFlagsPackND40(3)
            SignalFlagsPackND40(4)
        End If

        ' Sets the sample timer from the selected time base, for example 10 for "20 ms".
        ScopeInput.Timer = ScaleXTab(TimeScaleXIndex).TimerValue

        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 2, ScopeInput.Control)
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 3, ScopeInput.Signal(0))
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 4, ScopeInput.Signal(1))
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 5, ScopeInput.Signal(2))
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 6, ScopeInput.Signal(3))
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 7, ScopeInput.Signal(4))
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 9, ScopeInput.Timer)
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 10, ScopeInput.TriggerLevel)
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 11, ScopeInput.TriggerBits)

        ' Sixteen or more subindices means the flag slots exist, so delay and flags are written as
        ' they are.
        If 15 <= Map.GetSubIndices(C_NbMap.E_MI.SCOPE_CFG) Then
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 8, ScopeInput.Delay)
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 12, ScopeInput.SignalFlags(0))
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 13, ScopeInput.SignalFlags(1))
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 14, ScopeInput.SignalFlags(2))
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 15, ScopeInput.SignalFlags(3))
            Map.setData(C_NbMap.E_MI.SCOPE_CFG, 16, ScopeInput.SignalFlags(4))
        Else
            ' In the 11-slot layout, the delay is forced to 0 when bit 1 is set and bit 3 is
            ' clear. That is Control 0x2 or 0x12. With 0xA, the stored delay is written.
            If (ScopeInput.Control And &HA) = &H2 Then
                Map.setData(C_NbMap.E_MI.SCOPE_CFG, 8, 0L)
            Else
                Map.setData(C_NbMap.E_MI.SCOPE_CFG, 8, ScopeInput.Delay)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the start bit only to the value sent; ScopeInput.Control itself is unchanged.
    ''' </summary>
    Private Sub ScopeStartSampling()
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 2, ScopeInput.Control Or &H1)
    End Sub

    Private Sub ScopeStartOnlyScaling()
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 2, ScopeInput.Control Or &H1 Or &H10)
    End Sub

    ''' <summary>
    ''' The shown setters change only bits 1..4, so this normally writes Control with the start bit
    ''' clear. Recording or Start states then see the readback fall and return to Idle.
    ''' </summary>
    Private Sub ScopeStop()
        Map.setData(C_NbMap.E_MI.SCOPE_CFG, 2, ScopeInput.Control Or &H0)
    End Sub

    ''' <summary>
    ''' Builds the record for channels 1..4 from ScopeOutput and the ring in SCOPE_DATA. Index 0 of
    ''' SignalRegister and SignalShift in the record stays at its default. It then passes the record
    ''' to ScopeScreen.
    ''' </summary>
    Private Sub ScopeReadRecord()
        Dim SignalData As DialogScopeScreen.RecordData_t
        Dim Gain As Integer

        SignalData.SignalRegister = New C_DescriptionRegister(4) {}
        SignalData.SignalShift = New Integer(4) {}

        ' Registers are resolved again by name, replacing SignalRegister entries chosen earlier.
        For Channel As Integer = 1 To 4
            SignalRegister(Channel) = Dic.RegisterByName(SignalName(Channel), 0, False)
            SignalData.SignalRegister(Channel) = SignalRegister(Channel)
            Gain = ScopeOutput.SignalFlags(Channel) And &H1F

            ' Without flags, the gain counts bytes, so the shift is 8 bits per step; a register of
            ' 8 bits or fewer is never shifted.
            If IsSignalFlagsAvailable Then
                SignalData.SignalShift(Channel) = Gain
            ElseIf 8 < SignalRegister(Channel).GetBitSize() Then
                SignalData.SignalShift(Channel) = 8 * Gain
            Else
                SignalData.SignalShift(Channel) = 0
            End If
        Next

        SignalData.RecordLength = ScopeRecordLength
        SignalData.SamplesPerDiv = SamplesPerDiv

        SignalData.Signal1A2 = IsSignalBit16(1)
        SignalData.Signal3A4 = IsSignalBit16(3)

        SignalData.TriggerDelay = ScopeOutput.Delay

        SignalData.TriggerLevel = ScopeOutput.TriggerLevel

        ' The sample period is 102.4 microseconds times TimerValue. With TimerValue 10, that is
        ' 1.024 ms, and FrequencyHzPerSample = 0.5 / 0.001024, about 488.3 Hz.
        SignalData.TimeSecondPerSample = 102.4 / 1000000.0 * ScaleXTab(TimeScaleXIndex).TimerValue
        SignalData.FrequencyHzPerSample = 0.5 / SignalData.TimeSecondPerSample

        ' ScopePtr is integer-divided by 4 to get a ring position. The loop starts one past it and
        ' wraps at 128. For example, ScopePtr 40 gives position 10, so DataPacked(0) comes from
        ' subindex 12, and after position 127 it continues at subindex 1.
        Dim Offset As Integer = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_DATA, 129), C_RegisterTypes.E_DataType.UNSIGNED16) \ 4

        ReDim SignalData.DataPacked(ScopeRecordLength - 1)

        For k As Integer = 0 To 127
            Offset += 1
            If ScopeRecordLength <= Offset Then Offset -= ScopeRecordLength
            SignalData.DataPacked(k) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.SCOPE_DATA, Offset + 1), C_RegisterTypes.E_DataType.HEX32)
        Next

        ScopeScreen.SetRecordData(SignalData)
    End Sub

#Region " change actions "
    ''' <summary>
    ''' Clears the BitMask bits in Control, then sets NewBits when IsSet. Unchecking a trigger radio
    ''' therefore clears the whole field, and checking writes its own value, for example 8 for bit
    ''' trigger.
    ''' </summary>
    Private Sub SetControlBits(ByVal BitMask As Integer, ByVal NewBits As Integer, ByVal IsSet As Boolean)
        Dim Bits As Integer

        Bits = ScopeInput.Control And Not BitMask

        If IsSet Then
            Bits = Bits Or NewBits
        End If

        ScopeInput.Control = Bits
    End Sub

    ''' <summary>
    ''' Index 0..7 selects one bit of the 8-bit trigger pattern.
    ''' </summary>
    Private Sub SetTriggerBit(ByVal Index As Integer, ByVal IsSet As Boolean)
        Dim Mask As Integer
        Dim Bits As Integer
        Mask = 1 << Index
        Bits = ScopeInput.TriggerBits And Not Mask

        If IsSet Then
            Bits = Bits Or Mask
        End If

        ScopeInput.TriggerBits = Bits
    End Sub

    ''' <summary>
    ''' Pairs a channel with the next one as a 16-bit signal. This is allowed only when the register
    ''' is wider than 8 bits. If it is not, the box is unchecked again, which re-enters this method
    ''' through the handler. While paired, the partner's group is disabled and the gain cannot drop
    ''' below 1.
    ''' </summary>
    Private Sub SetSignalSize(ByVal Index As Integer, ByRef CbSignalBit16 As CheckBox, ByRef TbGain As TrackBar, ByRef GbRelative As GroupBox)
        If IsNothing(SignalRegister(Index)) Then
        ElseIf CbSignalBit16.Checked Then
            If 8 < SignalRegister(Index).GetBitSize Then
                IsSignalBit16(Index) = True
                GbRelative.Enabled = False
                TbGain.Minimum = 1
            Else
                IsSignalBit16(Index) = False
                CbSignalBit16.Checked = False
            End If
        Else
            IsSignalBit16(Index) = False
            GbRelative.Enabled = True
            TbGain.Minimum = 0
        End If
    End Sub
#End Region

#Region " load - save workspace data "
    ''' <summary>
    ''' Each workspace is a separate options file, "WS" plus the index under the options folder, for
    ''' example WS3. Index 0 is the live set.
    ''' </summary>
    Private Function GetWorkspacePath(ByVal Index As Integer) As String
        Dim s As String

        s = GetOptionsFileName() & Dic.GetDirSeparator() & "WS" & Index.ToString

        Return s
    End Function


    ''' <summary>
    ''' Reads the persisted settings, using the given defaults for missing keys. An exception stops
    ''' the load where it happened and calls the empty VariablesInvalid, so fields read after that
    ''' point keep their old values.
    ''' </summary>
    Private Sub WorkspaceDataLoad(ByRef Options As C_OptionList)
        Dim Key As String

        Try
            ' default trigger signal = status16
            For i As Integer = 0 To 4
                Key = "signal" & i.ToString("0")
                SignalName(i) = Options.GetItem(Key, "Status16").GetText("")

                Key = "flags" & i.ToString("0")
                ScopeInput.SignalFlags(i) = Options.GetItem(Key, "0").GetInteger(0)
            Next

            ScopeInput.Control = Options.GetItem("control", "0").GetInteger(0)
            TimeScaleXIndex = Options.GetItem("ScaleXIndex", "0").GetInteger(0)
            ScopeInput.Delay = Options.GetItem("delay", "0").GetInteger(0)
            ScopeInput.TriggerLevel = Options.GetItem("trigger_level", "0").GetInteger(0)
            ScopeInput.TriggerBits = Options.GetItem("trigger_bits", "0").GetInteger(0)
            IsSignalBit16(1) = Options.GetItem("Signal1Bit16", Boolean.FalseString).GetBoolean(False)
            IsSignalBit16(3) = Options.GetItem("Signal3Bit16", Boolean.FalseString).GetBoolean(False)
        Catch ex As Exception
            VariablesInvalid()
        End Try
    End Sub

    ''' <summary>
    ''' Writes the same keys that WorkspaceDataLoad reads and flushes the file. Keys must stay in
    ''' step between the two methods.
    ''' </summary>
    Private Sub WorkspaceDataSave(ByRef Options As C_OptionList)
        Dim Key As String

        For i As Integer = 0 To 4
            Key = "signal" & i.ToString("0")
            Options.GetItem(Key).SetText(SignalName(i))

            Key = "flags" & i.ToString("0")
            Options.GetItem(Key).SetInteger(ScopeInput.SignalFlags(i))
        Next

        Options.GetItem("control").SetInteger(ScopeInput.Control)
        Options.GetItem("ScaleXIndex").SetInteger(TimeScaleXIndex)
        Options.GetItem("delay").SetInteger(ScopeInput.Delay)
        Options.GetItem("trigger_level").SetInteger(ScopeInput.TriggerLevel)
        Options.GetItem("trigger_bits").SetInteger(ScopeInput.TriggerBits)
        Options.GetItem("Signal1Bit16").SetBoolean(IsSignalBit16(1))
        Options.GetItem("Signal3Bit16").SetBoolean(IsSignalBit16(3))

        Options.Write()
    End Sub
#End Region

#Region " gui action events "
    ''' <summary>
    ''' After a register change, the settings are saved whether or not the dialog was confirmed.
    ''' </summary>
    Private Sub BN_Signal0_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Signal0.Click
        If IsPageActive Then
            RegisterChange(0, BN_Signal0, TB_Gain0)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub BN_Signal1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Signal1.Click
        If IsPageActive Then
            RegisterChange(1, BN_Signal1, TB_Gain1)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub BN_Signal2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Signal2.Click
        If IsPageActive Then
            RegisterChange(2, BN_Signal2, TB_Gain2)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub BN_Signal3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Signal3.Click
        If IsPageActive Then
            RegisterChange(3, BN_Signal3, TB_Gain3)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub BN_Signal4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BN_Signal4.Click
        If IsPageActive Then
            RegisterChange(4, BN_Signal4, TB_Gain4)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Channel 0's shift also relabels the trigger bit boxes, because they test bits of that
    ''' channel's sample.
    ''' </summary>
    Private Sub TB_Gain0_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Gain0.Scroll
        If IsPageActive Then
            Dim Shift As Integer

            Shift = GainDisplay(0, TB_Gain0.Value, LB_Gain0)
            TriggerBitsUpdate(Shift)

            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Stores the new gain in the flags and writes a stop, so the next record is recorded with it.
    ''' </summary>
    Private Sub TB_Gain1_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Gain1.Scroll
        GainDisplay(1, TB_Gain1.Value, LB_Gain1)
        ScopeStop()
        WorkspaceDataSave(OptionActive)
    End Sub

    Private Sub TB_Gain2_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Gain2.Scroll
        If IsPageActive Then
            GainDisplay(2, TB_Gain2.Value, LB_Gain2)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub TB_Gain3_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Gain3.Scroll
        If IsPageActive Then
            GainDisplay(3, TB_Gain3.Value, LB_Gain3)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub TB_Gain4_Scroll(ByVal sender As Object, ByVal e As EventArgs) Handles TB_Gain4.Scroll
        If IsPageActive Then
            GainDisplay(4, TB_Gain4.Value, LB_Gain4)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Ac1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Ac1.CheckedChanged
        If IsPageActive Then
            AcChange(1, CB_Ac1)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Ac2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Ac2.CheckedChanged
        If IsPageActive Then
            AcChange(2, CB_Ac2)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Ac3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Ac3.CheckedChanged
        If IsPageActive Then
            AcChange(3, CB_Ac3)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Ac4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Ac4.CheckedChanged
        If IsPageActive Then
            AcChange(4, CB_Ac4)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Diff1_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Diff1.CheckedChanged
        If IsPageActive Then
            DiffChange(1, CB_Diff1)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Diff2_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Diff2.CheckedChanged
        If IsPageActive Then
            DiffChange(2, CB_Diff2)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Diff3_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Diff3.CheckedChanged
        If IsPageActive Then
            DiffChange(3, CB_Diff3)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Diff4_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_Diff4.CheckedChanged
        If IsPageActive Then
            DiffChange(4, CB_Diff4)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Clamps the index to the table. On device type 4, choices above index 9 ("2 s") are forced
    ''' back to 9. Setting SelectedIndex re-enters this handler, which then passes 9 straight
    ''' through.
    ''' </summary>
    Private Sub CB_TimeScaleX_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CB_TimeScaleX.SelectedIndexChanged
        If IsPageActive Then
            Dim i As Integer

            i = CB_TimeScaleX.SelectedIndex
            If i < 0 Then
                i = 0
            ElseIf ScaleXTab.Length - 1 < i Then
                i = ScaleXTab.Length - 1
            ElseIf (9 < i) And (Dic.GetDeviceTypeId = 4) Then
                i = 9
                CB_TimeScaleX.SelectedIndex = 9
            End If

            TimeScaleXIndex = i
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Mask 26 is 0x1A, the three trigger-mode bits. Auto sets 0x2, level sets nothing, bit sets
    ''' 0x8 and change sets 0x10.
    ''' </summary>
    Private Sub RB_AutoTrigger_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_AutoTrigger.CheckedChanged
        If IsPageActive Then
            SetControlBits(26, 2, RB_AutoTrigger.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub RB_LevelTrigger_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_LevelTrigger.CheckedChanged
        If IsPageActive Then
            SetControlBits(26, 0, RB_LevelTrigger.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub RB_BitTrigger_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_BitTrigger.CheckedChanged
        If IsPageActive Then
            SetControlBits(26, 8, RB_BitTrigger.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub RB_ChangeTrigger_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RB_ChangeTrigger.CheckedChanged
        If IsPageActive Then
            SetControlBits(26, 16, RB_ChangeTrigger.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Converts percent to the signed-byte level: 100% gives 127, and 50% gives CInt(63.5) = 64,
    ''' because CInt rounds halves to even.
    ''' </summary>
    Private Sub NUD_TriggerLevelPercent_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TriggerLevelPercent.ValueChanged
        If IsPageActive Then
            ScopeInput.TriggerLevel = CInt(1.27 * Convert.ToDouble(NUD_TriggerLevelPercent.Value))

            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Converts divisions to samples at 20 per division, so 1.5 divisions gives a Delay of 30.
    ''' </summary>
    Private Sub NUD_TriggerDelayPerDiv_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_TriggerDelayPerDiv.ValueChanged
        If IsPageActive Then
            ScopeInput.Delay = CInt(20 * Convert.ToDouble(NUD_TriggerDelayPerDiv.Value))

            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Bit 2 of Control selects the slope: set for positive, clear for negative.
    ''' </summary>
    Private Sub RB_SlopePositive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SlopePositiv.CheckedChanged
        If IsPageActive Then
            SetControlBits(4, 4, RB_SlopePositiv.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub RB_SlopeNegative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SlopeNegativ.CheckedChanged
        If IsPageActive Then
            SetControlBits(4, 0, RB_SlopeNegativ.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Each trigger bit box toggles the matching bit of TriggerBits.
    ''' </summary>
    Private Sub CB_Bit0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit0.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(0, CB_Bit0.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit1.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(1, CB_Bit1.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit2.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(2, CB_Bit2.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit3.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(3, CB_Bit3.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit4.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(4, CB_Bit4.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit5.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(5, CB_Bit5.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit6_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit6.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(6, CB_Bit6.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    Private Sub CB_Bit7_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Bit7.CheckedChanged
        If IsPageActive Then
            SetTriggerBit(7, CB_Bit7.Checked)
            ScopeStop()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected workspace slot, shows it, then saves it into workspace 0 so it becomes
    ''' the live set used by later changes and PageActive.
    ''' </summary>
    Private Sub BN_Load_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Load.Click
        If IsPageActive Then
            Dim Index As Integer
            Dim Options As C_OptionList

            Index = Convert.ToInt32(NUD_MemoryIndex.Value)
            Options = New C_OptionList(GetWorkspacePath(Index), Dic)
            Options.Read()

            ScopeStop()
            WorkspaceDataLoad(Options)
            DisplayUpdateAfterWorkspaceDataLoad()
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Does nothing when the slot is locked. Otherwise it sets the slot's $Name from the note,
    ''' copies workspace 0 in, and writes the file.
    ''' </summary>
    Private Sub BN_Save_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Save.Click
        If IsPageActive Then
            Dim Index As Integer
            Dim Options As C_OptionList

            Index = Convert.ToInt32(NUD_MemoryIndex.Value)
            Options = New C_OptionList(GetWorkspacePath(Index), Dic)
            Options.Read()

            If 0 = Options.GetItem("$Locked", "").GetInteger(0) Then
                Options.GetItem("$Name", Index.ToString).SetText(TB_Note.Text)
                Options.CopyFrom(OptionActive)
                Options.Write()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Pairing channel 1 disables the channel 2 group, because both then form one 16-bit signal.
    ''' </summary>
    Private Sub CB_16Bit1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Signal1Bit16.CheckedChanged
        If IsPageActive Then
            SetSignalSize(1, CB_Signal1Bit16, TB_Gain1, GB_Channel2)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Pairing channel 3 disables the channel 4 group.
    ''' </summary>
    Private Sub CB_16Bit3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CB_Signal3Bit16.CheckedChanged
        If IsPageActive Then
            SetSignalSize(3, CB_Signal3Bit16, TB_Gain3, GB_Channel4)
            WorkspaceDataSave(OptionActive)
        End If
    End Sub

    ''' <summary>
    ''' Shows the selected slot's note, or "unused" when none is stored, and its lock. Save is
    ''' enabled only for unlocked slots. Setting CB_Disable here raises its handler, which writes
    ''' the same lock value back.
    ''' </summary>
    Private Sub NUD_MemoryIndex_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NUD_MemoryIndex.ValueChanged
        If IsPageActive Then
            Dim Index As Integer
            Dim Options As C_OptionList

            Index = Convert.ToInt32(NUD_MemoryIndex.Value)
            Options = New C_OptionList(GetWorkspacePath(Index), Dic)
            Options.Read()

            TB_Note.Text = Options.GetItem("$Name", "").GetText("unused")
            CB_Disable.Checked = Not (0 = Options.GetItem("$Locked", "").GetInteger(0))

            If CB_Disable.Checked Then
                BN_Save.Enabled = False
            Else
                BN_Save.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stores the lock state in the slot file at once. A locked slot makes BN_Save skip writing.
    ''' </summary>
    Private Sub CB_Disable_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CB_Disable.CheckedChanged
        If IsPageActive Then
            Dim Index As Integer
            Dim Options As C_OptionList

            Index = Convert.ToInt32(NUD_MemoryIndex.Value)
            Options = New C_OptionList(GetWorkspacePath(Index), Dic)
            Options.Read()

            If CB_Disable.Checked Then
                Options.GetItem("$Locked", "").SetInteger(1)
                BN_Save.Enabled = False
            Else
                Options.GetItem("$Locked", "").SetInteger(0)
                BN_Save.Enabled = True
            End If

            Options.Write()
        End If
    End Sub
#End Region

End Class
