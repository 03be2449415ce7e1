''' <summary>
''' Configures a scaling page for speed values on top of C_PageScale. It sets the quantity name to
''' "Speed" and the SI main index to 2, and tags the page as ScalingSpeed. CalculateUnitScale builds
''' a signed factor from the unit code and a direction. Its feedback-based sub-units read feedback
''' data through Dic and Var, and rotary values pass through Gear. The resolution and range texts
''' are fixed increment counts formatted as SPEED values.
''' </summary>
Public Class PageScaleSpeed
    Inherits C_PageScale
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' Both fields are set before the base routine runs, so the base sees the speed values.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ScaleQuantity = "Speed"
        SiUnitMainIndex = 2
        MyBase.VariablesDefines()
    End Sub

    ''' <summary>
    ''' The contents id is assigned after the base call, so it is the value left in place.
    ''' </summary>
    Overloads Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        Me.PageContentsId = C_PageBase.E_PageContents.ScalingSpeed

    End Sub

    ''' <summary>
    ''' Any unit outside main index 2, or any sub-index outside 0 to 6, gives 0. Unlike the ramp
    ''' page, the sign of the result follows Direction.
    ''' </summary>
    Protected Overrides Function CalculateUnitScale(ByVal UnitCode As Integer, ByVal Direction As Integer) As Double
        Dim uni As C_SiUnit = Dic.SiUnitByCode(UnitCode)
        Dim scl As Double

        If uni.GetMainIndex = Me.SiUnitMainIndex Then

            Select Case uni.GetSubIndex
                Case 0
                    scl = 1.0
                Case 1
                    scl = 0.0037249497131788723#
                Case 2
                    ' Non-rotary feedback leaves the factor at 0. Example: with 4096 increments
                    ' per rotation, 360/4096 = 0.087890625, which goes through Gear and is then
                    ' multiplied by 9765.625 and divided by ScFactor.
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 360 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 9765.625
                    scl = scl / fbd.GetParameter.ScFactor
                Case 3
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 1 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 9765.625
                    scl = scl / fbd.GetParameter.ScFactor
                ' This sub-unit uses 585937.5 where sub-units 2, 3, 5 and 6 use 9765.625.
                Case 4
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 1 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 585937.5
                    scl = scl / fbd.GetParameter.ScFactor
                ' Linear feedback skips Gear and uses 1000 over increments per meter. Rotary
                ' feedback is geared and then multiplied by BallScrewPitch.
                Case 5
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 1 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                        scl = scl * Var.BallScrewPitch
                    ElseIf fbd.IsLinear Then
                        scl = 1000 / fbd.GetIncrementPerMeter
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 9765.625
                    scl = scl / fbd.GetParameter.ScFactor
                ' This gives the sub-unit 5 result divided by 1000 on both the rotary and the
                ' linear path.
                Case 6
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 1 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                        scl = scl * (0.001 * Var.BallScrewPitch)
                    ElseIf fbd.IsLinear Then
                        scl = 1 / fbd.GetIncrementPerMeter
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 9765.625
                    scl = scl / fbd.GetParameter.ScFactor
            End Select

            scl = scl * uni.GetDecimalFactor
            ' A positive or zero Direction keeps the sign, and a negative one flips it. Example:
            ' 0.5 with Direction -1 gives -0.5.
            If 0 < Direction Then
                scl = scl
            ElseIf Direction < 0 Then
                scl = -scl
            Else
                scl = scl
            End If
        Else
            scl = 0.0
        End If
        Return scl
    End Function
    Protected Overrides Sub ResolutionUpdate()
        ' The resolution shows one increment formatted as a SPEED value with its unit.
        Dim str As String = Dic.Types.IncrementsToStringWithUnit(1, C_RegisterTypes.E_DataType.SPEED, True, 1.0, "")
        Me.TB_Resolution.Text = str
    End Sub
    Protected Overrides Sub RangeUpdate()
        ' The range shows 26846 increments in the same format as the resolution.
        Dim str As String = Dic.Types.IncrementsToStringWithUnit(26846, C_RegisterTypes.E_DataType.SPEED, True, 1.0, "")
        Me.TB_Range.Text = str
    End Sub

End Class
