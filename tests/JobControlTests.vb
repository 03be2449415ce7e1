''' <summary>
''' The job control pages against the stand-in, and the job sentence packing they rest on.
''' </summary>
Public Class JobControlTests

    <Fact>
    Public Sub GeneralPageSetsTheJobSourceAndTheDefaults()
        Using S As New DriveSession()
            Dim Page As PageJobControlGeneral = S.ShowPage(Of PageJobControlGeneral)()
            ' Clicking the setup-software source is expected to write TechHandler 1 and PdoHandler
            ' 0, and the three typed values must reach AsDefSpeed, AsDefAccLim and AsDefDecLim
            ' unchanged.
            Page.RB_ControlbySetupSoftware.PerformClick()
            UserHand.TypeInto(Page.RTTB_Speed, "1500")
            UserHand.TypeInto(Page.RTTB_Acceleration, "200")
            UserHand.TypeInto(Page.RTTB_Deceleration, "300")
            S.WaitFor(Function() S.Drive.ValueByName("TechHandler") = 1 AndAlso S.Drive.ValueByName("PdoHandler") = 0 _
                AndAlso S.Drive.ValueByName("AsDefSpeed") = 1500 AndAlso S.Drive.ValueByName("AsDefAccLim") = 200 _
                AndAlso S.Drive.ValueByName("AsDefDecLim") = 300)

            ' Read back what the drive holds.
            S.Drive.ValueByName("AsDefSpeed") = 2000
            ' PdoHandler 18 must move the page to the bus master button, and the speed box is
            ' compared with IncrementsToString of 2000 as SPEED rather than with a literal text.
            S.Drive.ValueByName("PdoHandler") = 18
            S.WaitFor(Function() Page.RTTB_Speed.Text = S.Form.Dic.Types.IncrementsToString(2000, C_RegisterTypes.E_DataType.SPEED) _
                AndAlso Page.RB_Busmaster.Checked AndAlso Not Page.RB_ControlbySetupSoftware.Checked)
        End Using
    End Sub

    <Fact>
    Public Sub EditorEditsAJobCopiesItAndChoosesTheModeInTheXram()
        Using S As New DriveSession()
            Dim Page As PageJobControlEditor = S.ShowPage(Of PageJobControlEditor)()
            ' One step forward selects job 1, whose eight words start at XRAM 8200.
            Page.BN_Next1.PerformClick()
            S.WaitFor(Function() Page.LB_JobNo.Text = "1")
            ' -100000 is 0xFFFE7960 in 32 bits, so its high word 0xFFFE lands at 8206 and its low
            ' word 0x7960 at 8207.
            UserHand.TypeInto(Page.RTTB_Position, "-100000")
            UserHand.TypeInto(Page.RTTB_Speed, "500")
            UserHand.TypeInto(Page.RTTB_NextJob, "7")
            ' Job 1 is XRAM 8200..8207: next job in the low byte of word 0, speed word 3, position words 6 and 7.
            S.WaitFor(Function() S.Drive.XramValue(8200) = 7 AndAlso S.Drive.XramValue(8203) = 500 _
                AndAlso S.Drive.XramValue(8206) = &HFFFE AndAlso S.Drive.XramValue(8207) = &H7960)

            ' Copy what the page shows to job 2, which keeps its own next job.
            S.WaitFor(Function() Page.RTTB_Speed.Text = S.Form.Dic.Types.IncrementsToString(500, C_RegisterTypes.E_DataType.SPEED))
            ' The copy waits until the speed box shows 500, so it copies the loaded job rather
            ' than a form still being filled.
            Page.BN_Copy.PerformClick()
            ' Job 2 starts at 8208, eight words after job 1; its next job is set to 5 so the check
            ' after the paste shows that the paste left it alone.
            S.Drive.XramValue(8208) = 5
            Page.BN_Next1.PerformClick()
            S.WaitFor(Function() Page.BN_Paste.Enabled AndAlso Page.LB_JobNo.Text = "2")
            Page.BN_Paste.PerformClick()
            ' The answer is registered before the Choose click that opens the dialog; the chosen
            ' mode is then read from the high byte of word 2, at 8210.
            UserHand.OnNextDialog(Of DialogRegisterValueJob)(Sub(D)
                                                                 D.TB_Pattern.Text = "Speed control"
                                                                 D.BN_Accept.PerformClick()
                                                             End Sub)
            Page.BN_Choose.PerformClick()
            S.WaitFor(Function() S.Drive.XramValue(8208) = 5 AndAlso S.Drive.XramValue(8211) = 500 _
                AndAlso S.Drive.XramValue(8214) = &HFFFE AndAlso S.Drive.XramValue(8215) = &H7960 _
                AndAlso S.Drive.XramValue(8210) >> 8 = 2)
            S.WaitFor(Function() Page.LB_OperationMode.Text = "2 - Speed control")
        End Using
    End Sub

    <Fact>
    Public Sub JobSentencePackingRoundTripsWithTheDefaultMarks()
        Dim Dic As New C_DictionaryApp()
        Dim Job As New C_JobData With {.FlagField = &H85, .NextJob = 7, .DataInput = &HBEEF, .OperationMode = 2,
            .CurrentProzent = 100, .Speed = C_JobData.DEFAULT_SPEED_MARK, .AccelerationLimit = C_JobData.DEFAULT_RAMP_MARK,
            .DecelerationLimit = -5, .TargetPosition = -100000}
        Dim Words(7) As Integer
        Job.GetXram(Words, Dic)
        ' The map sends the low 16 bits of each word.
        Dim Sent As Integer() = Words.Select(Function(W) W And &HFFFF).ToArray()
        ' Word 0 is FlagField 0x85 above NextJob 7, word 2 is OperationMode 2 above CurrentProzent
        ' 100 (0x64), word 5 is -5 as 0xFFFB, and words 6 and 7 split -100000 into 0xFFFE and
        ' 0x7960; the speed mark packs to 0x8000 and the ramp mark to 0.
        Assert.Equal(New Integer() {&H8507, &HBEEF, &H264, &H8000, 0, &HFFFB, &HFFFE, &H7960}, Sent)

        Dim Back As New C_JobData()
        ' Unpacking the masked words must give back both marks and the negative -5 and -100000
        ' from their 16-bit parts.
        Back.PutXram(Sent, Dic)
        Assert.Equal({&H85, 7, &HBEEF, 2, 100}, {Back.FlagField, Back.NextJob, Back.DataInput, Back.OperationMode, Back.CurrentProzent})
        Assert.Equal({C_JobData.DEFAULT_SPEED_MARK, C_JobData.DEFAULT_RAMP_MARK, -5, -100000},
                     {Back.Speed, Back.AccelerationLimit, Back.DecelerationLimit, Back.TargetPosition})
    End Sub

End Class
