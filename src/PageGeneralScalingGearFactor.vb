''' <summary>
''' Shows and edits a gear factor, a ball screw pitch and feedback information held in slots 1 to 3
''' of the PAGE_RT map. VariablesUpdate decodes the raw slots into Var and splits the gear factor
''' into a gear half and a motor half, and VariablesInvalid zeroes the same fields. DisplayUpdate
''' derives every radio button, text box and group state from those fields and from the feedback
''' type. The click and edit handlers write new register values straight to the map, and the
''' controls follow once the fields are refreshed from it.
''' </summary>
Public Class PageGeneralScalingGearFactor

    Public Enum E_MT
        SI_GearFactor = 1
        SI_BallScrewPitch = 2
        SI_FeedbackInformation = 3
    End Enum

    Private Structure Variable_s
        Dim GearFactor As Integer
        Dim BallScrewPitch As Integer
        Dim FeedbackInformation As Integer
    End Structure

    Dim MotorRotation As Integer
    Dim GearRotation As Integer
    Dim Var As Variable_s

    ''' <summary>
    ''' Maps each E_MT member to the register named as the member without SI_, slot = member value.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()
        ' An upper bound of SI_FeedbackInformation - 1 gives three elements, indexed 0 to 2, one
        ' for each slot value 1 to 3.
        LocalMappingTable = New C_NovobusMapping(E_MT.SI_FeedbackInformation - 1) {}
        For Slot As E_MT = E_MT.SI_GearFactor To E_MT.SI_FeedbackInformation
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString().Substring(3), Slot)
        Next
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' The slot numbers and data types here must match the slots used by the handlers and by
        ' TB_ScrewPitch.Configure.
        Var.GearFactor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 1), C_RegisterTypes.E_DataType.HEX32)
        Var.BallScrewPitch = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 2), C_RegisterTypes.E_DataType.FLOAT32PKD)
        Var.FeedbackInformation = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 3), C_RegisterTypes.E_DataType.UNSIGNED16)

        ' Index 1 is taken as the gear half, matching the edit handlers, which pack GearRotation
        ' into bits 16 to 31 and MotorRotation into bits 0 to 15.
        GearRotation = Dic.Types.GetInt16sFromInteger(Var.GearFactor, 1)
        MotorRotation = Dic.Types.GetInt16sFromInteger(Var.GearFactor, 0)
    End Sub

    Public Overrides Sub VariablesInvalid()
        Var.GearFactor = 0
        Var.BallScrewPitch = 0
        Var.FeedbackInformation = 0
        MotorRotation = 0
        GearRotation = 0
    End Sub
    ''' <summary>
    ''' The base initialisation runs first, then this page's id and its level and version limits are
    ''' set.
    ''' </summary>
    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = E_PageContents.GearFactor
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.SERVICE
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 100
    End Sub
    Protected Overrides Sub PageConfigure()
        TB_ScrewPitch.Sources(Dic, Map)
        TB_ScrewPitch.Configure(Dic.RegisterByName("BallScrewPitch", 0, False), 2, C_NbMap.E_MI.PAGE_RT)
    End Sub

    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)
        ' Only rotary feedback enables the gear and ball screw groups. Linear feedback keeps them
        ' disabled and shows the caution instead, and any other type hides everything.
        Dim feedbackData As C_FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
        If feedbackData.IsRotary() Then
            GB_GearFactor.Enabled = IsdataValid
            GB_BallScrew.Enabled = IsdataValid
            LB_GearCaution.Visible = False
        ElseIf feedbackData.IsLinear() Then
            GB_GearFactor.Enabled = False
            GB_BallScrew.Enabled = False
            LB_GearCaution.Visible = IsdataValid
        Else
            GB_GearFactor.Enabled = False
            GB_BallScrew.Enabled = False
            LB_GearCaution.Visible = False
        End If

        ' Yes needs both halves non-zero and the group enabled. A raw factor of 0 or &H10000 has a
        ' zero half, so No is shown.
        RB_GearFactorYes.Checked = Not (MotorRotation = 0) And Not (GearRotation = 0) And GB_GearFactor.Enabled
        RB_GearFactorNo.Checked = Not RB_GearFactorYes.Checked
        TB_MotorInput.Enabled = RB_GearFactorYes.Checked
        RB_GearOutput.Enabled = RB_GearFactorYes.Checked

        RB_GearOutput.Text = GearRotation.ToString("0")
        TB_MotorInput.Text = MotorRotation.ToString("0")

        ' "0" is encoded the same way as the stored pitch so it can be compared with the raw
        ' register. A match means no ball screw.
        Dim ScrewPitchNoTBD As Integer
        Dic.Types.StringToIncrements("0", C_RegisterTypes.E_DataType.FLOAT32PKD, ScrewPitchNoTBD, 1.0)

        If Var.BallScrewPitch = ScrewPitchNoTBD Then
            RB_BallScrewYes.Checked = False
            RB_BallScrewNo.Checked = True
            TB_ScrewPitch.Enabled = False
        Else
            RB_BallScrewYes.Checked = True
            RB_BallScrewNo.Checked = False
            TB_ScrewPitch.Enabled = True
        End If

        TB_ScrewPitch.UpdateOutput(IsdataValid)
        LB_SrewPitchUnit.Text = Dic.SiUnitBySplittedCode(1, 4).GetUnitText() + "/" + Dic.SiUnitBySplittedCode(1, 2).GetUnitText()
    End Sub

    Private Sub RB_GearFactor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_GearFactorYes.Click, RB_GearFactorNo.Click
        If IsPageActive Then
            ' TB_MotorInput.Enabled still reflects the last display, so a write happens only when
            ' the choice actually changes. By the packing below, &H10001 sets both halves to 1.
            If RB_GearFactorYes.Checked And Not TB_MotorInput.Enabled Then
                ' &H10001 is the standard pair entered one time for activate the GearFactor
                Map.setData(C_NbMap.E_MI.PAGE_RT, 1, &H10001L)
            ElseIf RB_GearFactorNo.Checked And TB_MotorInput.Enabled Then
                ' Zero makes both halves zero, which DisplayUpdate reads as No.
                Map.setData(C_NbMap.E_MI.PAGE_RT, 1, 0L)
            End If
        End If
    End Sub
    Private Sub RB_BallScrews_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles RB_BallScrewYes.Click, RB_BallScrewNo.Click
        If IsPageActive Then
            If RB_BallScrewYes.Checked And Not TB_ScrewPitch.Enabled Then
                Dim IncrementsScrewPitchNO As Integer
                ' The pitch is turned on with an encoded value of 1, which differs from the
                ' encoded "0" that means no ball screw.
                Dic.Types.StringToIncrements("1", C_RegisterTypes.E_DataType.FLOAT32PKD, IncrementsScrewPitchNO, 1.0)
                Map.setData(C_NbMap.E_MI.PAGE_RT, 2, IncrementsScrewPitchNO)
            ElseIf RB_BallScrewNo.Checked And TB_ScrewPitch.Enabled Then
                ' TBD default value (NO Ball Screws)
                Dim IncrementsScrewPitchTBD As Integer
                Dic.Types.StringToIncrements("0", C_RegisterTypes.E_DataType.FLOAT32PKD, IncrementsScrewPitchTBD, 1.0)
                Map.setData(C_NbMap.E_MI.PAGE_RT, 2, IncrementsScrewPitchTBD)
            End If
        End If
    End Sub
    Private Sub TB_MotorRotation_TextChanged(ByVal sender As Object, ByVal Text As String) Handles TB_MotorInput.EditingAccept
        ' The parsed value goes straight into MotorRotation. Nothing is written to the map unless
        ' the conversion reports success.
        If Dic.Types.StringToIncrements(Text, C_RegisterTypes.E_DataType.SIGNED16, MotorRotation, 1.0) Then
            ' Masking to 16 bits keeps a negative half from spilling into the other half. For
            ' example, gear 3 and motor -1 give &H30000 Or &HFFFF = &H3FFFF.
            Dim GearFactor As Integer = (GearRotation And &HFFFF) << 16 Or _
                                        (MotorRotation And &HFFFF) << 0
            Map.setData(C_NbMap.E_MI.PAGE_RT, 1, GearFactor)
        End If
    End Sub
    Private Sub TB_GearRotation_TextChanged(ByVal sender As Object, ByVal Text As String) Handles RB_GearOutput.EditingAccept
        ' This mirrors the motor handler: it parses into GearRotation and repacks it with the
        ' current MotorRotation.
        If Dic.Types.StringToIncrements(Text, C_RegisterTypes.E_DataType.SIGNED16, GearRotation, 1.0) Then
            Dim GearFactor As Integer = (GearRotation And &HFFFF) << 16 Or _
                                        (MotorRotation And &HFFFF) << 0
            Map.setData(C_NbMap.E_MI.PAGE_RT, 1, GearFactor)
        End If
    End Sub
End Class
