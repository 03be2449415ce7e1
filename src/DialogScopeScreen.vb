' Draws a four-channel oscilloscope view of packed register recordings into an off-screen bitmap,
' which is then shown as the control's background image, and can add a frequency spectrum of
' channel 1. Callers run Configure once, hand in records through SetRecordData, and call
' BackgroundTick repeatedly. Each tick works through the NeedToDecode, NeedToFourier and
' NeedToRedraw flags in a fixed order: it unpacks samples into per-channel arrays, runs the
' Fourier correlation, then repaints. Context-menu handlers change channel visibility and line or
' dot style, store those choices in the option list, toggle hold, and export data as tab-separated
' text or the bitmap to file or clipboard. A control narrower than 128 pixels goes into standby
' and shows only a play symbol.
Imports System.Drawing.Drawing2D
Imports System.IO

Public Partial Class DialogScopeScreen
    Inherits UserControl
    ''' <summary>
    ''' One recording as passed to SetRecordData. SignalRegister and SignalShift are indexed 1 to 4
    ''' by channel number, and each DataPacked element carries one sample of every channel packed
    ''' into a single integer.
    ''' </summary>
    Public Structure RecordData_t
        Dim RecordLength As Integer
        Dim SamplesPerDiv As Integer
        ''' <summary>
        ''' Register description per channel. Its IsSigned, IsBinary, name and user data type steer
        ''' decoding, the drawing style, the channel labels and the text export.
        ''' </summary>
        Dim SignalRegister() As C_DescriptionRegister
        ''' <summary>
        ''' Per-channel left shift applied to increments before they are formatted as text or as the
        ''' per-division label. For logic channels it also offsets the bit numbers printed beside
        ''' each lane.
        ''' </summary>
        Dim SignalShift() As Integer
        ''' <summary>
        ''' True makes channel 1 a 16-bit value and forces channel 2 to zero. False decodes both as
        ''' 8-bit values at positions 3 and 2 of each packed integer.
        ''' </summary>
        Dim Signal1A2 As Boolean
        Dim Signal3A4 As Boolean
        ''' <summary>
        ''' A negative value moves the trigger arrow right by that many samples. Zero or a positive
        ''' value draws the arrow at the left edge of the frame.
        ''' </summary>
        Dim TriggerDelay As Integer
        ''' <summary>
        ''' In increments, drawn with the channel 0 scale relative to the frame's vertical middle.
        ''' </summary>
        Dim TriggerLevel As Integer
        ''' <summary>
        ''' Converts a sample index to seconds for Signal0Time. It is multiplied by 1000 for the ms
        ''' column and the time-base label.
        ''' </summary>
        Dim TimeSecondPerSample As Double
        ''' <summary>
        ''' Divided by the spectrum length to get Hz per bin in the frequency export. It is also
        ''' used in the frequency-base label.
        ''' </summary>
        Dim FrequencyHzPerSample As Double
        Dim DataPacked() As Integer
    End Structure
    ''' <summary>
    ''' Plot rectangle in bitmap pixels plus scale factors. ScreenRedraw computes it once per redraw
    ''' and passes it by value to every draw routine.
    ''' </summary>
    Public Structure Frame_t
        Dim X As Integer
        Dim Y As Integer
        Dim W As Integer
        Dim H As Integer
        ''' <summary>
        ''' Vertical middle of the frame. It is the zero line for signed signals and the reference
        ''' for the trigger level.
        ''' </summary>
        Dim yOrigin As Integer
        ''' <summary>
        ''' Pixels per sample index along the time axis.
        ''' </summary>
        Dim xScale As Double
        ''' <summary>
        ''' Negative pixels per increment, so larger values plot higher. 256 increments span the
        ''' full frame height.
        ''' </summary>
        Dim yScaleBase As Double
        ''' <summary>
        ''' Per-index vertical scale for indexes 0 to 5, after applying IncrementsPerDivForAnalog.
        ''' </summary>
        Dim yScaleGained() As Double
    End Structure
    Public Enum E_SignalClass
        Unsigned = 1
        Signed = 2
        Logic = 3
    End Enum
    ''' <summary>
    ''' Per-channel style chosen from the Lines and Dots menu items. Binary registers are drawn as
    ''' bit lanes whatever visible style is set.
    ''' </summary>
    Protected Enum E_SignalLook
        Invisible
        Lines
        Dots
        LinesAndDots
    End Enum
    ''' <summary>
    ''' Dots are filled in a square box twice this size, so 4 by 4 pixels.
    ''' </summary>
    Const DotRadius As Integer = 2
    ''' <summary>
    ''' Length of the transform and of the sine and cosine tables. The spectrum keeps half of it as
    ''' bins, 2048. The file export also uses it as the writer buffer size.
    ''' </summary>
    Const FrequencyPoints As Integer = 4096
    Private dic As C_DictionaryApp
    ''' <summary>
    ''' Set only at the end of Configure. Until then BackgroundTick does no decoding or drawing
    ''' outside standby.
    ''' </summary>
    Private ReadyToOperate As Boolean = False
    Private Standby As Boolean = False
    ''' <summary>
    ''' SetRecordData and the menu handlers set these work flags. BackgroundTick does the work and
    ''' clears NeedToDecode and NeedToRedraw afterwards.
    ''' </summary>
    Private NeedToDecode As Boolean
    Private NeedToRedraw As Boolean
    ''' <summary>
    ''' Not cleared by the tick. It follows the spectrum menu item, so the transform reruns on every
    ''' redraw while the spectrum is shown, even when only the trigger mark changed.
    ''' </summary>
    Private NeedToFourier As Boolean
    ''' <summary>
    ''' True after each accepted record, which makes the trigger arrow filled. RemoveTriggerMark
    ''' clears it so only the outline is drawn.
    ''' </summary>
    Private ShowTriggerMark As Boolean
    ''' <summary>
    ''' While true, SetRecordData drops incoming records, which keeps the current traces on screen.
    ''' </summary>
    Private HoldData As Boolean
    ''' <summary>
    ''' Counts consecutive redraws in overwrite mode. Labels and grid are drawn while it is below 2:
    ''' on the clearing redraw and on the first overwrite redraw after it, then no more.
    ''' </summary>
    Private RepeatCounter As Integer
    ''' <summary>
    ''' Off-screen buffer that every drawing routine paints into. MySizeChanged replaces it with a
    ''' new bitmap of the new size.
    ''' </summary>
    Private ScreenBitmap As Bitmap
    Private Background As Color
    ''' <summary>
    ''' Index 0 draws the trigger marks and the time-base text, and index 5 draws the spectrum dots.
    ''' </summary>
    Private SignalColor(5) As Color             ' add one pseudo signal color to keep indexing simple (index -> channel number)
    Private AnalogPen(5) As Pen
    Private SignalBrush(5) As Brush
    ''' <summary>
    ''' Only indexes 1 to 4 are created. They hatch the area under each logic lane.
    ''' </summary>
    Private LogicBrush(5) As HatchBrush
    Private TextFont As Font
    ''' <summary>
    ''' Sample times in seconds, element i holding i times TimeSecondPerSample. Only the text export
    ''' reads it, and its length sets how many rows are exported.
    ''' </summary>
    Private Signal0Time() As Double             ' storage for non integer time base
    ''' <summary>
    ''' Decoded channel values in increments. After decoding they have the same length as
    ''' DataPacked; before any record arrives they hold the 128 zeros made in Configure.
    ''' </summary>
    Private Signal1Time() As Integer
    Private Signal2Time() As Integer
    Private Signal3Time() As Integer
    Private Signal4Time() As Integer
    ''' <summary>
    ''' Channel 1 spectrum of 2048 bins. Bin 0 holds the absolute mean and the others hold
    ''' correlation magnitudes.
    ''' </summary>
    Private Signal1Freq() As Integer
    Private SignalLook(5) As E_SignalLook       ' add one pseudo signal view to keep indexing simple
    ''' <summary>
    ''' Increments per grid division for each index. Configure sets 32 for indexes 0 to 4, which
    ''' makes yScaleGained equal yScaleBase for those channels.
    ''' </summary>
    Private IncrementsPerDivForAnalog() As Integer
    Private sTimeBaseName As String = String.Empty
    Private sFreqBaseName As String = String.Empty
    ''' <summary>
    ''' One element more than FrequencyPoints because of how VB sizes arrays. Lookups use Mod
    ''' FrequencyPoints, so the last element is never read.
    ''' </summary>
    Private SineTab(FrequencyPoints) As Double
    Private CosineTab(FrequencyPoints) As Double
    ''' <summary>
    ''' Current recording. SetRecordData replaces it as a whole.
    ''' </summary>
    Private RecordData As RecordData_t
    ''' <summary>
    ''' Persisted menu states, stored under the identifier "DialogScope" and read back in Configure.
    ''' </summary>
    Private Options As C_OptionList
    Public Enum E_TriggerMode
        AutoTrigger
        LevelTrigger
        BitTrigger
    End Enum

    ''' <summary>
    ''' Must run before the control is used. It builds the options, drawing tools, default record,
    ''' buffers and trig tables, and sets ReadyToOperate last so the tick only starts real work once
    ''' everything exists.
    ''' </summary>
    Public Sub Configure(ByVal d As C_DictionaryApp)
        Dim Identifier As String
        dic = d
        Identifier = "DialogScope"
        Options = New C_OptionList(Identifier, dic)
        Options.Read()
        Background = Color.FloralWhite
        SignalColor(0) = Color.Tomato
        SignalColor(1) = Color.Red
        SignalColor(2) = Color.Blue
        SignalColor(3) = Color.DarkGreen
        SignalColor(4) = Color.DarkOrange
        SignalColor(5) = Color.DarkRed
        AnalogPen(0) = New Pen(SignalColor(0), 1)
        AnalogPen(1) = New Pen(SignalColor(1), 1)
        AnalogPen(2) = New Pen(SignalColor(2), 1)
        AnalogPen(3) = New Pen(SignalColor(3), 1)
        AnalogPen(4) = New Pen(SignalColor(4), 1)
        AnalogPen(5) = New Pen(SignalColor(5), 1)
        SignalBrush(0) = New SolidBrush(SignalColor(0))
        SignalBrush(1) = New SolidBrush(SignalColor(1))
        SignalBrush(2) = New SolidBrush(SignalColor(2))
        SignalBrush(3) = New SolidBrush(SignalColor(3))
        SignalBrush(4) = New SolidBrush(SignalColor(4))
        SignalBrush(5) = New SolidBrush(SignalColor(5))
        LogicBrush(1) = New HatchBrush(HatchStyle.BackwardDiagonal, SignalColor(1), Color.Transparent)
        LogicBrush(2) = New HatchBrush(HatchStyle.BackwardDiagonal, SignalColor(2), Color.Transparent)
        LogicBrush(3) = New HatchBrush(HatchStyle.BackwardDiagonal, SignalColor(3), Color.Transparent)
        LogicBrush(4) = New HatchBrush(HatchStyle.BackwardDiagonal, SignalColor(4), Color.Transparent)
        TextFont = SystemFonts.DefaultFont

        ' default data
        RecordData.SamplesPerDiv = 20
        ' DataPacked stays Nothing and RecordLength stays 0 here. Decoding only follows
        ' SetRecordData, so the first redraw plots the 128-sample zero buffers below with the
        ' Frame.W / 128 fallback scale.
        RecordData.Signal1A2 = False
        RecordData.Signal3A4 = False
        RecordData.TimeSecondPerSample = 1.0
        RecordData.FrequencyHzPerSample = 1.0
        RecordData.TriggerDelay = 0
        RecordData.TriggerLevel = 0
        ' Upper bound 4 leaves element 0 unused so channel numbers index directly. All four
        ' channels start on the same register from the dictionary.
        ReDim RecordData.SignalRegister(4)
        RecordData.SignalRegister(1) = dic.RegisterByEnumerationIndex(0, 0, False)
        RecordData.SignalRegister(2) = dic.RegisterByEnumerationIndex(0, 0, False)
        RecordData.SignalRegister(3) = dic.RegisterByEnumerationIndex(0, 0, False)
        RecordData.SignalRegister(4) = dic.RegisterByEnumerationIndex(0, 0, False)
        ReDim RecordData.SignalShift(4)
        RecordData.SignalShift(1) = 0
        RecordData.SignalShift(2) = 0
        RecordData.SignalShift(3) = 0
        RecordData.SignalShift(4) = 0

        ' 128 zero samples give the first redraw something to plot before any record arrives.
        ReDim Signal0Time(127)
        ReDim Signal1Time(127)
        ReDim Signal2Time(127)
        ReDim Signal3Time(127)
        ReDim Signal4Time(127)
        ' Upper bound 2047 gives 2048 bins, matching iMaxFreq in FrequencyAnalysis, which writes
        ' every element.
        ReDim Signal1Freq(FrequencyPoints \ 2 - 1)
        ' The tables must be filled before the first FrequencyAnalysis call, which depends on
        ' them.
        TrigonometryTableInit()
        ReDim IncrementsPerDivForAnalog(5)
        IncrementsPerDivForAnalog(0) = 32
        IncrementsPerDivForAnalog(1) = 32
        IncrementsPerDivForAnalog(2) = 32
        IncrementsPerDivForAnalog(3) = 32
        IncrementsPerDivForAnalog(4) = 32
        ' The bitmap takes the control size at this moment. MySizeChanged only replaces it once it
        ' exists, so resizes before Configure are ignored.
        ScreenBitmap = New Bitmap(Me.Size.Width, Me.Size.Height)
        Me.BackgroundImage = ScreenBitmap
        Me.BackgroundImageLayout = ImageLayout.Center
        HoldData = False
        StandbyCheck()
        ' HoldData is false here, so this hides the message label.
        SetRefreshRateTooHighDisplay(False)
        ' Menu check states are restored from the options, defaulting to unchecked when nothing
        ' has been stored.
        TSMI_Lines.Checked = Options.GetItem("Lines", "").GetBoolean(False)
        TSMI_Dots.Checked = Options.GetItem("Dots", "").GetBoolean(False)
        TSMI_Signal1TimeShow.ForeColor = SignalColor(1)
        TSMI_Signal1TimeShow.Checked = Options.GetItem("Signal1TimeShow", "").GetBoolean(False)
        TSMI_Signal2TimeShow.ForeColor = SignalColor(2)
        TSMI_Signal2TimeShow.Checked = Options.GetItem("Signal2TimeShow", "").GetBoolean(False)
        TSMI_Signal3TimeShow.ForeColor = SignalColor(3)
        TSMI_Signal3TimeShow.Checked = Options.GetItem("Signal3TimeShow", "").GetBoolean(False)
        TSMI_Signal4TimeShow.ForeColor = SignalColor(4)
        TSMI_Signal4TimeShow.Checked = Options.GetItem("Signal4TimeShow", "").GetBoolean(False)
        TSMI_Signal1FreqShow.Checked = Options.GetItem("Signal1FreqShow", "").GetBoolean(False)
        ' Turns the restored menu states into SignalLook entries and the spectrum flag before the
        ' first redraw.
        ChangeSignalLookAll()
        NeedToRedraw = True
        ReadyToOperate = True
    End Sub

    ''' <summary>
    ''' Periodic driver. Decoding runs before the transform, and the transform before the repaint,
    ''' because the spectrum reads Signal1Time and the repaint reads every array. In standby only
    ''' the play symbol is redrawn, and a pending NeedToDecode waits until standby ends.
    ''' </summary>
    Public Sub BackgroundTick()
        If Standby Then
            If NeedToRedraw Then
                StandbyRedraw()
                ' Reassigning the background image and invalidating makes the control repaint with
                ' the updated bitmap contents.
                Me.BackgroundImage = ScreenBitmap
                Me.Invalidate()
                NeedToRedraw = False
            End If
        Else
            If ReadyToOperate Then
                If NeedToDecode Then
                    DataDecodingTime()
                    NeedToDecode = False
                End If
                If NeedToRedraw Then
                    If NeedToFourier Then
                        FrequencyAnalysis(Signal1Time, Signal1Freq)
                    End If
                    ScreenRedraw()
                    Me.BackgroundImage = ScreenBitmap
                    Me.Invalidate()
                    NeedToRedraw = False
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' The refresh warning takes precedence over the hold text. Clearing the warning falls back to
    ''' "hold" while data is held, otherwise hides the label.
    ''' </summary>
    Public Sub SetRefreshRateTooHighDisplay(ByVal State As Boolean)
        If State Then
            LB_Message.Text = "refresh rate too high"
            LB_Message.Show()
        Else
            If HoldData Then
                LB_Message.Text = "hold"
                LB_Message.Show()
            Else
                LB_Message.Hide()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Requests a redraw only if the mark was shown, which avoids repaints when nothing changes.
    ''' </summary>
    Public Sub RemoveTriggerMark()
        If ShowTriggerMark Then
            ShowTriggerMark = False
            NeedToRedraw = True
        End If
    End Sub

    ''' <summary>
    ''' While on hold, records are dropped rather than queued. Several calls between two ticks
    ''' decode only the last record, because decoding is deferred to the tick.
    ''' </summary>
    Public Sub SetRecordData(ByVal NewData As RecordData_t)
        If Not HoldData Then
            RecordData = NewData
            NeedToDecode = True
            ShowTriggerMark = True
            NeedToRedraw = True
        End If
    End Sub

    Public Function IsStandby() As Boolean
        Return Standby
    End Function

    Private Sub StandbyCheck()
        ' Below 128 pixels of width the control switches to standby drawing.
        If Me.Size.Width < 128 Then
            Standby = True
        Else
            Standby = False
        End If
    End Sub

    ''' <summary>
    ''' Toggles hold. Leaving hold hides the label even if a refresh warning was showing.
    ''' </summary>
    Private Sub SetHoldDisplay()
        If HoldData Then
            LB_Message.Hide()
            HoldData = False
        Else
            LB_Message.Text = "hold"
            LB_Message.Show()
            HoldData = True
        End If
    End Sub

    ' --------------------------------------------------------------------------
    '   internal data manipulation / string operation
    ' --------------------------------------------------------------------------

    Private Sub DataDecodingTime()
        Dim i As Integer
        Dim EndOfData As Integer
        Dim IsSigned(4) As Boolean
        Dim DataPacked() As Integer

        ' Unpacks every packed sample into the four channel arrays and the time array, using each
        ' channel's signedness and the 16-bit pairing flags.
        DataPacked = RecordData.DataPacked
        EndOfData = DataPacked.Length - 1
        ' Signedness is read once per channel rather than once per sample.
        For i = 1 To 4
            IsSigned(i) = RecordData.SignalRegister(i).IsSigned()
        Next i
        ' All five arrays are resized to the packed length, so they always share one length. An
        ' empty DataPacked gives zero-length arrays and skips the loop.
        ReDim Signal0Time(EndOfData)
        ReDim Signal1Time(EndOfData)
        ReDim Signal2Time(EndOfData)
        ReDim Signal3Time(EndOfData)
        ReDim Signal4Time(EndOfData)
        For i = 0 To EndOfData
            ' Example: with 0.001 seconds per sample, sample 5 gets 0.005 seconds.
            Signal0Time(i) = i * RecordData.TimeSecondPerSample
            If RecordData.Signal1A2 Then
                If IsSigned(1) Then
                    Signal1Time(i) = dic.Types.GetInt16sFromInteger(DataPacked(i), 1)
                Else
                    Signal1Time(i) = dic.Types.GetInt16uFromInteger(DataPacked(i), 1)
                End If
                Signal2Time(i) = 0
            Else
                If IsSigned(1) Then
                    Signal1Time(i) = dic.Types.GetInt8sFromInteger(DataPacked(i), 3)
                Else
                    Signal1Time(i) = dic.Types.GetInt8uFromInteger(DataPacked(i), 3)
                End If
                If IsSigned(2) Then
                    Signal2Time(i) = dic.Types.GetInt8sFromInteger(DataPacked(i), 2)
                Else
                    Signal2Time(i) = dic.Types.GetInt8uFromInteger(DataPacked(i), 2)
                End If
            End If
            If RecordData.Signal3A4 Then
                If IsSigned(3) Then
                    Signal3Time(i) = dic.Types.GetInt16sFromInteger(DataPacked(i), 0)
                Else
                    Signal3Time(i) = dic.Types.GetInt16uFromInteger(DataPacked(i), 0)
                End If
                Signal4Time(i) = 0
            Else
                If IsSigned(3) Then
                    Signal3Time(i) = dic.Types.GetInt8sFromInteger(DataPacked(i), 1)
                Else
                    Signal3Time(i) = dic.Types.GetInt8uFromInteger(DataPacked(i), 1)
                End If
                If IsSigned(4) Then
                    Signal4Time(i) = dic.Types.GetInt8sFromInteger(DataPacked(i), 0)
                Else
                    Signal4Time(i) = dic.Types.GetInt8uFromInteger(DataPacked(i), 0)
                End If
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Builds tab-separated text: three header lines, a row of channel names, a row of units, then
    ''' one row per sample with index, time in ms and the four channel values. Each value is shifted
    ''' left by its channel's SignalShift before IncrementsToString formats it, so value 3 with
    ''' shift 2 is formatted as 12 increments.
    ''' </summary>
    Private Function DataEncodingTime() As String
        Dim i As Integer
        Dim Shift(4) As Integer
        Dim DataType(4) As C_RegisterTypes.E_DataType
        Dim Name(4) As String
        Dim UnitName(4) As String
        Dim SignalName As String

        ' Header lines: a title, a fixed notice line and today's date in long format.
        SignalName = "ND40Cfg scope" & vbCrLf
        SignalName = SignalName & "Evteza GmbH (c) 2016" & vbCrLf
        SignalName = SignalName & "date" & vbTab & Today.ToLongDateString() & vbCrLf
        If Not IsNothing(RecordData) Then
            For i = 1 To 4
                Name(i) = RecordData.SignalRegister(i).GetName()
                DataType(i) = RecordData.SignalRegister(i).GetUsrDataType()
                UnitName(i) = dic.Types.GetUnitName(DataType(i))
                Shift(i) = RecordData.SignalShift(i)
            Next i
            SignalName = SignalName & "sample" & vbTab
            SignalName = SignalName & "times" & vbTab
            SignalName = SignalName & Name(1) & vbTab
            SignalName = SignalName & Name(2) & vbTab
            SignalName = SignalName & Name(3) & vbTab
            SignalName = SignalName & Name(4) & vbCrLf
            SignalName = SignalName & "#" & vbTab
            SignalName = SignalName & "ms" & vbTab
            SignalName = SignalName & UnitName(1) & vbTab
            SignalName = SignalName & UnitName(2) & vbTab
            SignalName = SignalName & UnitName(3) & vbTab
            SignalName = SignalName & UnitName(4) & vbCrLf
            ' The row count comes from Signal0Time, which after decoding matches the four channel
            ' arrays.
            For i = 0 To Signal0Time.Length - 1
                SignalName = SignalName & i.ToString("0") & vbTab
                ' Seconds become ms with one decimal: 0.0025 gives "2.5".
                SignalName = SignalName & (1000 * Signal0Time(i)).ToString("0.0") & vbTab
                SignalName = SignalName & dic.Types.IncrementsToString(Signal1Time(i) << Shift(1), DataType(1), False, 1) & vbTab
                SignalName = SignalName & dic.Types.IncrementsToString(Signal2Time(i) << Shift(2), DataType(2), False, 1) & vbTab
                SignalName = SignalName & dic.Types.IncrementsToString(Signal3Time(i) << Shift(3), DataType(3), False, 1) & vbTab
                SignalName = SignalName & dic.Types.IncrementsToString(Signal4Time(i) << Shift(4), DataType(4), False, 1) & vbCrLf
            Next i
        End If

        Return SignalName
    End Function

    ''' <summary>
    ''' Same layout as the time export, but with channel 1 only and one row per spectrum bin.
    ''' </summary>
    Private Function DataEncodingFrequency() As String
        Dim i As Integer
        Dim Shift(4) As Integer
        Dim DataType(4) As C_RegisterTypes.E_DataType
        Dim Name(4) As String
        Dim UnitName(4) As String
        Dim SignalName As String
        Dim Delta As Double

        SignalName = "ND40Cfg scope" & vbCrLf
        SignalName = SignalName & "Evteza GmbH (c) 2016" & vbCrLf
        SignalName = SignalName & "date" & vbTab & Today.ToLongDateString() & vbCrLf
        ' Hz per bin is FrequencyHzPerSample divided by the 2048 bins. With 1000 that is about
        ' 0.488 Hz, so bin 10 prints "4.9".
        Delta = RecordData.FrequencyHzPerSample / Me.Signal1Freq.Length
        If Not IsNothing(RecordData) Then
            ' Only channel 1 has a spectrum, so only its name, unit and shift are gathered.
            For i = 1 To 1
                Name(i) = RecordData.SignalRegister(i).GetName()
                DataType(i) = RecordData.SignalRegister(i).GetUsrDataType()
                UnitName(i) = dic.Types.GetUnitName(DataType(i))
                Shift(i) = RecordData.SignalShift(i)
            Next i
            SignalName = SignalName & "sample" & vbTab
            SignalName = SignalName & "freq" & vbTab
            SignalName = SignalName & Name(1) & vbCrLf
            SignalName = SignalName & "#" & vbTab
            SignalName = SignalName & "Hz" & vbTab
            SignalName = SignalName & UnitName(1) & vbCrLf
            For i = 0 To Signal1Freq.Length - 1
                SignalName = SignalName & i.ToString("0")
                SignalName = SignalName & vbTab
                SignalName = SignalName & (Delta * i).ToString("0.0")
                SignalName = SignalName & vbTab
                ' Spectrum magnitudes get the same channel shift and formatting as time values.
                SignalName = SignalName & dic.Types.IncrementsToString(Signal1Freq(i) << Shift(1), DataType(1), False, 1)
                SignalName = SignalName & vbCrLf
            Next i
        End If

        Return SignalName
    End Function

    ' --------------------------------------------------------------------------
    '   fourier analysis
    ' --------------------------------------------------------------------------

    Private Sub TrigonometryTableInit()
        Dim Delta As Double
        Dim Arc As Double
        Dim i As Integer

        ' One full turn is split into 4096 steps, so index k holds the sine and cosine of
        ' 2πk/4096.
        Delta = 2 * Math.PI / FrequencyPoints
        For i = 0 To FrequencyPoints - 1
            Arc = Delta * i
            SineTab(i) = Math.Sin(Arc)
            CosineTab(i) = Math.Cos(Arc)
        Next i
    End Sub

    ''' <summary>
    ''' Discrete Fourier transform by direct correlation. The input is padded with its mean to 4096
    ''' points, and each bin 1 to 2047 gets the magnitude of its sine and cosine sums scaled by
    ''' Input.Length/4096, while bin 0 gets the absolute mean. Output needs at least 2048 elements.
    ''' The cost is about 2047 × 4096 multiply-add pairs per call.
    ''' </summary>
    Private Sub FrequencyAnalysis(ByVal Input() As Integer, ByRef Output() As Integer)
        Dim a, DC, ac As Double
        Dim SignalAmp() As Double
        Dim NextPoint As Integer
        Dim iMaxInput As Integer
        Dim iMaxTime As Integer
        Dim iMaxFreq As Integer
        Dim TimeScale As Double
        Dim Bin As Integer
        Dim SignalAvg As Double
        Dim TimeB, TimeA As Double
        Dim Correlation As Double
        Dim SignalTime() As Double
        Dim Time As Integer

        iMaxInput = Input.Length - 1
        iMaxFreq = FrequencyPoints \ 2 - 1
        iMaxTime = FrequencyPoints - 1
        ' Example: 512 input samples give a scale of 0.125.
        TimeScale = Input.Length / FrequencyPoints
        ReDim SignalTime(iMaxTime)      ' space for all data (original + filled)
        ReDim SignalAmp(iMaxFreq)        ' Fourier amplitude space
        SignalAvg = 0
        ' extract data
        For Time = 0 To iMaxInput
            SignalTime(Time) = Input(Time)
            SignalAvg = SignalAvg + SignalTime(Time)
        Next Time
        ' Example: samples 10, 20, 30 give a DC of 20.
        DC = SignalAvg / (1 + iMaxInput)
        ' fill the rest of the frequency range with DC
        For Time = iMaxInput + 1 To iMaxTime
            SignalTime(Time) = DC
        Next Time
        ' Fourier analysis // time consuming raw correlation
        For Bin = 1 To iMaxFreq
            ac = 0
            a = 0
            For Time = 0 To iMaxTime
                ' The product taken Mod 4096 indexes the angle 2π·Bin·Time/4096 in the tables
                ' instead of calling Sin and Cos. The largest product, 4095 × 2047, fits in an
                ' Integer.
                NextPoint = (Time * Bin) Mod FrequencyPoints
                ac = ac + SignalTime(Time) * SineTab(NextPoint)
                a = a + SignalTime(Time) * CosineTab(NextPoint)
            Next Time
            TimeB = ac
            TimeA = a
            ' Magnitude of the sine and cosine correlations, scaled by the share of real samples
            ' in the 4096 points.
            Correlation = TimeScale * Math.Sqrt(TimeB * TimeB + TimeA * TimeA)
            SignalAmp(Bin) = Correlation
        Next Bin
        ' final data
        Output(0) = CInt(Math.Abs(DC))
        For Bin = 1 To iMaxFreq
            Output(Bin) = CInt(SignalAmp(Bin))
        Next Bin
    End Sub

    ' --------------------------------------------------------------------------
    '   private vars manager
    ' --------------------------------------------------------------------------

    Private Sub CreateSignalTimeLookPerChannel(ByVal Channel As Integer, ByVal Visible As Boolean)
        ' A visible channel takes its style from the Lines and Dots items. If neither is checked,
        ' the channel keeps whatever look it had before.
        If Not Visible Then
            SignalLook(Channel) = E_SignalLook.Invisible
        Else
            If TSMI_Lines.Checked And TSMI_Dots.Checked Then
                SignalLook(Channel) = E_SignalLook.LinesAndDots
            ElseIf TSMI_Lines.Checked Then
                SignalLook(Channel) = E_SignalLook.Lines
            ElseIf TSMI_Dots.Checked Then
                SignalLook(Channel) = E_SignalLook.Dots
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the one spectrum flag and enables copying frequency data together. It does not request
    ''' a redraw, so the change shows at the next redraw started elsewhere.
    ''' </summary>
    Private Sub CreateSignalFreqPerChannel(ByVal Channel As Integer, ByVal Visible As Boolean)
        If Visible Then
            NeedToFourier = True
        Else
            NeedToFourier = False
        End If
        If Visible Then
            TSMI_CopyFrequencyData.Enabled = True
        Else
            TSMI_CopyFrequencyData.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Recomputes every channel look and the spectrum flag from the menu, then requests a redraw.
    ''' </summary>
    Private Sub ChangeSignalLookAll()
        CreateSignalTimeLookPerChannel(1, TSMI_Signal1TimeShow.Checked)
        CreateSignalTimeLookPerChannel(2, TSMI_Signal2TimeShow.Checked)
        CreateSignalTimeLookPerChannel(3, TSMI_Signal3TimeShow.Checked)
        CreateSignalTimeLookPerChannel(4, TSMI_Signal4TimeShow.Checked)
        CreateSignalFreqPerChannel(1, TSMI_Signal1FreqShow.Checked)
        NeedToRedraw = True
    End Sub

    ' --------------------------------------------------------------------------
    '   draaaawing manager
    ' --------------------------------------------------------------------------

    Private Sub StandbyRedraw()
        Dim MyGrafics As Graphics
        Dim MyPen As Pen
        Dim Points(3) As Point

        ' Clears to the control color and draws a closed triangle as a play symbol, using 30 and
        ' 70 percent of the size. At 100 × 80 pixels the points are (30,24), (30,56), (70,40) and
        ' back to (30,24).
        MyGrafics = Graphics.FromImage(ScreenBitmap)
        MyGrafics.Clear(SystemColors.Control)
        MyPen = New Pen(SystemColors.ControlDark, 3)
        MyPen.EndCap = LineCap.Round
        MyPen.StartCap = LineCap.Round
        MyPen.LineJoin = LineJoin.Round
        Points(0).X = (30 * Me.Size.Width) \ 100
        Points(0).Y = (30 * Me.Size.Height) \ 100
        Points(1).X = (30 * Me.Size.Width) \ 100
        Points(1).Y = (70 * Me.Size.Height) \ 100
        Points(2).X = (70 * Me.Size.Width) \ 100
        Points(2).Y = (50 * Me.Size.Height) \ 100
        Points(3).X = (30 * Me.Size.Width) \ 100
        Points(3).Y = (30 * Me.Size.Height) \ 100
        MyGrafics.DrawLines(MyPen, Points)
        MyGrafics.Dispose()
    End Sub

    Private Sub ScreenRedraw()
        Dim MyGrafics As Graphics
        Dim Frame As Frame_t
        Dim i As Integer

        ' prepare
        MyGrafics = Graphics.FromImage(ScreenBitmap)

        ' scale setup
        Frame.X = 20
        ' The top margin holds three text lines plus 10 pixels, and the bottom leaves the message
        ' label height plus 20 pixels. Example: font height 13, bitmap 400 × 300 and label 23 give
        ' Y = 49, W = 360, H = 208 and yOrigin = 153.
        Frame.Y = TextFont.Height * 3 + 10
        Frame.W = ScreenBitmap.Width - 40
        Frame.H = ScreenBitmap.Height - LB_Message.Height - 20 - Frame.Y
        Frame.yOrigin = Frame.Y + Frame.H \ 2
        If 0 < RecordData.RecordLength Then
            ' Example: W = 360 and 120 samples give 3 pixels per sample.
            Frame.xScale = Frame.W / RecordData.RecordLength                          ' screen pixels per sample increment
        Else
            Frame.xScale = Frame.W / 128                                                                          ' whatever I know a small number of samples
        End If
        ' Example: H = 208 gives -0.8125 pixels per increment.
        Frame.yScaleBase = -Frame.H / 256                                                                         ' this solves sign and boundaries
        ReDim Frame.yScaleGained(5)
        For i = 0 To 5
            ' With 32 increments per division the gained scale equals the base, so each of the 8
            ' grid divisions of H/8 pixels spans 32 increments.
            Frame.yScaleGained(i) = Frame.yScaleBase * 32 / IncrementsPerDivForAnalog(i)     ' for smoother operation is 64, this is heavy
        Next i

        ' paint
        If Not TSMI_Overwrite.Checked Then
            ' Without overwrite the bitmap is cleared and the counter restarts. With overwrite,
            ' earlier traces stay under the new ones.
            MyGrafics.Clear(Background)
            RepeatCounter = 0
        Else
            RepeatCounter = RepeatCounter + 1
        End If
        If RepeatCounter < 2 Then
            DrawSignalComment(MyGrafics, 1)
            DrawSignalComment(MyGrafics, 2)
            DrawSignalComment(MyGrafics, 3)
            DrawSignalComment(MyGrafics, 4)
            DrawGrid(MyGrafics, Frame)
            DrawTimeBase(MyGrafics)
        End If
        ' Trigger marks and traces are drawn on every redraw, in channel order, so channel 4 ends
        ' up on top.
        DrawTriggerMarks(MyGrafics, Frame)
        DrawChannel(1, Signal1Time, MyGrafics, Frame)   ' a lot is common
        DrawChannel(2, Signal2Time, MyGrafics, Frame)
        DrawChannel(3, Signal3Time, MyGrafics, Frame)
        DrawChannel(4, Signal4Time, MyGrafics, Frame)
        If NeedToFourier Then
            DrawSignalFrequency(MyGrafics, Frame, Signal1Freq)
        End If

        ' kill
        MyGrafics.Dispose()
    End Sub

    ''' <summary>
    ''' Draws dotted lines: 7 vertical lines every 20 samples, whatever the record length, and 9
    ''' horizontal lines making 8 equal divisions. At 3 pixels per sample the vertical lines are 60
    ''' pixels apart.
    ''' </summary>
    Private Sub DrawGrid(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t)
        Dim i As Integer
        Dim Points(1) As Point
        Dim MyPen As Pen
        Dim Delta As Double

        ' shape
        MyPen = New Pen(Color.Gray, 1)
        MyPen.SetLineCap(LineCap.NoAnchor, LineCap.NoAnchor, DashCap.Round)
        MyPen.DashStyle = DashStyle.Dot

        ' vertical lines every 20 samples
        Delta = Frame.xScale * 20
        For i = 0 To 6
            Points(0).X = Frame.X + i * Delta
            Points(0).Y = Frame.Y
            Points(1).X = Frame.X + i * Delta
            Points(1).Y = Frame.Y + Frame.H
            MyGrafics.DrawLines(MyPen, Points)
        Next i

        ' horizontal lines
        Delta = Frame.H / 8
        For i = 0 To 8
            Points(0).X = Frame.X
            Points(0).Y = Frame.Y + i * Delta
            Points(1).X = Frame.X + Frame.W
            Points(1).Y = Frame.Y + i * Delta
            MyGrafics.DrawLines(MyPen, Points)
        Next i
    End Sub

    Private Sub DrawChannel(ByVal Channel As Integer, ByVal SignalData() As Integer, ByVal MyGrafics As Graphics, ByVal Frame As Frame_t)
        ' Binary registers always become bit lanes whatever the style. An invisible channel draws
        ' nothing.
        Select Case SignalLook(Channel)
            Case E_SignalLook.Invisible
                ' nothing to draw
            Case E_SignalLook.Lines
                If RecordData.SignalRegister(Channel).IsBinary() Then
                    DrawSignalLogicLines(MyGrafics, Frame, SignalData, Channel, RecordData.SignalShift(Channel))
                Else
                    DrawSignalAnalogLines(MyGrafics, Frame, SignalData, Channel)
                End If
            Case E_SignalLook.Dots
                If RecordData.SignalRegister(Channel).IsBinary() Then
                    DrawSignalLogicLines(MyGrafics, Frame, SignalData, Channel, RecordData.SignalShift(Channel))
                Else
                    DrawSignalAnalogDots(MyGrafics, Frame, SignalData, Channel)
                End If
            Case E_SignalLook.LinesAndDots
                If RecordData.SignalRegister(Channel).IsBinary() Then
                    DrawSignalLogicLines(MyGrafics, Frame, SignalData, Channel, RecordData.SignalShift(Channel))
                Else
                    DrawSignalAnalogLines(MyGrafics, Frame, SignalData, Channel)
                    DrawSignalAnalogDots(MyGrafics, Frame, SignalData, Channel)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Draws the trigger position as an arrow at the frame's bottom edge and the trigger level as a
    ''' dotted line across the frame. The shared AnalogPen(0) is set to solid and then to dotted
    ''' here, so each call resets it before use.
    ''' </summary>
    Private Sub DrawTriggerMarks(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t)
        Dim Points(3) As Point

        ' up arrow
        ReDim Points(3)
        AnalogPen(0).DashStyle = DashStyle.Solid
        If RecordData.TriggerDelay < 0 Then
            ' to the right
            Points(0).X = Frame.X - RecordData.TriggerDelay * Frame.xScale
            Points(0).Y = Frame.Y + Frame.H
            Points(1).X = Points(0).X - 5
            Points(1).Y = Points(0).Y + 10
            Points(2).X = Points(0).X + 5
            Points(2).Y = Points(0).Y + 10
            Points(3).X = Points(0).X
            Points(3).Y = Points(0).Y
        Else
            ' to the left
            Points(0).X = Frame.X
            Points(0).Y = Frame.Y + Frame.H
            Points(1).X = Points(0).X
            Points(1).Y = Points(0).Y + 10
            Points(2).X = Points(0).X - 5
            Points(2).Y = Points(0).Y + 5
            Points(3).X = Points(0).X
            Points(3).Y = Points(0).Y
        End If
        MyGrafics.DrawLines(AnalogPen(0), Points)
        If ShowTriggerMark Then
            ' The arrow is filled only until RemoveTriggerMark clears the flag.
            MyGrafics.FillPolygon(SignalBrush(0), Points)
        End If

        ' trigger level
        ReDim Points(1)
        AnalogPen(0).DashStyle = DashStyle.Dot
        Points(0).X = Frame.X - 5
        Points(0).Y = Frame.yOrigin + RecordData.TriggerLevel * Frame.yScaleGained(0)
        Points(1).X = Frame.X + Frame.W + 5
        Points(1).Y = Frame.yOrigin + RecordData.TriggerLevel * Frame.yScaleGained(0)
        MyGrafics.DrawLines(AnalogPen(0), Points)
    End Sub

    ''' <summary>
    ''' Places channel labels in a two-by-two grid at x 5 or 205 and in the first or second text
    ''' row. Each label shows the register name and either "(logic)" or the value of one division
    ''' with its unit.
    ''' </summary>
    Private Sub DrawSignalComment(ByVal MyGrafics As Graphics, ByVal channel As Integer)
        Dim pt As Point                 ' coordinate
        Dim Increment As Integer
        Dim Comment As String

        ' get coordinates
        Select Case channel
            Case 1, 2
                pt.X = 5
            Case 3, 4
                pt.X = 205
        End Select
        Select Case channel
            Case 1, 3
                pt.Y = 5 + 0 * Me.Font.Height
            Case 2, 4
                pt.Y = 5 + 1 * Me.Font.Height
        End Select
        ' get increment
        If Not IsNothing(RecordData.SignalShift) Then
            ' Example: 32 increments with shift 2 give 128 increments per division in the label.
            Increment = IncrementsPerDivForAnalog(channel) << RecordData.SignalShift(channel)
        Else
            Increment = IncrementsPerDivForAnalog(channel)
        End If
        ' get text
        If Not IsNothing(RecordData.SignalRegister) Then
            Comment = RecordData.SignalRegister(channel).GetName()
            If RecordData.SignalRegister(channel).IsBinary() Then
                Comment = Comment & " (logic)"
            Else
                Comment = Comment & " ("
                Comment = Comment & dic.Types.IncrementsToStringWithUnit(Increment, RecordData.SignalRegister(channel).GetUsrDataType(), False, RecordData.SignalRegister(channel).GetUsrUnitScale(), RecordData.SignalRegister(channel).GetUsrUnitName())
                Comment = Comment & "/div)"
            End If
        Else
            Comment = "unknown"
        End If
        ' draw
        MyGrafics.DrawString(Comment, TextFont, SignalBrush(channel), pt)
    End Sub

    ''' <summary>
    ''' Time per division is 1000 × seconds per sample × samples per division: 0.001 and 20 give
    ''' "20.0 ms". Frequency per division is FrequencyHzPerSample × SamplesPerDiv / RecordLength:
    ''' 1000, 20 and 100 give "200.0 Hz".
    ''' </summary>
    Private Sub DrawTimeBase(ByVal MyGrafics As Graphics)
        Dim pt As Point
        Dim Time, Freq As Double
        Dim Comment As String

        pt.X = 5
        pt.Y = 5 + 2 * Me.Font.Height
        Time = 1000 * RecordData.TimeSecondPerSample * RecordData.SamplesPerDiv         ' msec/div
        Freq = RecordData.FrequencyHzPerSample * RecordData.SamplesPerDiv / RecordData.RecordLength ' Hz/div
        Comment = "time base " & Time.ToString("0.0") & " ms / frequency base " & Freq.ToString("0.0") & " Hz"
        MyGrafics.DrawString(Comment, Me.Font, SignalBrush(0), pt)
    End Sub

    ''' <summary>
    ''' Draws a polyline of the samples. Signed signals use the frame middle as zero and unsigned
    ''' ones the bottom edge, and every point is clamped into the frame vertically.
    ''' </summary>
    Private Sub DrawSignalAnalogLines(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t, ByVal Signal() As Integer, ByVal Channel As Integer)
        Dim i As Integer
        Dim MaxCount As Integer
        Dim SignalPointsY() As Point
        Dim SignalZero As Integer

        ' prepare
        MaxCount = Signal.Length - 1
        ReDim SignalPointsY(MaxCount)

        ' X
        If RecordData.SignalRegister(Channel).IsSigned() Then
            SignalZero = Frame.yOrigin
        Else
            SignalZero = Frame.Y + Frame.H
        End If
        For i = 0 To MaxCount
            SignalPointsY(i).X = Frame.X + i * Frame.xScale
            ' Example: unsigned value 100 with bottom at 257 and -0.8125 pixels per increment
            ' lands at 175.75, stored as 176 in the integer point.
            SignalPointsY(i).Y = SignalZero + Signal(i) * Frame.yScaleGained(Channel)
            If SignalPointsY(i).Y < Frame.Y Then SignalPointsY(i).Y = Frame.Y
            If Frame.Y + Frame.H < SignalPointsY(i).Y Then SignalPointsY(i).Y = Frame.Y + Frame.H
        Next i

        ' draw
        MyGrafics.DrawLines(AnalogPen(Channel), SignalPointsY)
    End Sub

    ''' <summary>
    ''' Same placement as the line drawing, but fills a small circle per sample. The circle is moved
    ''' back by the radius so it is centered on the point, and the clamp applies to the box's
    ''' top-left corner.
    ''' </summary>
    Private Sub DrawSignalAnalogDots(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t, ByVal Signal() As Integer, ByVal Channel As Integer)
        Dim i As Integer
        Dim MaxCount As Integer
        Dim DotLocation As Point
        Dim DotBox As Rectangle
        Dim SignalZero As Integer

        ' prepare
        MaxCount = Signal.Length - 1

        ' X
        If RecordData.SignalRegister(Channel).IsSigned() Then
            SignalZero = Frame.yOrigin
        Else
            SignalZero = Frame.Y + Frame.H
        End If
        DotBox.Width = 2 * DotRadius
        DotBox.Height = 2 * DotRadius
        For i = 0 To MaxCount
            DotLocation.X = Frame.X + i * Frame.xScale - DotRadius
            DotLocation.Y = SignalZero + Signal(i) * Frame.yScaleGained(Channel) - DotRadius
            If DotLocation.Y < Frame.Y Then DotLocation.Y = Frame.Y
            If Frame.Y + Frame.H < DotLocation.Y Then DotLocation.Y = Frame.Y + Frame.H
            DotBox.Location = DotLocation
            MyGrafics.FillEllipse(SignalBrush(Channel), DotBox)
        Next i
    End Sub

    ''' <summary>
    ''' Draws each of the 8 low bits as its own lane. Channel 4's band starts at the bottom and each
    ''' lower channel number sits 64 increments higher. Each lane is 8 increments tall, and a set
    ''' bit raises the line by 5 increments.
    ''' </summary>
    Private Sub DrawSignalLogicLines(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t, ByVal Signal() As Integer, ByVal Channel As Integer, ByVal BitOffset As Integer)
        Dim Bit As Integer
        Dim i As Integer
        Dim iMax As Integer
        Dim BitMask As Integer
        Dim SignalPointsY() As Point
        Dim TextPt As Point
        Dim TextComment As String
        Dim BitMaskY As Integer

        iMax = Signal.Length - 1
        ReDim SignalPointsY(iMax + 2)

        ' text location preset
        TextPt = New Point()
        TextPt.X = Frame.X + Frame.W + 2

        ' bit positions, lines, one by one like overlapping analog signals
        BitMaskY = Frame.Y + Frame.H + Frame.yScaleBase * 64 * (4 - Channel)
        For Bit = 0 To 7
            ' get mask
            BitMask = 1 << Bit

            ' signal line and comment location
            For i = 0 To iMax
                SignalPointsY(i).X = Frame.X + i * Frame.xScale
                If (Signal(i) And BitMask) <> 0 Then
                    SignalPointsY(i).Y = BitMaskY + Frame.yScaleBase * 5
                Else
                    SignalPointsY(i).Y = BitMaskY
                End If
            Next i

            ' specifically, rest of frame filling
            SignalPointsY(iMax + 1).X = Frame.X + Frame.W
            SignalPointsY(iMax + 1).Y = BitMaskY

            ' point 0 needed as extra, very close to the left axis, specifically closing the polygon
            SignalPointsY(iMax + 2).X = Frame.X
            SignalPointsY(iMax + 2).Y = BitMaskY

            ' draw logic line
            MyGrafics.DrawPolygon(AnalogPen(Channel), SignalPointsY)
            MyGrafics.FillPolygon(LogicBrush(Channel), SignalPointsY)

            ' draw comment
            TextPt.Y = BitMaskY - TextFont.Height
            ' The printed bit number includes the channel shift, so with shift 8 the lanes are
            ' labelled 8 to 15.
            TextComment = (BitOffset + Bit).ToString("0")
            MyGrafics.DrawString(TextComment, TextFont, SignalBrush(Channel), TextPt)

            BitMaskY = BitMaskY + Frame.yScaleBase * 8
        Next Bit
    End Sub

    ''' <summary>
    ''' Plots spectrum bins as dots up from the frame's bottom edge, using channel 1's vertical
    ''' scale and color index 5.
    ''' </summary>
    Private Sub DrawSignalFrequency(ByVal MyGrafics As Graphics, ByVal Frame As Frame_t, ByVal Signal() As Integer)
        Dim i, iMax As Integer
        Dim xScale As Double
        Dim DotLocation As Point
        Dim DotBox As Rectangle
        Dim SignalZero As Integer
        Dim yScale As Double

        ' prepare
        iMax = Signal.Length - 1
        ' With a nonzero record length this equals W/2048, so all bins span the frame: W = 360
        ' gives about 0.176 pixels per bin. A record length of 0 gives 0, which stacks every dot
        ' at the left edge.
        xScale = Frame.xScale * RecordData.RecordLength / Signal.Length         ' size adjusted to displayed signal (rather than original recorded @ time base)
        SignalZero = Frame.Y + Frame.H
        yScale = Frame.yScaleGained(1)

        ' X
        DotBox.Width = 2 * DotRadius
        DotBox.Height = 2 * DotRadius
        For i = 0 To iMax
            DotLocation.X = Frame.X + i * xScale - DotRadius
            DotLocation.Y = SignalZero + Signal(i) * yScale - DotRadius
            If DotLocation.Y < Frame.Y Then DotLocation.Y = Frame.Y
            If Frame.Y + Frame.H < DotLocation.Y Then DotLocation.Y = Frame.Y + Frame.H
            DotBox.Location = DotLocation
            MyGrafics.FillEllipse(SignalBrush(5), DotBox)
        Next i
    End Sub

    ' --------------------------------------------------------------------------
    '   revector
    ' --------------------------------------------------------------------------

    Private Sub MySizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        Dim OldImage As Image

        ' Ignored before Configure creates the bitmap. The new bitmap is at least 1 × 1, because a
        ' Bitmap cannot have a zero size. Standby is re-evaluated, and the repaint waits for the
        ' next tick.
        If Not IsNothing(ScreenBitmap) Then
            OldImage = ScreenBitmap
            ScreenBitmap = New Bitmap(Math.Max(1, Size.Width), Math.Max(1, Size.Height))
            Me.BackgroundImage = ScreenBitmap
            StandbyCheck()
            NeedToRedraw = True
        End If
    End Sub

    Private Sub TSMI_SaveDataToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSMI_SaveDataToFile.Click
        Dim SaveFileDialogSignal As New SaveFileDialog
        Dim TextWriter As StreamWriter
        Dim Text As String

        ' The content is tab-separated text from DataEncodingTime, even though the filter names
        ' CSV.
        SaveFileDialogSignal.Filter = "ASCII (*.CSV)|*.CSV"
        If SaveFileDialogSignal.ShowDialog(Me) = DialogResult.OK Then
            Try
                ' The chosen file is replaced. Exceptions from opening or writing end here with a
                ' message.
                TextWriter = New StreamWriter(SaveFileDialogSignal.FileName, False, dic.Encoding, FrequencyPoints)
                Text = DataEncodingTime()
                TextWriter.Write(Text)
                TextWriter.Close()
            Catch ex As Exception
                MessageBox.Show(dic.GetMsg(C_DictionaryBase.E_Msg.WritingFileFailed), dic.GetMsg(C_DictionaryBase.E_Msg.TitleSaveToFile), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    Private Sub TSMI_SaveBitmapToFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_SaveBitmapToFile.Click
        Dim SaveBitmapDialog As New SaveFileDialog()

        SaveBitmapDialog.Filter = "bitmap (*.bmp)|*.BMP"
        If SaveBitmapDialog.ShowDialog(Me) = DialogResult.OK Then
            ' Saves the bitmap as last drawn, which in standby is the play symbol. A file that can't
            ' be written gets the same message as the data.
            Try
                ScreenBitmap.Save(SaveBitmapDialog.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
            Catch ex As Exception
                MessageBox.Show(dic.GetMsg(C_DictionaryBase.E_Msg.WritingFileFailed), dic.GetMsg(C_DictionaryBase.E_Msg.TitleSaveToFile), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each visibility click recomputes every look, which also requests a redraw, and writes the
    ''' options at once. The three handlers that follow repeat this for channels 2 to 4.
    ''' </summary>
    Private Sub TSMI_Signal1TimeShowClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Signal1TimeShow.Click
        ChangeSignalLookAll()
        Options.GetItem("Signal1TimeShow", "").SetBoolean(TSMI_Signal1TimeShow.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_Signal2TimeShowClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Signal2TimeShow.Click
        ChangeSignalLookAll()
        Options.GetItem("Signal2TimeShow", "").SetBoolean(TSMI_Signal2TimeShow.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_Signal3TimeShowClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Signal3TimeShow.Click
        ChangeSignalLookAll()
        Options.GetItem("Signal3TimeShow", "").SetBoolean(TSMI_Signal3TimeShow.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_Signal4TimeShowClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Signal4TimeShow.Click
        ChangeSignalLookAll()
        Options.GetItem("Signal4TimeShow", "").SetBoolean(TSMI_Signal4TimeShow.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_CopyTimeData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_CopyTimeData.Click
        ' Copies the same text that the file export writes.
        Clipboard.SetText(DataEncodingTime())
    End Sub

    Private Sub TSMI_CopyBitmap_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_CopyBitmap.Click
        ' Copies the bitmap as last drawn, including the standby symbol when in standby.
        Clipboard.SetImage(ScreenBitmap)
    End Sub

    Private Sub TSMI_CopyFrequencyData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_CopyFrequencyData.Click
        ' This item is enabled only while the spectrum is shown.
        Clipboard.SetText(DataEncodingFrequency())
    End Sub

    Private Sub TSMI_Signal1FreqShowClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Signal1FreqShow.Click
        ' Unlike the other visibility handlers, this one only updates the spectrum flag and does
        ' not request a redraw itself.
        CreateSignalFreqPerChannel(1, TSMI_Signal1FreqShow.Checked)
        Options.GetItem("Signal1FreqShow", "").SetBoolean(TSMI_Signal1FreqShow.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_RunStop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_RunStop.Click
        ' Toggles hold, which makes SetRecordData ignore new records and shows the "hold" text.
        SetHoldDisplay()
    End Sub

    Private Sub TSMI_Overwrite_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Overwrite.Click
    End Sub

    Private Sub TSMI_Dots_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Dots.Click
        ' Changing the style rebuilds every channel look before the choice is stored.
        ChangeSignalLookAll()
        Options.GetItem("Dots", "").SetBoolean(TSMI_Dots.Checked)
        Options.Write()
    End Sub

    Private Sub TSMI_Lines_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSMI_Lines.Click
        ChangeSignalLookAll()
        Options.GetItem("Lines", "").SetBoolean(TSMI_Lines.Checked)
        Options.Write()
    End Sub

End Class
