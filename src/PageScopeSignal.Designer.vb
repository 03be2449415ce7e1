Partial Class PageScopeSignal
    Inherits C_PageBase

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents GB_Channel1 As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Channel2 As System.Windows.Forms.GroupBox
    Friend WithEvents CB_TimeScaleX As System.Windows.Forms.ComboBox
    Friend WithEvents GB_TimeBase As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Signal1Bit16 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Signal3Bit16 As System.Windows.Forms.CheckBox
    Friend WithEvents GB_Channel4 As System.Windows.Forms.GroupBox
    Friend WithEvents GB_Channel3 As System.Windows.Forms.GroupBox
    Friend WithEvents TC_Oscilloscope As System.Windows.Forms.TabControl
    Friend WithEvents TP_Trigger As System.Windows.Forms.TabPage
    Friend WithEvents TB_Note As System.Windows.Forms.TextBox
    Friend WithEvents NUD_MemoryIndex As System.Windows.Forms.NumericUpDown
    Friend WithEvents BN_Load As System.Windows.Forms.Button
    Friend WithEvents BN_Save As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GB_TriggerChannel As System.Windows.Forms.GroupBox
    Friend WithEvents RB_LevelTrigger As System.Windows.Forms.RadioButton
    Friend WithEvents RB_BitTrigger As System.Windows.Forms.RadioButton
    Friend WithEvents RB_AutoTrigger As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SlopePositiv As System.Windows.Forms.RadioButton
    Friend WithEvents RB_SlopeNegativ As System.Windows.Forms.RadioButton
    Friend WithEvents NUD_TriggerDelayPerDiv As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LB_TriggerBits As System.Windows.Forms.Label
    Friend WithEvents CB_Bit2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit5 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit3 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit6 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit7 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit4 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Bit0 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents TP_Settings As System.Windows.Forms.TabPage
    Friend WithEvents GB_TriggerMode As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents BN_Signal1 As System.Windows.Forms.Button
    Friend WithEvents BN_Signal2 As System.Windows.Forms.Button
    Friend WithEvents BN_Signal4 As System.Windows.Forms.Button
    Friend WithEvents BN_Signal3 As System.Windows.Forms.Button
    Friend WithEvents BN_Signal0 As System.Windows.Forms.Button
    Friend WithEvents TP_Signal As System.Windows.Forms.TabPage
    Friend WithEvents TB_Gain0 As System.Windows.Forms.TrackBar
    Friend WithEvents TB_Gain4 As System.Windows.Forms.TrackBar
    Friend WithEvents TB_Gain3 As System.Windows.Forms.TrackBar
    Friend WithEvents TB_Gain2 As System.Windows.Forms.TrackBar
    Friend WithEvents TB_Gain1 As System.Windows.Forms.TrackBar
    Friend WithEvents LB_Gain4 As System.Windows.Forms.Label
    Friend WithEvents LB_Gain3 As System.Windows.Forms.Label
    Friend WithEvents LB_Gain2 As System.Windows.Forms.Label
    Friend WithEvents LB_Gain1 As System.Windows.Forms.Label
    Friend WithEvents LB_Gain0 As System.Windows.Forms.Label
    Friend WithEvents NUD_TriggerLevelPercent As System.Windows.Forms.NumericUpDown
    Friend WithEvents CB_Ac1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Ac2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Ac3 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Ac4 As System.Windows.Forms.CheckBox
    Friend WithEvents ButtonToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents GB_Slope As System.Windows.Forms.GroupBox
    Friend WithEvents CB_Disable As System.Windows.Forms.CheckBox
    Friend WithEvents GP_RunMode As System.Windows.Forms.GroupBox
    Friend WithEvents RB_RunModeStop As System.Windows.Forms.RadioButton
    Friend WithEvents RB_RunModeSingle As System.Windows.Forms.RadioButton
    Friend WithEvents RB_RunModeAuto As System.Windows.Forms.RadioButton
    Friend WithEvents CB_Diff1 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Diff2 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Diff3 As System.Windows.Forms.CheckBox
    Friend WithEvents CB_Diff4 As System.Windows.Forms.CheckBox
    Friend WithEvents RB_ChangeTrigger As System.Windows.Forms.RadioButton

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PageScopeSignal))
        Me.ButtonToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.TC_Oscilloscope = New System.Windows.Forms.TabControl()
        Me.TP_Signal = New System.Windows.Forms.TabPage()
        Me.GB_Channel1 = New System.Windows.Forms.GroupBox()
        Me.CB_Diff1 = New System.Windows.Forms.CheckBox()
        Me.CB_Ac1 = New System.Windows.Forms.CheckBox()
        Me.BN_Signal1 = New System.Windows.Forms.Button()
        Me.CB_Signal1Bit16 = New System.Windows.Forms.CheckBox()
        Me.LB_Gain1 = New System.Windows.Forms.Label()
        Me.TB_Gain1 = New System.Windows.Forms.TrackBar()
        Me.GB_Channel2 = New System.Windows.Forms.GroupBox()
        Me.CB_Diff2 = New System.Windows.Forms.CheckBox()
        Me.CB_Ac2 = New System.Windows.Forms.CheckBox()
        Me.BN_Signal2 = New System.Windows.Forms.Button()
        Me.LB_Gain2 = New System.Windows.Forms.Label()
        Me.TB_Gain2 = New System.Windows.Forms.TrackBar()
        Me.GB_Channel3 = New System.Windows.Forms.GroupBox()
        Me.CB_Diff3 = New System.Windows.Forms.CheckBox()
        Me.CB_Ac3 = New System.Windows.Forms.CheckBox()
        Me.BN_Signal3 = New System.Windows.Forms.Button()
        Me.CB_Signal3Bit16 = New System.Windows.Forms.CheckBox()
        Me.LB_Gain3 = New System.Windows.Forms.Label()
        Me.TB_Gain3 = New System.Windows.Forms.TrackBar()
        Me.GB_Channel4 = New System.Windows.Forms.GroupBox()
        Me.CB_Diff4 = New System.Windows.Forms.CheckBox()
        Me.CB_Ac4 = New System.Windows.Forms.CheckBox()
        Me.BN_Signal4 = New System.Windows.Forms.Button()
        Me.LB_Gain4 = New System.Windows.Forms.Label()
        Me.TB_Gain4 = New System.Windows.Forms.TrackBar()
        Me.TP_Trigger = New System.Windows.Forms.TabPage()
        Me.GP_RunMode = New System.Windows.Forms.GroupBox()
        Me.RB_RunModeStop = New System.Windows.Forms.RadioButton()
        Me.RB_RunModeSingle = New System.Windows.Forms.RadioButton()
        Me.RB_RunModeAuto = New System.Windows.Forms.RadioButton()
        Me.GB_Slope = New System.Windows.Forms.GroupBox()
        Me.RB_SlopePositiv = New System.Windows.Forms.RadioButton()
        Me.RB_SlopeNegativ = New System.Windows.Forms.RadioButton()
        Me.GB_TriggerChannel = New System.Windows.Forms.GroupBox()
        Me.BN_Signal0 = New System.Windows.Forms.Button()
        Me.LB_Gain0 = New System.Windows.Forms.Label()
        Me.TB_Gain0 = New System.Windows.Forms.TrackBar()
        Me.GB_TriggerMode = New System.Windows.Forms.GroupBox()
        Me.RB_ChangeTrigger = New System.Windows.Forms.RadioButton()
        Me.NUD_TriggerLevelPercent = New System.Windows.Forms.NumericUpDown()
        Me.RB_LevelTrigger = New System.Windows.Forms.RadioButton()
        Me.RB_BitTrigger = New System.Windows.Forms.RadioButton()
        Me.RB_AutoTrigger = New System.Windows.Forms.RadioButton()
        Me.CB_Bit2 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit4 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit6 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit7 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit5 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit0 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit3 = New System.Windows.Forms.CheckBox()
        Me.CB_Bit1 = New System.Windows.Forms.CheckBox()
        Me.LB_TriggerBits = New System.Windows.Forms.Label()
        Me.GB_TimeBase = New System.Windows.Forms.GroupBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.CB_TimeScaleX = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.NUD_TriggerDelayPerDiv = New System.Windows.Forms.NumericUpDown()
        Me.TP_Settings = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.CB_Disable = New System.Windows.Forms.CheckBox()
        Me.BN_Save = New System.Windows.Forms.Button()
        Me.TB_Note = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BN_Load = New System.Windows.Forms.Button()
        Me.NUD_MemoryIndex = New System.Windows.Forms.NumericUpDown()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TC_Oscilloscope.SuspendLayout()
        Me.TP_Signal.SuspendLayout()
        Me.GB_Channel1.SuspendLayout()
        CType(Me.TB_Gain1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Channel2.SuspendLayout()
        CType(Me.TB_Gain2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Channel3.SuspendLayout()
        CType(Me.TB_Gain3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Channel4.SuspendLayout()
        CType(Me.TB_Gain4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Trigger.SuspendLayout()
        Me.GP_RunMode.SuspendLayout()
        Me.GB_Slope.SuspendLayout()
        Me.GB_TriggerChannel.SuspendLayout()
        CType(Me.TB_Gain0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_TriggerMode.SuspendLayout()
        CType(Me.NUD_TriggerLevelPercent, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_TimeBase.SuspendLayout()
        CType(Me.NUD_TriggerDelayPerDiv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TP_Settings.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NUD_MemoryIndex, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TC_Oscilloscope
        '
        resources.ApplyResources(Me.TC_Oscilloscope, "TC_Oscilloscope")
        Me.TC_Oscilloscope.Controls.Add(Me.TP_Signal)
        Me.TC_Oscilloscope.Controls.Add(Me.TP_Trigger)
        Me.TC_Oscilloscope.Controls.Add(Me.TP_Settings)
        Me.TC_Oscilloscope.Multiline = True
        Me.TC_Oscilloscope.Name = "TC_Oscilloscope"
        Me.TC_Oscilloscope.SelectedIndex = 0
        '
        'TP_Signal
        '
        Me.TP_Signal.Controls.Add(Me.GB_Channel1)
        Me.TP_Signal.Controls.Add(Me.GB_Channel2)
        Me.TP_Signal.Controls.Add(Me.GB_Channel3)
        Me.TP_Signal.Controls.Add(Me.GB_Channel4)
        resources.ApplyResources(Me.TP_Signal, "TP_Signal")
        Me.TP_Signal.Name = "TP_Signal"
        Me.TP_Signal.UseVisualStyleBackColor = True
        '
        'GB_Channel1
        '
        Me.GB_Channel1.BackColor = System.Drawing.Color.Transparent
        Me.GB_Channel1.Controls.Add(Me.CB_Diff1)
        Me.GB_Channel1.Controls.Add(Me.CB_Ac1)
        Me.GB_Channel1.Controls.Add(Me.BN_Signal1)
        Me.GB_Channel1.Controls.Add(Me.CB_Signal1Bit16)
        Me.GB_Channel1.Controls.Add(Me.LB_Gain1)
        Me.GB_Channel1.Controls.Add(Me.TB_Gain1)
        resources.ApplyResources(Me.GB_Channel1, "GB_Channel1")
        Me.GB_Channel1.Name = "GB_Channel1"
        Me.GB_Channel1.TabStop = False
        '
        'CB_Diff1
        '
        resources.ApplyResources(Me.CB_Diff1, "CB_Diff1")
        Me.CB_Diff1.Name = "CB_Diff1"
        Me.CB_Diff1.UseVisualStyleBackColor = True
        '
        'CB_Ac1
        '
        resources.ApplyResources(Me.CB_Ac1, "CB_Ac1")
        Me.CB_Ac1.Name = "CB_Ac1"
        Me.CB_Ac1.UseVisualStyleBackColor = True
        '
        'BN_Signal1
        '
        resources.ApplyResources(Me.BN_Signal1, "BN_Signal1")
        Me.BN_Signal1.Name = "BN_Signal1"
        Me.BN_Signal1.UseVisualStyleBackColor = True
        '
        'CB_Signal1Bit16
        '
        resources.ApplyResources(Me.CB_Signal1Bit16, "CB_Signal1Bit16")
        Me.CB_Signal1Bit16.Name = "CB_Signal1Bit16"
        '
        'LB_Gain1
        '
        Me.LB_Gain1.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LB_Gain1, "LB_Gain1")
        Me.LB_Gain1.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_Gain1.Name = "LB_Gain1"
        '
        'TB_Gain1
        '
        resources.ApplyResources(Me.TB_Gain1, "TB_Gain1")
        Me.TB_Gain1.LargeChange = 1
        Me.TB_Gain1.Maximum = 24
        Me.TB_Gain1.Name = "TB_Gain1"
        '
        'GB_Channel2
        '
        Me.GB_Channel2.BackColor = System.Drawing.Color.Transparent
        Me.GB_Channel2.Controls.Add(Me.CB_Diff2)
        Me.GB_Channel2.Controls.Add(Me.CB_Ac2)
        Me.GB_Channel2.Controls.Add(Me.BN_Signal2)
        Me.GB_Channel2.Controls.Add(Me.LB_Gain2)
        Me.GB_Channel2.Controls.Add(Me.TB_Gain2)
        resources.ApplyResources(Me.GB_Channel2, "GB_Channel2")
        Me.GB_Channel2.Name = "GB_Channel2"
        Me.GB_Channel2.TabStop = False
        '
        'CB_Diff2
        '
        resources.ApplyResources(Me.CB_Diff2, "CB_Diff2")
        Me.CB_Diff2.Name = "CB_Diff2"
        Me.CB_Diff2.UseVisualStyleBackColor = True
        '
        'CB_Ac2
        '
        resources.ApplyResources(Me.CB_Ac2, "CB_Ac2")
        Me.CB_Ac2.Name = "CB_Ac2"
        Me.CB_Ac2.UseVisualStyleBackColor = True
        '
        'BN_Signal2
        '
        resources.ApplyResources(Me.BN_Signal2, "BN_Signal2")
        Me.BN_Signal2.Name = "BN_Signal2"
        Me.BN_Signal2.UseVisualStyleBackColor = True
        '
        'LB_Gain2
        '
        Me.LB_Gain2.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LB_Gain2, "LB_Gain2")
        Me.LB_Gain2.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_Gain2.Name = "LB_Gain2"
        '
        'TB_Gain2
        '
        resources.ApplyResources(Me.TB_Gain2, "TB_Gain2")
        Me.TB_Gain2.LargeChange = 1
        Me.TB_Gain2.Maximum = 24
        Me.TB_Gain2.Name = "TB_Gain2"
        '
        'GB_Channel3
        '
        Me.GB_Channel3.BackColor = System.Drawing.Color.Transparent
        Me.GB_Channel3.Controls.Add(Me.CB_Diff3)
        Me.GB_Channel3.Controls.Add(Me.CB_Ac3)
        Me.GB_Channel3.Controls.Add(Me.BN_Signal3)
        Me.GB_Channel3.Controls.Add(Me.CB_Signal3Bit16)
        Me.GB_Channel3.Controls.Add(Me.LB_Gain3)
        Me.GB_Channel3.Controls.Add(Me.TB_Gain3)
        resources.ApplyResources(Me.GB_Channel3, "GB_Channel3")
        Me.GB_Channel3.Name = "GB_Channel3"
        Me.GB_Channel3.TabStop = False
        '
        'CB_Diff3
        '
        resources.ApplyResources(Me.CB_Diff3, "CB_Diff3")
        Me.CB_Diff3.Name = "CB_Diff3"
        Me.CB_Diff3.UseVisualStyleBackColor = True
        '
        'CB_Ac3
        '
        resources.ApplyResources(Me.CB_Ac3, "CB_Ac3")
        Me.CB_Ac3.Name = "CB_Ac3"
        Me.CB_Ac3.UseVisualStyleBackColor = True
        '
        'BN_Signal3
        '
        resources.ApplyResources(Me.BN_Signal3, "BN_Signal3")
        Me.BN_Signal3.Name = "BN_Signal3"
        Me.BN_Signal3.UseVisualStyleBackColor = True
        '
        'CB_Signal3Bit16
        '
        resources.ApplyResources(Me.CB_Signal3Bit16, "CB_Signal3Bit16")
        Me.CB_Signal3Bit16.Name = "CB_Signal3Bit16"
        '
        'LB_Gain3
        '
        Me.LB_Gain3.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LB_Gain3, "LB_Gain3")
        Me.LB_Gain3.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_Gain3.Name = "LB_Gain3"
        '
        'TB_Gain3
        '
        resources.ApplyResources(Me.TB_Gain3, "TB_Gain3")
        Me.TB_Gain3.LargeChange = 1
        Me.TB_Gain3.Maximum = 24
        Me.TB_Gain3.Name = "TB_Gain3"
        '
        'GB_Channel4
        '
        Me.GB_Channel4.BackColor = System.Drawing.Color.Transparent
        Me.GB_Channel4.Controls.Add(Me.CB_Diff4)
        Me.GB_Channel4.Controls.Add(Me.CB_Ac4)
        Me.GB_Channel4.Controls.Add(Me.BN_Signal4)
        Me.GB_Channel4.Controls.Add(Me.LB_Gain4)
        Me.GB_Channel4.Controls.Add(Me.TB_Gain4)
        resources.ApplyResources(Me.GB_Channel4, "GB_Channel4")
        Me.GB_Channel4.Name = "GB_Channel4"
        Me.GB_Channel4.TabStop = False
        '
        'CB_Diff4
        '
        resources.ApplyResources(Me.CB_Diff4, "CB_Diff4")
        Me.CB_Diff4.Name = "CB_Diff4"
        Me.CB_Diff4.UseVisualStyleBackColor = True
        '
        'CB_Ac4
        '
        resources.ApplyResources(Me.CB_Ac4, "CB_Ac4")
        Me.CB_Ac4.Name = "CB_Ac4"
        Me.CB_Ac4.UseVisualStyleBackColor = True
        '
        'BN_Signal4
        '
        resources.ApplyResources(Me.BN_Signal4, "BN_Signal4")
        Me.BN_Signal4.Name = "BN_Signal4"
        Me.BN_Signal4.UseVisualStyleBackColor = True
        '
        'LB_Gain4
        '
        Me.LB_Gain4.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LB_Gain4, "LB_Gain4")
        Me.LB_Gain4.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_Gain4.Name = "LB_Gain4"
        '
        'TB_Gain4
        '
        resources.ApplyResources(Me.TB_Gain4, "TB_Gain4")
        Me.TB_Gain4.LargeChange = 1
        Me.TB_Gain4.Maximum = 24
        Me.TB_Gain4.Name = "TB_Gain4"
        '
        'TP_Trigger
        '
        Me.TP_Trigger.Controls.Add(Me.GP_RunMode)
        Me.TP_Trigger.Controls.Add(Me.GB_Slope)
        Me.TP_Trigger.Controls.Add(Me.GB_TriggerChannel)
        Me.TP_Trigger.Controls.Add(Me.GB_TriggerMode)
        Me.TP_Trigger.Controls.Add(Me.GB_TimeBase)
        resources.ApplyResources(Me.TP_Trigger, "TP_Trigger")
        Me.TP_Trigger.Name = "TP_Trigger"
        Me.TP_Trigger.UseVisualStyleBackColor = True
        '
        'GP_RunMode
        '
        Me.GP_RunMode.BackColor = System.Drawing.Color.Transparent
        Me.GP_RunMode.Controls.Add(Me.RB_RunModeStop)
        Me.GP_RunMode.Controls.Add(Me.RB_RunModeSingle)
        Me.GP_RunMode.Controls.Add(Me.RB_RunModeAuto)
        resources.ApplyResources(Me.GP_RunMode, "GP_RunMode")
        Me.GP_RunMode.Name = "GP_RunMode"
        Me.GP_RunMode.TabStop = False
        '
        'RB_RunModeStop
        '
        resources.ApplyResources(Me.RB_RunModeStop, "RB_RunModeStop")
        Me.RB_RunModeStop.Name = "RB_RunModeStop"
        Me.RB_RunModeStop.TabStop = True
        Me.RB_RunModeStop.UseVisualStyleBackColor = True
        '
        'RB_RunModeSingle
        '
        resources.ApplyResources(Me.RB_RunModeSingle, "RB_RunModeSingle")
        Me.RB_RunModeSingle.Name = "RB_RunModeSingle"
        Me.RB_RunModeSingle.TabStop = True
        Me.RB_RunModeSingle.UseVisualStyleBackColor = True
        '
        'RB_RunModeAuto
        '
        resources.ApplyResources(Me.RB_RunModeAuto, "RB_RunModeAuto")
        Me.RB_RunModeAuto.Name = "RB_RunModeAuto"
        Me.RB_RunModeAuto.TabStop = True
        Me.RB_RunModeAuto.UseVisualStyleBackColor = True
        '
        'GB_Slope
        '
        Me.GB_Slope.BackColor = System.Drawing.Color.Transparent
        Me.GB_Slope.Controls.Add(Me.RB_SlopePositiv)
        Me.GB_Slope.Controls.Add(Me.RB_SlopeNegativ)
        resources.ApplyResources(Me.GB_Slope, "GB_Slope")
        Me.GB_Slope.Name = "GB_Slope"
        Me.GB_Slope.TabStop = False
        '
        'RB_SlopePositiv
        '
        resources.ApplyResources(Me.RB_SlopePositiv, "RB_SlopePositiv")
        Me.RB_SlopePositiv.Image = My.Resources.Resources.TriggerPositive
        Me.RB_SlopePositiv.Name = "RB_SlopePositiv"
        '
        'RB_SlopeNegativ
        '
        resources.ApplyResources(Me.RB_SlopeNegativ, "RB_SlopeNegativ")
        Me.RB_SlopeNegativ.Image = My.Resources.Resources.TriggerNegative
        Me.RB_SlopeNegativ.Name = "RB_SlopeNegativ"
        '
        'GB_TriggerChannel
        '
        Me.GB_TriggerChannel.BackColor = System.Drawing.Color.Transparent
        Me.GB_TriggerChannel.Controls.Add(Me.BN_Signal0)
        Me.GB_TriggerChannel.Controls.Add(Me.LB_Gain0)
        Me.GB_TriggerChannel.Controls.Add(Me.TB_Gain0)
        resources.ApplyResources(Me.GB_TriggerChannel, "GB_TriggerChannel")
        Me.GB_TriggerChannel.Name = "GB_TriggerChannel"
        Me.GB_TriggerChannel.TabStop = False
        '
        'BN_Signal0
        '
        resources.ApplyResources(Me.BN_Signal0, "BN_Signal0")
        Me.BN_Signal0.Name = "BN_Signal0"
        Me.BN_Signal0.UseVisualStyleBackColor = True
        '
        'LB_Gain0
        '
        resources.ApplyResources(Me.LB_Gain0, "LB_Gain0")
        Me.LB_Gain0.ForeColor = System.Drawing.SystemColors.InfoText
        Me.LB_Gain0.Name = "LB_Gain0"
        '
        'TB_Gain0
        '
        resources.ApplyResources(Me.TB_Gain0, "TB_Gain0")
        Me.TB_Gain0.LargeChange = 1
        Me.TB_Gain0.Maximum = 24
        Me.TB_Gain0.Name = "TB_Gain0"
        '
        'GB_TriggerMode
        '
        Me.GB_TriggerMode.BackColor = System.Drawing.Color.Transparent
        Me.GB_TriggerMode.Controls.Add(Me.RB_ChangeTrigger)
        Me.GB_TriggerMode.Controls.Add(Me.NUD_TriggerLevelPercent)
        Me.GB_TriggerMode.Controls.Add(Me.RB_LevelTrigger)
        Me.GB_TriggerMode.Controls.Add(Me.RB_BitTrigger)
        Me.GB_TriggerMode.Controls.Add(Me.RB_AutoTrigger)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit2)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit4)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit6)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit7)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit5)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit0)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit3)
        Me.GB_TriggerMode.Controls.Add(Me.CB_Bit1)
        Me.GB_TriggerMode.Controls.Add(Me.LB_TriggerBits)
        resources.ApplyResources(Me.GB_TriggerMode, "GB_TriggerMode")
        Me.GB_TriggerMode.Name = "GB_TriggerMode"
        Me.GB_TriggerMode.TabStop = False
        '
        'RB_ChangeTrigger
        '
        Me.RB_ChangeTrigger.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RB_ChangeTrigger, "RB_ChangeTrigger")
        Me.RB_ChangeTrigger.Name = "RB_ChangeTrigger"
        Me.RB_ChangeTrigger.UseVisualStyleBackColor = False
        '
        'NUD_TriggerLevelPercent
        '
        Me.NUD_TriggerLevelPercent.Increment = New Decimal(New Integer() {5, 0, 0, 0})
        resources.ApplyResources(Me.NUD_TriggerLevelPercent, "NUD_TriggerLevelPercent")
        Me.NUD_TriggerLevelPercent.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.NUD_TriggerLevelPercent.Name = "NUD_TriggerLevelPercent"
        '
        'RB_LevelTrigger
        '
        Me.RB_LevelTrigger.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RB_LevelTrigger, "RB_LevelTrigger")
        Me.RB_LevelTrigger.Name = "RB_LevelTrigger"
        Me.RB_LevelTrigger.UseVisualStyleBackColor = False
        '
        'RB_BitTrigger
        '
        Me.RB_BitTrigger.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RB_BitTrigger, "RB_BitTrigger")
        Me.RB_BitTrigger.Name = "RB_BitTrigger"
        Me.RB_BitTrigger.UseVisualStyleBackColor = False
        '
        'RB_AutoTrigger
        '
        Me.RB_AutoTrigger.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.RB_AutoTrigger, "RB_AutoTrigger")
        Me.RB_AutoTrigger.Name = "RB_AutoTrigger"
        Me.RB_AutoTrigger.UseVisualStyleBackColor = False
        '
        'CB_Bit2
        '
        resources.ApplyResources(Me.CB_Bit2, "CB_Bit2")
        Me.CB_Bit2.Name = "CB_Bit2"
        Me.CB_Bit2.Tag = "2"
        '
        'CB_Bit4
        '
        resources.ApplyResources(Me.CB_Bit4, "CB_Bit4")
        Me.CB_Bit4.Name = "CB_Bit4"
        Me.CB_Bit4.Tag = "4"
        '
        'CB_Bit6
        '
        resources.ApplyResources(Me.CB_Bit6, "CB_Bit6")
        Me.CB_Bit6.Name = "CB_Bit6"
        Me.CB_Bit6.Tag = "6"
        '
        'CB_Bit7
        '
        resources.ApplyResources(Me.CB_Bit7, "CB_Bit7")
        Me.CB_Bit7.Name = "CB_Bit7"
        Me.CB_Bit7.Tag = "7"
        '
        'CB_Bit5
        '
        resources.ApplyResources(Me.CB_Bit5, "CB_Bit5")
        Me.CB_Bit5.Name = "CB_Bit5"
        Me.CB_Bit5.Tag = "5"
        '
        'CB_Bit0
        '
        resources.ApplyResources(Me.CB_Bit0, "CB_Bit0")
        Me.CB_Bit0.Name = "CB_Bit0"
        Me.CB_Bit0.Tag = "0"
        '
        'CB_Bit3
        '
        resources.ApplyResources(Me.CB_Bit3, "CB_Bit3")
        Me.CB_Bit3.Name = "CB_Bit3"
        Me.CB_Bit3.Tag = "3"
        '
        'CB_Bit1
        '
        resources.ApplyResources(Me.CB_Bit1, "CB_Bit1")
        Me.CB_Bit1.Name = "CB_Bit1"
        Me.CB_Bit1.Tag = "1"
        '
        'LB_TriggerBits
        '
        Me.LB_TriggerBits.BackColor = System.Drawing.Color.Transparent
        resources.ApplyResources(Me.LB_TriggerBits, "LB_TriggerBits")
        Me.LB_TriggerBits.Name = "LB_TriggerBits"
        '
        'GB_TimeBase
        '
        Me.GB_TimeBase.BackColor = System.Drawing.Color.Transparent
        Me.GB_TimeBase.Controls.Add(Me.Label7)
        Me.GB_TimeBase.Controls.Add(Me.CB_TimeScaleX)
        Me.GB_TimeBase.Controls.Add(Me.Label3)
        Me.GB_TimeBase.Controls.Add(Me.NUD_TriggerDelayPerDiv)
        resources.ApplyResources(Me.GB_TimeBase, "GB_TimeBase")
        Me.GB_TimeBase.Name = "GB_TimeBase"
        Me.GB_TimeBase.TabStop = False
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'CB_TimeScaleX
        '
        Me.CB_TimeScaleX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CB_TimeScaleX, "CB_TimeScaleX")
        Me.CB_TimeScaleX.Name = "CB_TimeScaleX"
        Me.CB_TimeScaleX.Tag = "-1"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'NUD_TriggerDelayPerDiv
        '
        Me.NUD_TriggerDelayPerDiv.DecimalPlaces = 2
        Me.NUD_TriggerDelayPerDiv.Increment = New Decimal(New Integer() {25, 0, 0, 131072})
        resources.ApplyResources(Me.NUD_TriggerDelayPerDiv, "NUD_TriggerDelayPerDiv")
        Me.NUD_TriggerDelayPerDiv.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.NUD_TriggerDelayPerDiv.Minimum = New Decimal(New Integer() {5, 0, 0, -2147483648})
        Me.NUD_TriggerDelayPerDiv.Name = "NUD_TriggerDelayPerDiv"
        '
        'TP_Settings
        '
        Me.TP_Settings.Controls.Add(Me.GroupBox1)
        resources.ApplyResources(Me.TP_Settings, "TP_Settings")
        Me.TP_Settings.Name = "TP_Settings"
        Me.TP_Settings.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.CB_Disable)
        Me.GroupBox1.Controls.Add(Me.BN_Save)
        Me.GroupBox1.Controls.Add(Me.TB_Note)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BN_Load)
        Me.GroupBox1.Controls.Add(Me.NUD_MemoryIndex)
        Me.GroupBox1.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'CB_Disable
        '
        resources.ApplyResources(Me.CB_Disable, "CB_Disable")
        Me.CB_Disable.Name = "CB_Disable"
        Me.CB_Disable.UseVisualStyleBackColor = True
        '
        'BN_Save
        '
        resources.ApplyResources(Me.BN_Save, "BN_Save")
        Me.BN_Save.Name = "BN_Save"
        '
        'TB_Note
        '
        resources.ApplyResources(Me.TB_Note, "TB_Note")
        Me.TB_Note.Name = "TB_Note"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'BN_Load
        '
        resources.ApplyResources(Me.BN_Load, "BN_Load")
        Me.BN_Load.Name = "BN_Load"
        '
        'NUD_MemoryIndex
        '
        resources.ApplyResources(Me.NUD_MemoryIndex, "NUD_MemoryIndex")
        Me.NUD_MemoryIndex.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NUD_MemoryIndex.Name = "NUD_MemoryIndex"
        Me.NUD_MemoryIndex.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'PageScopeSignal
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.TC_Oscilloscope)
        Me.Name = "PageScopeSignal"
        resources.ApplyResources(Me, "$this")
        Me.TC_Oscilloscope.ResumeLayout(False)
        Me.TP_Signal.ResumeLayout(False)
        Me.GB_Channel1.ResumeLayout(False)
        Me.GB_Channel1.PerformLayout()
        CType(Me.TB_Gain1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Channel2.ResumeLayout(False)
        Me.GB_Channel2.PerformLayout()
        CType(Me.TB_Gain2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Channel3.ResumeLayout(False)
        Me.GB_Channel3.PerformLayout()
        CType(Me.TB_Gain3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Channel4.ResumeLayout(False)
        Me.GB_Channel4.PerformLayout()
        CType(Me.TB_Gain4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Trigger.ResumeLayout(False)
        Me.GP_RunMode.ResumeLayout(False)
        Me.GP_RunMode.PerformLayout()
        Me.GB_Slope.ResumeLayout(False)
        Me.GB_TriggerChannel.ResumeLayout(False)
        Me.GB_TriggerChannel.PerformLayout()
        CType(Me.TB_Gain0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_TriggerMode.ResumeLayout(False)
        CType(Me.NUD_TriggerLevelPercent, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_TimeBase.ResumeLayout(False)
        CType(Me.NUD_TriggerDelayPerDiv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TP_Settings.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.NUD_MemoryIndex, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
