<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogScopeScreen
    Inherits System.Windows.Forms.UserControl

    'UserControl 'überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        If Not IsNothing(ScreenBitmap) Then ScreenBitmap.Dispose()
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents CMS_Scope As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSMI_SaveDataToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_SaveBitmapToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_CopyFrequencyData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CopyTimeData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_CopyBitmap As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Lines As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Dots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Overwrite As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_Signal1TimeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Signal2TimeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Signal3TimeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Signal4TimeShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSMI_Signal1FreqShow As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSMI_RunStop As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents LB_ScopeState As System.Windows.Forms.Label
    Friend WithEvents LB_Message As System.Windows.Forms.Label

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.CMS_Scope = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSMI_SaveDataToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_SaveBitmapToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_CopyTimeData = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CopyFrequencyData = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_CopyBitmap = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Lines = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Dots = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Overwrite = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_Signal1TimeShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Signal2TimeShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Signal3TimeShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Signal4TimeShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSMI_Signal1FreqShow = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSMI_RunStop = New System.Windows.Forms.ToolStripMenuItem()
        Me.LB_ScopeState = New System.Windows.Forms.Label()
        Me.LB_Message = New System.Windows.Forms.Label()
        Me.CMS_Scope.SuspendLayout()
        Me.SuspendLayout()
        '
        'CMS_Scope
        '
        Me.CMS_Scope.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSMI_SaveDataToFile, Me.TSMI_SaveBitmapToFile, Me.ToolStripSeparator2, Me.TSMI_CopyTimeData, Me.TSMI_CopyFrequencyData, Me.TSMI_CopyBitmap, Me.ToolStripSeparator3, Me.TSMI_Lines, Me.TSMI_Dots, Me.TSMI_Overwrite, Me.ToolStripSeparator4, Me.TSMI_Signal1TimeShow, Me.TSMI_Signal2TimeShow, Me.TSMI_Signal3TimeShow, Me.TSMI_Signal4TimeShow, Me.TSMI_Signal1FreqShow, Me.ToolStripSeparator5, Me.TSMI_RunStop})
        Me.CMS_Scope.Name = "CMS_Scope"
        Me.CMS_Scope.Size = New System.Drawing.Size(183, 336)
        '
        'TSMI_SaveDataToFile
        '
        Me.TSMI_SaveDataToFile.Name = "TSMI_SaveDataToFile"
        Me.TSMI_SaveDataToFile.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_SaveDataToFile.Text = "save data to file..."
        '
        'TSMI_SaveBitmapToFile
        '
        Me.TSMI_SaveBitmapToFile.Name = "TSMI_SaveBitmapToFile"
        Me.TSMI_SaveBitmapToFile.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_SaveBitmapToFile.Text = "save bitmap to file..."
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(179, 6)
        '
        'TSMI_CopyTimeData
        '
        Me.TSMI_CopyTimeData.Name = "TSMI_CopyTimeData"
        Me.TSMI_CopyTimeData.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_CopyTimeData.Text = "copy time data"
        '
        'TSMI_CopyFrequencyData
        '
        Me.TSMI_CopyFrequencyData.Enabled = False
        Me.TSMI_CopyFrequencyData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TSMI_CopyFrequencyData.Name = "TSMI_CopyFrequencyData"
        Me.TSMI_CopyFrequencyData.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_CopyFrequencyData.Text = "copy frequency data"
        '
        'TSMI_CopyBitmap
        '
        Me.TSMI_CopyBitmap.Name = "TSMI_CopyBitmap"
        Me.TSMI_CopyBitmap.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_CopyBitmap.Text = "copy bitmap"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(179, 6)
        '
        'TSMI_Lines
        '
        Me.TSMI_Lines.Checked = True
        Me.TSMI_Lines.CheckOnClick = True
        Me.TSMI_Lines.CheckState = System.Windows.Forms.CheckState.Checked
        Me.TSMI_Lines.Name = "TSMI_Lines"
        Me.TSMI_Lines.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Lines.Text = "lines"
        '
        'TSMI_Dots
        '
        Me.TSMI_Dots.CheckOnClick = True
        Me.TSMI_Dots.Name = "TSMI_Dots"
        Me.TSMI_Dots.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Dots.Text = "points"
        '
        'TSMI_Overwrite
        '
        Me.TSMI_Overwrite.CheckOnClick = True
        Me.TSMI_Overwrite.Name = "TSMI_Overwrite"
        Me.TSMI_Overwrite.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Overwrite.Text = "overwrite"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(179, 6)
        '
        'TSMI_Signal1TimeShow
        '
        Me.TSMI_Signal1TimeShow.CheckOnClick = True
        Me.TSMI_Signal1TimeShow.Name = "TSMI_Signal1TimeShow"
        Me.TSMI_Signal1TimeShow.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Signal1TimeShow.Text = "show channel 1"
        '
        'TSMI_Signal2TimeShow
        '
        Me.TSMI_Signal2TimeShow.CheckOnClick = True
        Me.TSMI_Signal2TimeShow.Name = "TSMI_Signal2TimeShow"
        Me.TSMI_Signal2TimeShow.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Signal2TimeShow.Text = "show channel 2"
        '
        'TSMI_Signal3TimeShow
        '
        Me.TSMI_Signal3TimeShow.CheckOnClick = True
        Me.TSMI_Signal3TimeShow.Name = "TSMI_Signal3TimeShow"
        Me.TSMI_Signal3TimeShow.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Signal3TimeShow.Text = "show channel 3"
        '
        'TSMI_Signal4TimeShow
        '
        Me.TSMI_Signal4TimeShow.CheckOnClick = True
        Me.TSMI_Signal4TimeShow.Name = "TSMI_Signal4TimeShow"
        Me.TSMI_Signal4TimeShow.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Signal4TimeShow.Text = "show channel 4"
        '
        'TSMI_Signal1FreqShow
        '
        Me.TSMI_Signal1FreqShow.CheckOnClick = True
        Me.TSMI_Signal1FreqShow.Name = "TSMI_Signal1FreqShow"
        Me.TSMI_Signal1FreqShow.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_Signal1FreqShow.Text = "fourier analyse 1"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(179, 6)
        '
        'TSMI_RunStop
        '
        Me.TSMI_RunStop.Name = "TSMI_RunStop"
        Me.TSMI_RunStop.Size = New System.Drawing.Size(182, 22)
        Me.TSMI_RunStop.Text = "run/stop"
        '
        'LB_ScopeState
        '
        Me.LB_ScopeState.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_ScopeState.AutoEllipsis = True
        Me.LB_ScopeState.BackColor = System.Drawing.SystemColors.Control
        Me.LB_ScopeState.Location = New System.Drawing.Point(0, 394)
        Me.LB_ScopeState.Name = "LB_ScopeState"
        Me.LB_ScopeState.Size = New System.Drawing.Size(46, 24)
        Me.LB_ScopeState.TabIndex = 5
        Me.LB_ScopeState.Text = "- - -"
        Me.LB_ScopeState.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LB_Message
        '
        Me.LB_Message.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LB_Message.AutoEllipsis = True
        Me.LB_Message.BackColor = System.Drawing.SystemColors.Control
        Me.LB_Message.ForeColor = System.Drawing.Color.Red
        Me.LB_Message.Location = New System.Drawing.Point(0, 370)
        Me.LB_Message.Name = "LB_Message"
        Me.LB_Message.Size = New System.Drawing.Size(46, 24)
        Me.LB_Message.TabIndex = 6
        Me.LB_Message.Text = "hold"
        Me.LB_Message.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DialogScopeScreen
        '
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Zoom
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContextMenuStrip = Me.CMS_Scope
        Me.Controls.Add(Me.LB_Message)
        Me.Controls.Add(Me.LB_ScopeState)
        Me.DoubleBuffered = True
        Me.MinimumSize = New System.Drawing.Size(48, 420)
        Me.Name = "DialogScopeScreen"
        Me.Size = New System.Drawing.Size(46, 418)
        Me.CMS_Scope.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
