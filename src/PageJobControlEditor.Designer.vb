Partial Class PageJobControlEditor
    Inherits C_PageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageJobControlEditor))
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.LB_OperationMode = New System.Windows.Forms.Label
        Me.BN_Choose = New System.Windows.Forms.Button
        Me.CB_Trace = New System.Windows.Forms.CheckBox
        Me.GB_JobNumber = New System.Windows.Forms.GroupBox
        Me.BN_Previous10 = New System.Windows.Forms.Button
        Me.BN_Next10 = New System.Windows.Forms.Button
        Me.BN_Previous1 = New System.Windows.Forms.Button
        Me.PB_JobNo = New System.Windows.Forms.TrackBar
        Me.BN_Paste = New System.Windows.Forms.Button
        Me.BN_Next1 = New System.Windows.Forms.Button
        Me.BN_Copy = New System.Windows.Forms.Button
        Me.LB_JobNo = New System.Windows.Forms.Label
        Me.GB_OperationMode = New System.Windows.Forms.GroupBox
        Me.TP_Job = New System.Windows.Forms.TabPage
        Me.GB_NextStep = New System.Windows.Forms.GroupBox
        Me.LB_NextJob = New System.Windows.Forms.Label
        Me.RTTB_NextJob = New ZentaZo.C_RealTimeTextBoxBasic
        Me.CB_Override = New System.Windows.Forms.CheckBox
        Me.CB_Marker = New System.Windows.Forms.CheckBox
        Me.GB_StartCondition = New System.Windows.Forms.GroupBox
        Me.RB_SC_externalStart = New System.Windows.Forms.RadioButton
        Me.RB_SC_internalStart = New System.Windows.Forms.RadioButton
        Me.RB_SC_AutoStart = New System.Windows.Forms.RadioButton
        Me.GB_EndCondition = New System.Windows.Forms.GroupBox
        Me.RB_EC_atStatus16_1 = New System.Windows.Forms.RadioButton
        Me.RB_EC_byStop = New System.Windows.Forms.RadioButton
        Me.TP_Signals = New System.Windows.Forms.TabPage
        Me.GB_Output = New System.Windows.Forms.GroupBox
        Me.L_AsO_Cancel = New System.Windows.Forms.Label
        Me.LB_out4 = New System.Windows.Forms.Label
        Me.L_AsO_Marker = New System.Windows.Forms.Label
        Me.LB_out2 = New System.Windows.Forms.Label
        Me.L_AsO_Success = New System.Windows.Forms.Label
        Me.L_AsO_Inproc = New System.Windows.Forms.Label
        Me.LB_out3 = New System.Windows.Forms.Label
        Me.LB_out1 = New System.Windows.Forms.Label
        Me.GB_Input = New System.Windows.Forms.GroupBox
        Me.CB_Run = New System.Windows.Forms.CheckBox
        Me.RTTB_AsInChoosen = New ZentaZo.C_RealTimeTextBoxBasic
        Me.L_AsIn_Auftrag = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.TP_Parameter = New System.Windows.Forms.TabPage
        Me.CB_DeactivateCurrent = New System.Windows.Forms.CheckBox
        Me.LB_DataInput16 = New System.Windows.Forms.Label
        Me.RTTB_Deceleration = New ZentaZo.C_RealTimeTextBoxBasic
        Me.RTTB_Speed = New ZentaZo.C_RealTimeTextBoxBasic
        Me.RTTB_DataInput16 = New ZentaZo.C_RealTimeTextBoxBasic
        Me.RTTB_Position = New ZentaZo.C_RealTimeTextBoxBasic
        Me.RTTB_Current = New ZentaZo.C_RealTimeTextBoxBasic
        Me.RTTB_Acceleration = New ZentaZo.C_RealTimeTextBoxBasic
        Me.CB_ActivateCurrent = New System.Windows.Forms.CheckBox
        Me.LB_SpeedUnit = New System.Windows.Forms.Label
        Me.BN_TeachPosition = New System.Windows.Forms.Button
        Me.LB_Current = New System.Windows.Forms.Label
        Me.CB_DefaultDeceleration = New System.Windows.Forms.CheckBox
        Me.LB_CurrentUnit = New System.Windows.Forms.Label
        Me.LB_PositionUnit = New System.Windows.Forms.Label
        Me.CB_DefaultSpeed = New System.Windows.Forms.CheckBox
        Me.LB_AccelerationUnit = New System.Windows.Forms.Label
        Me.LB_Position = New System.Windows.Forms.Label
        Me.CB_DefaultAcceleration = New System.Windows.Forms.CheckBox
        Me.LB_DataInput16Unit = New System.Windows.Forms.Label
        Me.LB_DecelerationUnit = New System.Windows.Forms.Label
        Me.LB_Deceleration = New System.Windows.Forms.Label
        Me.LB_Acceleration = New System.Windows.Forms.Label
        Me.LB_Speed = New System.Windows.Forms.Label
        Me.TC_Editor = New System.Windows.Forms.TabControl
        Me.GB_JobNumber.SuspendLayout()
        CType(Me.PB_JobNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_OperationMode.SuspendLayout()
        Me.TP_Job.SuspendLayout()
        Me.GB_NextStep.SuspendLayout()
        Me.GB_StartCondition.SuspendLayout()
        Me.GB_EndCondition.SuspendLayout()
        Me.TP_Signals.SuspendLayout()
        Me.GB_Output.SuspendLayout()
        Me.GB_Input.SuspendLayout()
        Me.TP_Parameter.SuspendLayout()
        Me.TC_Editor.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'LB_OperationMode
        '
        resources.ApplyResources(Me.LB_OperationMode, "LB_OperationMode")
        Me.LB_OperationMode.Name = "LB_OperationMode"
        '
        'BN_Choose
        '
        resources.ApplyResources(Me.BN_Choose, "BN_Choose")
        Me.BN_Choose.Name = "BN_Choose"
        '
        'CB_Trace
        '
        resources.ApplyResources(Me.CB_Trace, "CB_Trace")
        Me.CB_Trace.Name = "CB_Trace"
        Me.CB_Trace.UseVisualStyleBackColor = True
        '
        'GB_JobNumber
        '
        Me.GB_JobNumber.Controls.Add(Me.BN_Previous10)
        Me.GB_JobNumber.Controls.Add(Me.BN_Next10)
        Me.GB_JobNumber.Controls.Add(Me.BN_Previous1)
        Me.GB_JobNumber.Controls.Add(Me.PB_JobNo)
        Me.GB_JobNumber.Controls.Add(Me.BN_Paste)
        Me.GB_JobNumber.Controls.Add(Me.BN_Next1)
        Me.GB_JobNumber.Controls.Add(Me.BN_Copy)
        Me.GB_JobNumber.Controls.Add(Me.LB_JobNo)
        resources.ApplyResources(Me.GB_JobNumber, "GB_JobNumber")
        Me.GB_JobNumber.Name = "GB_JobNumber"
        Me.GB_JobNumber.TabStop = False
        '
        'BN_Previous10
        '
        resources.ApplyResources(Me.BN_Previous10, "BN_Previous10")
        Me.BN_Previous10.Name = "BN_Previous10"
        Me.BN_Previous10.Tag = "-1"
        '
        'BN_Next10
        '
        resources.ApplyResources(Me.BN_Next10, "BN_Next10")
        Me.BN_Next10.Name = "BN_Next10"
        Me.BN_Next10.Tag = "1"
        '
        'BN_Previous1
        '
        resources.ApplyResources(Me.BN_Previous1, "BN_Previous1")
        Me.BN_Previous1.Name = "BN_Previous1"
        Me.BN_Previous1.Tag = "-1"
        '
        'PB_JobNo
        '
        resources.ApplyResources(Me.PB_JobNo, "PB_JobNo")
        Me.PB_JobNo.Maximum = 127
        Me.PB_JobNo.Name = "PB_JobNo"
        Me.PB_JobNo.TickFrequency = 10
        '
        'BN_Paste
        '
        resources.ApplyResources(Me.BN_Paste, "BN_Paste")
        Me.BN_Paste.Name = "BN_Paste"
        '
        'BN_Next1
        '
        resources.ApplyResources(Me.BN_Next1, "BN_Next1")
        Me.BN_Next1.Name = "BN_Next1"
        Me.BN_Next1.Tag = "1"
        '
        'BN_Copy
        '
        resources.ApplyResources(Me.BN_Copy, "BN_Copy")
        Me.BN_Copy.Name = "BN_Copy"
        '
        'LB_JobNo
        '
        resources.ApplyResources(Me.LB_JobNo, "LB_JobNo")
        Me.LB_JobNo.Name = "LB_JobNo"
        '
        'GB_OperationMode
        '
        Me.GB_OperationMode.Controls.Add(Me.BN_Choose)
        Me.GB_OperationMode.Controls.Add(Me.LB_OperationMode)
        resources.ApplyResources(Me.GB_OperationMode, "GB_OperationMode")
        Me.GB_OperationMode.Name = "GB_OperationMode"
        Me.GB_OperationMode.TabStop = False
        '
        'TP_Job
        '
        Me.TP_Job.BackColor = System.Drawing.SystemColors.Control
        Me.TP_Job.Controls.Add(Me.GB_NextStep)
        Me.TP_Job.Controls.Add(Me.GB_StartCondition)
        Me.TP_Job.Controls.Add(Me.GB_EndCondition)
        resources.ApplyResources(Me.TP_Job, "TP_Job")
        Me.TP_Job.Name = "TP_Job"
        '
        'GB_NextStep
        '
        Me.GB_NextStep.Controls.Add(Me.LB_NextJob)
        Me.GB_NextStep.Controls.Add(Me.RTTB_NextJob)
        Me.GB_NextStep.Controls.Add(Me.CB_Override)
        Me.GB_NextStep.Controls.Add(Me.CB_Marker)
        resources.ApplyResources(Me.GB_NextStep, "GB_NextStep")
        Me.GB_NextStep.Name = "GB_NextStep"
        Me.GB_NextStep.TabStop = False
        '
        'LB_NextJob
        '
        resources.ApplyResources(Me.LB_NextJob, "LB_NextJob")
        Me.LB_NextJob.Name = "LB_NextJob"
        '
        'RTTB_NextJob
        '
        resources.ApplyResources(Me.RTTB_NextJob, "RTTB_NextJob")
        Me.RTTB_NextJob.Name = "RTTB_NextJob"
        '
        'CB_Override
        '
        resources.ApplyResources(Me.CB_Override, "CB_Override")
        Me.CB_Override.Name = "CB_Override"
        '
        'CB_Marker
        '
        resources.ApplyResources(Me.CB_Marker, "CB_Marker")
        Me.CB_Marker.Name = "CB_Marker"
        '
        'GB_StartCondition
        '
        Me.GB_StartCondition.Controls.Add(Me.RB_SC_externalStart)
        Me.GB_StartCondition.Controls.Add(Me.RB_SC_internalStart)
        Me.GB_StartCondition.Controls.Add(Me.RB_SC_AutoStart)
        resources.ApplyResources(Me.GB_StartCondition, "GB_StartCondition")
        Me.GB_StartCondition.Name = "GB_StartCondition"
        Me.GB_StartCondition.TabStop = False
        '
        'RB_SC_externalStart
        '
        resources.ApplyResources(Me.RB_SC_externalStart, "RB_SC_externalStart")
        Me.RB_SC_externalStart.Name = "RB_SC_externalStart"
        Me.RB_SC_externalStart.TabStop = True
        Me.RB_SC_externalStart.UseVisualStyleBackColor = True
        '
        'RB_SC_internalStart
        '
        resources.ApplyResources(Me.RB_SC_internalStart, "RB_SC_internalStart")
        Me.RB_SC_internalStart.Name = "RB_SC_internalStart"
        Me.RB_SC_internalStart.TabStop = True
        Me.RB_SC_internalStart.UseVisualStyleBackColor = True
        '
        'RB_SC_AutoStart
        '
        resources.ApplyResources(Me.RB_SC_AutoStart, "RB_SC_AutoStart")
        Me.RB_SC_AutoStart.Name = "RB_SC_AutoStart"
        Me.RB_SC_AutoStart.TabStop = True
        Me.RB_SC_AutoStart.UseVisualStyleBackColor = True
        '
        'GB_EndCondition
        '
        Me.GB_EndCondition.Controls.Add(Me.RB_EC_atStatus16_1)
        Me.GB_EndCondition.Controls.Add(Me.RB_EC_byStop)
        resources.ApplyResources(Me.GB_EndCondition, "GB_EndCondition")
        Me.GB_EndCondition.Name = "GB_EndCondition"
        Me.GB_EndCondition.TabStop = False
        '
        'RB_EC_atStatus16_1
        '
        resources.ApplyResources(Me.RB_EC_atStatus16_1, "RB_EC_atStatus16_1")
        Me.RB_EC_atStatus16_1.Name = "RB_EC_atStatus16_1"
        Me.RB_EC_atStatus16_1.TabStop = True
        Me.RB_EC_atStatus16_1.UseVisualStyleBackColor = True
        '
        'RB_EC_byStop
        '
        resources.ApplyResources(Me.RB_EC_byStop, "RB_EC_byStop")
        Me.RB_EC_byStop.Name = "RB_EC_byStop"
        Me.RB_EC_byStop.TabStop = True
        Me.RB_EC_byStop.UseVisualStyleBackColor = True
        '
        'TP_Signals
        '
        Me.TP_Signals.BackColor = System.Drawing.SystemColors.Control
        Me.TP_Signals.Controls.Add(Me.GB_Output)
        Me.TP_Signals.Controls.Add(Me.GB_Input)
        resources.ApplyResources(Me.TP_Signals, "TP_Signals")
        Me.TP_Signals.Name = "TP_Signals"
        '
        'GB_Output
        '
        Me.GB_Output.Controls.Add(Me.L_AsO_Cancel)
        Me.GB_Output.Controls.Add(Me.LB_out4)
        Me.GB_Output.Controls.Add(Me.L_AsO_Marker)
        Me.GB_Output.Controls.Add(Me.LB_out2)
        Me.GB_Output.Controls.Add(Me.L_AsO_Success)
        Me.GB_Output.Controls.Add(Me.L_AsO_Inproc)
        Me.GB_Output.Controls.Add(Me.LB_out3)
        Me.GB_Output.Controls.Add(Me.LB_out1)
        resources.ApplyResources(Me.GB_Output, "GB_Output")
        Me.GB_Output.Name = "GB_Output"
        Me.GB_Output.TabStop = False
        '
        'L_AsO_Cancel
        '
        resources.ApplyResources(Me.L_AsO_Cancel, "L_AsO_Cancel")
        Me.L_AsO_Cancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_AsO_Cancel.Name = "L_AsO_Cancel"
        Me.L_AsO_Cancel.Tag = "15"
        '
        'LB_out4
        '
        resources.ApplyResources(Me.LB_out4, "LB_out4")
        Me.LB_out4.Name = "LB_out4"
        '
        'L_AsO_Marker
        '
        resources.ApplyResources(Me.L_AsO_Marker, "L_AsO_Marker")
        Me.L_AsO_Marker.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_AsO_Marker.Name = "L_AsO_Marker"
        Me.L_AsO_Marker.Tag = "12"
        '
        'LB_out2
        '
        resources.ApplyResources(Me.LB_out2, "LB_out2")
        Me.LB_out2.Name = "LB_out2"
        '
        'L_AsO_Success
        '
        resources.ApplyResources(Me.L_AsO_Success, "L_AsO_Success")
        Me.L_AsO_Success.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_AsO_Success.Name = "L_AsO_Success"
        Me.L_AsO_Success.Tag = "13"
        '
        'L_AsO_Inproc
        '
        resources.ApplyResources(Me.L_AsO_Inproc, "L_AsO_Inproc")
        Me.L_AsO_Inproc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_AsO_Inproc.Name = "L_AsO_Inproc"
        Me.L_AsO_Inproc.Tag = "14"
        '
        'LB_out3
        '
        resources.ApplyResources(Me.LB_out3, "LB_out3")
        Me.LB_out3.Name = "LB_out3"
        '
        'LB_out1
        '
        resources.ApplyResources(Me.LB_out1, "LB_out1")
        Me.LB_out1.Name = "LB_out1"
        '
        'GB_Input
        '
        Me.GB_Input.Controls.Add(Me.CB_Run)
        Me.GB_Input.Controls.Add(Me.RTTB_AsInChoosen)
        Me.GB_Input.Controls.Add(Me.L_AsIn_Auftrag)
        Me.GB_Input.Controls.Add(Me.Label30)
        resources.ApplyResources(Me.GB_Input, "GB_Input")
        Me.GB_Input.Name = "GB_Input"
        Me.GB_Input.TabStop = False
        '
        'CB_Run
        '
        resources.ApplyResources(Me.CB_Run, "CB_Run")
        Me.CB_Run.Name = "CB_Run"
        '
        'RTTB_AsInChoosen
        '
        resources.ApplyResources(Me.RTTB_AsInChoosen, "RTTB_AsInChoosen")
        Me.RTTB_AsInChoosen.Name = "RTTB_AsInChoosen"
        '
        'L_AsIn_Auftrag
        '
        resources.ApplyResources(Me.L_AsIn_Auftrag, "L_AsIn_Auftrag")
        Me.L_AsIn_Auftrag.ForeColor = System.Drawing.SystemColors.ControlText
        Me.L_AsIn_Auftrag.Name = "L_AsIn_Auftrag"
        Me.L_AsIn_Auftrag.Tag = "14"
        '
        'Label30
        '
        resources.ApplyResources(Me.Label30, "Label30")
        Me.Label30.Name = "Label30"
        '
        'TP_Parameter
        '
        Me.TP_Parameter.BackColor = System.Drawing.SystemColors.Control
        Me.TP_Parameter.Controls.Add(Me.CB_DeactivateCurrent)
        Me.TP_Parameter.Controls.Add(Me.LB_DataInput16)
        Me.TP_Parameter.Controls.Add(Me.RTTB_Deceleration)
        Me.TP_Parameter.Controls.Add(Me.RTTB_Speed)
        Me.TP_Parameter.Controls.Add(Me.RTTB_DataInput16)
        Me.TP_Parameter.Controls.Add(Me.RTTB_Position)
        Me.TP_Parameter.Controls.Add(Me.RTTB_Current)
        Me.TP_Parameter.Controls.Add(Me.RTTB_Acceleration)
        Me.TP_Parameter.Controls.Add(Me.CB_ActivateCurrent)
        Me.TP_Parameter.Controls.Add(Me.LB_SpeedUnit)
        Me.TP_Parameter.Controls.Add(Me.BN_TeachPosition)
        Me.TP_Parameter.Controls.Add(Me.LB_Current)
        Me.TP_Parameter.Controls.Add(Me.CB_DefaultDeceleration)
        Me.TP_Parameter.Controls.Add(Me.LB_CurrentUnit)
        Me.TP_Parameter.Controls.Add(Me.LB_PositionUnit)
        Me.TP_Parameter.Controls.Add(Me.CB_DefaultSpeed)
        Me.TP_Parameter.Controls.Add(Me.LB_AccelerationUnit)
        Me.TP_Parameter.Controls.Add(Me.LB_Position)
        Me.TP_Parameter.Controls.Add(Me.CB_DefaultAcceleration)
        Me.TP_Parameter.Controls.Add(Me.LB_DataInput16Unit)
        Me.TP_Parameter.Controls.Add(Me.LB_DecelerationUnit)
        Me.TP_Parameter.Controls.Add(Me.LB_Deceleration)
        Me.TP_Parameter.Controls.Add(Me.LB_Acceleration)
        Me.TP_Parameter.Controls.Add(Me.LB_Speed)
        resources.ApplyResources(Me.TP_Parameter, "TP_Parameter")
        Me.TP_Parameter.Name = "TP_Parameter"
        '
        'CB_DeactivateCurrent
        '
        Me.CB_DeactivateCurrent.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        Me.CB_DeactivateCurrent.Checked = True
        Me.CB_DeactivateCurrent.CheckState = System.Windows.Forms.CheckState.Checked
        resources.ApplyResources(Me.CB_DeactivateCurrent, "CB_DeactivateCurrent")
        Me.CB_DeactivateCurrent.Name = "CB_DeactivateCurrent"
        '
        'LB_DataInput16
        '
        resources.ApplyResources(Me.LB_DataInput16, "LB_DataInput16")
        Me.LB_DataInput16.Name = "LB_DataInput16"
        '
        'RTTB_Deceleration
        '
        Me.RTTB_Deceleration.ForeColor = System.Drawing.Color.Blue
        resources.ApplyResources(Me.RTTB_Deceleration, "RTTB_Deceleration")
        Me.RTTB_Deceleration.Name = "RTTB_Deceleration"
        '
        'RTTB_Speed
        '
        resources.ApplyResources(Me.RTTB_Speed, "RTTB_Speed")
        Me.RTTB_Speed.Name = "RTTB_Speed"
        '
        'RTTB_DataInput16
        '
        resources.ApplyResources(Me.RTTB_DataInput16, "RTTB_DataInput16")
        Me.RTTB_DataInput16.Name = "RTTB_DataInput16"
        '
        'RTTB_Position
        '
        resources.ApplyResources(Me.RTTB_Position, "RTTB_Position")
        Me.RTTB_Position.Name = "RTTB_Position"
        '
        'RTTB_Current
        '
        resources.ApplyResources(Me.RTTB_Current, "RTTB_Current")
        Me.RTTB_Current.Name = "RTTB_Current"
        '
        'RTTB_Acceleration
        '
        resources.ApplyResources(Me.RTTB_Acceleration, "RTTB_Acceleration")
        Me.RTTB_Acceleration.Name = "RTTB_Acceleration"
        '
        'CB_ActivateCurrent
        '
        Me.CB_ActivateCurrent.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.CB_ActivateCurrent, "CB_ActivateCurrent")
        Me.CB_ActivateCurrent.Name = "CB_ActivateCurrent"
        '
        'LB_SpeedUnit
        '
        resources.ApplyResources(Me.LB_SpeedUnit, "LB_SpeedUnit")
        Me.LB_SpeedUnit.Name = "LB_SpeedUnit"
        '
        'BN_TeachPosition
        '
        resources.ApplyResources(Me.BN_TeachPosition, "BN_TeachPosition")
        Me.BN_TeachPosition.Name = "BN_TeachPosition"
        '
        'LB_Current
        '
        resources.ApplyResources(Me.LB_Current, "LB_Current")
        Me.LB_Current.Name = "LB_Current"
        '
        'CB_DefaultDeceleration
        '
        Me.CB_DefaultDeceleration.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.CB_DefaultDeceleration, "CB_DefaultDeceleration")
        Me.CB_DefaultDeceleration.Name = "CB_DefaultDeceleration"
        '
        'LB_CurrentUnit
        '
        resources.ApplyResources(Me.LB_CurrentUnit, "LB_CurrentUnit")
        Me.LB_CurrentUnit.Name = "LB_CurrentUnit"
        '
        'LB_PositionUnit
        '
        resources.ApplyResources(Me.LB_PositionUnit, "LB_PositionUnit")
        Me.LB_PositionUnit.Name = "LB_PositionUnit"
        '
        'CB_DefaultSpeed
        '
        Me.CB_DefaultSpeed.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.CB_DefaultSpeed, "CB_DefaultSpeed")
        Me.CB_DefaultSpeed.Name = "CB_DefaultSpeed"
        '
        'LB_AccelerationUnit
        '
        resources.ApplyResources(Me.LB_AccelerationUnit, "LB_AccelerationUnit")
        Me.LB_AccelerationUnit.Name = "LB_AccelerationUnit"
        '
        'LB_Position
        '
        resources.ApplyResources(Me.LB_Position, "LB_Position")
        Me.LB_Position.Name = "LB_Position"
        '
        'CB_DefaultAcceleration
        '
        Me.CB_DefaultAcceleration.AccessibleRole = System.Windows.Forms.AccessibleRole.None
        resources.ApplyResources(Me.CB_DefaultAcceleration, "CB_DefaultAcceleration")
        Me.CB_DefaultAcceleration.Name = "CB_DefaultAcceleration"
        '
        'LB_DataInput16Unit
        '
        resources.ApplyResources(Me.LB_DataInput16Unit, "LB_DataInput16Unit")
        Me.LB_DataInput16Unit.Name = "LB_DataInput16Unit"
        '
        'LB_DecelerationUnit
        '
        resources.ApplyResources(Me.LB_DecelerationUnit, "LB_DecelerationUnit")
        Me.LB_DecelerationUnit.Name = "LB_DecelerationUnit"
        '
        'LB_Deceleration
        '
        resources.ApplyResources(Me.LB_Deceleration, "LB_Deceleration")
        Me.LB_Deceleration.Name = "LB_Deceleration"
        '
        'LB_Acceleration
        '
        resources.ApplyResources(Me.LB_Acceleration, "LB_Acceleration")
        Me.LB_Acceleration.Name = "LB_Acceleration"
        '
        'LB_Speed
        '
        resources.ApplyResources(Me.LB_Speed, "LB_Speed")
        Me.LB_Speed.Name = "LB_Speed"
        '
        'TC_Editor
        '
        resources.ApplyResources(Me.TC_Editor, "TC_Editor")
        Me.TC_Editor.Controls.Add(Me.TP_Parameter)
        Me.TC_Editor.Controls.Add(Me.TP_Signals)
        Me.TC_Editor.Controls.Add(Me.TP_Job)
        Me.TC_Editor.Multiline = True
        Me.TC_Editor.Name = "TC_Editor"
        Me.TC_Editor.SelectedIndex = 0
        '
        'PageJobControlEditor
        '
        Me.Controls.Add(Me.GB_OperationMode)
        Me.Controls.Add(Me.CB_Trace)
        Me.Controls.Add(Me.GB_JobNumber)
        Me.Controls.Add(Me.TC_Editor)
        Me.Name = "PageJobControlEditor"
        resources.ApplyResources(Me, "$this")
        Me.GB_JobNumber.ResumeLayout(False)
        CType(Me.PB_JobNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_OperationMode.ResumeLayout(False)
        Me.TP_Job.ResumeLayout(False)
        Me.GB_NextStep.ResumeLayout(False)
        Me.GB_NextStep.PerformLayout()
        Me.GB_StartCondition.ResumeLayout(False)
        Me.GB_EndCondition.ResumeLayout(False)
        Me.TP_Signals.ResumeLayout(False)
        Me.GB_Output.ResumeLayout(False)
        Me.GB_Input.ResumeLayout(False)
        Me.GB_Input.PerformLayout()
        Me.TP_Parameter.ResumeLayout(False)
        Me.TP_Parameter.PerformLayout()
        Me.TC_Editor.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BN_Copy As System.Windows.Forms.Button
    Friend WithEvents BN_Previous1 As System.Windows.Forms.Button
    Friend WithEvents BN_Next1 As System.Windows.Forms.Button
    Friend WithEvents BN_Paste As System.Windows.Forms.Button
    Friend WithEvents LB_JobNo As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents C_RealTimeTextBoxBasic1 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents C_RealTimeTextBoxBasic2 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents C_RealTimeTextBoxBasic3 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents C_RealTimeTextBoxBasic4 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents C_RealTimeTextBoxBasic5 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents C_RealTimeTextBoxBasic6 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents PB_JobNo As System.Windows.Forms.TrackBar
    Friend WithEvents GB_JobNumber As System.Windows.Forms.GroupBox
    Friend WithEvents BN_Next10 As System.Windows.Forms.Button
    Friend WithEvents BN_Previous10 As System.Windows.Forms.Button
    Friend WithEvents CB_Trace As System.Windows.Forms.CheckBox
    Friend WithEvents BN_Choose As System.Windows.Forms.Button
    Friend WithEvents LB_OperationMode As System.Windows.Forms.Label
    Friend WithEvents GB_OperationMode As System.Windows.Forms.GroupBox
    Friend WithEvents ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnUnit As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TP_Job As System.Windows.Forms.TabPage
    Friend WithEvents GB_NextStep As System.Windows.Forms.GroupBox
    Friend WithEvents LB_NextJob As System.Windows.Forms.Label
    Friend WithEvents RTTB_NextJob As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents CB_Override As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Marker As System.Windows.Forms.CheckBox
    Friend WithEvents GB_StartCondition As System.Windows.Forms.GroupBox
    Friend WithEvents RB_SC_externalStart As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SC_internalStart As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SC_AutoStart As System.Windows.Forms.RadioButton
    Friend WithEvents GB_EndCondition As System.Windows.Forms.GroupBox
    Friend WithEvents RB_EC_atStatus16_1 As System.Windows.Forms.RadioButton
    Friend WithEvents RB_EC_byStop As System.Windows.Forms.RadioButton
    Friend WithEvents TP_Signals As System.Windows.Forms.TabPage
    Friend WithEvents GB_Output As System.Windows.Forms.GroupBox
    Friend WithEvents L_AsO_Cancel As System.Windows.Forms.Label
    Friend WithEvents LB_out4 As System.Windows.Forms.Label
    Friend WithEvents L_AsO_Marker As System.Windows.Forms.Label
    Friend WithEvents LB_out2 As System.Windows.Forms.Label
    Friend WithEvents L_AsO_Success As System.Windows.Forms.Label
    Friend WithEvents L_AsO_Inproc As System.Windows.Forms.Label
    Friend WithEvents LB_out3 As System.Windows.Forms.Label
    Friend WithEvents LB_out1 As System.Windows.Forms.Label
    Friend WithEvents GB_Input As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Run As System.Windows.Forms.CheckBox
    Friend WithEvents RTTB_AsInChoosen As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents L_AsIn_Auftrag As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents TP_Parameter As System.Windows.Forms.TabPage
    Friend WithEvents CB_DeactivateCurrent As System.Windows.Forms.CheckBox
    Friend WithEvents LB_DataInput16 As System.Windows.Forms.Label
    Friend WithEvents RTTB_Deceleration As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_Speed As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_DataInput16 As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_Position As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_Current As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents RTTB_Acceleration As ZentaZo.C_RealTimeTextBoxBasic
    Friend WithEvents CB_ActivateCurrent As System.Windows.Forms.CheckBox
    Friend WithEvents LB_SpeedUnit As System.Windows.Forms.Label
    Friend WithEvents BN_TeachPosition As System.Windows.Forms.Button
    Friend WithEvents LB_Current As System.Windows.Forms.Label
    Friend WithEvents CB_DefaultDeceleration As System.Windows.Forms.CheckBox
    Friend WithEvents LB_CurrentUnit As System.Windows.Forms.Label
    Friend WithEvents LB_PositionUnit As System.Windows.Forms.Label
    Friend WithEvents CB_DefaultSpeed As System.Windows.Forms.CheckBox
    Friend WithEvents LB_AccelerationUnit As System.Windows.Forms.Label
    Friend WithEvents LB_Position As System.Windows.Forms.Label
    Friend WithEvents CB_DefaultAcceleration As System.Windows.Forms.CheckBox
    Friend WithEvents LB_DataInput16Unit As System.Windows.Forms.Label
    Friend WithEvents LB_DecelerationUnit As System.Windows.Forms.Label
    Friend WithEvents LB_Deceleration As System.Windows.Forms.Label
    Friend WithEvents LB_Acceleration As System.Windows.Forms.Label
    Friend WithEvents LB_Speed As System.Windows.Forms.Label
    Friend WithEvents TC_Editor As System.Windows.Forms.TabControl
    Friend WithEvents ColumnButton As System.Windows.Forms.DataGridViewButtonColumn
End Class
