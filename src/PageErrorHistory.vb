''' <summary>
''' A page that reads a device's error history one record at a time into a 33-row grid. On
''' activation it binds six named registers to the PAGE_BG mapping index. A timer-driven state
''' machine then writes each row index into NumberRequest, sends the map, and waits for valid data
''' whose NumberReturn matches before filling that row and moving to the next. Menu items restart
''' from row 0, stop, resume at the current row, or copy grid content. Deactivation stops the timer
''' before releasing the mapping.
''' </summary>
Public Class PageErrorHistory
    Inherits C_PageBase

#Region "page menber"
    ''' <summary>
    ''' Re-entry counter for the timer tick, changed only through Interlocked, so that only one tick
    ''' at a time runs the state machine.
    ''' </summary>
    Private LockTime As Integer
    ''' <summary>
    ''' Row being read, which is also the record number sent to the device; it is kept after a stop
    ''' so Resume can continue from it.
    ''' </summary>
    Protected RowIndexAction As Integer
    Protected Enum E_ActionStep
        Relax
        ReadPrepare
        ReadRequest
        ReadWaitForResult
    End Enum
    Protected ActionStep As E_ActionStep

#End Region

#Region "mapping to backgound"
    'mapping table for register executed in background
    Public Enum E_MTBG As Integer
        ''' <summary>
        ''' Mapping numbers run from 1 to 6; PageActive uses them as the slots it fills after
        ''' allocating one slot per table entry.
        ''' </summary>
        NumberRequest = 1
        NumberReturn
        ErrorCode
        ErrorHour
        Info0
        Info1
    End Enum

    ''' <summary>
    ''' Holds the values decoded from the last valid reply; it is refreshed only by
    ''' VariablesUpdateBg.
    ''' </summary>
    Private Structure Variable_s
        Public NumberRequest As Integer
        Public NumberReturn As Integer
        Public ErrorCode As Integer
        Public ErrorHour As Integer
        Public Info0 As Integer
        Public Info1 As Integer
    End Structure

    Private VarBg As Variable_s
    Private MappingTableBg() As C_NovobusMapping

#End Region


    Public Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Pairs each register name with its mapping number; PageInit calls it so that PageActive has a
    ''' table to resolve.
    ''' </summary>
    Protected Sub VariablesDefinesBg()
        MappingTableBg = New C_NovobusMapping() { _
            New C_NovobusMapping("NumberRequest", E_MTBG.NumberRequest), _
            New C_NovobusMapping("NumberReturn", E_MTBG.NumberReturn), _
            New C_NovobusMapping("ErrorCode", E_MTBG.ErrorCode), _
            New C_NovobusMapping("ErrorHour", E_MTBG.ErrorHour), _
            New C_NovobusMapping("Info0", E_MTBG.Info0), _
            New C_NovobusMapping("Info1", E_MTBG.Info1)}
    End Sub

    ''' <summary>
    ''' Decodes every mapped slot, reading ErrorCode as 16-bit hex and both Info values as 32-bit
    ''' hex; the state machine calls it only after IsDataValid succeeds.
    ''' </summary>
    Protected Sub VariablesUpdateBg()
        VarBg.NumberRequest = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.NumberRequest), C_RegisterTypes.E_DataType.UNSIGNED16)
        VarBg.NumberReturn = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.NumberReturn), C_RegisterTypes.E_DataType.UNSIGNED16)
        VarBg.ErrorCode = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.ErrorCode), C_RegisterTypes.E_DataType.HEX16)
        VarBg.ErrorHour = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.ErrorHour), C_RegisterTypes.E_DataType.UNSIGNED16)
        VarBg.Info0 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.Info0), C_RegisterTypes.E_DataType.HEX32)
        VarBg.Info1 = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, E_MTBG.Info1), C_RegisterTypes.E_DataType.HEX32)
    End Sub

#Region "page overwrite"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        Dim Index As Integer

        VariablesDefinesBg()

        'init table

        DGV_History.SuspendLayout()
        DGV_History.Rows.Clear()
        Index = 0
        ' Runs for Index 0 through 32 inclusive, giving 33 rows labelled 0 to 32; this row count
        ' decides when a read is finished.
        While (Index <= 32)
            DGV_History.Rows.Add(Index.ToString, String.Empty, String.Empty, String.Empty, String.Empty)
            Index = Index + 1
        End While
        DGV_History.ResumeLayout()

        PageContentsId = C_PageBase.E_PageContents.ErrorHistory
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        VisibleAtSoftwareVersion = 1
    End Sub

    Public Overrides Sub PageActive()
        Dim MapIndex As Integer
        Dim EndIndex As Integer
        Dim ToMapDefinition As C_NovobusMapping
        Dim DescriptionRegister As C_DescriptionRegister

        'prepare register mapping for transfer
        EndIndex = MappingTableBg.Length - 1
        ' Reserves as many slots as the table has entries, which is six here.
        Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_BG, EndIndex + 1)
        For MapIndex = 0 To EndIndex
            ToMapDefinition = MappingTableBg(MapIndex)
            DescriptionRegister = Dic.RegisterByName(ToMapDefinition.Registername, 0, False)
            ' Known registers are mapped by address and size.
            If DescriptionRegister.IsValid Then
                Map.setObj(C_NbMap.E_MI.PAGE_BG, ToMapDefinition.MappingNumber, DescriptionRegister.GetAddress, DescriptionRegister.GetByteSize)
            Else
                'register unknown: map at least empty register
                DescriptionRegister = Dic.RegisterByEnumerationIndex(0, 0, False)
                ' The fallback register fills the slot so that every mapping number is still
                ' bound.
                Map.setObj(C_NbMap.E_MI.PAGE_BG, ToMapDefinition.MappingNumber, DescriptionRegister.GetAddress, DescriptionRegister.GetByteSize)
            End If
        Next

        IsPageActive = True

        ' Reading starts automatically each time the page becomes active.
        StartRead()

    End Sub

    Public Overrides Sub PageDeactive()
        ' The timer is stopped before the mapping is freed, so no tick can send or read a released
        ' index.
        TransferStop()
        'free register mapping
        Map.SubIndexFree(C_NbMap.E_MI.PAGE_BG)
        MyBase.PageDeactive()
    End Sub
#End Region

#Region "transfer state machine"

    Private Sub StartRead()
        ActionStep = E_ActionStep.ReadPrepare
        ' A full read always restarts at row 0, overwriting earlier results.
        RowIndexAction = 0
        TSMI_Read.Enabled = False
        TSMI_Stop.Enabled = True
        TransferTimer.Start()
    End Sub

    Private Sub StartResume()
        ' Once all rows have been read, Resume does nothing. Otherwise it skips ReadPrepare's
        ' initial send and requests the current row again.
        If RowIndexAction >= DGV_History.Rows.Count Then Return
        ActionStep = E_ActionStep.ReadRequest
        TSMI_Read.Enabled = False
        TSMI_Stop.Enabled = True
        TransferTimer.Start()
    End Sub

    Private Sub TransferStop()
        TransferTimer.Stop()
        ' Relax turns any tick that is still pending into a no-op.
        ActionStep = E_ActionStep.Relax
        TSMI_Read.Enabled = True
        TSMI_Stop.Enabled = False
    End Sub

    Private Sub TransferTimerTick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TransferTimer.Tick
        System.Threading.Interlocked.Increment(LockTime)
        ' A tick that arrives while an earlier one is still inside the state machine sees a count
        ' above 1 and skips its turn.
        If LockTime = 1 Then
            TransferStateMachine()
        End If
        System.Threading.Interlocked.Decrement(LockTime)
    End Sub

    Protected Sub TransferStateMachine()
        Dim Row As DataGridViewRow
        Dim TmpError As String

        Select Case ActionStep
            Case E_ActionStep.Relax
            'nop

            Case E_ActionStep.ReadPrepare
                'first trigger communication class to read all registers
                Map.send(C_NbMap.E_MI.PAGE_BG)
                ' After the initial send, the next tick begins requesting row 0.
                ActionStep = E_ActionStep.ReadRequest

            Case E_ActionStep.ReadRequest
                ' The placeholders mark the row as pending until its reply arrives.
                DGV_History.Rows(RowIndexAction).Cells(DGVC_Hour.Index).Value = "..."
                DGV_History.Rows(RowIndexAction).Cells(DGVC_Error.Index).Value = "..."
                ' The row index itself is the requested record number; for example, row 5 asks for
                ' record 5.
                Map.setData(C_NbMap.E_MI.PAGE_BG, E_MTBG.NumberRequest, RowIndexAction)
                Map.send(C_NbMap.E_MI.PAGE_BG)
                ActionStep = E_ActionStep.ReadWaitForResult

            Case E_ActionStep.ReadWaitForResult
                If Map.IsDataValid(C_NbMap.E_MI.PAGE_BG) Then
                    VariablesUpdateBg()
                    ' A reply for a different record, such as a stale answer, is not shown. The
                    ' same request is sent again and the machine keeps waiting.
                    If VarBg.NumberReturn = RowIndexAction Then
                        ' The format pads to three hex digits, so 42 becomes "02A"; this string is
                        ' also the key used to look up the description.
                        TmpError = VarBg.ErrorCode.ToString("X3")
                        Row = DGV_History.Rows(RowIndexAction)
                        Row.Cells(DGVC_Hour.Index).Value = VarBg.ErrorHour.ToString("")
                        Row.Cells(DGVC_Error.Index).Value = TmpError
                        Row.Cells(DGVC_Description.Index).Value = Dic.GetErrorText(TmpError, "ERROR")
                        Row.Cells(DGVC_Info0.Index).Value = VarBg.Info0.ToString("X8")
                        ' For a value of 255, the tooltip reads "255dez 000000FFhex ".
                        Row.Cells(DGVC_Info0.Index).ToolTipText = VarBg.Info0.ToString & "dez " & VarBg.Info0.ToString("X8") & "hex "
                        Row.Cells(DGVC_Info1.Index).Value = VarBg.Info1.ToString("X8")
                        Row.Cells(DGVC_Info1.Index).ToolTipText = VarBg.Info1.ToString & "dez " & VarBg.Info1.ToString("X8") & "hex "
                        RowIndexAction += 1
                        ' After row 32 is filled the index becomes 33, which equals the row count,
                        ' so the transfer stops.
                        If RowIndexAction < DGV_History.Rows.Count Then
                            ActionStep = E_ActionStep.ReadRequest
                        Else
                            TransferStop()
                        End If
                    Else
                        ' Resending keeps NumberRequest unchanged, so the device is asked for the
                        ' same record again.
                        Map.send(C_NbMap.E_MI.PAGE_BG)

                    End If
                End If

        End Select
    End Sub

#End Region

    Private Sub TSMI_Read_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_Read.Click
        StartRead()
    End Sub

    Private Sub TSMI_Stop_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_Stop.Click
        TransferStop()
    End Sub

    Private Sub TSMI_Resume_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_Resume.Click
        StartResume()
    End Sub

    'copy record values to clipboard as text
    Private Sub TSMI_Copy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_Copy.Click
        ' When GetClipboardContent returns Nothing, the clipboard is left untouched.
        Dim Content As DataObject = DGV_History.GetClipboardContent()
        If Content IsNot Nothing Then
            Clipboard.SetDataObject(Content)
        End If
    End Sub

End Class
