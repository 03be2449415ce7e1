''' <summary>
''' Edits a position gear register value that packs a signed 16-bit multiplier in its upper half and
''' an unsigned 16-bit divisor in its lower half, and previews the resulting distance. Configure
''' must run before PreSelect, because it sets the dictionary and loads the persisted step count and
''' mode. Every edit repacks RegisterValueAccept and refreshes the preview through UpdatePosition.
''' </summary>
Public Class DialogRegisterPosGear
    Inherits C_DialogRegisterValueBase

    ''' <summary>
    ''' Step count used for the preview distance, persisted under the Steps option.
    ''' </summary>
    Protected Steps As Int32
    ''' <summary>
    ''' Increments counted per step: 1 for direction/step input, 4 for quadrature counting.
    ''' </summary>
    Protected IncrementPerStep As Int32
    Protected Options As C_OptionList

    Public Sub Configure(ByRef NewDictionary As C_DictionaryApp)
        dic = NewDictionary

        Options = New C_OptionList("dialog_posgear", dic)

        Steps = Options.GetItem("Steps", "1").GetInteger(0)
        ' Assigning this label raises its TextChanged handler, which parses the text back into
        ' Steps and refreshes the preview.
        LB_DistanceIncrementsValue.Text = dic.Types.IncrementsToString(Steps, C_RegisterTypes.E_DataType.UNSIGNED16, False, 1)

        IncrementPerStep = Options.GetItem("IncrementsPerStep", "1").GetInteger(0)

        ' Checking a radio button raises its CheckedChanged handler, which writes the same mode
        ' back to the options.
        UpdateCalculationMode()
    End Sub

    Public Sub PreSelect(ByVal RegisterDataPrevious As Int32)

        ' Initialize the accept buffer with the old register data
        RegisterValueAccept = RegisterDataPrevious

        ' Initialize register data cancel variable with the init value
        RegisterValueCancel = RegisterDataPrevious

        ' Calculate multiplier and divisor and write display variables
        Dim MulInt, DivInt As Int32
        ' Index 1 is the signed multiplier half, index 0 the unsigned divisor half.
        MulInt = dic.Types.GetInt16sFromInteger(RegisterValueAccept, 1)
        DivInt = dic.Types.GetInt16uFromInteger(RegisterValueAccept, 0)

        ' The buffers are set first because the TextChanged handlers read the other half from
        ' RegisterValueAccept.
        TB_Mul.Text = MulInt.ToString
        TB_Div.Text = DivInt.ToString

        UpdatePosition()
    End Sub

    Private Sub UpdateCalculationMode()
        Select Case IncrementPerStep
            Case 1
                RB_DirectionStep.Checked = True
            Case 4
                RB_QuadratureCounter.Checked = True
            Case Else
                ' IncrementPerStep keeps the stored value; only the selection shows as invalid.
                Rb_InvalidSelection.Checked = True
        End Select
    End Sub

    Private Sub UpdatePosition()
        Dim Mul As Int32
        Dim Div As Int32

        Mul = dic.Types.GetInt16sFromInteger(RegisterValueAccept, 1)
        Div = dic.Types.GetInt16uFromInteger(RegisterValueAccept, 0)

        If (Div = 0) Then
            LB_DistanceSiUnitsValue.Text = "overflow"
        Else
            Dim dist As Double
            ' Example: 100 steps, 4 increments per step, multiplier 3 and divisor 2 give 400 * 3 /
            ' 2 = 600 increments.
            dist = CDbl(Steps * IncrementPerStep) * Mul / Div

            ' The range check runs before CInt, which would throw for values outside Int32.
            If System.Double.IsNaN(dist) OrElse System.Double.IsInfinity(dist) OrElse Math.Round(dist) > Int32.MaxValue OrElse Math.Round(dist) < Int32.MinValue Then
                LB_DistanceSiUnitsValue.Text = "overflow"
            Else
                LB_DistanceSiUnitsValue.Text = dic.Types.IncrementsToStringWithUnit(CInt(dist), C_RegisterTypes.E_DataType.POSITION, False, 1, "")
            End If
        End If
    End Sub

    Private Sub TB_Mul_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Mul.TextChanged
        ' Declare variables Read back new value to register data buffer
        Dim Mul As Int32
        Dim Div As Int32

        ' Both halves are read first so the half not being edited survives repacking.
        Mul = dic.Types.GetInt16sFromInteger(RegisterValueAccept, 1)
        Div = dic.Types.GetInt16uFromInteger(RegisterValueAccept, 0)

        ' Unparsable text leaves the buffer and preview unchanged.
        If dic.Types.StringToIncrements(TB_Mul.Text, C_RegisterTypes.E_DataType.SIGNED16, Mul, 1) Then
            ' Masking keeps each value to 16 bits; multiplier -1 and divisor 5 pack as &HFFFF0005.
            RegisterValueAccept = ((Mul And &HFFFF) << 16) Or ((Div And &HFFFF) << 0)
            UpdatePosition()
        End If
    End Sub

    Private Sub TB_Div_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Div.TextChanged
        ' Declare variables Read back new value to register data buffer
        Dim Mul As Int32
        Dim Div As Int32

        Mul = dic.Types.GetInt16sFromInteger(RegisterValueAccept, 1)
        Div = dic.Types.GetInt16uFromInteger(RegisterValueAccept, 0)

        ' A zero divisor is accepted; UpdatePosition then shows overflow instead of dividing.
        If dic.Types.StringToIncrements(TB_Div.Text, C_RegisterTypes.E_DataType.UNSIGNED16, Div, 1) Then
            RegisterValueAccept = ((Mul And &HFFFF) << 16) Or ((Div And &HFFFF) << 0)
            UpdatePosition()
        End If
    End Sub

    Private Sub TB_Steps_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LB_DistanceIncrementsValue.TextChanged
        Dim Step_ As Int32
        If dic.Types.StringToIncrements(LB_DistanceIncrementsValue.Text, C_RegisterTypes.E_DataType.UNSIGNED16, Step_, 1) Then
            Steps = Step_
            Options.GetItem("Steps", "").SetInteger(Steps)
            Options.Write()
            UpdatePosition()
        End If
    End Sub

    Private Sub RB_DirectionStep_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_DirectionStep.CheckedChanged
        IncrementPerStep = 1
        Options.GetItem("IncrementsPerStep", "").SetInteger(IncrementPerStep)
        Options.Write()
        UpdatePosition()
    End Sub

    Private Sub RB_QuadratureCounter_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_QuadratureCounter.CheckedChanged
        IncrementPerStep = 4
        Options.GetItem("IncrementsPerStep", "").SetInteger(IncrementPerStep)
        Options.Write()
        UpdatePosition()
    End Sub
End Class
