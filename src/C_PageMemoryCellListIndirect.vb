' Reads and writes a list of registers indirectly, one register at a time, through an EEPROM
' control register and an EEPROM buffer register mapped to PAGE_BG subindices 1 and 2. The read,
' write and resume menu items set the starting step and row, then a 10 ms timer drives
' TransferStateMachine. The state machine walks every grid row through fill-buffer, trigger and
' wait-for-result steps using overridable hooks. Each tick advances at most one step, and only
' after PAGE_BG holds valid data; waiting steps resend PAGE_BG to poll. When the last row is
' passed, the timer stops and the checksum is recalculated. PageActive must run before a transfer
' so the two registers are mapped.
Imports System.Threading

Partial Public Class C_PageMemoryCellListIndirect
    Inherits C_PageMemoryCellListBase
#Region "Declaration"
    ''' <summary>
    ''' Counts entries into the timer handler; only the first entry runs the state machine.
    ''' </summary>
    Private LockTime As Int32

    ''' <summary>
    ''' Grid row currently being transferred; also the row where Resume continues.
    ''' </summary>
    Protected RowIndexAction As Int32
    Protected CellListSize As Int32

    ''' <summary>
    ''' Current step of the transfer; one step is handled per timer tick.
    ''' </summary>
    Protected ActionStep As E_ActionStep
    Protected DescEepromControl As C_DescriptionRegister
    Protected DescEepromBuffer As C_DescriptionRegister

#End Region
#Region "Methods"
#Region "Constructor"
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region
#Region "Public"
    ''' <summary>
    ''' Defines the rows, maps the control and buffer registers, sizes the progress bar to the row
    ''' count and sets a 10 ms tick; the timer itself is started later by the read, write or resume
    ''' actions.
    ''' </summary>
    Public Overrides Sub PageActive()
        MyBase.PageActive()
        'Define register set
        DefineRegisterSet()
        'Define register4indirect access
        TransferBufferDefine()
        ProgressBarReset()
        TransferTimer.Interval = 10
    End Sub
    ''' <summary>
    ''' Stops the timer first, so no tick runs the state machine after the subindices are freed.
    ''' </summary>
    Public Overrides Sub PageDeactive()
        TransferTimer.Stop()
        'Free subindex from protocol stack
        Map.SubIndexFree(C_NbMap.E_MI.PAGE_BG)
        MyBase.PageDeactive()
    End Sub
#End Region
#Region "Protected"
    ''' <summary>
    ''' Left empty: values reach the grid through SetReadValue in the state machine, not through a
    ''' display refresh.
    ''' </summary>
    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)

    End Sub
    ''' <summary>
    ''' Uses one step per row, so after all rows the bar reaches Maximum; e.g. 20 rows give a
    ''' Maximum of 20.
    ''' </summary>
    Protected Sub ProgressBarReset()
        PB_Address.Step = 1
        PB_Address.Value = 0
        PB_Address.Minimum = 0
        PB_Address.Maximum = Me.DGV_Register.Rows.Count
    End Sub
    Private Sub StartRead()
        ActionStep = E_ActionStep.ReadStart
        RowIndexAction = 0
        TSMI_Read.Enabled = False
        TSMI_Write.Enabled = False
        TSMI_Stop.Enabled = True
        PB_Address.Value = 0
        TransferTimer.Start()
    End Sub
    ''' <summary>
    ''' Keeps RowIndexAction, so a stopped transfer continues from the row it reached; it always
    ''' continues as a read, whatever the interrupted action was.
    ''' </summary>
    Private Sub StartResume()
        ActionStep = E_ActionStep.ReadStart
        PB_Address.Value = RowIndexAction
        TSMI_Read.Enabled = False
        TSMI_Write.Enabled = False
        TSMI_Stop.Enabled = True
        TransferTimer.Start()
    End Sub
    Private Sub StartWrite()
        ActionStep = E_ActionStep.WriteStart
        RowIndexAction = 0
        TSMI_Read.Enabled = False
        TSMI_Write.Enabled = False
        TSMI_Stop.Enabled = True
        PB_Address.Value = 0
        TransferTimer.Start()
    End Sub
    ''' <summary>
    ''' Resets the bar but not RowIndexAction or ActionStep, which Resume relies on.
    ''' </summary>
    Private Sub TransferStop()
        TransferTimer.Stop()
        TSMI_Read.Enabled = True
        TSMI_Write.Enabled = True
        TSMI_Stop.Enabled = False
        PB_Address.Value = 0
    End Sub
    ''' <summary>
    ''' Interlocked counting keeps the handler from running the state machine while a previous call
    ''' is still inside it; a second entry only increments and then decrements the counter.
    ''' </summary>
    Private Sub TransferTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransferTimer.Tick
        Interlocked.Increment(LockTime)
        If (LockTime = 1) Then
            TransferStateMachine()
        End If
        Interlocked.Decrement(LockTime)
    End Sub
    Protected Sub TransferStateMachine()
        Dim DataReady As Boolean
        Dim Address As Int32
        Dim Data As Int32
        Dim DataInStack As Int32

        ' Nothing happens while the last PAGE_BG exchange is not valid, so each step waits for the
        ' previous send to finish.
        If (Map.IsDataValid(C_NbMap.E_MI.PAGE_BG)) Then
            If (RowIndexAction < Me.DGV_Register.Rows.Count) Then
                Select Case ActionStep
                    ' ReadSetBuffer is the step that follows a completed row, so the next row
                    ' starts the same way as the first.
                    Case E_ActionStep.ReadStart, E_ActionStep.ReadSetBuffer
                        Address = GetAddress(RowIndexAction)
                        'Set row to wait mode
                        DGV_Register.Rows(RowIndexAction).Cells(2).Value = "..."
                        TransferBufferFillRead(Address)
                        ActionStep = E_ActionStep.ReadSetControl
                    Case E_ActionStep.ReadSetControl
                        TransferControlTriggerRead()
                        ActionStep = E_ActionStep.ReadWaitForResult
                    ' Not ready: resend PAGE_BG and check again on a later tick. Ready: store the
                    ' value, move to the next row and step the bar.
                    Case E_ActionStep.ReadWaitForResult
                        DataReady = TransferBufferParseRead(DataInStack)
                        If (DataReady) Then
                            SetReadValue(RowIndexAction, DataInStack)
                            RowIndexAction += 1
                            'Update progress bar
                            PB_Address.PerformStep()
                            ActionStep = E_ActionStep.ReadSetBuffer
                        Else
                            'poll for valid data
                            Map.send(C_NbMap.E_MI.PAGE_BG)
                        End If
                    Case E_ActionStep.WriteStart, E_ActionStep.WriteSetBuffer
                        ' Rows without a pending write value are skipped one per tick, still
                        ' stepping the progress bar.
                        If (HaveWriteValue(RowIndexAction)) Then
                            Address = GetAddress(RowIndexAction)
                            Data = GetWriteValue(RowIndexAction)
                            TransferBufferFillWrite(Address, Data)
                            ActionStep = E_ActionStep.WriteSetControl
                        Else
                            'Step forward
                            RowIndexAction += 1
                            'Update progress bar
                            PB_Address.PerformStep()
                            ActionStep = E_ActionStep.WriteSetBuffer
                        End If
                    Case E_ActionStep.WriteSetControl
                        TransferControlTriggerWrite()
                        ActionStep = E_ActionStep.WriteWaitForResult
                    Case E_ActionStep.WriteWaitForResult
                        DataReady = TransferBufferParseWrite()
                        If (DataReady) Then
                            ' Clears the pending value once the device reports completion, so a
                            ' later write skips this row.
                            ResetWriteValue(RowIndexAction)
                            RowIndexAction += 1
                            'Update progress bar
                            PB_Address.PerformStep()
                            ActionStep = E_ActionStep.WriteSetBuffer
                        Else
                            'Wait for ready
                            Map.send(C_NbMap.E_MI.PAGE_BG)
                        End If
                End Select
            Else
                ' Reached once RowIndexAction passes the last row, for both reads and writes.
                TransferStop()
                'Update checksum
                CalculateChecksum()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Looks both registers up by name and maps the control register to subindex 1 and the buffer
    ''' to subindex 2. It then sends once so the first IsDataValid check has data.
    ''' </summary>
    Protected Overridable Sub TransferBufferDefine()
        'Register the command and data register
        DescEepromControl = Dic.RegisterByName("EepromControl", 0, False)

        DescEepromBuffer = Dic.RegisterByName("EepromBuffer", 0, False)

        Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_BG, 2)
        Map.setObj(C_NbMap.E_MI.PAGE_BG, 1, DescEepromControl.GetAddress, DescEepromControl.GetByteSize)
        Map.setObj(C_NbMap.E_MI.PAGE_BG, 2, DescEepromBuffer.GetAddress, DescEepromBuffer.GetByteSize)
        Map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub
    ''' <summary>
    ''' The state machine calls these hooks in the order fill, trigger, parse. Here they do nothing,
    ''' and the parse functions return False, meaning not ready.
    ''' </summary>
    Protected Overridable Sub TransferBufferFillRead(ByVal Address As Int32)

    End Sub
    Protected Overridable Sub TransferControlTriggerRead()

    End Sub
    Protected Overridable Function TransferBufferParseRead(ByRef Buffer As Int32) As Boolean

    End Function
    Protected Overridable Sub TransferBufferFillWrite(ByVal Address As Int32, ByRef Data As Int32)

    End Sub
    Protected Overridable Sub TransferControlTriggerWrite()

    End Sub
    Protected Overridable Function TransferBufferParseWrite() As Boolean

    End Function
#End Region
#Region "Private"
    Private Sub TSMI_Read_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Read.Click
        StartRead()
    End Sub
    Private Sub TSMI_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Write.Click
        StartWrite()
    End Sub
    Private Sub TSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Stop.Click
        TransferStop()
    End Sub
    ''' <summary>
    ''' Handles the Resume menu item, not a grid click.
    ''' </summary>
    Private Sub DGV_Register_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Resume.Click
        StartResume()
    End Sub

    ''' <summary>
    ''' Layout is suspended while many rows receive write values. Matching file entries become
    ''' pending writes only; entry 0 is skipped and unmatched names are ignored. The file object is
    ''' sized with CellListSize.
    ''' </summary>
    Private Sub TSMI_Load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Load.Click
        SuspendLayout()
        Dim FileDialog As New OpenFileDialog
        Dim FileNd4 As C_FileEeprom
        Dim Index As Int32
        Dim RegName As String
        Dim RowIndex As Int32
        FileDialog.Filter = "ND40 Parameter (*.ND4)|*.ND4"
        If (FileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FileNd4 = New C_FileEeprom(Dic, Explorer, CellListSize)
            FileNd4.Read(FileDialog.FileName, True)
            For Index = 1 To FileNd4.RegParamSys.Length - 1
                RegName = FileNd4.RegParamSys(Index).Description.GetName
                RowIndex = GetRowIndexFromName(RegName)
                If (0 <= RowIndex) Then
                    SetWriteValue(RowIndex, FileNd4.RegParamSys(Index).Value)
                End If
            Next
        End If
        ResumeLayout()
    End Sub
    ''' <summary>
    ''' Builds a fresh parameter file from a reset, prepared set stamped with the device id and
    ''' software version. Only entries whose names match a row are filled, using that row's last
    ''' read value.
    ''' </summary>
    Private Sub TSMI_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Save.Click
        Dim FileDialog As New SaveFileDialog
        Dim FileNd4 As C_FileEeprom
        Dim Index As Int32
        Dim RegName As String
        Dim RowIndex As Int32

        FileDialog.Filter = "ND40 Parameter (*.ND4)|*.ND4"

        If (FileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FileNd4 = New C_FileEeprom(Dic, Explorer, CellListSize)
            FileNd4.iHwVersion = Dic.GetDeviceInverterId
            FileNd4.iSwVersion = Dic.GetSoftwareVersionFull
            FileNd4.ParamSysReset()
            FileNd4.ParamUsrReset()
            FileNd4.ParamJobReset()
            FileNd4.ParamSysPrepare()
            For Index = 1 To FileNd4.RegParamSys.Length - 1
                RegName = FileNd4.RegParamSys(Index).Description.GetName
                RowIndex = GetRowIndexFromName(RegName)
                If (0 <= RowIndex) Then
                    FileNd4.RegParamSys(Index).Value = GetReadValue(RowIndex)
                End If
            Next
            FileNd4.Write(FileDialog.FileName)
        End If
    End Sub
#End Region
#End Region
#Region "Enumerator"
    ''' <summary>
    ''' Reads and writes each cycle through buffer fill, control trigger and result wait; the Start
    ''' values only mark the first row of a run.
    ''' </summary>
    Protected Enum E_ActionStep
        ReadStart
        ReadSetBuffer
        ReadSetControl
        ReadWaitForResult
        WriteStart
        WriteSetBuffer
        WriteSetControl
        WriteWaitForResult
    End Enum
#End Region
End Class
