''' <summary>
''' The scaling pages (position, speed, ramp, current), the scale information page and the gear
''' factor page against the stand-in, then the unit and feedback rules they rest on.
''' </summary>
Public Class ScalingPagesTests

    ''' <summary>The drive's 32-bit float register as a number.</summary>
    Friend Shared Function FloatOf(ByVal Raw As Long) As Single
        Return BitConverter.ToSingle(BitConverter.GetBytes(CUInt(Raw And &HFFFFFFFFL)), 0)
    End Function

    <Fact>
    Public Sub PositionPageWritesTheChosenUnitAndDirectionAndTheStatusBarFollows()
        Using S As New DriveSession()
            Dim Page As PageScalePosition = S.ShowPage(Of PageScalePosition)()
            ' The drive's resolver lists the rotary and neutral position units.
            Dim Codes As List(Of String) = Page.DGV_SiUnit.Rows.Cast(Of DataGridViewRow)().Select(Function(Row) Row.Cells(1).Value.ToString()).ToList()
            Assert.Equal({"1/0/0", "1/1/0", "1/1/2", "1/2/0", "1/2/3"}, Codes)

            ' Revolutions with 3 decimals: 1000 / 65536 per increment.
            Page.DGV_SiUnit.CurrentCell = Page.DGV_SiUnit.Rows(Codes.IndexOf("1/2/3")).Cells(0)
            UserHand.Raise(Page.DGV_SiUnit, "OnCellContentClick", New DataGridViewCellEventArgs(0, Codes.IndexOf("1/2/3")))
            S.WaitFor(Function() S.Drive.ValueByName("PositionScaleUnit") = C_SiUnit.Parse("1/2/3"))
            Assert.Equal(1000.0F / 65536.0F, FloatOf(S.Drive.ValueByName("PositionScale")))
            S.WaitFor(Function() S.Form.Explorer.TssPosition.Text.EndsWith(" rev") AndAlso Page.RB_PositiveDirection.Checked)
            Assert.Equal(True, Page.DGV_SiUnit.Rows(Codes.IndexOf("1/2/3")).Cells(0).Value)

            Page.RB_NegativeDirection.PerformClick()
            S.WaitFor(Function() FloatOf(S.Drive.ValueByName("PositionScale")) = -1000.0F / 65536.0F)
        End Using
    End Sub

    <Fact>
    Public Sub InformationPageShowsTheScaleOfTheDrivesFeedback()
        Using S As New DriveSession()
            Dim Page As PageScaleInformation = S.ShowPage(Of PageScaleInformation)()
            S.WaitFor(Function() Page.Label_PositionScale.Text = "65536 rev/incr")
            Assert.Equal("8.940696716 rpm/incr", Page.Label_SpeedScale.Text)
            Assert.False(Page.LB_Warning.Visible)
            ' The DC bus voltage register scales by 2 V.
            Assert.Equal("2.00 V/incr", Page.Label_DcBusVoltage.Text)

            ' A drive whose feedback parameters match no database entry gets the warning.
            S.Drive.ValueByName("ScFactor") = 3
            S.WaitFor(Function() Page.LB_Warning.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub GearPageSwitchesTheGearOnAndWritesTheEnteredRatio()
        Using S As New DriveSession()
            Dim Page As PageGeneralScalingGearFactor = S.ShowPage(Of PageGeneralScalingGearFactor)()
            S.WaitFor(Function() Page.GB_GearFactor.Enabled AndAlso Page.RB_GearFactorNo.Checked)
            Page.RB_GearFactorYes.PerformClick()
            S.WaitFor(Function() S.Drive.ValueByName("GearFactor") = &H10001)

            ' Gear turns in the high half, motor turns in the low half.
            S.WaitFor(Function() Page.TB_MotorInput.Enabled)
            UserHand.TypeInto(Page.RB_GearOutput, "3")
            S.WaitFor(Function() S.Drive.ValueByName("GearFactor") = &H30001)
            UserHand.TypeInto(Page.TB_MotorInput, "2")
            S.WaitFor(Function() S.Drive.ValueByName("GearFactor") = &H30002)
            S.Pump(300)
            Assert.Equal("3", Page.RB_GearOutput.Text)
            Assert.Equal("2", Page.TB_MotorInput.Text)

            ' Into the box and out again without typing writes nothing, though the drive's ratio changed meanwhile.
            UserHand.Raise(Page.TB_MotorInput, "OnEnter", EventArgs.Empty)
            S.Drive.ValueByName("GearFactor") = &H30005
            S.Pump(300)
            UserHand.Raise(Page.TB_MotorInput, "OnLeave", EventArgs.Empty)
            S.WaitFor(Function() Page.TB_MotorInput.Text = "5")
            Assert.Equal(&H30005L, S.Drive.ValueByName("GearFactor"))
        End Using
    End Sub

    ' Opens the position page's scale rule and the drive values it reads to a test.
    Private Class PositionScaleRule
        Inherits PageScalePosition

        Public Sub New(ByVal NewDic As C_DictionaryApp, ByVal FeedbackInfo As Integer, ByVal GearFactor As Integer, ByVal Pitch As Double)
            PageInit(Nothing, NewDic, Nothing)
            Var.FeedbackInformation = FeedbackInfo
            Var.GearFactor = GearFactor
            Var.BallScrewPitch = Pitch
        End Sub

        Public Function Scale(ByVal Unit As String, ByVal Direction As Integer) As Double
            Return CalculateUnitScale(C_SiUnit.Parse(Unit), Direction)
        End Function
    End Class

    <Fact>
    Public Sub UnitScaleForRotaryAndLinearFeedback()
        Dim Dic As New C_DictionaryApp()
        ' Resolver, 65536 increments a revolution; degrees with 2 decimals carry the factor 100.
        Dim Rotary As New PositionScaleRule(Dic, 1, 0, 0.0)
        Assert.Equal(36000.0 / 65536.0, Rotary.Scale("1/1/2", 1))
        Assert.Equal(-1000.0 / 65536.0, Rotary.Scale("1/2/3", -1))
        ' No length without a ball screw; a speed unit is no position unit.
        Assert.Equal(0.0, Rotary.Scale("1/4/3", 1))
        Assert.Equal(0.0, Rotary.Scale("2/4/0", 1))
        ' Gear 3:2 and a 5 mm pitch: lengths are revolutions times the pitch.
        Dim Geared As New PositionScaleRule(Dic, 1, &H30002, 5.0)
        Assert.Equal(36000.0 / 65536.0 * 1.5, Geared.Scale("1/1/2", 1))
        Assert.Equal(5000.0 / 65536.0 * 1.5, Geared.Scale("1/4/3", 1))
        ' Linear scale, 1000000 increments a metre: no gear, no angle.
        Dim Linear As New PositionScaleRule(Dic, 3, &H30002, 5.0)
        Assert.Equal(1.0, Linear.Scale("1/3/0", 1))
        Assert.Equal(1.0, Linear.Scale("1/4/3", 1), 12)
        Assert.Equal(0.0, Linear.Scale("1/1/2", 1))
    End Sub

    <Fact>
    Public Sub SiUnitCodeTextRoundTripsAndParseClampsEachField()
        Dim Dic As New C_DictionaryApp()
        ' The pages find a unit's row by this text.
        For Index As Integer = 1 To Dic.GetSiUnits() - 1
            Dim Unit As C_SiUnit = Dic.SiUnitByEnumerationIndex(Index)
            Assert.Equal(Unit.Getcode(), C_SiUnit.Parse(Unit.ToString()))
        Next
        Assert.Equal(1 << 10 Or 2 << 6 Or 3, C_SiUnit.Parse("1/2/3"))
        Assert.Equal(63 << 10 Or 15 << 6 Or 3, C_SiUnit.Parse("99/20/7"))
        Assert.Equal(2 << 6 Or 1, C_SiUnit.Parse("x/2/1"))
        Assert.Equal(0, C_SiUnit.Parse(""))
    End Sub

    <Fact>
    Public Sub FeedbackParametersMatchOnTheFiveDecodedFields()
        Dim Dic As New C_DictionaryApp()
        Dim Encoder As C_FeedbackData = Dic.FeedbackByInfo(2)
        Dim Param As C_LanrivelFeedbackParameter = Encoder.GetParameter()
        ' The shift and the init mask are written but not compared.
        Param.EncMcShift = 9
        Param.PositionInitMask = 0
        Assert.True(Encoder.ParameterEqual(Param))
        Param.ScFactor = 1
        Assert.False(Encoder.ParameterEqual(Param))
        ' An unknown info gives the invalid default entry, neither rotary nor linear.
        Dim Unknown As C_FeedbackData = Dic.FeedbackByInfo(99)
        Assert.False(Unknown.IsValid() Or Unknown.IsRotary() Or Unknown.IsLinear())
    End Sub

End Class
