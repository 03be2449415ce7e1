''' <summary>
''' Turns position increments into scale factors for units of SI main group 1, and shows the
''' position resolution and range as text. The C_PageScale base drives the page. VariablesDefines
''' sets the quantity and unit group before calling the base. CalculateUnitScale returns the
''' increments-to-unit factor for a unit code and direction, using the feedback entry found from
''' Var.FeedbackInformation, the Gear function and the ball screw pitch.
''' </summary>
Public Class PageScalePosition
    Inherits C_PageScale

    Protected Overrides Sub VariablesDefines()
        ScaleQuantity = "Position"
        ' Both values are assigned before MyBase.VariablesDefines runs, so the base runs with them
        ' already in place.
        SiUnitMainIndex = 1
        MyBase.VariablesDefines()
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.ScalingPosition
    End Sub

    ''' <summary>
    ''' Gives 0 for a unit outside the position group, for a sub index with no case, and for a unit
    ''' the feedback kind cannot express. For example, degrees with 4096 increments per rotation
    ''' gives 360 / 4096 = 0.087890625 before Gear. The result is then multiplied by the unit's
    ''' decimal factor and negated when Direction is negative.
    ''' </summary>
    Protected Overrides Function CalculateUnitScale(ByVal UnitCode As Integer, ByVal Direction As Integer) As Double
        Dim MyUnit As C_SiUnit
        Dim Scale As Double
        Dim Feedback As C_FeedbackData

        MyUnit = Dic.SiUnitByCode(UnitCode)

        If (MyUnit.GetMainIndex = SiUnitMainIndex) Then

            Select Case MyUnit.GetSubIndex

                Case 0 ' increment
                    Scale = 1

                ' Degrees and revolutions are defined only for rotary feedback; linear feedback
                ' yields 0.
                Case 1 ' degree
                    Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If (Feedback.IsRotary = True) Then

                        ' degree
                        Scale = 360.0 / Feedback.GetIncrementPerRotation
                        Scale = Gear(Scale)
                    Else
                        Scale = 0.0
                    End If

                Case 2 ' revolutions
                    Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If (Feedback.IsRotary = True) Then

                        ' revolutions
                        Scale = 1.0# / Feedback.GetIncrementPerRotation
                        Scale = Gear(Scale)
                    Else
                        Scale = 0.0
                    End If

                Case 3 ' micrometer
                    Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If (Feedback.IsRotary = True) Then

                        ' revolutions
                        Scale = 1.0# / Feedback.GetIncrementPerRotation
                        Scale = Gear(Scale)
                        ' Revolutions are turned into length by the ball screw pitch, using 1000,
                        ' 1 and 0.001 for µm, mm and m. These factors treat the pitch as
                        ' millimetres per revolution.
                        Scale = Scale * 1000.0# * Var.BallScrewPitch

                    ElseIf (Feedback.IsLinear = True) Then

                        ' linear
                        Scale = 1000000.0# / Feedback.GetIncrementPerMeter
                    Else
                        Scale = 0.0
                    End If

                Case 4 ' millimeter
                    Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If (Feedback.IsRotary = True) Then

                        ' revolutions
                        Scale = 1.0# / Feedback.GetIncrementPerRotation
                        Scale = Gear(Scale)
                        Scale = Scale * Var.BallScrewPitch

                    ElseIf (Feedback.IsLinear = True) Then

                        ' linear
                        Scale = 1000.0# / Feedback.GetIncrementPerMeter
                    Else
                        Scale = 0.0
                    End If

                Case 5 ' metre
                    Feedback = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If (Feedback.IsRotary = True) Then

                        ' revolutions
                        Scale = 1.0# / Feedback.GetIncrementPerRotation
                        Scale = Gear(Scale)
                        Scale = Scale * 0.001 * Var.BallScrewPitch

                    ElseIf (Feedback.IsLinear = True) Then

                        ' linear
                        Scale = 1.0# / Feedback.GetIncrementPerMeter
                    Else
                        Scale = 0.0
                    End If

            End Select

            ' Applied after the sub index case, so prefixes scale every base unit alike.
            Scale = Scale * MyUnit.GetDecimalFactor

            ' A direction of zero is treated as positive.
            If (Direction > 0) Then
                Scale = Scale
            ElseIf (Direction < 0) Then
                Scale = -Scale
            Else
                Scale = Scale
            End If
        Else
            Scale = 0.0
        End If

        Return Scale

    End Function

    Protected Overrides Sub ResolutionUpdate()
        Dim reso As String

        ' get resolution from the dictionary ( here measured in microradians, but toString re-measures it to more natural units )
        reso = Dic.Types.IncrementsToStringWithUnit(1, C_RegisterTypes.E_DataType.POSITION, True, 1.0, "")

        ' display resolution
        TB_Resolution.Text = reso
    End Sub

    Protected Overrides Sub RangeUpdate()
        Dim rang As String

        ' get range from the dictionary
        rang = Dic.Types.IncrementsToStringWithUnit(Integer.MaxValue, C_RegisterTypes.E_DataType.POSITION, True, 1.0, "")

        ' display range
        TB_Range.Text = rang

    End Sub

End Class
