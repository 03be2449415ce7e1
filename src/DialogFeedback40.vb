''' <summary>
''' A dialog that lists the feedback entries from dic, filters them by the extension module, lets
''' the user narrow them with a pattern, and stores the chosen info number in RegisterValueAccept.
''' PreSelect must be called first: it sets the module and the accept and cancel values, builds the
''' list and selects the previous entry. Typing a pattern writes a rank into column 4 and sorts by
''' it. Clicking a row or changing the selection calls ValueChanged, which reads the number back
''' from column 0.
''' </summary>
Public Class DialogFeedback40
    Inherits C_DialogRegisterValueList

    ''' <summary>
    ''' Bit mask that PlausibilityTest reads, so it is set before ListCreate runs.
    ''' </summary>
    Dim ExtensionModule As Integer

    Public Sub PreSelect(ByVal FeedbackInfoPrevious As Integer, ByVal NewExtensionModule As Integer)
        ExtensionModule = NewExtensionModule
        RegisterValueAccept = FeedbackInfoPrevious
        RegisterValueCancel = FeedbackInfoPrevious
        ListCreate()
        ' Matches the three-digit text of column 0, for example 7 becomes "007".
        SelectInList(FeedbackInfoPrevious.ToString("000"))
        TB_Value.Text = dic.FeedbackByInfo(FeedbackInfoPrevious).GetName()
        TB_Pattern.Text = dic.FeedbackByInfo(FeedbackInfoPrevious).GetName()
    End Sub

    Private Sub ListCreate()
        Dim FeedbackData As C_FeedbackData
        Dim RegisterIndex, RowIndex As Integer

        DGV_List.SuspendLayout()

        DGV_List.Rows.Clear()

        RowIndex = 0
        ' RowIndex is counted separately because entries that fail the tests add no row.
        For RegisterIndex = 0 To dic.GetFeedbacks() - 1
            FeedbackData = dic.FeedbackByEnumerationIndex(RegisterIndex)
            If FeedbackData.IsValid And PlausibilityTest(FeedbackData) Then
                DGV_List.Rows.Add(1)
                DGV_List.Rows.Item(RowIndex).Cells(0).Value = FeedbackData.GetParameter.FeedbackInfo.ToString("000")
                DGV_List.Rows.Item(RowIndex).Cells(1).Value = FeedbackData.GetDevice()
                DGV_List.Rows.Item(RowIndex).Cells(2).Value = FeedbackData.GetName()
                DGV_List.Rows.Item(RowIndex).Cells(3).Value = FeedbackData.GetClassImage()
                ' The rank column stays empty until PatternChanged fills it.
                DGV_List.Rows.Item(RowIndex).Cells(4).Value = String.Empty
                DGV_List.AutoResizeRow(RowIndex)
                RowIndex = RowIndex + 1
            End If
        Next RegisterIndex

        DGV_List.ResumeLayout()
    End Sub

    Protected Overrides Sub PatternChanged()
        ' Each match takes the current Hit and lowers it, so the first match gets "99" and the
        ' second "98". Non-matches get "00", which sinks them in the descending sort while matches
        ' keep their list order.
        Dim Hit As Integer = 99
        Dim Pattern As String
        Dim RowType As String
        Dim RowName As String
        Dim RegisterIndexPattern As Integer
        Dim Row As DataGridViewRow

        Pattern = TB_Pattern.Text.ToLower

        DGV_List.SuspendLayout()

        Try
            ' If the pattern parses as a number, rows match on their info number, so "12" hits
            ' "012" and "112". Otherwise Parse throws and the Catch branch matches the device and
            ' name text instead.
            RegisterIndexPattern = Integer.Parse(Pattern)

            For Each Row In DGV_List.Rows
                RowName = Row.Cells(0).Value.ToString.ToLower
                If RowName.Contains(Pattern) Then
                    Row.Cells(4).Value = Hit.ToString("00")
                    Hit = Hit - 1
                Else
                    Row.Cells(4).Value = "00"
                End If
            Next Row

        Catch ex As Exception

            For Each Row In DGV_List.Rows
                RowType = Row.Cells(1).Value.ToString.ToLower
                RowName = Row.Cells(2).Value.ToString.ToLower
                If RowType.Contains(Pattern) Or RowName.Contains(Pattern) Then
                    Row.Cells(4).Value = Hit.ToString("00")
                    Hit = Hit - 1
                Else
                    Row.Cells(4).Value = "00"
                End If
            Next Row

        End Try

        ' The sort compares strings, but two-digit ranks order the same way as numbers.
        DGV_List.Sort(DGV_List.Columns(4), System.ComponentModel.ListSortDirection.Descending)
        If (DGV_List.Rows.Count > 0) Then
            DGV_List.FirstDisplayedScrollingRowIndex = 0
            DGV_List.Rows(0).Selected = True
        End If
        DGV_List.ResumeLayout()
    End Sub

    Protected Overrides Sub ValueChanged()
        Dim Text As String

        Try
            Text = DGV_List.SelectedRows(0).Cells(1).Value.ToString
            ' With no row selected this throws, and the Catch branch resets the result to 0.
            RegisterValueAccept = Integer.Parse(DGV_List.SelectedRows(0).Cells(0).Value.ToString)
            TB_Value.Text = DGV_List.SelectedRows(0).Cells(1).Value.ToString + ", " + DGV_List.SelectedRows(0).Cells(2).Value.ToString
        Catch ex As Exception
            RegisterValueAccept = 0
            TB_Value.Text = String.Empty
        End Try
    End Sub

    Private Sub SelectInList(ByVal FeedbackInfoText As String)
        Dim Row As DataGridViewRow
        For Each Row In DGV_List.Rows
            If FeedbackInfoText = Row.Cells(0).Value.ToString Then
                Row.Selected = True
            End If
        Next Row
    End Sub

    Private Function PlausibilityTest(ByVal FeedbackData As C_FeedbackData) As Boolean
        With FeedbackData.GetParameter
            Select Case .FeedbackSystem
                Case 11
                    ' Feedback systems 11 and 12 are listed only when bits 29 and 28 of the module
                    ' read 1 and 0. All other systems always pass.
                    If (ExtensionModule And &H30000000) <> &H20000000 Then
                        Return False
                    End If
                Case 12
                    If (ExtensionModule And &H30000000) <> &H20000000 Then
                        Return False
                    End If
            End Select
        End With
        Return True
    End Function

    ''' <summary>
    ''' Also on SelectionChanged: under Mono a click raises CellClick before it selects the row.
    ''' </summary>
    Private Sub DGV_List_CellContentClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DGV_List.CellClick, DGV_List.SelectionChanged
        ValueChanged()
    End Sub
End Class
