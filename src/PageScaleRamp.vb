''' <summary>
''' Configures a scaling page for ramp values on top of C_PageScale. It sets the quantity name to
''' "Ramp" and the SI main index to 3, and tags the page as ScalingRamp. It also supplies a
''' ramp-specific unit factor and the resolution and range texts. CalculateUnitScale turns a unit
''' code into a positive factor; its feedback-based sub-units read the feedback device through Dic
''' and Var.FeedbackInformation and pass rotary results through Gear. The resolution and range boxes
''' show fixed increment counts formatted with the RAMP data type.
''' </summary>
Public Class PageScaleRamp
    Inherits C_PageScale
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.

    End Sub
    ''' <summary>
    ''' The quantity name and main index are assigned before the base routine runs, so anything the
    ''' base does with them already sees the ramp values.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ScaleQuantity = "Ramp"
        SiUnitMainIndex = 3
        MyBase.VariablesDefines()
    End Sub

    ''' <summary>
    ''' The contents id is set after the base call, so this value stays in place whatever the base
    ''' routine assigns.
    ''' </summary>
    Overloads Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        Me.PageContentsId = C_PageBase.E_PageContents.ScalingRamp
    End Sub

    ''' <summary>
    ''' Units outside main index 3 return 0, and so do sub-indices not listed, because scl keeps its
    ''' Double default of 0. Direction is ignored here, and the result is always made non-negative
    ''' by Math.Abs.
    ''' </summary>
    Protected Overrides Function CalculateUnitScale(ByVal UnitCode As Integer, ByVal Direction As Integer) As Double
        Dim uni As C_SiUnit = Dic.SiUnitByCode(UnitCode)
        Dim scl As Double

        If uni.GetMainIndex = Me.SiUnitMainIndex Then

            Select Case uni.GetSubIndex
                Case 0
                    scl = 1.0
                Case 1
                    scl = 0.0030518509475997192#
                Case 2
                    ' Sub-units 2 to 4 need rotary feedback; any other feedback leaves scl at 0.
                    ' The four steps below multiply by about 372529.03 (9765.625 squared over 256)
                    ' and divide by ScFactor. Example: with 4096 increments per rotation, 360/4096
                    ' = 0.087890625 before Gear.
                    Dim fbd As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
                    If fbd.IsRotary Then
                        scl = 360 / fbd.GetIncrementPerRotation
                        scl = Gear(scl)
                    Else
                        scl = 0.0
                    End If
                    scl = scl * 9765.625
                    scl = scl / fbd.GetParameter.ScFactor
                    scl = scl * 9765.625
                    scl = scl / 256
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
                    scl = scl * 9765.625
                    scl = scl / 256
                ' Here the combined constants give about 22351.74 divided by ScFactor, not the
                ' 372529.03 used by the other feedback-based sub-units.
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
                    scl = scl * 0.03814697265625
                ' Rotary feedback goes through Gear and is then multiplied by BallScrewPitch.
                ' Linear feedback uses 1000 over increments per meter and skips Gear. The product
                ' 9765.625 × 38.14697265625 again equals about 372529.03.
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
                    scl = scl * 38.14697265625
                ' Same path as sub-unit 5 but 1000 times smaller. The pitch is scaled by 0.001,
                ' and the linear branch drops the factor 1000.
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
                    scl = scl * 38.14697265625
            End Select

            ' The decimal factor applies to every listed sub-unit, including the fixed factors of
            ' sub-units 0 and 1.
            scl = scl * uni.GetDecimalFactor
            scl = Math.Abs(scl)

        Else
            scl = 0.0
        End If

        Return scl
    End Function

    Protected Overrides Sub ResolutionUpdate()
        ' The resolution shows a single increment converted to text with its unit as a RAMP value.
        Dim str As String = Dic.Types.IncrementsToStringWithUnit(1, C_RegisterTypes.E_DataType.RAMP, True, 1.0, "")

        Me.TB_Resolution.Text = str
    End Sub

    Protected Overrides Sub RangeUpdate()
        ' The range shows 32767 increments in the same format as the resolution.
        Dim str As String = Dic.Types.IncrementsToStringWithUnit(32767, C_RegisterTypes.E_DataType.RAMP, True, 1.0, "")

        Me.TB_Range.Text = str
    End Sub
End Class
