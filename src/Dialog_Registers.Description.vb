' Presents a searchable grid of registers and returns the chosen register's descriptor. Configure
' must run before PreSelect, which fills the grid using the dictionary and flags and then marks
' the previous register. Typing a pattern rescores and reorders the rows. Clicking a row resolves
' it by name, stores its address as the accepted value and keeps its descriptor for
' SelectionGetRegDesc.
Imports System.ComponentModel

Public Class DialogRegisterDescription
    Inherits C_DialogRegisterValueList

    ''' <summary>
    ''' Flag argument passed to RegisterByEnumerationIndex when the list is built.
    ''' </summary>
    Protected FlagsRequired As Integer

    ''' <summary>
    ''' Set by PreSelect and ValueChanged, and returned by SelectionGetRegDesc.
    ''' </summary>
    Protected RegDesc As C_DescriptionRegister
    
    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp, ByVal NewFlagsRequired As Integer)
        MyBase.dic = NewDictionary
        FlagsRequired = NewFlagsRequired
    End Sub

    Public Sub PreSelect(ByVal RegisterNamePrevious As String)

        RegDesc = MyBase.dic.RegisterByName(RegisterNamePrevious, 0, False)

        ' Accept and Cancel both start at the previous register's address until a row is clicked.
        MyBase.RegisterValueAccept = RegDesc.GetAddress
        MyBase.RegisterValueCancel = RegDesc.GetAddress
        Me.ListCreate(FlagsRequired)
        Me.SelectInList(RegisterNamePrevious)
        ' Shows the name here; ValueChanged later replaces it with the formatted address.
        MyBase.TB_Value.Text = RegisterNamePrevious
        MyBase.TB_Pattern.Text = RegisterNamePrevious
    End Sub

    Public Function SelectionGetRegDesc() As C_DescriptionRegister
        Return RegDesc
    End Function

#Region "Search List"

    Private Sub ListCreate(ByVal FlagsRequired As Integer)
        Dim Values(4) As String

        Me.DGV_List.SuspendLayout()

        Me.DGV_List.Rows.Clear()

        ' Counts only the rows actually added, because skipped invalid descriptors leave grid rows
        ' out of step with RegIndex.
        Dim RowIndex As Integer = 0
        Dim RegIndex As Integer

        ' Starts at index 2 and includes GetRegisterDatas itself as the last index.
        For RegIndex = 2 To MyBase.dic.GetRegisterDatas
            Dim RegDesc As C_DescriptionRegister = MyBase.dic.RegisterByEnumerationIndex(RegIndex, FlagsRequired, False)
            If RegDesc.IsValid Then

                Me.DGV_List.Rows.Add(1)
                With Me.DGV_List.Rows(RowIndex)
                    .Cells(0).Value = MyBase.dic.Types.RegisterAddressToString(RegDesc.GetAddress)
                    .Cells(1).Value = RegDesc.GetIoClassImage
                    .Cells(2).Value = RegDesc.GetName
                    .Cells(3).Value = RegDesc.GetUsrUnitName
                    .Cells(4).Value = String.Empty
                End With
                RowIndex += 1

            End If
        Next
        Me.DGV_List.ResumeLayout()

    End Sub

    Private Sub SelectInList(ByVal Name As String)
        For Each row As DataGridViewRow In Me.DGV_List.Rows
            ' Exact, case-sensitive match on the name column; the selection of other rows is left
            ' untouched.
            If (Name = row.Cells(2).Value.ToString) Then
                row.Selected = True
            End If
        Next
    End Sub

    Protected Overrides Sub PatternChanged()
        Dim Pos As Integer
        Dim Value As String
        Dim PatternLower As String
        Dim Weight As Integer = 999

        PatternLower = MyBase.TB_Pattern.Text.ToLower

        Me.DGV_List.SuspendLayout()

        ' Integer.Parse picks the mode: a numeric pattern matches the address column, otherwise
        ' Parse throws and the Catch matches the name column.
        Try
            Pos = Integer.Parse(PatternLower)

            For Each row As DataGridViewRow In Me.DGV_List.Rows
                Value = row.Cells(0).Value.ToString.ToLower
                If (Value.Contains(PatternLower)) Then
                    ' Matches get falling weights in grid order, e.g. "999" then "998", and misses
                    ' get "00", so the descending sort lifts matches to the top.
                    row.Cells(4).Value = Weight.ToString("00")
                    Weight -= 1
                Else
                    row.Cells(4).Value = "00"
                End If
            Next
        Catch ex As Exception
            For Each row As DataGridViewRow In DGV_List.Rows
                Value = row.Cells(2).Value.ToString.ToLower
                If (Value.Contains(PatternLower)) Then
                    row.Cells(4).Value = Weight.ToString("00")
                    Weight -= 1
                Else
                    row.Cells(4).Value = "00"
                End If
            Next
        End Try

        Me.DGV_List.Sort(Me.DGV_List.Columns(4), System.ComponentModel.ListSortDirection.Descending)

        ' Skipped on an empty grid, where row 0 does not exist.
        If Me.DGV_List.Rows.Count > 0 Then
            Me.DGV_List.FirstDisplayedScrollingRowIndex = 0
            Me.DGV_List.Rows(0).Selected = True
        End If

        Me.DGV_List.ResumeLayout()
    End Sub

    Protected Overrides Sub ValueChanged()
        Dim RegisterName As String

        Try
            ' With no selected row this throws, and the Catch resets the accepted value to 0 and
            ' clears the box.
            RegisterName = Me.DGV_List.SelectedRows(0).Cells(2).Value.ToString

            RegDesc = MyBase.dic.RegisterByName(RegisterName, 0, False)

            MyBase.RegisterValueAccept = RegDesc.GetAddress
            ' The address is shown formatted as an unsigned 16-bit value.
            MyBase.TB_Value.Text = MyBase.dic.Types.IncrementsToString(MyBase.RegisterValueAccept, C_RegisterTypes.E_DataType.UNSIGNED16, True, 1)
        Catch ex As Exception
            MyBase.RegisterValueAccept = 0
            MyBase.TB_Value.Text = String.Empty
        End Try

    End Sub

#End Region

#Region "Events Handles"

#Region "List button's"

    ''' <summary>
    ''' Bound to CellMouseClick, so a click on any cell updates the value. (Mono raises CellClick
    ''' before it selects the clicked row.)
    ''' </summary>
    Private Sub DGV_List_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles DGV_List.CellMouseClick
        Me.ValueChanged()
    End Sub

#End Region

#End Region

End Class
