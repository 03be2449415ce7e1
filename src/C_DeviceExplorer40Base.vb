' Mirrors a drive's control word, status word, position and error code from the explorer table
' into a status strip and a row of eight control buttons, and writes control changes back. Each
' refresh passes a validity flag to DisplayUpdate, which either shows decoded values or switches
' every display to placeholders. Clicking a button flips one bit, or sets a fixed pattern, in the
' local copy of the control word, then writes the whole word to the map slot. RegisterStatusStrip
' must be filled by VariablesDefines before any status display runs, and ControlStrip must be
' built by ControlStripDefines before the control displays loop over it.
Partial Public Class C_DeviceExplorer40Base
    Inherits C_DeviceExplorerDeviceBase

#Region "definitions etc."
    ''' <summary>
    ''' Flips on every DisplayUpdate call, so a nonzero error code alternates between red and the
    ''' control colour on successive refreshes.
    ''' </summary>
    Private Blinker As Boolean
    Private PageClassic() As C_PageBase = New C_PageBase() {}
    Private PageConfigureable() As PageMonitorConfigureableV3 = New PageMonitorConfigureableV3() {}
#End Region

#Region "Data"
#End Region

#Region "Dispatch"

    ''' <summary>
    ''' Three register descriptions, for drive, job and info flags, each decoding its own field out
    ''' of the one STATUS word.
    ''' </summary>
    Protected RegisterStatusStrip() As C_DescriptionRegister

    ' Slots of the explorer table, the same as E_MT of the base explorer.
    Protected Enum E_MD
        JOBOP = 1
        CONTROL = 2
        STATUS = 3
        MTPA_ = 4
        ERRCODE = 7
    End Enum

    ''' <summary>
    ''' Resolves the three status registers by name before the base definitions run.
    ''' </summary>
    Protected Overrides Sub VariablesDefines()

        ReDim RegisterStatusStrip(2)
        RegisterStatusStrip(0) = Dictionary.RegisterByName("Status16.Drive", 0, False)
        RegisterStatusStrip(1) = Dictionary.RegisterByName("Status16.Job", 0, False)
        RegisterStatusStrip(2) = Dictionary.RegisterByName("Status16.InfoFlags", 0, False)

        MyBase.VariablesDefines()
    End Sub

    ''' <summary>
    ''' Index n of ControlStrip carries mask 1 &lt;&lt; n, so a set bit in the control word shows
    ''' Image1 and a clear bit shows Image0.
    ''' </summary>
    Private Sub DisplayRegisterControlValid()
        Dim Index As Integer
        Dim Scan As ControlStripItem_t

        For Index = 0 To ControlStrip.Length - 1
            Scan = ControlStrip(Index)
            If (Variables(E_MD.CONTROL) And Scan.Value) <> 0 Then
                Scan.Tsi.Image = Scan.Image1
            Else
                Scan.Tsi.Image = Scan.Image0
            End If
        Next Index
    End Sub

    ''' <summary>
    ''' Drops every button image so no stale control state stays visible while data is invalid.
    ''' </summary>
    Private Sub DisplayRegisterControlInvalid()
        Dim Index As Integer
        Dim Scan As ControlStripItem_t

        For Index = 0 To ControlStrip.Length - 1
            Scan = ControlStrip(Index)
            Scan.Tsi.Image = Nothing
        Next Index
    End Sub

    ''' <summary>
    ''' Passes the same STATUS value to all three registers, and each one extracts its own field
    ''' text, e.g. a drive field and a job field from one word.
    ''' </summary>
    Private Sub DisplayRegisterStatusValid()
        TssStatusDrive.Text = RegisterStatusStrip(0).FieldValue2Text(Variables(E_MD.STATUS))
        TssStatusDrive.ToolTipText = RegisterStatusStrip(0).FieldValueDescription
        TssStatusJob.Text = RegisterStatusStrip(1).FieldValue2Text(Variables(E_MD.STATUS))
        TssStatusJob.ToolTipText = RegisterStatusStrip(1).FieldValueDescription
        TssStatusFlags.Text = RegisterStatusStrip(2).FieldValue2Text(Variables(E_MD.STATUS))
        TssStatusFlags.ToolTipText = RegisterStatusStrip(2).FieldValueDescription
    End Sub

    ''' <summary>
    ''' Keeps the register descriptions as tooltips even while the values show as placeholders.
    ''' </summary>
    Private Sub DisplayRegisterStatusInvalid()
        TssStatusDrive.Text = "---"
        TssStatusDrive.ToolTipText = RegisterStatusStrip(0).FieldValueDescription
        TssStatusJob.Text = "---"
        TssStatusJob.ToolTipText = RegisterStatusStrip(1).FieldValueDescription
        TssStatusFlags.Text = "---"
        TssStatusFlags.ToolTipText = RegisterStatusStrip(2).FieldValueDescription
    End Sub

    ''' <summary>
    ''' A zero error code shows as "---" in normal text, while any other code blinks through the
    ''' Blinker toggle.
    ''' </summary>
    Private Sub DisplayRegisterErrorCodeValid()
        Dim Description As String

        If Variables(E_MD.ERRCODE) = 0 Then
            TssErrorCode.ForeColor = System.Drawing.SystemColors.ControlText
            TssErrorCode.Text = "---"
            Description = "no error"
        Else
            If Blinker Then
                TssErrorCode.ForeColor = System.Drawing.Color.Red
            Else
                TssErrorCode.ForeColor = System.Drawing.SystemColors.Control
            End If
            ' Masks to the low 12 bits before formatting as HEX12, e.g. &H1234 becomes &H234, and
            ' that text is also the key for the description lookup.
            TssErrorCode.Text = Dictionary.Types.Int2HexStr( _
                C_RegisterTypes.E_DataType.HEX12, _
                Variables(E_MD.ERRCODE) And &HFFF)
            Description = Dictionary.GetErrorDescription(TssErrorCode.Text, "ERROR")
        End If

        ' Writes the tooltip only when the description text has changed, not on every refresh.
        If TssErrorCode.ToolTipText <> Description Then
            TssErrorCode.ToolTipText = Description
        End If
    End Sub

    ''' <summary>
    ''' Applies the same no-error look and tooltip as a zero error code.
    ''' </summary>
    Private Sub DisplayRegisterErrorCodeInvalid()
        Dim Description As String

        TssErrorCode.ForeColor = System.Drawing.SystemColors.ControlText
        TssErrorCode.Text = "---"
        Description = "no error"

        If TssErrorCode.ToolTipText <> Description Then
            TssErrorCode.ToolTipText = Description
        End If
    End Sub

    ''' <summary>
    ''' Toggles Blinker before drawing, so the blink phase advances even when data is invalid.
    ''' </summary>
    Protected Overrides Sub DisplayUpdate(ByVal IsDataValid As Boolean)
        Blinker = Not Blinker
        Try
            If IsDataValid Then
                DisplayRegisterControlValid()
                DisplayRegisterStatusValid()
                DisplayMotionDataValid()
                DisplayRegisterErrorCodeValid()
            Else
                DisplayRegisterControlInvalid()
                DisplayRegisterStatusInvalid()
                DisplayMotionDataInvalid()
                DisplayRegisterErrorCodeInvalid()
            End If
        Catch ex As Exception
            DisplayRegisterControlInvalid()
            DisplayRegisterStatusInvalid()
            DisplayMotionDataInvalid()
            DisplayRegisterErrorCodeInvalid()
        End Try
    End Sub

    ''' <summary>
    ''' Builds eight buttons, one per low bit of the control word, with masks &amp;H1 through
    ''' &amp;H80; the array order must match the bit order that DisplayRegisterControlValid relies
    ''' on.
    ''' </summary>
    Protected Overrides Sub ControlStripDefines()
        Dim Scan As ControlStripItem_t

        ReDim ControlStrip(7)
        ControlStrip(0) = New ControlStripItem_t(&H1)
        ControlStrip(0).Image0 = My.Resources.Control00_0_InverterEnable
        ControlStrip(0).Image1 = My.Resources.Control00_1_InverterEnable
        ControlStrip(0).Tooltip = "register Control bit 0 inverter disable"
        ControlStrip(0).Handler = AddressOf TSB_InverterEnable_Click
        ControlStrip(1) = New ControlStripItem_t(&H2)
        ControlStrip(1).Image0 = My.Resources.Control01_0_ErrorHalt
        ControlStrip(1).Image1 = My.Resources.Control01_1_ErrorHalt
        ControlStrip(1).Tooltip = "register Control bit 1 error halt"
        ControlStrip(1).Handler = AddressOf TSB_ErrorStop_Click
        ControlStrip(2) = New ControlStripItem_t(&H4)
        ControlStrip(2).Image0 = My.Resources.Control02_0_ErrorOff
        ControlStrip(2).Image1 = My.Resources.Control02_1_ErrorOff
        ControlStrip(2).Tooltip = "register Control bit 2 error switch off"
        ControlStrip(2).Handler = AddressOf TSB_ErrorOff_Click
        ControlStrip(3) = New ControlStripItem_t(&H8)
        ControlStrip(3).Image0 = My.Resources.Control03_0_AlternateFunction
        ControlStrip(3).Image1 = My.Resources.Control03_1_AlternateFunction
        ControlStrip(3).Tooltip = "register Control bit 3 alternate function"
        ControlStrip(3).Handler = AddressOf TSB_AlternateFunction_Click
        ControlStrip(4) = New ControlStripItem_t(&H10)
        ControlStrip(4).Image0 = My.Resources.Control04_0_FieldAttenuation
        ControlStrip(4).Image1 = My.Resources.Control04_1_FieldAttenuation
        ControlStrip(4).Tooltip = "register Control bit 4 field attenuation"
        ControlStrip(4).Handler = AddressOf TSB_FieldAttenuation_Click
        ControlStrip(5) = New ControlStripItem_t(&H20)
        ControlStrip(5).Image0 = My.Resources.Control05_0_JobModeActive
        ControlStrip(5).Image1 = My.Resources.Control05_1_JobModeActive
        ControlStrip(5).Tooltip = "register Control bit 5 job mode activation"
        ControlStrip(5).Handler = AddressOf TSB_JobModeChange_Click
        ControlStrip(6) = New ControlStripItem_t(&H40)
        ControlStrip(6).Image0 = My.Resources.Control06_0_ErrorAcknowledge
        ControlStrip(6).Image1 = My.Resources.Control06_1_ErrorAcknowledge
        ControlStrip(6).Tooltip = "register Control bit 6 error acknowledge"
        ControlStrip(6).Handler = AddressOf TSB_ErrorAcknowledge_Click
        ControlStrip(7) = New ControlStripItem_t(&H80)
        ControlStrip(7).Image0 = My.Resources.Control07_0_SetpointEnable
        ControlStrip(7).Image1 = My.Resources.Control07_1_SetpointEnable
        ControlStrip(7).Tooltip = "register Control bit 7 setpoint disable"
        ControlStrip(7).Handler = AddressOf TSB_SetpointEnable_Click
        ' Each item gets a fresh ToolStripButton before ControlStripItemConfigure is called with
        ' it.
        For Each Scan In ControlStrip
            Scan.Tsi = New System.Windows.Forms.ToolStripButton
            ControlStripItemConfigure(Scan)
        Next

    End Sub

    ''' <summary>
    ''' Returns the last control word held locally, which may differ from a value just sent through
    ''' DeviceControlSet.
    ''' </summary>
    Public Overrides Function DeviceControlGet() As Integer
        Return Variables(E_MD.CONTROL)
    End Function

    ''' <summary>
    ''' Sends the word straight to the map without changing the local Variables copy.
    ''' </summary>
    Public Overrides Sub DeviceControlSet(ByVal Control As Integer)
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Control)
    End Sub

    Public Overrides Sub DeviceStop()
        ' Sets bits 0 and 7 (&H81) on top of the current control word and keeps all other bits.
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL) Or &H81)
    End Sub

    Public Overrides Function DeviceStatusGet() As Integer
        DeviceStatusGet = Variables(E_MD.STATUS)
    End Function

    Public Overrides Function DevicePositionGet() As Integer
        Return Variables(E_MD.MTPA_)
    End Function

    Public Overrides Function DeviceErrorCodeGet() As Integer
        Return Variables(E_MD.ERRCODE)
    End Function

    ''' <summary>
    ''' Writes 1 to the JOBOP slot and clears the dictionary's reset-needed flag.
    ''' </summary>
    Public Overrides Sub DeviceReset()
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.JOBOP, 1)
        Dictionary.LanrivelNeedsReset = False
    End Sub

#End Region

#Region "events"

#Region "toolstrip"

    Private Sub TSB_InverterEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Clicks are ignored while the explorer is inactive; every handler below starts with the
        ' same guard.
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Clearing keeps only bits 4 and 7 (mask &H90), e.g. &H0F becomes &H00 and &H93 becomes
        ' &H90, so bits 1 to 3, 5 and 6 also go to zero.
        If (Variables(E_MD.CONTROL) And &H1) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And &H90 'bit 0 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H1 'bit 0 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_ErrorStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Clearing removes only bit 1, but setting replaces the whole word with &H83 (bits 0, 1
        ' and 7), e.g. &H24 becomes &H83.
        If (Variables(E_MD.CONTROL) And &H2) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H2 'bit 1 = off
        Else
            Variables(E_MD.CONTROL) = &H83 'bit 1 = halt error
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_ErrorOff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Toggles bit 2 alone and leaves the other bits unchanged.
        If (Variables(E_MD.CONTROL) And &H4) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H4 'bit 2 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H4 'bit 2 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_AlternateFunction_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Toggles bit 3 alone.
        If (Variables(E_MD.CONTROL) And &H8) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H8 'bit 3 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H8 'bit 3 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_FieldAttenuation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Toggles bit 4 alone.
        If (Variables(E_MD.CONTROL) And &H10) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H10 'bit 4 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H10 'bit 4 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_JobModeChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Toggles bit 5 alone.
        If (Variables(E_MD.CONTROL) And &H20) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H20 'bit 5 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H20 'bit 5 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_ErrorAcknowledge_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Clearing removes only bit 6, but setting ORs in &HC1, which also sets bits 0 and 7, e.g.
        ' &H00 becomes &HC1.
        If (Variables(E_MD.CONTROL) And &H40) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H40 'bit 6 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &HC1 'bit 6/7 = acknowledge
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

    Private Sub TSB_SetpointEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Not ExplorerActiveFlag Then
            Exit Sub
        End If

        ' Toggles bit 7 alone.
        If (Variables(E_MD.CONTROL) And &H80) <> 0 Then
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) And Not &H80 'bit 7 = off
        Else
            Variables(E_MD.CONTROL) = Variables(E_MD.CONTROL) Or &H80 'bit 7 = on
        End If
        'write register
        Map.setData(C_NbMap.E_MI.EXPLORER_RT, E_MD.CONTROL, Variables(E_MD.CONTROL))
    End Sub

#End Region

#End Region
End Class
