''' <summary>
''' Edits a register value made of fields: each field of the register description gets one grid row,
''' and the value is rebuilt from those rows whenever the user edits them. Configure must run first
''' to set the dictionary and description, then PreSelect fills the grid from the previous value and
''' ticks the matching options. Editable fields take typed text in column 1, while the other fields
''' act as options, and ticking one unticks the other options that share its group bits.
''' ValueChanged combines every row through its field into RegisterValueAccept and shows the result
''' in TB_Value, and AllowEdit keeps grid events from doing this while the grid is being filled.
''' </summary>
Public Class DialogRegisterValueFields
    Inherits ZentaZo.C_DialogRegisterValueList
    ''' <summary>
    ''' Off while PreSelect fills the grid, so the cell events raised by that filling do not rebuild
    ''' the value; on once the grid shows the previous value.
    ''' </summary>
    Protected AllowEdit As Boolean
    Protected RegDesc As C_DescriptionBase

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp, ByVal NewRegDesc As C_DescriptionBase)

        dic = NewDictionary
        RegDesc = NewRegDesc


    End Sub

    Public Sub PreSelect(ByVal RegisterDataPrevious As Integer)

        AllowEdit = False

        RegisterValueAccept = RegisterDataPrevious
        RegisterValueCancel = RegisterDataPrevious
        DGV_List.SuspendLayout()
        ListCreate(RegisterDataPrevious)
        MarkEnumerationInList(RegisterDataPrevious)
        DGV_List.ResumeLayout()
        TB_Pattern.Enabled = False
        ' Shows the whole register value through the dictionary's type formatter, using the raw
        ' data type of the description rather than the field type.
        TB_Value.Text = dic.Types.IncrementsToString(RegisterValueAccept, RegDesc.GetRawDataType, True, 1.0)
        AllowEdit = True

    End Sub

    ''' <summary>
    ''' Builds one row per field in description order, so row i always matches list item i; the
    ''' other methods rely on this when they index rows by field position. The columns hold the tick
    ''' box, the field value text, the unit and the field name.
    ''' </summary>
    Private Sub ListCreate(ByVal NewData As Integer)

        DGV_List.Rows.Clear()

        Select Case RegDesc.GetUsrDataType

            Case C_RegisterTypes.E_DataType.FIELDS8, _
                C_RegisterTypes.E_DataType.FIELDS16, _
                C_RegisterTypes.E_DataType.FIELDS32

                Dim field As C_DescFieldBase
                Dim listItems As Integer
                Dim cpt As Integer

                listItems = RegDesc.GetListItems
                cpt = 0
                ' cpt counts the rows added, so it always equals i inside this loop.
                For i = 0 To listItems - 1

                    field = RegDesc.GetList(i)

                    DGV_List.Rows.Add()

                    ' An editable field is typed into column 1 and its tick box is locked; an
                    ' option field is chosen by its tick box, and its text is locked and greyed.
                    If (field.IsEditable) Then
                        DGV_List.Rows(i).Cells(0).ReadOnly = True
                        DGV_List.Rows(cpt).Cells(1).Style.ForeColor = Color.Blue
                        DGV_List.Rows(i).Cells(1).ReadOnly = False
                    Else
                        DGV_List.Rows(i).Cells(0).ReadOnly = False
                        DGV_List.Rows(cpt).Cells(1).Style.ForeColor = SystemColors.GrayText
                        DGV_List.Rows(i).Cells(1).ReadOnly = True
                    End If
                    ' Each field renders only its own part of the whole register value NewData.
                    DGV_List.Rows(i).Cells(1).Value = field.Value2String(NewData)
                    DGV_List.Rows(i).Cells(2).Value = field.GetMyUnit
                    DGV_List.Rows(i).Cells(3).Value = field.GetFieldName
                    cpt += 1
                Next

            Case Else

                ' A register whose user type is not one of the field types gets a single locked
                ' placeholder row.
                DGV_List.Rows.Add()
                DGV_List.Rows(0).Cells(0).Value = False
                DGV_List.Rows(0).Cells(0).ReadOnly = True
                DGV_List.Rows(0).Cells(1).Value = "-"
                DGV_List.Rows(0).Cells(1).ReadOnly = True
                DGV_List.Rows(0).Cells(2).Value = "-"
                DGV_List.Rows(0).Cells(3).Value = "no field type !"

        End Select

    End Sub

    ''' <summary>
    ''' Ticks each option row whose group bits in Value equal the option, and always ticks editable
    ''' rows. Any exception stops the marking and leaves the later rows as they were.
    ''' </summary>
    Private Sub MarkEnumerationInList(ByVal Value As Integer)

        Dim i As Integer
        Dim field As C_DescFieldBase
        Dim listItems As Integer

        Try

            listItems = RegDesc.GetListItems

            For i = 0 To listItems - 1

                field = RegDesc.GetList(i)

                If Not (field.IsEditable) Then
                    If field.AreGroupBitsEqualValue(Value) Then
                        DGV_List.Rows(i).Cells(0).Value = True
                    Else
                        DGV_List.Rows(i).Cells(0).Value = False
                    End If
                Else
                    DGV_List.Rows(i).Cells(0).Value = True
                End If

            Next

        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the register value from the grid: starting from 0, each editable field adds its
    ''' parsed text and each ticked option adds itself through AddFieldValue, in row order. Empty
    ''' text or text that fails the field's parse counts as 0, and the cell is then rewritten with
    ''' the text of the value actually used.
    ''' </summary>
    Protected Overloads Overrides Sub ValueChanged()

        Dim result As Integer
        Dim strg As Object
        Dim field As C_DescFieldBase
        Dim listItems As Integer
        Dim cpt As Integer

        Try

            listItems = RegDesc.GetListItems
            cpt = 0
            For i = 0 To listItems - 1

                field = RegDesc.GetList(i)

                If (field.IsEditable) Then

                    strg = DGV_List.Rows.Item(i).Cells(1).Value

                    If IsNothing(strg) Then
                        result = 0
                    ElseIf Not (field.MyParse(strg.ToString, result)) Then
                        result = 0
                    End If

                    cpt = field.AddFieldValue(cpt, result)

                    ' Set only when the text differs: setting an equal value raises
                    ' CellValueChanged again under Mono, which would call this again.
                    If CStr(strg) <> field.Value2String(result) Then DGV_List.Rows(i).Cells(1).Value = field.Value2String(result)
                Else

                    ' An unticked option is skipped, so it contributes nothing to the value.
                    strg = DGV_List.Rows.Item(i).Cells(0).Value
                    If CBool(strg) Then
                        cpt = field.AddFieldValue(cpt, 1)
                    End If
                End If

            Next

            RegisterValueAccept = cpt
            TB_Value.Text = dic.Types.IncrementsToString(RegisterValueAccept, RegDesc.GetRawDataType, True, 1.0)

        Catch ex As Exception
            ' On any failure only the shown value is cleared; RegisterValueAccept keeps the last
            ' value it was given.
            TB_Value.Text = String.Empty
        End Try

    End Sub

    ''' <summary>
    ''' Unticks every other option row with the same group bits as the clicked row, so one option
    ''' per group stays ticked, and ticks editable rows again. The clicked row keeps whatever tick
    ''' the click committed.
    ''' </summary>
    Protected Sub RadioButtonBehaviour(ByVal RowIndexSelected As Integer)

        Dim field As C_DescFieldBase
        Dim listItems As Integer
        Dim newValue As Integer

        Try

            listItems = RegDesc.GetListItems

            newValue = RegDesc.GetList(RowIndexSelected).GetGroupBits

            For i = 0 To listItems - 1
                field = RegDesc.GetList(i)
                If (field.IsEditable) Then
                    DGV_List.Rows(i).Cells(0).Value = True
                Else
                    If (newValue = field.GetGroupBits) AndAlso (i <> RowIndexSelected) Then
                        DGV_List.Rows(i).Cells(0).Value = False
                    End If
                End If
            Next

        Catch ex As Exception
        End Try

    End Sub

    Private Sub DGV_List_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_List.CellContentClick

        ' The radio clearing must run before ValueChanged, or the value would still include the
        ' other options of the group. A locked tick box changes nothing, so its click rebuilds
        ' nothing: the placeholder row of a register without fields would rebuild the value as 0.
        If (AllowEdit And (e.ColumnIndex = 0)) AndAlso (e.RowIndex >= 0) AndAlso Not DGV_List.Rows(e.RowIndex).Cells(0).ReadOnly Then
            ' Mono raises this before it commits the tick and raises no dirty state change for
            ' it, so the tick is committed here first.
            DGV_List.CommitEdit(DataGridViewDataErrorContexts.Commit)
            DGV_List.SuspendLayout()
            RadioButtonBehaviour(e.RowIndex)
            ValueChanged()
            DGV_List.ResumeLayout()
        End If

    End Sub

    ''' <summary>
    ''' Commits a tick or a text edit as soon as the cell turns dirty, so CellValueChanged fires at
    ''' once instead of when the cell is left.
    ''' </summary>
    Private Sub DGV_List_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_List.CurrentCellDirtyStateChanged

        If (AllowEdit And DGV_List.IsCurrentCellDirty()) Then
            DGV_List.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If

    End Sub

    Private Sub DGV_List_CellValueChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DGV_List.CellValueChanged

        ' Only value text edits rebuild here; ticks in column 0 are handled by the click handler,
        ' after the group clearing.
        If (AllowEdit And (e.ColumnIndex = 1)) Then
            ValueChanged()
        End If

    End Sub

End Class
