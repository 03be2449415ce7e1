' A grid page shows one memory cell per row, with columns for name, four-digit hex address, read
' value, write value and unit. Derived pages override DefineRegisterSet and call DefineRegister
' row by row, so MemoryCellList and the grid rows share the same indexes. The value methods
' convert between integers and cell text through Dic.Types, using the descriptor's raw data type
' when IsFields is set, its user data type otherwise, and HEX16 when the descriptor is Nothing.
' Paste, delete and cell edits change the write column and then call the overridable
' CalculateChecksum.
Option Strict On
Imports System.IO

Public Class C_PageMemoryCellListBase
    Inherits C_PageBase

    ''' <summary>
    ''' Entry i describes grid row i, and the value methods index both with the same RowIndex. A
    ''' Nothing entry gives a row with a blank name and address that is treated as HEX16.
    ''' </summary>
    Protected MemoryCellList As C_DescriptionBase()

    Public Sub New()
        InitializeComponent()
    End Sub

    Protected Overridable Sub DefineRegisterSet()

    End Sub

    ''' <summary>
    ''' RowIndex must equal the current row count, because Rows.Add appends a row and the code then
    ''' addresses Rows(RowIndex). Calls with 0, 1, 2 grow the array to three entries and add three
    ''' rows, while a skipped or repeated index leaves the array and the grid out of step.
    ''' </summary>
    Protected Sub DefineRegister(ByVal RowIndex As Integer, ByRef RegDesc As C_DescriptionBase)
        ReDim Preserve MemoryCellList(RowIndex)
        MemoryCellList(RowIndex) = RegDesc
        DGV_Register.Rows.Add()
        With DGV_Register.Rows(RowIndex)
            .Cells(0).Value = GetName(RowIndex)
            ' The address is written as four uppercase hex digits, so 255 becomes "00FF", which
            ' GetAddress parses back to 255.
            .Cells(1).Value = If(IsNothing(RegDesc), "", MemoryCellList(RowIndex).GetAddress.ToString("X4"))
            .Cells(2).Value = ""
            .Cells(3).Value = ""
            ' The unit column follows the same three-way type choice that the read and write value
            ' methods use.
            If IsNothing(RegDesc) Then
                DGV_Register.Rows(RowIndex).Cells(4).Value = Dic.Types.GetUnitName(C_RegisterTypes.E_DataType.HEX16)
            ElseIf RegDesc.IsFields Then
                DGV_Register.Rows(RowIndex).Cells(4).Value = RegDesc.GetRawUnitName
            Else
                DGV_Register.Rows(RowIndex).Cells(4).Value = RegDesc.GetUsrUnitName
            End If
        End With

    End Sub

    Protected Function GetName(ByVal RowIndex As Integer) As String

        If IsNothing(MemoryCellList(RowIndex)) Then
            Return ""
        Else
            Return MemoryCellList(RowIndex).GetName
        End If

    End Function

    ''' <summary>
    ''' A linear scan of the name column returns the first match, so duplicate names resolve to the
    ''' lowest row, and it returns -1 when nothing matches. Rows from Nothing descriptors hold "",
    ''' so an empty SearchName matches the first of them.
    ''' </summary>
    Protected Function GetRowIndexFromName(ByVal SearchName As String) As Integer

        For RowIndex As Integer = 0 To DGV_Register.Rows.Count - 1
            If IsNothing(DGV_Register.Rows(RowIndex).Cells(0).Value) Then Continue For
            Dim CellName As String = DGV_Register.Rows(RowIndex).Cells(0).Value.ToString
            If SearchName = CellName Then Return RowIndex
        Next

        Return -1

    End Function

    ''' <summary>
    ''' Returns -1 for an empty cell or for any text that fails to parse as hex. For example "00FF"
    ''' gives 255.
    ''' </summary>
    Protected Function GetAddress(ByVal RowIndex As Integer) As Integer

        Try
            If IsNothing(DGV_Register.Rows(RowIndex).Cells(1).Value) Then Return -1
            Dim valstr As String = DGV_Register.Rows(RowIndex).Cells(1).Value.ToString
            If String.IsNullOrEmpty(valstr) Then Return -1
            Return Integer.Parse(valstr, Globalization.NumberStyles.AllowHexSpecifier)
        Catch ex As Exception
            Return -1
        End Try

    End Function

    Protected Sub SetReadValue(ByVal RowIndex As Integer, ByVal Value As Integer)

        Dim RegDesc As C_DescriptionBase = MemoryCellList(RowIndex)

        If IsNothing(RegDesc) Then
            DGV_Register.Rows(RowIndex).Cells(2).Value = Dic.Types.IncrementsToString(Value, C_RegisterTypes.E_DataType.HEX16, False, 1.0)
        ElseIf RegDesc.IsFields Then
            DGV_Register.Rows(RowIndex).Cells(2).Value = Dic.Types.IncrementsToString(Value, RegDesc.GetRawDataType, False, 1.0)
        Else
            DGV_Register.Rows(RowIndex).Cells(2).Value = Dic.Types.IncrementsToString(Value, RegDesc.GetUsrDataType, False, 1.0)
        End If

    End Sub

    ''' <summary>
    ''' An empty read cell returns 0 without parsing, and the type choice matches the one
    ''' SetReadValue used to format the text.
    ''' </summary>
    Protected Function GetReadValue(ByVal RowIndex As Integer) As Integer

        Dim valint As Integer
        Dim valstr As String

        If IsNothing(DGV_Register.Rows(RowIndex).Cells(2).Value) Then Return 0
        valstr = DGV_Register.Rows(RowIndex).Cells(2).Value.ToString
        Dim RegDesc As C_DescriptionBase = MemoryCellList(RowIndex)

        If IsNothing(RegDesc) Then
            Dic.Types.StringToIncrements(valstr, C_RegisterTypes.E_DataType.HEX16, valint, 1.0)
        ElseIf RegDesc.IsFields Then
            Dic.Types.StringToIncrements(valstr, RegDesc.GetRawDataType, valint, 1.0)
        Else
            Dic.Types.StringToIncrements(valstr, RegDesc.GetUsrDataType, valint, 1.0)
        End If

        Return valint

    End Function

    Protected Sub SetWriteValue(ByVal RowIndex As Integer, ByVal Value As Integer)

        Dim RegDesc As C_DescriptionBase = MemoryCellList(RowIndex)

        If IsNothing(RegDesc) Then
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(Value, C_RegisterTypes.E_DataType.HEX16, False, 1.0)
        ElseIf RegDesc.IsFields Then
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(Value, RegDesc.GetRawDataType, False, 1.0)
        Else
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(Value, RegDesc.GetUsrDataType, False, 1.0)
        End If

    End Sub

    ''' <summary>
    ''' The text goes through the integer form and back, so the cell always holds the formatting of
    ''' the row's data type rather than the raw pasted or typed text.
    ''' </summary>
    Protected Sub SetWriteValue(ByVal RowIndex As Integer, ByVal Text As String)

        Dim RegDesc As C_DescriptionBase = MemoryCellList(RowIndex)
        Dim valint As Integer

        If IsNothing(RegDesc) Then
            Dic.Types.StringToIncrements(Text, C_RegisterTypes.E_DataType.HEX16, valint, 1.0)
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(valint, C_RegisterTypes.E_DataType.HEX16, False, 1.0)
        ElseIf RegDesc.IsFields Then
            Dic.Types.StringToIncrements(Text, RegDesc.GetRawDataType, valint, 1.0)
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(valint, RegDesc.GetRawDataType, False, 1.0)
        Else
            Dic.Types.StringToIncrements(Text, RegDesc.GetUsrDataType, valint, 1.0)
            DGV_Register.Rows(RowIndex).Cells(3).Value = Dic.Types.IncrementsToString(valint, RegDesc.GetUsrDataType, False, 1.0)
        End If

    End Sub

    ''' <summary>
    ''' Sets the cell to Nothing, whereas the Delete menu sets "". HaveWriteValue reports False for
    ''' both.
    ''' </summary>
    Protected Sub ResetWriteValue(ByVal RowIndex As Integer)
        DGV_Register.Rows(RowIndex).Cells(3).Value = Nothing
    End Sub

    Protected Function GetWriteValue(ByVal RowIndex As Integer) As Integer

        Dim valint As Integer
        Dim valstr As String

        If IsNothing(DGV_Register.Rows(RowIndex).Cells(3).Value) Then Return 0
        valstr = DGV_Register.Rows(RowIndex).Cells(3).Value.ToString
        Dim RegDesc As C_DescriptionBase = MemoryCellList(RowIndex)

        If IsNothing(RegDesc) Then
            Dic.Types.StringToIncrements(valstr, C_RegisterTypes.E_DataType.HEX16, valint, 1.0)
        ElseIf RegDesc.IsFields Then
            Dic.Types.StringToIncrements(valstr, RegDesc.GetRawDataType, valint, 1.0)
        Else
            Dic.Types.StringToIncrements(valstr, RegDesc.GetUsrDataType, valint, 1.0)
        End If

        Return valint

    End Function

    ''' <summary>
    ''' Hook that runs after a paste, a delete or a cell edit, and it does nothing unless a derived
    ''' page overrides it.
    ''' </summary>
    Protected Overridable Sub CalculateChecksum()

    End Sub

    ''' <summary>
    ''' True only when the write cell holds non-empty text, so Nothing and "" both count as no
    ''' value.
    ''' </summary>
    Protected Function HaveWriteValue(ByVal RowIndex As Integer) As Boolean
        Dim s As String
        If IsNothing(DGV_Register.Rows(RowIndex).Cells(3).Value) Then
            s = Nothing
        Else
            s = DGV_Register.Rows(RowIndex).Cells(3).Value.ToString
        End If
        Return Not String.IsNullOrEmpty(s)
    End Function

    Private Sub TSMI_SelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_SelectAll.Click

        DGV_Register.SelectAll()

    End Sub

    Private Sub TSMI_Copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Copy.Click

        ' Copies the selected cells, and their tab-separated text form is what the paste handler
        ' reads back.
        Dim dataObj As DataObject = DGV_Register.GetClipboardContent()
        Clipboard.SetDataObject(dataObj)

    End Sub

    ''' <summary>
    ''' Each clipboard line is split on tabs and used only when it has exactly two fields, a name
    ''' and a value. For example "NAME&lt;tab&gt;12" sets the write value of the row named NAME, and
    ''' lines with unknown names are skipped. An exception stops the rest of the lines, but
    ''' CalculateChecksum and ResumeLayout still run.
    ''' </summary>
    Private Sub TSMI_Paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Paste.Click

        Dim item As C_CsvFields
        Dim sr As StringReader = Nothing

        SuspendLayout()
        Try
            If Clipboard.ContainsText Then

                Dim row As String
                Dim listindex As Int32

                Dim clipboardText As String = Clipboard.GetText()
                sr = New StringReader(clipboardText)
                ' Peek returns -1 once the reader is at the end of the text, so every line is
                ' read, including the last one when it has no trailing newline.
                While sr.Peek > -1
                    row = sr.ReadLine
                    item = New C_CsvFields(row, vbTab)
                    If item.Items = 2 Then
                        listindex = GetRowIndexFromName(item.Field(0))
                        If -1 < listindex Then
                            SetWriteValue(listindex, item.Field(1))
                        End If
                    End If
                End While

            End If
        Catch ex As Exception

        End Try

        CalculateChecksum()

        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Clears the write cell only for selected rows whose cell is not Nothing, and it sets "" so
    ''' the cell stays non-Nothing but counts as empty.
    ''' </summary>
    Private Sub TSMI_Delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_Delete.Click

        Try
            For index As Integer = 0 To DGV_Register.Rows.Count - 1
                If DGV_Register.Rows(index).Selected And Not IsNothing(DGV_Register.Rows(index).Cells(3).Value) Then
                    DGV_Register.Rows(index).Cells(3).Value = ""
                End If
            Next
        Catch ex As Exception

        End Try

        CalculateChecksum()

    End Sub

    ''' <summary>
    ''' Copies the menu item's Checked state onto the desired-value column's ReadOnly flag on each
    ''' click.
    ''' </summary>
    Private Sub TSMI_EditEnable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_EnableEdit.Click

        If TSMI_EnableEdit.Checked Then
            DGC_DesiredValue.ReadOnly = False
        Else
            DGC_DesiredValue.ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Recomputes after every finished cell edit, so derived checksums stay in step with values the
    ''' user typed.
    ''' </summary>
    Private Sub DGV_Register_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_Register.CellEndEdit

        CalculateChecksum()

    End Sub

End Class
