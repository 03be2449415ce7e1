' Shows and edits the register mapping of one CAN PDO set, chosen by radio button (R1, R2, T1 or
' T2), through slots of the map's PAGE_RT table. VariablesDefines builds the name-to-slot table
' for the chosen set. VariablesUpdate decodes those slots into Var, and DisplayUpdate turns Var
' into enabled states, labels, button captions and byte-position lists. Each byte slot packs a
' register address in bits 0-11 and a byte position in bits 14-15, and the button and drop-down
' handlers write those parts back through Map.setData. Switching the radio buttons deactivates the
' page, rebuilds the table and reactivates it.
Option Strict On
Option Explicit On
Option Infer On

Imports System.Windows.Forms

Public Class PageCanEvtezaMapping
    Inherits C_PageBase

    Enum E_MT
        ExtModuleType = 1
        ParamControl
        CanPdoxId
        PdoxByte_0
        PdoxByte_1
        PdoxByte_2
        PdoxByte_3
        PdoxByte_4
        PdoxByte_5
        PdoxByte_6
        PdoxByte_7
        PdoMappingState
    End Enum

    ''' <summary>
    ''' Decoded copy of the mapped slots, filled by VariablesUpdate and zeroed by VariablesInvalid.
    ''' PdoxByte has no storage until PageInit gives it eight elements.
    ''' </summary>
    Private Structure Variable_s
        Dim ExtModuleType As Integer
        Dim ParamControl As Integer
        Dim PdoMappingState As Integer
        Dim CanPdoxId As Integer
        Dim PdoxByte() As Integer
    End Structure

    ''' <summary>
    ''' Register descriptions looked up from the eight byte slots on each valid refresh, indexed
    ''' like the slots.
    ''' </summary>
    Private RegDataTab(7) As C_DescriptionRegister
    ''' <summary>
    ''' Controls for the eight byte slots, indexed 0-7 to match the Tag values set in PageInit, so
    ''' the shared handlers can go from sender to slot.
    ''' </summary>
    Private DDB_ChooseByte(7) As ComboBox
    Private BN_ChooseRegister(7) As Button
    ''' <summary>
    ''' Set by VariablesDefines when the database has PdoMappingState; slot 12 is only in the
    ''' mapping table when this is True.
    ''' </summary>
    Private bRegisterAvailable As Boolean = False
    Private Var As Variable_s

    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Converts each raw PAGE_RT slot to an Integer using the data type it is read as. When
    ''' PdoMappingState is not mapped it is forced to 0, which keeps the re-map label hidden in
    ''' DisplayUpdate.
    ''' </summary>
    Public Overrides Sub VariablesUpdate()
        Var.ExtModuleType = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.ExtModuleType), C_RegisterTypes.E_DataType.STRING32)
        Var.ParamControl = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.ParamControl), C_RegisterTypes.E_DataType.HEX32)
        If (bRegisterAvailable = True) Then
            Var.PdoMappingState = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoMappingState), C_RegisterTypes.E_DataType.HEX32)
        Else
            Var.PdoMappingState = 0
        End If
        Var.CanPdoxId = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.CanPdoxId), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(0) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_0), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(1) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_1), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(2) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_2), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(3) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_3), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(4) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_4), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(5) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_5), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(6) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_6), C_RegisterTypes.E_DataType.HEX32)
        Var.PdoxByte(7) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.PdoxByte_7), C_RegisterTypes.E_DataType.HEX32)

    End Sub

    ''' <summary>
    ''' Zeroes every cached value. A zero byte slot decodes as address 0 with byte position 0, and
    ''' PdoxByte must already be allocated by PageInit.
    ''' </summary>
    Public Overrides Sub VariablesInvalid()
        Var.ExtModuleType = 0
        Var.ParamControl = 0
        Var.PdoMappingState = 0
        Var.CanPdoxId = 0
        Var.PdoxByte(0) = 0
        Var.PdoxByte(1) = 0
        Var.PdoxByte(2) = 0
        Var.PdoxByte(3) = 0
        Var.PdoxByte(4) = 0
        Var.PdoxByte(5) = 0
        Var.PdoxByte(6) = 0
        Var.PdoxByte(7) = 0
    End Sub

    ''' <summary>
    ''' The checked radio button chooses the PDO set (R1, R2, T1, T2) whose id and byte registers
    ''' are mapped; PdoMappingState is mapped only where the database has it.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ' Defaults to R1 when no other set is checked. For example, with Transmit2 checked the
        ' table maps CanPdoT2Id to slot 3, and PdoT2Byte_0 to PdoT2Byte_7 to slots 4 to 11.
        Dim PdoSet As String = "R1"
        If RB_Receive2.Checked Then
            PdoSet = "R2"
        ElseIf RB_Transmit1.Checked Then
            PdoSet = "T1"
        ElseIf RB_Transmit2.Checked Then
            PdoSet = "T2"
        End If
        ' Must run before VariablesUpdate, which relies on this flag to know whether slot 12 is
        ' mapped.
        bRegisterAvailable = Dic.NameIsInDataBase("PdoMappingState", False)

        Dim Table As New List(Of C_NovobusMapping)
        Table.Add(New C_NovobusMapping("ExtModuleType", E_MT.ExtModuleType))
        Table.Add(New C_NovobusMapping("ParamControl", E_MT.ParamControl))
        Table.Add(New C_NovobusMapping("CanPdo" & PdoSet & "Id", E_MT.CanPdoxId))
        For Index As Integer = 0 To 7
            Table.Add(New C_NovobusMapping("Pdo" & PdoSet & "Byte_" & Index, E_MT.PdoxByte_0 + Index))
        Next
        If bRegisterAvailable Then
            Table.Add(New C_NovobusMapping("PdoMappingState", E_MT.PdoMappingState))
        End If
        ' The new table replaces the previous one whole, so each call maps the full set of names
        ' for the current radio selection.
        LocalMappingTable = Table.ToArray()
    End Sub

    ''' <summary>
    ''' Called from the radio-button handler between PageDeactive and PageActive.
    ''' </summary>
    Private Sub UpdateMappingChanged()
        VariablesDefines()
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)

        PageContentsId = C_PageBase.E_PageContents.CanEvtezaMapping

        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 100

        ' Gives Var.PdoxByte eight elements (0 to 7). VariablesUpdate, VariablesInvalid and the
        ' handlers all index it.
        ReDim Var.PdoxByte(7)
        ' create the panel display objects

        ' Fill combobox index 1-8
        DDB_ChooseByte(0) = DDB_PDOxB0
        DDB_ChooseByte(1) = DDB_PDOxB1
        DDB_ChooseByte(2) = DDB_PDOxB2
        DDB_ChooseByte(3) = DDB_PDOxB3
        DDB_ChooseByte(4) = DDB_PDOxB4
        DDB_ChooseByte(5) = DDB_PDOxB5
        DDB_ChooseByte(6) = DDB_PDOxB6
        DDB_ChooseByte(7) = DDB_PDOxB7

        ' These Tag values are the slot index that the DropDownClosed handler reads back from its
        ' sender.
        DDB_PDOxB0.Tag = 0
        DDB_PDOxB1.Tag = 1
        DDB_PDOxB2.Tag = 2
        DDB_PDOxB3.Tag = 3
        DDB_PDOxB4.Tag = 4
        DDB_PDOxB5.Tag = 5
        DDB_PDOxB6.Tag = 6
        DDB_PDOxB7.Tag = 7

        ' Fill button index 1-8
        BN_ChooseRegister(0) = BN_PDOxB0
        BN_ChooseRegister(1) = BN_PDOxB1
        BN_ChooseRegister(2) = BN_PDOxB2
        BN_ChooseRegister(3) = BN_PDOxB3
        BN_ChooseRegister(4) = BN_PDOxB4
        BN_ChooseRegister(5) = BN_PDOxB5
        BN_ChooseRegister(6) = BN_PDOxB6
        BN_ChooseRegister(7) = BN_PDOxB7

        ' These Tag values are the slot index that the click handler reads back from its sender.
        BN_PDOxB0.Tag = 0
        BN_PDOxB1.Tag = 1
        BN_PDOxB2.Tag = 2
        BN_PDOxB3.Tag = 3
        BN_PDOxB4.Tag = 4
        BN_PDOxB5.Tag = 5
        BN_PDOxB6.Tag = 6
        BN_PDOxB7.Tag = 7

        ' Seeds each list with a single Off item. This ensures Items(0) exists when
        ' UpdateChooseByteItems first compares it, and it starts every slot at Off.
        For I = 0 To 7
            DDB_ChooseByte(I).Items.Clear()
            DDB_ChooseByte(I).Items.Add("Off")
            DDB_ChooseByte(I).SelectedIndex = 0
        Next
        ' Stays hidden until DisplayUpdate sees a nonzero PdoMappingState.
        LB_NeedReMap.Visible = False

    End Sub

    '********************************************************************
    '   Rafraichissement de l'affichage
    '********************************************************************
    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)

        ' NOTDEFINED is passed to the formatter in place of HEX32 when the data is not valid, so
        ' the id text follows data validity.
        Dim valueInvalid As C_RegisterTypes.E_DataType = C_RegisterTypes.E_DataType.HEX32
        If (IsDataValid = False) Then
            valueInvalid = C_RegisterTypes.E_DataType.NOTDEFINED
        End If

        '------------------------------------------------------------------------------------------------
        ' Visibilité des GroupeBox en fonction de l'extension existante
        '------------------------------------------------------------------------------------------------
        If (((Var.ExtModuleType) And &HF0000000L) = &HA0000000L) Then
            ' Both groups are disabled only when the top four bits of ExtModuleType equal hex A.
            ' For example, &HA0001234 disables them, while &HB0001234 enables them.
            GB_AlternativeSet.Enabled = False
            GB_RegisterMapping.Enabled = False
        Else
            GB_AlternativeSet.Enabled = True
            GB_RegisterMapping.Enabled = True
        End If

        ' Bit 31 of the id slot drives the not-active label and is masked off before the id is
        ' shown. For example, &H80000181 shows the label and formats &H181.
        LB_PdoNotActive.Visible = (((Var.CanPdoxId) And &H80000000) <> 0)
        LB_PdoId.Text = Dic.Types.IncrementsToString((Var.CanPdoxId) And &H7FFFFFFF, valueInvalid, False, 1.0)

        ' Re-map is allowed only while ParamControl holds 0 or one of the two listed values.
        BN_Remap.Enabled = ((Var.ParamControl = 0) Or (Var.ParamControl = 1146048069) Or (Var.ParamControl = 1178683724))
        LB_NeedReMap.Visible = Not (Var.PdoMappingState = 0)

        ' Byte slots are refreshed last, after the group enabling above.
        UpdateRegisterValues(IsDataValid)

    End Sub

    ''' <summary>
    ''' Fills a slot's list with one position entry per byte of the register, then Off: one entry
    ''' for 8-bit, two for 16-bit, four for 32-bit, and only Off for any other size. The list is
    ''' rebuilt only when its first item differs from the expected first entry, so a refresh with
    ''' the same size leaves it untouched. Items(0) must exist, which PageInit ensures. The item
    ''' index is the byte position stored in bits 14-15 of the slot.
    ''' </summary>
    Private Sub UpdateChooseByteItems(Register As C_DescriptionBase, Index As Integer)
        Dim BitSize As Integer
        BitSize = Register.GetBitSize()
        If (BitSize = 8) Then
            If (Not DDB_ChooseByte(Index).GetItemText(DDB_ChooseByte(Index).Items(0)) = ("B")) Then
                DDB_ChooseByte(Index).Items.Clear()
                DDB_ChooseByte(Index).Items.Add("B")
                DDB_ChooseByte(Index).Items.Add("Off")
            End If
        ElseIf (BitSize = 16) Then
            If (Not DDB_ChooseByte(Index).GetItemText(DDB_ChooseByte(Index).Items(0)) = ("B-")) Then
                DDB_ChooseByte(Index).Items.Clear()
                DDB_ChooseByte(Index).Items.Add(("B-"))
                DDB_ChooseByte(Index).Items.Add("-B")
                DDB_ChooseByte(Index).Items.Add("Off")
            End If
        ElseIf (BitSize = 32) Then
            If (Not DDB_ChooseByte(Index).GetItemText(DDB_ChooseByte(Index).Items(0)) = "B---") Then
                DDB_ChooseByte(Index).Items.Clear()
                DDB_ChooseByte(Index).Items.Add("B---")
                DDB_ChooseByte(Index).Items.Add("-B--")
                DDB_ChooseByte(Index).Items.Add("--B-")
                DDB_ChooseByte(Index).Items.Add("---B")
                DDB_ChooseByte(Index).Items.Add("Off")
            End If
        Else
            If (Not DDB_ChooseByte(Index).GetItemText(DDB_ChooseByte(Index).Items(0)) = ("Off")) Then
                DDB_ChooseByte(Index).Items.Clear()
                DDB_ChooseByte(Index).Items.Add("Off")
            End If
        End If
    End Sub

    Private Sub UpdateRegisterValues(ByVal IsDataValid As Boolean)
        Dim ByteDef As Integer
        Dim Address As Integer
        'Update Register
        If (IsDataValid = True) Then
            For I = 0 To 7
                ' Bits 14-15 hold the byte position and bits 0-11 the register address. For
                ' example, &H8123 gives position 2 and address &H123.
                ByteDef = (Var.PdoxByte(I) >> 14) And &H3
                Address = (Var.PdoxByte(I)) And &HFFF
                RegDataTab(I) = Dic.RegisterByAddress(Address, 0, False)

                BN_ChooseRegister(I).Text = RegDataTab(I).GetName()
                ToolTip.SetToolTip(BN_ChooseRegister(I), RegDataTab(I).GetDescriptionLong())

                ' A slot whose list is open is skipped, so the refresh does not replace items
                ' under the user.
                If (DDB_ChooseByte(I).DroppedDown = False) Then
                    UpdateChooseByteItems(RegDataTab(I), I)
                    ' The position is clamped to the last item, which is always Off. For example,
                    ' position 3 on an 8-bit register (items B, Off) selects index 1, Off, and the
                    ' list is then disabled.
                    DDB_ChooseByte(I).SelectedIndex = Math.Min(ByteDef, DDB_ChooseByte(I).Items.Count - 1)
                    If (CStr(DDB_ChooseByte(I).SelectedItem) = "Off") Then
                        DDB_ChooseByte(I).Enabled = False
                    Else
                        DDB_ChooseByte(I).Enabled = True
                    End If
                End If
            Next
        Else
            ' With invalid data, every slot shows a placeholder caption and its first list item.
            For I = 0 To 7
                BN_ChooseRegister(I).Text = " - - - "
                DDB_ChooseByte(I).SelectedIndex = 0
            Next
        End If

    End Sub

    ''' <summary>
    ''' Opens the register dialog for the clicked slot, configured with ObjectType 2 for receive
    ''' sets and 1 for transmit sets, and preselected with the button's current caption. On OK the
    ''' slot at 4 + index (index 3 writes slot 7) receives the bare register address. This leaves
    ''' bits 14-15 at zero, which is why the drop-down is reset to its first position.
    ''' </summary>
    Private Sub BN_x_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_PDOxB0.Click, BN_PDOxB1.Click, BN_PDOxB2.Click, BN_PDOxB3.Click, BN_PDOxB4.Click, BN_PDOxB5.Click, BN_PDOxB6.Click, BN_PDOxB7.Click

        Dim ObjectType As Integer
        If (Me.IsPageActive = True) Then
            Dim Bt As Button = CType(sender, Button)
            Dim ButtonIndex As Integer = CInt(Bt.Tag)

            If (RB_Receive1.Checked Or RB_Receive2.Checked) Then
                ObjectType = 2
            Else
                ObjectType = 1
            End If


            Dim Dlg As New DialogRegisterDescription
            Dim Reg As C_DescriptionBase
            Dim Result As DialogResult

            Dlg.Configure(Dic, ObjectType)
            Dlg.PreSelect(BN_ChooseRegister(ButtonIndex).Text)
            Result = Dlg.ShowDialogInsideWindow()

            If (Result = DialogResult.OK) Then
                Reg = CType(Dlg.SelectionGetRegDesc(), C_DescriptionBase)
                UpdateChooseByteItems(Reg, ButtonIndex)

                DDB_ChooseByte(ButtonIndex).SelectedIndex = 0
                Map.setData(C_NbMap.E_MI.PAGE_RT, 4 + ButtonIndex, Reg.GetAddress())
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes the chosen byte position back into the slot. Choosing Off writes 0, which also clears
    ''' the register address. Otherwise the low 14 bits of the cached value are kept and the item
    ''' index is placed in bits 14-15; for example, cached &amp;H0123 with index 1 writes
    ''' &amp;H4123.
    ''' </summary>
    Private Sub DDB_PDOxBx_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles DDB_PDOxB0.DropDownClosed, DDB_PDOxB1.DropDownClosed, DDB_PDOxB2.DropDownClosed, DDB_PDOxB3.DropDownClosed, DDB_PDOxB4.DropDownClosed, DDB_PDOxB5.DropDownClosed, DDB_PDOxB6.DropDownClosed, DDB_PDOxB7.DropDownClosed
        Dim ByteDef As Integer
        Dim Value As Integer

        If (Me.IsPageActive = True) Then
            Dim CB As ComboBox = CType(sender, ComboBox)
            Dim CBIndex As Integer = CInt(CB.Tag)
            ' SelectedIndex is -1 when nothing is selected, and then nothing is written.
            If (DDB_ChooseByte(CBIndex).SelectedIndex >= 0) Then
                If (CStr(DDB_ChooseByte(CBIndex).SelectedItem) = "Off") Then
                    Map.setData(C_NbMap.E_MI.PAGE_RT, 4 + CBIndex, 0)
                Else
                    ByteDef = ((CB.SelectedIndex) And &H3) << 14
                    Value = (Var.PdoxByte(CBIndex)) And &H3FFF
                    Map.setData(C_NbMap.E_MI.PAGE_RT, 4 + CBIndex, Value + ByteDef)

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes a fixed command value into ParamControl. The button's enabled state is later taken
    ''' from ParamControl in DisplayUpdate.
    ''' </summary>
    Private Sub BN_Remap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BN_Remap.Click
        If (Me.IsPageActive = True) Then
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.ParamControl, &H504D4150)
        End If
    End Sub

    ''' <summary>
    ''' Any change of PDO set deactivates the page, rebuilds the mapping table for the new set and
    ''' reactivates it. Nothing happens while the page is not active.
    ''' </summary>
    Private Sub RB_ReceiveAndTransmit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Receive1.CheckedChanged, RB_Receive2.CheckedChanged, RB_Transmit1.CheckedChanged, RB_Transmit2.CheckedChanged
        If (Me.IsPageActive = True) Then
            Me.PageDeactive()
            Me.UpdateMappingChanged()
            Me.PageActive()
        End If
    End Sub

End Class
