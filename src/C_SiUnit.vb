''' <summary>
''' Describes one unit of measure read from a CSV record: three indices, a movement class with its
''' icon, a base scale and a display text. The constructor parses the fields and packs MainIndex,
''' SubIndex and DecimalPlaces into one integer code. If any step fails, InvalidObject resets
''' everything to defaults, and IsValid detects this later by the "-?-" text. The shared Parse
''' builds the same kind of code from the "Main/Sub/Decimals" text that ToString produces.
''' </summary>
Public Class C_SiUnit

#Region " Enums "

    Public Enum E_MovementClass
        Neutral
        Rotary
        Linear
    End Enum

#End Region

#Region "Members"

    Private MovementClass As E_MovementClass
    Private Image As Drawing.Image

    Private Code As Integer
    Private MainIndex As Integer
    Private SubIndex As Integer
    Private DecimalPlaces As Integer
    Private DecimalFactor As Double
    Private BaseScale As Double
    Private UnitText As String
#End Region

    Public Sub New()
        InvalidObject()
    End Sub

    ''' <summary>
    ''' Expects the fields in the order main index, sub index, decimal places, movement tag, base
    ''' scale and unit text; any exception falls through to InvalidObject.
    ''' </summary>
    Public Sub New(ByRef Fields As C_CsvFields, ByRef dic As C_DictionaryBase)
        Try
            MainIndex = Integer.Parse(Fields.Field(0))
            SubIndex = Integer.Parse(Fields.Field(1))
            DecimalPlaces = Integer.Parse(Fields.Field(2))

            ' Only the exact tags "ROT" and "LIN" select rotary or linear; any other text,
            ' including an empty field, yields Neutral.
            Select Case Fields.Field(3)
                Case "ROT"
                    MovementClass = E_MovementClass.Rotary
                    Image = My.Resources.MoveClassRotary
                Case "LIN"
                    MovementClass = E_MovementClass.Linear
                    Image = My.Resources.MoveClassLinear
                Case Else
                    MovementClass = E_MovementClass.Neutral
                    Image = My.Resources.MoveClassNeutral
            End Select

            BaseScale = Double.Parse(Fields.Field(4))
            UnitText = Fields.Field(5)

            ' MainIndex goes in bits 10-15, SubIndex in bits 6-9 and DecimalPlaces in bits 0-1,
            ' and the masks drop any bits beyond those widths. For example, 2, 3 and 1 give 2048 +
            ' 192 + 1 = 2241.
            Code = ((MainIndex << 10) And &HFC00) Or _
                      ((SubIndex << 6) And &H3C0) Or _
                      ((DecimalPlaces << 0) And &H3)

            ' For example, 3 decimal places give a factor of 1000.
            DecimalFactor = 10 ^ DecimalPlaces

        Catch
            InvalidObject()
        End Try
    End Sub

    ''' <summary>
    ''' A Code of -1 marks an object whose fields did not parse.
    ''' </summary>
    Private Sub InvalidObject()
        MovementClass = E_MovementClass.Neutral
        Code = -1
        MainIndex = 0
        SubIndex = 0
        DecimalPlaces = 0
        DecimalFactor = 1
        BaseScale = 1
        UnitText = "-?-"
    End Sub

    Public Function IsValid() As Boolean
        Dim Result As Boolean

        If UnitText = "-?-" Then
            Result = False
        Else
            Result = True
        End If

        Return Result
    End Function

    Public Function Getcode() As Integer
        Return Code
    End Function

    Public Function GetMainIndex() As Integer
        Return MainIndex
    End Function

    Public Function GetSubIndex() As Integer
        Return SubIndex
    End Function

    Public Function GetUnitText() As String
        Return UnitText
    End Function

    Public Function GetDecimalPlaces() As Integer
        Return DecimalPlaces
    End Function

    Public Function GetDecimalFactor() As Double
        Return DecimalFactor
    End Function

    ''' <summary>
    ''' Always nine characters: 8 - DecimalPlaces digits, a point, then DecimalPlaces digits. For
    ''' example, 2 gives "######.##" and 0 gives "########.".
    ''' </summary>
    Public Function GetFormat() As String
        Dim Result As String = String.Empty
        Dim Index As Integer

        For Index = 1 To 8 - DecimalPlaces
            Result = Result & "#"
        Next
        Result = Result & "."
        For Index = 1 To DecimalPlaces
            Result = Result & "#"
        Next

        Return Result
    End Function

    Public Function GetClass() As E_MovementClass
        Return MovementClass
    End Function

    Public Function GetImage() As Drawing.Image
        Return Image
    End Function

    ''' <summary>
    ''' Because this shadows rather than overrides, a call through an Object reference still uses
    ''' the base ToString.
    ''' </summary>
    Public Shadows Function ToString() As String
        Return GetMainIndex.ToString + _
            "/" + GetSubIndex.ToString + _
            "/" + GetDecimalPlaces.ToString
    End Function

    ''' <summary>
    ''' Returns the packed code rather than an object. Each part that fails to parse becomes 0, and
    ''' each is clamped to its bit width (0-63, 0-15, 0-3), so "99/3/1" gives 64512 + 192 + 1 =
    ''' 64705.
    ''' </summary>
    Public Shared Function Parse(ByVal Text As String) As Integer
        Dim Start As Integer
        Dim Stop_Renamed As Integer
        Dim SubText As String
        Dim MainIndex As Integer
        Dim SubIndex As Integer
        Dim DecimalPlaces As Integer

        ' DECODE and validate MainIndex
        Start = 0
        Stop_Renamed = Text.IndexOf("/")
        Try
            SubText = Text.Substring(Start, Stop_Renamed)
            MainIndex = Integer.Parse(SubText)
        Catch
            MainIndex = 0
        End Try
        If MainIndex < 0 Then
            MainIndex = 0
        ElseIf MainIndex > &H3F Then
            MainIndex = &H3F
        End If

        ' DECODE and validate SubIndex
        Start = Stop_Renamed
        Stop_Renamed = Text.IndexOf("/", Start + 1)
        Try
            SubText = Text.Substring(Start + 1, Stop_Renamed - Start - 1)
            SubIndex = Integer.Parse(SubText)
        Catch
            SubIndex = 0
        End Try
        If SubIndex < 0 Then
            SubIndex = 0
        ElseIf SubIndex > &HF Then
            SubIndex = &HF
        End If

        ' DECODE and validate DecimalPlaces
        Start = Stop_Renamed
        ' The last part runs to the end of the text, so "2/3/1/x" fails to parse "1/x" and yields
        ' 0 decimal places.
        Stop_Renamed = Text.Length
        Try
            SubText = Text.Substring(Start + 1, Stop_Renamed - Start - 1)
            DecimalPlaces = Integer.Parse(SubText)
        Catch
            DecimalPlaces = 0
        End Try
        If DecimalPlaces < 0 Then
            DecimalPlaces = 0
        ElseIf DecimalPlaces > &H3 Then
            DecimalPlaces = &H3
        End If

        ' Encode result
        Return (MainIndex << 10) Or _
            (SubIndex << 6) Or _
            (DecimalPlaces << 0)
    End Function
End Class
