''' <summary>
''' Shows and edits a set of registers that the device maps directly into the PAGE_BG protocol
''' object, one subindex per grid row. Rows are bound through DefineRegisterDirect or
''' DefineXramDirect, which map row N to subindex N + 1 using the cell's address and size. A send
''' then fetches the values, and DisplayUpdate converts each returned value into the row's read
''' column. Writes go the other way: WriteParamSys copies pending write values into the same
''' subindices before a send. Load and Save exchange values with an ND4 parameter file by matching
''' register names to rows.
''' </summary>
Public Class C_PageMemCellListDirect
    Inherits C_PageMemoryCellListBase
#Region "Declaration"
    Protected FirstParamSys As Int32
#End Region
#Region "Methods"
#Region "Public"
#Region "Constructor"
    Public Sub New()
    End Sub
#End Region
#End Region
#Region "protected"
#Region "Framework"
    ''' <summary>
    ''' Builds the rows, and with them the subindex mappings, before the first send, so the request
    ''' already covers every defined register.
    ''' </summary>
    Protected Overrides Sub PageConfigure()
        DefineRegisterSet()
        Map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub

    ''' <summary>
    ''' Runs only when the last PAGE_BG transfer delivered valid data; the IsDataValid argument is
    ''' not consulted. Subindex 1 feeds row 0, subindex 2 feeds row 1, and so on.
    ''' </summary>
    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)
        Dim RowIndex As Int32
        Dim SubIndex As Int32
        Dim Value As Int32

        If (Map.IsDataValid(C_NbMap.E_MI.PAGE_BG)) Then
            For SubIndex = 1 To Map.GetSubIndices(C_NbMap.E_MI.PAGE_BG)
                'Convert subindex to rowindex
                RowIndex = SubIndex - 1
                ' A row with no cell object was mapped by raw address, so its bytes are read as
                ' HEX16; otherwise the cell's user data type drives the conversion.
                If (IsNothing(MemoryCellList(RowIndex))) Then
                    'Register define by address
                    Value = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, SubIndex), C_RegisterTypes.E_DataType.HEX16)
                Else
                    'Register defined by name
                    Value = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_BG, SubIndex), MemoryCellList(RowIndex).GetUsrDataType)
                End If
                'Display value
                SetReadValue(RowIndex, Value)
            Next
        End If
    End Sub

    ''' <summary>
    ''' Binds a described register to a row and maps it into PAGE_BG at subindex RowIndex + 1, e.g.
    ''' row 4 uses subindex 5; the object size comes from the register's own byte size.
    ''' </summary>
    Protected Sub DefineRegisterDirect(ByVal RowIndex As Int32, ByRef RegDesc As C_DescriptionBase)
        Dim SubIndex As Int32

        SubIndex = RowIndex + 1

        'Define register
        DefineRegister(RowIndex, RegDesc)

        'Allocate subindex
        Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_BG, SubIndex)
        Map.setObj(C_NbMap.E_MI.PAGE_BG, SubIndex, _
            MemoryCellList(RowIndex).GetAddress, _
            MemoryCellList(RowIndex).GetByteSize)
    End Sub
    ''' <summary>
    ''' Uses the same row-to-subindex mapping as DefineRegisterDirect, but for an XRAM cell given by
    ''' name and address; the mapped size is always ND_XWORD instead of the cell's byte size.
    ''' </summary>
    Protected Sub DefineXramDirect(ByVal RowIndex As Int32, ByVal Name As String, ByVal Address As Int32)
        Dim SubIndex As Int32
        SubIndex = RowIndex + 1
        'Define xram regiser
        DefineRegister(RowIndex, New C_DescriptionXram(Address, Name))

        'Allocate subindex
        Map.SubIndexAllocate(C_NbMap.E_MI.PAGE_BG, SubIndex)
        Map.setObj(C_NbMap.E_MI.PAGE_BG, SubIndex, _
            MemoryCellList(RowIndex).GetAddress, _
            C_NbMap.E_ObjSize.ND_XWORD)
    End Sub
    ''' <summary>
    ''' Stages only rows that hold a pending write value; other rows leave their subindex data
    ''' untouched. Nothing reaches the device until the caller sends PAGE_BG.
    ''' </summary>
    Protected Sub WriteParamSys()
        Dim RowIndex As Int32
        Dim SubIndex As Int32
        Dim Value As Int32
        'Write data
        For RowIndex = 0 To MemoryCellList.Length - 1
            SubIndex = RowIndex + 1
            If (HaveWriteValue(RowIndex)) Then
                Value = GetWriteValue(RowIndex)
                Map.setData(C_NbMap.E_MI.PAGE_BG, SubIndex, Value)
            End If
        Next
    End Sub
#End Region
#End Region
#Region "private"
    ''' <summary>
    ''' Redefines the registers before sending, so the read request matches the current row layout.
    ''' </summary>
    Private Sub TSMI_Read_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Read.Click
        DefineRegisterSet()
        Map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub
    Private Sub TSMI_Write_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Write.Click
        WriteParamSys()
        Map.send(C_NbMap.E_MI.PAGE_BG)
    End Sub

    ''' <summary>
    ''' Entry 0 of RegParamSys is skipped. File entries whose name matches no row (index below 0)
    ''' are ignored; matches become pending write values, not device writes, and the checksum is
    ''' recalculated afterwards.
    ''' </summary>
    Private Sub TSMI_Load_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Load.Click
        Dim FileDialog As New OpenFileDialog

        Dim FileNd4 As C_FileND4
        Dim Index As Int32
        Dim RegName As String
        Dim RowIndex As Int32
        FileDialog.Filter = "ND40 Parameter (*.ND4)|*.ND4"
        If (FileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FileNd4 = New C_FileND4(Dic, Explorer)
            FileNd4.Read(FileDialog.FileName, True)
            For Index = 1 To FileNd4.RegParamSys.Length - 1
                RegName = FileNd4.RegParamSys(Index).Description.GetName
                RowIndex = GetRowIndexFromName(RegName)
                If (0 <= RowIndex) Then
                    SetWriteValue(RowIndex, FileNd4.RegParamSys(Index).Value)
                End If
            Next
            'Update checksum
            CalculateChecksum()
        End If
    End Sub
    ''' <summary>
    ''' Starts from a reset, prepared parameter set stamped with the device id and software version.
    ''' It then overwrites only the entries whose names match a row, using that row's last read
    ''' value; entry 0 is skipped.
    ''' </summary>
    Private Sub TSMI_Save_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Save.Click
        Dim FileDialog As New SaveFileDialog
        Dim FileNd4 As C_FileND4
        Dim Index As Int32
        Dim RegName As String
        Dim RowIndex As Int32

        FileDialog.Filter = "ND40 Parameter (*.ND4)|*.ND4"

        If (FileDialog.ShowDialog(Me) = Windows.Forms.DialogResult.OK) Then
            FileNd4 = New C_FileND4(Dic, Explorer)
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
End Class
