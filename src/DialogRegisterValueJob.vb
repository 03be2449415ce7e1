''' <summary>
''' Lets the user pick a job mode as a register value: the grid lists the valid modes of the
''' configured environment by number and name, and the chosen mode's number becomes
''' RegisterValueAccept. Configure must run before PreSelect, which builds the list, selects the
''' previous mode's row and shows its name. Typing a pattern scores rows in column 2 and sorts
''' matches to the top, and a click takes the selected row's name and looks the mode up by it.
''' </summary>
Public Class DialogRegisterValueJob
    Inherits ZentaZo.C_DialogRegisterValueList
    Private JobModeEnvironment As Integer

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp, ByVal NewEnvironment As Integer)

        dic = NewDictionary
        JobModeEnvironment = NewEnvironment

    End Sub

    Public Sub PreSelect(ByVal RegisterDataPrevious As Integer)

        RegisterValueAccept = RegisterDataPrevious
        RegisterValueCancel = RegisterDataPrevious
        ListCreate()
        SelectInList(RegisterValueAccept)
        Dim mode As C_JobModeData
        mode = dic.JobModeByNumber(RegisterValueAccept, JobModeEnvironment)
        TB_Pattern.Text = mode.GetName
        TB_Value.Text = mode.GetName

    End Sub

    ''' <summary>
    ''' Scans enumeration indexes 1 to 127 and keeps valid modes whose environment mask shares a bit
    ''' with JobModeEnvironment; cpt points at the row just added. Numbers are zero-padded to three
    ''' digits.
    ''' </summary>
    Private Sub ListCreate()

        Dim jobMode As C_JobModeData
        Dim jobNumber As Integer

        DGV_List.SuspendLayout()
        DGV_List.Rows.Clear()
        Dim cpt As Integer = 0
        For jobNumber = 1 To 127
            jobMode = dic.JobModeByEnumerationIndex(jobNumber)
            If (jobMode.IsValid And Not ((jobMode.GetEnvironment And JobModeEnvironment) = 0)) Then
                DGV_List.Rows.Add(1)
                DGV_List.Rows(cpt).Cells(0).Value = jobMode.GetNumber.ToString("000")
                DGV_List.Rows(cpt).Cells(1).Value = jobMode.GetName
                DGV_List.Rows(cpt).Cells(2).Value = String.Empty
                cpt += 1
            End If
        Next
        DGV_List.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Selects each row whose number text parses to Value, without clearing an earlier selection.
    ''' </summary>
    Private Sub SelectInList(ByVal Value As Integer)

        Dim row As DataGridViewRow

        For Each row In DGV_List.Rows
            If (Value = Integer.Parse(row.Cells(0).Value.ToString)) Then
                row.Selected = True
            End If
        Next


    End Sub

    Protected Overloads Overrides Sub ValueSelectedExtract()

        Dim mode As C_JobModeData

        mode = dic.JobModeByName(TB_Value.Text, JobModeEnvironment)

        RegisterValueAccept = mode.GetNumber

    End Sub

    Protected Overridable Overloads Sub ValueCancelCancelExtract()

        Dim mode As C_JobModeData

        mode = dic.JobModeByNumber(RegisterValueCancel, JobModeEnvironment)

        RegisterValueAccept = mode.GetNumber

    End Sub

    ''' <summary>
    ''' A pattern that parses as an integer is matched against the number column, any other against
    ''' the name, case-insensitively. Matches score 200, 199, 198 in current row order and others
    ''' "00", so the descending text sort puts matches first in their old order; at most 127 rows
    ''' keeps the lowest score at "074", still above "00". For pattern 12, rows 012, 112 and 120
    ''' would score 200, 199 and 198.
    ''' </summary>
    Protected Overloads Overrides Sub PatternChanged()

        Dim idx As Integer
        Dim value As Integer = 200
        Dim candidateString As String
        Dim patternString = TB_Pattern.Text.ToLower()
        Dim row As DataGridViewRow

        Try

            idx = Integer.Parse(patternString)

            For Each row In DGV_List.Rows

                candidateString = row.Cells(0).Value.ToString.ToLower()

                If (candidateString.Contains(patternString)) Then
                    row.Cells(2).Value = value.ToString("000")
                    value -= 1
                Else
                    row.Cells(2).Value = "00"
                End If
            Next

        Catch ex As Exception

            For Each row In DGV_List.Rows

                candidateString = row.Cells(1).Value.ToString.ToLower()

                If (candidateString.Contains(patternString)) Then
                    row.Cells(2).Value = value.ToString("000")
                    value -= 1
                Else
                    row.Cells(2).Value = "00"
                End If
            Next
        End Try

        DGV_List.Sort(DGV_List.Columns(2), System.ComponentModel.ListSortDirection.Descending)
        If (DGV_List.Rows.Count > 0) Then
            DGV_List.FirstDisplayedScrollingRowIndex = 0
            DGV_List.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the name in the first selected row; if any step fails, the accepted value becomes 0 and
    ''' the shown value is cleared.
    ''' </summary>
    Protected Overloads Overrides Sub ValueChanged()

        Dim mode As C_JobModeData
        Dim modeName As String

        Try
            modeName = DGV_List.SelectedRows(0).Cells(1).Value.ToString
            mode = dic.JobModeByName(modeName, JobModeEnvironment)
            RegisterValueAccept = mode.GetNumber
            TB_Value.Text = mode.GetName
        Catch ex As Exception
            RegisterValueAccept = 0
            TB_Value.Text = String.Empty
        End Try

    End Sub

    Private Sub DGV_List_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_List.CellContentClick

        ValueChanged()

    End Sub
End Class
