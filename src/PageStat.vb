' Shows how a set of counters is spread as a horizontal bar chart, drawn on a bitmap that serves
' as the page background, and lets the user pick the register being queried. VariablesDefines
' builds one mapping slot per E_MT member. VariablesUpdate decodes those slots into Var, and
' VariablesInvalid zeroes them. PageConfigure allocates the 20 counters that both loops walk, and
' it builds the bitmap, pen, origin and scales that the drawing methods use. DisplayUpdate
' repaints the grid and bars only when the timer value is 2, while the button writes the chosen
' register's address back to the query slot.
Imports System.Windows.Forms

Partial Public Class PageStat
    Inherits C_PageBase

    ''' <summary>
    ''' Pixels per tenth of the drawable width; with Width 420 and Border 10 this is (420 - 20) / 10
    ''' = 40.
    ''' </summary>
    Protected ScaleX10Percent As Double
    Protected ScaleY5Percent As Double
    Protected Border As Integer = 10
    Protected Origin As Drawing.Point

    ''' <summary>
    ''' Last decoded values, refreshed by VariablesUpdate and read by DisplayUpdate and DrawGraph.
    ''' </summary>
    Private Var As Variable_s

    Protected BitmapGraph As Drawing.Bitmap
    Protected GridPen As Drawing.Pen

    Private Structure Variable_s
        Dim RegIndexQuery As Integer
        Dim RegIndexShow As Integer
        Dim Period As Integer
        Dim Timer As Integer
        Dim Counter() As Integer
    End Structure

    ''' <summary>
    ''' Values start at 1, so Counter00 is 5, the same data index VariablesUpdate reads as 5 +
    ''' index.
    ''' </summary>
    Public Enum E_MT
        SI_RegIndexQuery = 1
        SI_RegIndexShow
        SI_Period
        SI_Timer
        SI_Counter00
        SI_Counter01
        SI_Counter02
        SI_Counter03
        SI_Counter04
        SI_Counter05
        SI_Counter06
        SI_Counter07
        SI_Counter08
        SI_Counter09
        SI_Counter10
        SI_Counter11
        SI_Counter12
        SI_Counter13
        SI_Counter14
        SI_Counter15
        SI_Counter16
        SI_Counter17
        SI_Counter18
        SI_Counter19
    End Enum

    Protected Overrides Sub VariablesDefines()
        ' SI_Counter19 is 24, giving 24 slots, and slot k goes to element k - 1; Substring(3)
        ' drops the "SI_" prefix, so SI_Period is named "Period".
        LocalMappingTable = New C_NovobusMapping(E_MT.SI_Counter19 - 1) {}
        For Slot As E_MT = E_MT.SI_RegIndexQuery To E_MT.SI_Counter19
            LocalMappingTable(Slot - 1) = New C_NovobusMapping(Slot.ToString().Substring(3), Slot)
        Next
    End Sub

    Public Overrides Sub VariablesUpdate()
        Var.RegIndexQuery = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 1), C_RegisterTypes.E_DataType.REGMAPPING)
        Var.RegIndexShow = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 2), C_RegisterTypes.E_DataType.REGMAPPING)
        Var.Period = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 3), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.Timer = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 4), C_RegisterTypes.E_DataType.UNSIGNED16)
        Dim index As Integer
        ' Counters are decoded as signed 32-bit values, so a negative count is possible; DrawGraph
        ' draws nothing for it.
        For index = 0 To Var.Counter.Length - 1
            Var.Counter(index) = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, 5 + index), C_RegisterTypes.E_DataType.SIGNED32)
        Next
    End Sub

    Public Overrides Sub VariablesInvalid()
        Var.RegIndexQuery = 0
        Var.RegIndexShow = 0
        Var.Period = 0
        Var.Timer = 0
        Dim index As Integer
        For index = 0 To Var.Counter.Length - 1
            Var.Counter(index) = 0
        Next
    End Sub

    Protected Sub DrawGrid(ByRef DrawGrafic As Drawing.Graphics)

        Dim step10 As Integer
        Dim step5 As Integer
        Dim gridpoint0 As Drawing.Point
        Dim gridpoint1 As Drawing.Point

        ' Eleven vertical lines mark 0 to 10 tenths of the width, and each spans 20 vertical steps
        ' upward from the origin.
        For step10 = 0 To 10
            gridpoint0.X = Origin.X + CInt(step10 * ScaleX10Percent)
            gridpoint0.Y = Origin.Y
            gridpoint1.X = Origin.X + CInt(step10 * ScaleX10Percent)
            gridpoint1.Y = Origin.Y - CInt(20 * ScaleY5Percent)
            DrawGrafic.DrawLine(GridPen, gridpoint0, gridpoint1)
        Next

        ' Only steps 0 to 19 get horizontal lines, one per counter row, so the top edge at step 20
        ' stays open.
        For step5 = 0 To 19
            gridpoint0.X = Origin.X
            gridpoint0.Y = Origin.Y - CInt(step5 * ScaleY5Percent)
            gridpoint1.X = Origin.X + CInt(10 * ScaleX10Percent)
            gridpoint1.Y = Origin.Y - CInt(step5 * ScaleY5Percent)
            DrawGrafic.DrawLine(GridPen, gridpoint0, gridpoint1)
        Next


    End Sub


    Protected Sub DrawGraph(ByRef DrawGrafic As Drawing.Graphics)

        Dim index As Integer
        Dim lifesignRect As New Drawing.Rectangle
        Dim modeindex As Integer
        Dim modeZoom As Double
        Dim modeSum As Integer

        ' The zoom maps the sum of all counters onto the drawable width; with 400 px and counters
        ' 30 and 10, zoom is 10 and the bars are 300 and 100 px. A zero or negative sum keeps raw
        ' counts as pixels.
        modeSum = 0
        For index = 0 To Var.Counter.Length - 1
            modeSum += Var.Counter(index)
        Next

        If 0 < modeSum Then
            modeZoom = 1 / modeSum * (BitmapGraph.Size.Width - 2 * Border)
        Else
            modeZoom = 1
        End If

        For index = 0 To Var.Counter.Length - 1
            lifesignRect.X = Origin.X
            ' Each bar sits 2 px above its grid line, so it is drawn just inside that row.
            lifesignRect.Y = Origin.Y - 2 - CInt(index * ScaleY5Percent)
            modeindex = CInt(Var.Counter(index) * modeZoom)
            ' Bars of 4 px or less still get a 2x2 marker when the count is positive, so a count
            ' of 1 out of 400 on 400 px stays visible.
            If 4 < modeindex Then
                lifesignRect.Width = modeindex
                lifesignRect.Height = 2
                DrawGrafic.FillRectangle(Drawing.Brushes.Red, lifesignRect)
            ElseIf 0 < Var.Counter(index) Then
                lifesignRect.Width = 2
                lifesignRect.Height = 2
                DrawGrafic.FillRectangle(Drawing.Brushes.Red, lifesignRect)
            Else
                lifesignRect.Width = 0
                lifesignRect.Height = 0
            End If
        Next

    End Sub


    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.Stat
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 100
    End Sub

    ''' <summary>
    ''' Creates the plot bitmap between the register button and the progress bar and shows it as
    ''' the page's background; a repeated call replaces the old bitmap and pen.
    ''' </summary>
    Protected Sub DrawInit()
        Dim OldBitmap As Drawing.Bitmap = BitmapGraph
        ' Size is clamped to at least 1 because a Bitmap needs positive dimensions. The old bitmap
        ' is disposed only after its replacement is assigned.
        BitmapGraph = New Drawing.Bitmap(Math.Max(1, Width), Math.Max(1, Height))
        BackgroundImage = BitmapGraph
        If OldBitmap IsNot Nothing Then OldBitmap.Dispose()
        If GridPen IsNot Nothing Then GridPen.Dispose()
        GridPen = New Drawing.Pen(Drawing.Color.LightGray)
        Origin = New Drawing.Point(Border, PB_Timer.Top - Border)
        ScaleX10Percent = (Width - 2 * Border) / 10
        ' The band between the button and the progress bar, less both borders, is split into 20
        ' rows; with a bar top of 300 and a button bottom of 40 each row is 12 px.
        ScaleY5Percent = (PB_Timer.Top - BN_Register.Bottom - 2 * Border) / 20
    End Sub

    Protected Overrides Sub PageConfigure()
        ' Twenty elements, indices 0 to 19, one per SI_Counter slot.
        ReDim Var.Counter(19)
        DrawInit()
    End Sub

    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)

        If IsdataValid Then

            ' Outside this case the bitmap keeps the last chart; Invalidate makes the new
            ' background appear.
            If Var.Timer = 2 Then
                Dim G As Drawing.Graphics = Drawing.Graphics.FromImage(BitmapGraph)
                G.Clear(Drawing.Color.White)
                DrawGrid(G)
                DrawGraph(G)
                G.Dispose()
                Invalidate()
            End If

            ' The name comes from the show slot, while a button selection is written to the query
            ' slot.
            BN_Register.Text = Dic.RegisterByAddress(Var.RegIndexShow, 0, False).GetName()
            PB_Timer.Value = Var.Timer
        Else
            ' The chart and progress bar keep their last state while the data is invalid.
            BN_Register.Text = "---"
        End If

    End Sub


    Private Sub BN_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BN_Register.Click
        Dim SelectedRegisterDescr As C_DescriptionRegister
        Dim selectRegisterDialogue As New DialogRegisterDescription

        selectRegisterDialogue.Configure(Dic, 0)
        selectRegisterDialogue.PreSelect(BN_Register.Text)
        If DialogResult.OK = selectRegisterDialogue.ShowDialogInsideWindow Then
            SelectedRegisterDescr = selectRegisterDialogue.SelectionGetRegDesc
            ' SI_RegIndexQuery is 1, the same index that VariablesUpdate reads for RegIndexQuery.
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_RegIndexQuery, SelectedRegisterDescr.GetAddress)
        End If
    End Sub


    Public Sub New()
        ' Cet appel est requis par le concepteur.
        InitializeComponent()
    End Sub

End Class
