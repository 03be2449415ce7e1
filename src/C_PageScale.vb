''' <summary>
''' Base page for setting how one quantity is scaled. It reads six registers through the page map
''' and lists the matching SI units in a grid, with the current unit checked. When the user picks a
''' unit or a direction, it writes a new unit code and scale back. VariablesUpdate fills Var, then
''' DisplayUpdate rebuilds or re-marks the grid and calls the overridable ResolutionUpdate and
''' RangeUpdate. The register names for unit and scale are built from ScaleQuantity, so it must be
''' set before VariablesDefines runs. CalculateUnitScale here returns 0.0, and the two update hooks
''' do nothing.
''' </summary>
Public Class C_PageScale
    Inherits C_PageBase

    '----------------------------------------------------------------
    'member variables
    '----------------------------------------------------------------

    'variables
    Protected Structure Variable_s
        Dim XScaleUnit As Int32
        Dim XScale As Int32
        Dim FeedbackInformation As Int32
        ''' <summary>
        ''' Holds two 16-bit halves: Gear reads a signed numerator at index 1 and an unsigned
        ''' denominator at index 0.
        ''' </summary>
        Dim GearFactor As Int32
        ''' <summary>
        ''' A nonzero pitch makes SiUnitListCreate offer linear units for rotary feedback.
        ''' </summary>
        Dim BallScrewPitch As Double
        Dim RatedCurrent As Int32
    End Structure
    ''' <summary>
    ''' Decoded copies of the mapped registers. VariablesUpdate fills them, VariablesInvalid zeroes
    ''' them, and the display and the click handlers read only these copies.
    ''' </summary>
    Protected Var As Variable_s

    'member variables
    Protected SiUnitMainIndex As Int32
    ' Names the quantity of the registers <Q>ScaleUnit and <Q>Scale: Position, Speed, Ramp or
    ' Current. Each page sets it in its VariablesDefines, which runs inside PageInit.
    Protected ScaleQuantity As String

    '----------------------------------------------------------------
    'local variables
    '----------------------------------------------------------------
    Private FitForFeedbackInfo As Int32

    '----------------------------------------------------------------
    'constructor
    '----------------------------------------------------------------   

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

    End Sub

    '----------------------------------------------------------------
    'enumerators
    '----------------------------------------------------------------

    'map types
    Public Enum E_MT
        ''' <summary>
        ''' Each value is a map type id, used with PAGE_RT in getData and setData and tied to a
        ''' register name in VariablesDefines.
        ''' </summary>
        SI_XScaleUnit = 1
        SI_XScale = 2
        SI_FeedbackInformation = 3
        SI_GearFactor = 4
        SI_BallScrewPitch = 5
        SI_RatedCurrent = 6
    End Enum

    '----------------------------------------------------------------
    'overridables
    '----------------------------------------------------------------

    Protected Overrides Sub VariablesDefines()
        ' Each register name is paired with its E_MT id. With ScaleQuantity "Speed", the first two
        ' names become "SpeedScaleUnit" and "SpeedScale".
        LocalMappingTable = New C_NovobusMapping() { _
            New C_NovobusMapping(ScaleQuantity & "ScaleUnit", E_MT.SI_XScaleUnit), _
            New C_NovobusMapping(ScaleQuantity & "Scale", E_MT.SI_XScale), _
            New C_NovobusMapping("FeedbackInformation", E_MT.SI_FeedbackInformation), _
            New C_NovobusMapping("GearFactor", E_MT.SI_GearFactor), _
            New C_NovobusMapping("BallScrewPitch", E_MT.SI_BallScrewPitch), _
            New C_NovobusMapping("RatedCurrent", E_MT.SI_RatedCurrent)}
    End Sub

    Public Overrides Sub VariablesUpdate()
        ' Each register is fetched as raw map data and decoded by its own type. XScale stays an
        ' Int32 whose sign later selects the direction.
        Var.XScaleUnit = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScaleUnit), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.XScale = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScale), C_RegisterTypes.E_DataType.FLOAT32PKD)
        Var.FeedbackInformation = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_FeedbackInformation), C_RegisterTypes.E_DataType.UNSIGNED16)
        Var.GearFactor = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_GearFactor), C_RegisterTypes.E_DataType.HEX32)
        Var.BallScrewPitch = Dic.Types.Btb64ToDouble(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_BallScrewPitch))
        Var.RatedCurrent = Dic.Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_RatedCurrent), C_RegisterTypes.E_DataType.SIGNED16)
    End Sub

    Public Overrides Sub VariablesInvalid()
        ' Zero scale leaves both direction buttons unchecked in DisplayUpdate. FitForFeedbackInfo
        ' is not touched here, so the unit list is not forced to rebuild.
        Var.XScaleUnit = 0
        Var.XScale = 0
        Var.FeedbackInformation = 0
        Var.GearFactor = 0
        Var.BallScrewPitch = 0.0
        Var.RatedCurrent = 0
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        ' The page is visible and editable from STANDARD user level.
        VisibleAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        AllowChangeAtUserLevel = C_UserLevel.E_UserLevel.STANDARD
        VisibleAtSoftwareVersion = 1
    End Sub

    Public Overrides Sub PageActive()
        MyBase.PageActive()
        ' -1 matches no unsigned 16-bit feedback value, so the first valid DisplayUpdate after
        ' activation always rebuilds the unit list.
        FitForFeedbackInfo = -1
        ' The raw scale factor text box is shown only at EXPERT level.
        If Dic.UserLevel.GetActual = C_UserLevel.E_UserLevel.EXPERT Then
            TB_ScaleFactor.Visible = True
        Else
            TB_ScaleFactor.Visible = False
        End If
    End Sub


    Protected Overrides Sub DisplayUpdate(ByVal IsdataValid As Boolean)
        If IsdataValid Then
            ' The list is rebuilt only when the feedback type changes. The check marks are moved
            ' on every update.
            If FitForFeedbackInfo <> Var.FeedbackInformation Then
                SiUnitListCreate()
            End If
            SiUnitListUpdate()
            ' The text is formatted from the packed float form of XScale.
            TB_ScaleFactor.Text = Dic.Types.IncrementsToString(Var.XScale, C_RegisterTypes.E_DataType.FLOAT32PKD, False, 1.0)
            ResolutionUpdate()
            RangeUpdate()
            ' The sign of XScale picks the direction button. A zero scale checks neither.
            RB_NegativeDirection.Checked = Var.XScale < 0
            RB_PositiveDirection.Checked = 0 < Var.XScale
        Else
            SiUnitMarkInvalid()
            ' NOTDEFINED formats the text for data that is not valid.
            TB_ScaleFactor.Text = Dic.Types.IncrementsToString(Var.XScale, C_RegisterTypes.E_DataType.NOTDEFINED, False, 1.0)
            ResolutionUpdate()
            RangeUpdate()
            RB_NegativeDirection.Checked = False
            RB_PositiveDirection.Checked = False
        End If
    End Sub

    '----------------------------------------------------------------
    'implementation-specific members
    '----------------------------------------------------------------

    Private Sub SiUnitMarkInvalid()
        Dim RowsIndex As Int32
        ' Column 0 holds the check mark. Clearing it on every row shows that no unit is selected.
        For RowsIndex = 0 To DGV_SiUnit.Rows.Count - 1
            DGV_SiUnit.Rows(RowsIndex).Cells(0).Value = False
        Next
    End Sub

    Private Sub SiUnitListCreate()
        Dim Match As Boolean
        Dim Index As Int32
        Dim RowsIndex, LastSiUnitIndex As Int32
        Dim ImageIndex As C_SiUnit.E_MovementClass
        Dim FeedbackData As C_FeedbackData
        FeedbackData = Dic.FeedbackByInfo(Var.FeedbackInformation)
        ' Picks the movement class from the feedback type. For example, rotary feedback with pitch
        ' 5.0 becomes Linear, and feedback that is neither rotary nor linear becomes Neutral.
        If FeedbackData.IsRotary And Var.BallScrewPitch = 0.0 Then
            ImageIndex = C_SiUnit.E_MovementClass.Rotary
        ElseIf FeedbackData.IsRotary And Var.BallScrewPitch <> 0.0 Then
            ImageIndex = C_SiUnit.E_MovementClass.Linear
        ElseIf FeedbackData.IsLinear Then
            ImageIndex = C_SiUnit.E_MovementClass.Linear
        Else
            ImageIndex = C_SiUnit.E_MovementClass.Neutral
        End If
        ' Used as the last index, inclusive, in the loop below.
        LastSiUnitIndex = Dic.GetSiUnits
        Dim newSiUnit As C_SiUnit
        DGV_SiUnit.SuspendLayout()
        DGV_SiUnit.Rows.Clear()
        RowsIndex = 0
        For Index = 0 To LastSiUnitIndex
            newSiUnit = Dic.SiUnitByEnumerationIndex(Index)
            ' A unit is listed when it is valid, has this page's main index, and has either the
            ' chosen movement class or the Neutral class.
            Match = newSiUnit.IsValid And newSiUnit.GetMainIndex = SiUnitMainIndex And (ImageIndex = newSiUnit.GetClass Or newSiUnit.GetClass = C_SiUnit.E_MovementClass.Neutral)
            If Match Then
                ' RowsIndex counts only the added rows. Columns 1 to 4 receive name, format, unit
                ' text and image.
                DGV_SiUnit.Rows.Add()
                DGV_SiUnit.Rows(RowsIndex).Cells(1).Value = newSiUnit.ToString
                DGV_SiUnit.Rows(RowsIndex).Cells(2).Value = newSiUnit.GetFormat
                DGV_SiUnit.Rows(RowsIndex).Cells(3).Value = newSiUnit.GetUnitText
                DGV_SiUnit.Rows(RowsIndex).Cells(4).Value = newSiUnit.GetImage
                RowsIndex += 1
            End If
        Next
        DGV_SiUnit.ResumeLayout()
        ' Records which feedback value the list was built for, so DisplayUpdate can skip
        ' rebuilding until that value changes.
        FitForFeedbackInfo = Var.FeedbackInformation
    End Sub

    Private Sub SiUnitListUpdate()
        Dim CellContent As String
        Dim ListIndex As Int32
        Dim ValueXScaleUnit As String
        Dim SiUnit As C_SiUnit
        ' Rows are matched by the unit's ToString text in column 1. An unknown unit code clears
        ' every mark.
        SiUnit = Dic.SiUnitByCode(Var.XScaleUnit)
        If SiUnit.IsValid Then
            ValueXScaleUnit = SiUnit.ToString
            DGV_SiUnit.SuspendLayout()
            For ListIndex = 0 To DGV_SiUnit.Rows.Count - 1
                CellContent = DGV_SiUnit.Rows(ListIndex).Cells(1).Value.ToString
                If CellContent = ValueXScaleUnit Then
                    DGV_SiUnit.Rows(ListIndex).Cells(0).Value = True
                Else
                    DGV_SiUnit.Rows(ListIndex).Cells(0).Value = False
                End If
            Next
            DGV_SiUnit.ResumeLayout()
        Else
            SiUnitMarkInvalid()
        End If
    End Sub

    ''' <summary>
    ''' Hook called after every display update, valid or not. The base does nothing.
    ''' </summary>
    Protected Overridable Sub ResolutionUpdate()
    End Sub

    ''' <summary>
    ''' Hook called after every display update, valid or not. The base does nothing.
    ''' </summary>
    Protected Overridable Sub RangeUpdate()
    End Sub

    ''' <summary>
    ''' Direction arrives as +1 or -1 from the click handlers. The base returns 0.0.
    ''' </summary>
    Protected Overridable Function CalculateUnitScale(ByVal UnitCode As Integer, ByVal Direction As Integer) As Double
        Return 0.0
    End Function

    Protected Function Gear(ByVal ScaleInput As Double) As Double
        Dim Num, Den As Integer
        Dim ScaleOutput As Double
        ' Example: numerator 3 and denominator 2 turn an input of 10.0 into 15.0. If either part
        ' is not positive, the input is returned unchanged.
        Num = Dic.Types.GetInt16sFromInteger(Var.GearFactor, 1)
        Den = Dic.Types.GetInt16uFromInteger(Var.GearFactor, 0)
        If (Num > 0) And (Den > 0) Then
            ScaleOutput = ScaleInput * Num / Den
        Else
            ScaleOutput = ScaleInput
        End If
        Return ScaleOutput
    End Function

    Private Sub DGV_SiUnit_CellContentClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DGV_SiUnit.CellContentClick
        Try
            Dim ValueXScaleUnit As String
            Dim SiUnitCode As Integer
            Dim UnitScale As Single
            ' The unit is read from the first selected row's text and parsed back into a unit
            ' code.
            ValueXScaleUnit = DGV_SiUnit.SelectedRows(0).Cells(1).Value.ToString
            SiUnitCode = C_SiUnit.Parse(ValueXScaleUnit)

            'axis_scaling
            If 0 < Var.XScale Then
                ' Keeps the current direction. A zero scale is treated as positive.
                UnitScale = CSng(CalculateUnitScale(SiUnitCode, 1))
            ElseIf Var.XScale < 0 Then
                UnitScale = CSng(CalculateUnitScale(SiUnitCode, -1))
            Else
                UnitScale = CSng(CalculateUnitScale(SiUnitCode, 1))
            End If
            ' The unit code is written first, followed by the scale computed for that same code.
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScaleUnit, SiUnitCode)
            ' The single-precision scale is written as the Int32 returned by its GetHashCode.
            Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScale, UnitScale.GetHashCode)
        Catch ex As Exception
        End Try
    End Sub

    Private Sub RB_NegativeDirection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_NegativeDirection.Click
        ' Acts only while the page is active, and recomputes the scale for the current unit with
        ' direction -1.
        If IsPageActive Then
            If RB_NegativeDirection.Checked Then
                Dim UnitScale As Single
                UnitScale = CSng(CalculateUnitScale(Var.XScaleUnit, -1))
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScale, UnitScale.GetHashCode)
            End If
        End If
    End Sub

    Private Sub RB_PositiveDirection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_PositiveDirection.Click
        ' Acts only while the page is active, and recomputes the scale for the current unit with
        ' direction +1.
        If IsPageActive Then
            If RB_PositiveDirection.Checked Then
                Dim UnitScale As Single
                UnitScale = CSng(CalculateUnitScale(Var.XScaleUnit, 1))
                Map.setData(C_NbMap.E_MI.PAGE_RT, E_MT.SI_XScale, UnitScale.GetHashCode)
            End If
        End If
    End Sub

End Class
