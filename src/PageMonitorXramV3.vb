''' <summary>
''' Shows sixteen consecutive X-RAM addresses starting at XramAddressFirst, which begins at 0.
''' RowConfigure gives each row its own C_DescriptionXram, a bracketed name, grid cells and a map
''' entry. Picking an address on any row in EditName moves the whole block, then rebuilds and stores
''' every row. Valid values are formatted by the row's display type, invalid ones as undefined.
''' </summary>
Public Class PageMonitorXramV3
    Inherits C_PageMonitorBaseV3

#Region "declaration"
    ''' <summary>
    ''' Address of row 0; row n shows XramAddressFirst + n.
    ''' </summary>
    Protected XramAddressFirst As Integer
#End Region

#Region "construction"
    Public Sub New()
        TSMI_Properties.Enabled = False
        TSMI_DeleteRegister.Enabled = False
    End Sub
#End Region

#Region "overrides"
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        Dim Head(3) As String
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        SetItems(16)
        PageContentsId = C_PageBase.E_PageContents.RegisterXram
        VisibleAtSoftwareVersion = 1
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.EXPERT
    End Sub
#End Region

#Region "big construction"
    Public Sub Configure(ByVal Enumeration As Integer)
        NameCreate("X-RAM", Enumeration)
    End Sub
#End Region

#Region "detail construction"
    Protected Overrides Sub RowConfigure(ByRef Row As RowData_t)
        Dim XramAddress As Integer
        Dim CellCollection As DataGridViewCellCollection
        Dim SubIndex As Integer
        Dim NbMaxItem As Integer
        Dim NameRow As String
        Try
            SubIndex = Row.Index
            ' Map slots are one-based: row 0 uses slot 1, row 15 uses slot 16.
            NbMaxItem = SubIndex + 1
            XramAddress = XramAddressFirst + SubIndex
            ' Zero-padded to at least three digits: 5 gives "[005]", 1234 gives "[1234]".
            NameRow = "[" & XramAddress.ToString("000") & "]"
            ' The description is rebuilt from the address on every call, so nothing the row held
            ' before survives.
            Row.RowDesc = New C_PageRegisterRow
            Row.RowDesc.ClassOfContents = C_PageRegisterRow.E_ItemClass.DataFromDevice
            Row.RowDesc.TextToDisplay = NameRow
            Row.RowDesc.NameOfRegister = NameRow
            Row.RegDesc = New C_DescriptionXram(XramAddress, Nothing)
            CellCollection = DGV_Register.Rows(SubIndex).Cells
            CellCollection(0).Value = Row.RowDesc.NameOfRegister
            CellCollection(1).Value = My.Resources.IoClassBuffer
            CellCollection(2).Style.Alignment = DataGridViewContentAlignment.MiddleRight
            CellCollection(2).Style.Font = DGV_Register.Columns(2).DefaultCellStyle.Font
            CellCollection(2).Value = String.Empty
            CellCollection(3).Value = Dic.Types.GetUnitName(Row.RegDesc.GetUsrDataType)
            ' As the base page does: Mono draws no wrapped text in a row without room for the padding.
            DGV_Register.Rows(SubIndex).Height = DGV_Register.Rows(SubIndex).GetPreferredHeight(SubIndex, DataGridViewAutoSizeRowMode.AllCells, True) + CellCollection(3).Style.Padding.Vertical
            ' Called with the slot number before setObj writes to that slot.
            NbMapResize(NbMaxItem)
            Map.setObj(C_NbMap.E_MI.PAGE_RT, NbMaxItem, Row.RegDesc.GetAddress, C_NbMap.E_ObjSize.ND_XWORD)
        Catch ex As Exception
            Dic.Log(GetPageName & ": change register error (" & Row.Index.ToString & "). (" & ex.Message & ")")
        End Try
    End Sub

    Protected Overrides Sub DisplayRowValid(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        ' Display types other than Hex, Raw and Usr leave the value cell as it was.
        Select Case Row.DisplayType
            Case DisplayType.Hex
                CreateValueTextHex(Row, Cells)
            Case DisplayType.Raw
                CreateValueTextRaw(Row, Cells)
            Case DisplayType.Usr
                CreateValueTextScaled(Row, Cells)
        End Select
    End Sub

    Protected Overrides Sub DisplayRowInvalid(ByRef Row As RowData_t, ByRef Cells As DataGridViewCellCollection)
        CreateValueTextUndefined(Row, Cells)
    End Sub
#End Region

#Region "register"
    Protected Overrides Sub EditName(ByRef Row As RowData_t)
        Dim Dialog As DialogXramAddress
        Dim RegDsc As C_DescriptionBase
        Dim FirstAddress As Integer
        Dim Result As DialogResult
        Dialog = New DialogXramAddress
        ' The dialog receives the row's current description and this page.
        Result = Dialog.ShowDialog(Row.RegDesc, Me)

        If Result = DialogResult.OK Then
            RegDsc = Dialog.SelectionGet
            Row.RowDesc.NameOfRegister = RegDsc.GetName
            ' Picking an address on any row shifts the whole block so that this row lands on it.
            ' For example, picking 200 on row 3 gives a first address of 197, so the rows cover
            ' 197 to 212. An address below the row index starts the block at 0 instead.
            FirstAddress = RegDsc.GetAddress - Row.Index
            If FirstAddress < 0 Then FirstAddress = 0
            XramAddressFirst = FirstAddress
            ' Every row is rebuilt from the new first address and stored, not only the one edited.
            For Each Row In RowTab
                RowConfigure(Row)
                StoreRegister(Row)
            Next
        End If
        ' Disposed whatever the result, after the selection has been read.
        Dialog.Dispose()
    End Sub

#End Region


End Class
