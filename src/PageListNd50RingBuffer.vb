' Lists 128 buffer cells through C_PageMemoryCellListIndirect and shows one ParamControl value
' from slot 1 of PAGE_RT. Reading a cell uses the PAGE_BG area in three steps.
' TransferBufferFillRead sends the address in slot 2, and TransferControlTriggerRead sends 133 in
' slot 1. TransferBufferParseRead then takes the control word from slot 1 and the cell value from
' slot 2. The write steps do nothing. BN_Sample opens a dialog that writes a new ParamControl
' selection.
Option Explicit On
Option Strict On
Public Class PageListNd50RingBuffer
    Inherits C_PageMemoryCellListIndirect

    Public Enum E_MT
        ParamControl = 1
    End Enum

    Private Structure Variable_s
        Dim ParamControl As Integer
    End Structure
    
    Private Var As Variable_s

    Public Sub New()
        MyBase.New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    Protected Overrides Sub VariablesDefines()
        LocalMappingTable = New C_NovobusMapping() {New C_NovobusMapping("ParamControl", E_MT.ParamControl)}
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' ParamControl is decoded as STRING32 into an Integer, and the same type formats it again
        ' in DisplayUpdate.
        Var.ParamControl = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.ParamControl)), C_RegisterTypes.E_DataType.STRING32)
    End Sub
    
    Public Overrides Sub VariablesInvalid()
        Var.ParamControl = 0
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        ' This is set before the base call, so the size is already 128 while the base PageInit
        ' runs. DefineRegisterSet then builds addresses 0 to 127 from it.
        CellListSize = 128
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.Factory50TraceBus

        VisibleAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 1
    End Sub

    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)

        If IsdataValid Then
            LB_ParamControl.Text = Dic.Types.IncrementsToString(Var.ParamControl, C_RegisterTypes.E_DataType.STRING32, False, 1.0)
        Else
            LB_ParamControl.Text = Dic.Types.IncrementsToString(Var.ParamControl, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
        End If

    End Sub

    Protected Overrides Sub DefineRegisterSet()
        Dim myreg As C_DescriptionBase
        DGV_Register.Rows.Clear()

        For address As Integer = 0 To CellListSize - 1
            ' Each address gets its own C_DescriptionBuffer32 bound to the dictionary.
            myreg = New C_DescriptionBuffer32(address, Dic)
            DefineRegister(address, myreg)
        Next
    End Sub

    Protected Overrides Sub TransferBufferFillRead(ByVal Address As Integer)
        ' Slot 2 of PAGE_BG carries the address on the request, and TransferBufferParseRead reads
        ' the cell value from the same slot.
        map.setData(C_NbMap.E_MI.PAGE_BG, 2, Address)
        map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub

    Protected Overrides Sub TransferControlTriggerRead()
        map.setData(C_NbMap.E_MI.PAGE_BG, 1, 133)
        map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub

    Protected Overrides Function TransferBufferParseRead(ByRef Buffer As Integer) As Boolean
        Dim control As Integer
        ' The control word and the buffer value are decoded with the data types of
        ' DescEepromControl and DescEepromBuffer.
        control = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_BG, 1), DescEepromControl.GetUsrDataType)

        Buffer = Dic.Types.Btp64ToInteger(map.getData(C_NbMap.E_MI.PAGE_BG, 2), DescEepromBuffer.GetUsrDataType)

        ' Math.Pow(2, 5) is 32, so this tests bit 5 of the control word. For example, control 37
        ' gives 37 And 32 = 32, which returns True, while control 7 gives 0, which returns False.
        Return (control And CInt(Math.Pow(2, 5))) = Math.Pow(2, 5)
    End Function

    Protected Overrides Sub TransferBufferFillWrite(ByVal Address As Integer, ByRef Data As Integer)
        ' Writing has no transfer: both write steps return at once, and TransferBufferParseWrite
        ' always reports False.
        Exit Sub
    End Sub

    Protected Overrides Sub TransferControlTriggerWrite()
        Exit Sub
    End Sub

    Protected Overrides Function TransferBufferParseWrite() As Boolean
        Return False
    End Function

    Private Sub BN_Sample_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Sample.Click
        If IsPageActive Then
            Dim descr As C_DescriptionRegister = Dic.RegisterByName("ParamControl", 0, False)
            Dim form As DialogRegisterValueFields = New DialogRegisterValueFields
            form.Configure(Dic, descr)
            form.ConnectToDevice(map, C_NbMap.E_MI.PAGE_RT, CInt(E_MT.ParamControl))
            ' The dialog starts with the current decoded value preselected.
            form.PreSelect(Var.ParamControl)
            Dim res As DialogResult = form.ShowDialogInsideWindow
            ' The dialog's selection is written to the ParamControl slot after the dialog closes,
            ' and only then is the form disposed.
            map.setData(C_NbMap.E_MI.PAGE_RT, CInt(E_MT.ParamControl), form.SelectionGet)
            form.Dispose()
        End If
    End Sub

End Class
