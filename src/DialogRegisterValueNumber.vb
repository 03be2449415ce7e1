''' <summary>
''' Lets the user edit one numeric register value by typing text or by using a trackbar, with a hex
''' view shown beside it. RegisterValueAccept is the shared state: PreSelect seeds it and sets the
''' data type, prescale and unit, and each input handler rewrites it and then refreshes the other
''' displays from it. Text is converted through dic.Types using DataType and PreScale. The trackbar
''' holds only the magnitude 0..32767, and the chosen slider radio button supplies the sign.
''' PreSelect must run before the dialog is used, so that DataType and PreScale are set.
''' </summary>
Public Class DialogRegisterValueNumber
    Inherits C_DialogRegisterValueBase

    Protected DataType As C_RegisterTypes.E_DataType
    Protected PreScale As Double

    'Formularinitialisierungen 
    Public Sub PreSelect(ByVal RegisterDataPrevious As Integer, ByVal NewDataType As C_RegisterTypes.E_DataType, Optional ByVal NewPrescale As Double = 1.0, Optional ByVal NewDataUnit As String = Nothing)
        '1. Standard Einstellungen zurücksetzen
        BN_Apply.Enabled = True
        BN_Accept.Enabled = True
        BN_Cancel.Enabled = True

        'Daten aus Register aktualisieren
        RegisterValueAccept = RegisterDataPrevious
        ' Both values start equal; no handler in this class changes RegisterValueCancel
        ' afterwards.
        RegisterValueCancel = RegisterDataPrevious

        DataType = NewDataType
        PreScale = NewPrescale

        ' The unit label comes from DataType unless the caller passes its own unit text.
        If IsNothing(NewDataUnit) Then
            Me.LB_Unit.Text = dic.Types.GetUnitName(DataType)
        Else
            Me.LB_Unit.Text = NewDataUnit
        End If

        RB_Keyboard.Checked = True          'Dies aktiviert auch TB_Data!
        RB_SliderPositive.Checked = False
        RB_SliderNegative.Checked = False

        ' The negative slider mode is offered only for signed data types.
        RB_SliderNegative.Enabled = dic.Types.IsDataTypeSigned(DataType)

        TBR_Data.SetRange(0, 32767)    'Da 2-Komplement, ist Bit15 ->Vorzeichen
        TBR_Data.TickFrequency = 1638   '=Maximum/20 ->20 ticks
        ' The text box, trackbar and hex view are all derived from RegisterValueAccept. Setting
        ' the text also raises TB_Data_TextChanged, which parses it back into RegisterValueAccept.
        Call KeyboardInputUpdate()
        Call TrackbarInputUpdate()
        Call HexValueDisplayUpdate()
    End Sub

    'Registerdaten aus dem Formular nach RegisterValue übertragen
    Protected Overrides Sub ValueSelectedExtract()
        'hier kann auch ein Null-String zum Programmstart übergeben werden -> nicht verwerfen
        dic.Types.StringToIncrements(TB_Data.Text, DataType, RegisterValueAccept, PreScale)
    End Sub

    Protected Sub KeyboardInputUpdate()
        TB_Data.Text = dic.Types.IncrementsToString(RegisterValueAccept, DataType, False, PreScale)
    End Sub

    Protected Sub TrackbarInputUpdate()
        If RegisterValueAccept < 0 Then
            ' Only the magnitude goes to the trackbar and is clamped to its range. For example,
            ' -40000 gives magnitude 40000, above 32767, so the trackbar shows 32767.
            If (-RegisterValueAccept) < TBR_Data.Minimum Then
                TBR_Data.Value = 0
            ElseIf TBR_Data.Maximum < (-RegisterValueAccept) Then
                TBR_Data.Value = TBR_Data.Maximum
            Else
                TBR_Data.Value = -RegisterValueAccept
            End If
        Else
            If RegisterValueAccept < TBR_Data.Minimum Then
                TBR_Data.Value = 0
            ElseIf TBR_Data.Maximum < RegisterValueAccept Then
                TBR_Data.Value = TBR_Data.Maximum
            Else
                TBR_Data.Value = RegisterValueAccept
            End If
        End If
    End Sub

    Protected Sub HexValueDisplayUpdate()
        ' The hex view always shows the raw increments as HEX16 with prescale 1.0, whatever
        ' DataType is.
        TB_Value.Text = dic.Types.IncrementsToString(RegisterValueAccept, C_RegisterTypes.E_DataType.HEX16, True, 1.0)
    End Sub


    Private Sub BN_ChangeSign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_ChangeSign.Click
        'Merke: Ist eigentlich recht überflüssig und ggf. Datenübertragung an das Register
        Dim StringToValueOK As Boolean

        'Wenn die Einagbe ok war
        StringToValueOK = dic.Types.StringToIncrements(Me.TB_Data.Text, DataType, RegisterValueAccept, PreScale)

        ' The value is negated and written out only if the text parsed.
        If StringToValueOK = True Then
            RegisterValueAccept = -RegisterValueAccept
            Me.TB_Data.Text = dic.Types.IncrementsToString(RegisterValueAccept, DataType, False, PreScale)

            ' The negated value is written straight to the register at MainIndex/SubIndex, not
            ' only kept for Accept.
            map.setData(Me.MainIndex, Me.SubIndex, RegisterValueAccept)
        End If

    End Sub

    ''' <summary>
    ''' There is no Checked guard here, so this runs both when the button is checked and when it is
    ''' unchecked.
    ''' </summary>
    Private Sub RB_Keyboard_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_Keyboard.CheckedChanged
        BN_ChangeSign.Enabled = True
        TB_Data.Enabled = True
        TBR_Data.Enabled = False
    End Sub

    Private Sub RB_SliderPositive_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SliderPositive.CheckedChanged
        If Not RB_SliderPositive.Checked Then Exit Sub
        BN_ChangeSign.Enabled = False
        TB_Data.Enabled = False
        TBR_Data.Enabled = True
        ' Positive slider mode forces the value to its magnitude, for example -250 becomes 250,
        ' before every display is refreshed.
        If RegisterValueAccept < 0 Then RegisterValueAccept = -RegisterValueAccept
        Call KeyboardInputUpdate()
        Call TrackbarInputUpdate()
        Call HexValueDisplayUpdate()
    End Sub

    Private Sub RB_SliderNegative_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_SliderNegative.CheckedChanged
        If Not RB_SliderNegative.Checked Then Exit Sub
        BN_ChangeSign.Enabled = False
        TB_Data.Enabled = False
        TBR_Data.Enabled = True
        If RegisterValueAccept > 0 Then RegisterValueAccept = -RegisterValueAccept
        Call KeyboardInputUpdate()
        Call TrackbarInputUpdate()
        Call HexValueDisplayUpdate()
    End Sub

    Private Sub TB_Data_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Data.TextChanged
        Dim StringToValueOK As Boolean
        'Wenn die Einagbe ok war
        StringToValueOK = dic.Types.StringToIncrements(Me.TB_Data.Text, DataType, RegisterValueAccept, PreScale)
        ' The trackbar and hex view are refreshed whether or not the parse succeeded.
        Call TrackbarInputUpdate()
        Call HexValueDisplayUpdate()
    End Sub

    Private Sub TBR_Data_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles TBR_Data.Scroll
        ' The trackbar gives the magnitude and the slider mode gives the sign. For example,
        ' position 1000 in negative mode gives -1000. In keyboard mode the value stays unchanged.
        If RB_SliderNegative.Checked = True Then
            RegisterValueAccept = -TBR_Data.Value
        ElseIf RB_SliderPositive.Checked = True Then
            RegisterValueAccept = TBR_Data.Value
        End If
        ' Setting the text raises TextChanged, which parses it again and syncs the trackbar.
        Call KeyboardInputUpdate()
        Call HexValueDisplayUpdate()
    End Sub
End Class
