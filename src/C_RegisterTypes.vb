''' <summary>Registers in the device are numbers which are organized as various types. This class implements converter between register contents and user text.</summary>
Public Class C_RegisterTypes
    ''' <summary>Types defined in the Dictionary.csv</summary>
    Public Enum E_DataType
        ''' <summary>undefined data type</summary>
        NOTDEFINED = 0
        ''' <summary>no data next to the register name</summary>
        EMPTY = 1
        ''' <summary>defective description on opening the device</summary>
        DEFECT = 2

        ''' <summary>positive bulbs from 0b000000000 to 0b011111111</summary>
        PBULBS8 = 3
        ''' <summary>positive bulbs from 0b0000000000000000 to 0b0111111111111111</summary>
        PBULBS16 = 4
        ''' <summary>negative bulbs from 0b000000000 to 0b100000000</summary>
        NBULBS8 = 5
        ''' <summary>negative bulbs from 0b0000000000000000 to 0b1000000000000000</summary>
        NBULBS16 = 6

        ''' <summary>bit fields with 8 bits, e.g. "24"</summary>
        FIELDS8 = 7
        ''' <summary>bit fields with 16 bits, e.g. "0F24"</summary>
        FIELDS16 = 8
        ''' <summary>bit fields with 32 bits, e.g. "24F0ABCD"</summary>
        FIELDS32 = 9

        ''' <summary>unsigned integer with 8 bits, e.g. "25"</summary>
        HEX8 = 10
        ''' <summary>unsigned integer with 16 bits, e.g. "30AF"</summary>
        HEX16 = 11
        ''' <summary>unsigned integer with 32 bits, e.g. "0000ABCD"</summary>
        HEX32 = 12

        ''' <summary>signed integer with 8 bits, e.g. "-36"</summary>
        SIGNED8 = 13
        ''' <summary>signed integer with 16 bits, e.g. "-1200"</summary>
        SIGNED16 = 14
        ''' <summary>signed integer with 32 bits, e.g. "-100000"</summary>
        SIGNED32 = 15

        ''' <summary>unsigned integer with 8 bits, e.g. "200"</summary>
        UNSIGNED8 = 16
        ''' <summary>unsigned integer with 16 bits with unit, e.g. "1036 °C"</summary>
        UNSIGNED16 = 17

        ''' <summary>ASCII-chararacters in UINT8, e.g. "S", or undefined</summary>
        STRING8 = 18
        ''' <summary>ASCII-chararacters in UINT16, e.g. "ST" or undefined</summary>
        STRING16 = 19
        ''' <summary>ASCII-chararacters in UINT32, e.g. "STOP", or undefined</summary>
        STRING32 = 20

        ''' <summary>floating point number, e.g. "0.500"</summary>
        FLOAT32PKD = 21

        ''' <summary>floating point number, e.g. "0.500000 rev"</summary>
        POSITION = 22
        ''' <summary>floating point number, e.g. "25.500 rpm"</summary>
        SPEED = 23
        ''' <summary>floating point number, e.g. "0.200 A"</summary>
        CURRENT = 24
        ''' <summary>floating point number, e.g. "52.0 %"</summary>
        CURRENT8 = 25
        ''' <summary>floating point number, e.g. "247.0 ms"</summary>
        RAMP = 26
        ''' <summary>floating point number, e.g. "12 °"</summary>
        MCPHASE = 27
        ''' <summary>floating point number, e.g. "0.000 A"</summary>
        I2TND40 = 28
        ''' <summary>heatsink temperature, e.g. "46 °C"</summary>
        HSTEMP40 = 29

        ''' <summary>job, e.g. "#0" (0)</summary>
        JOB = 30
        ''' <summary>register mapping, e.g. "0; OBJOP1.WCESB" (0x00A)</summary>
        REGMAPPING = 31
        ''' <summary>filter 1, e.g. "10.05"</summary>
        IIR1 = 32

        ''' <summary>position gear, e.g. "9000/4000"</summary>
        POSGEAR32 = 33
        ''' <summary>password, e.g. "****"</summary>
        PASSWORD = 34

        ''' <summary>hexadecimal text of the low 12 bits, e.g. "453"; used as a bit count</summary>
        HEX12 = 12
    End Enum
    ''' <summary>Reference to the Dictoinary</summary>
    Protected Dic As C_DictionaryBase
    ''' <summary>Register scale for position quantities. No individual scale configuration, read from Unit.ini. Prefix 'k' and 'm' are ignored.</summary>
    Public PositionScale As C_RegisterScale
    ''' <summary>Register scale for speed quantities. No individual scale configuration, read from Unit.ini. Prefix 'k' and 'm' are ignored.</summary>
    Public SpeedScale As C_RegisterScale
    ''' <summary>Register scale for current and i2t quantities. No individual scale configuration, read from Unit.ini. Prefix 'k' and 'm' are ignored.</summary>
    Public CurrentScale As C_RegisterScale
    ''' <summary>Register scale for ramp quantities. No individual scale configuration, read from Unit.ini. Prefix 'k' and 'm' are ignored.</summary>
    Public RampScale As C_RegisterScale
    ''' <summary>speed reference value in vel_ref.speed_ref</summary>
    Public Const ReferenceSpeed As Integer = 26846
    ''' <summary>ramp reference value in pl.ramp accel/decel registers</summary>
    Public Const ReferenceRamp As Integer = 32767
    ''' <summary>current reference value in OBTDR.srms; 100% current</summary>
    Public Const ReferenceCurrent100Percent As Integer = 14848
    ''' <summary>current reference value in OBTDR.srms; 200% current</summary>
    Public Const ReferenceCurrent200Percent As Integer = 29696

    ''' <summary>Class constructor with a parameter to the dictionary reference</summary>
    ''' <param name="NewDictionary">Dictionary to reference in an internal Dic object</param>
    Public Sub New(ByVal NewDictionary As C_DictionaryBase)
        Dic = NewDictionary
        ' Dic is set first because each scale is built with it. Each quantity gets its own scale
        ' object.
        PositionScale = New C_RegisterScale(Dic)
        SpeedScale = New C_RegisterScale(Dic)
        CurrentScale = New C_RegisterScale(Dic)
        RampScale = New C_RegisterScale(Dic)
    End Sub

    ''' <summary>Internal format for numbers with varying bit size is int64 (Btp64). Convert this to real register size register value.</summary>
    ''' <param name="Btp64">The number with 64 bit size.</param>
    ''' <param name="Type">Destinantion data type</param>
    ''' <returns>The same number within specified bit range.</returns>
    Public Function Btp64ToInteger(ByVal Btp64 As Long, ByVal Type As E_DataType) As Integer
        ' The width comes from the data type alone, not from the register's bit size. Values
        ' beyond that width are clamped, never truncated.
        Dim val As Integer

        Select Case Type
            Case E_DataType.NOTDEFINED, E_DataType.EMPTY, E_DataType.DEFECT
                ' Unknown, empty and defect types always give 0.
                val = 0
            ' CURRENT8, HSTEMP40, JOB and IIR1 are read as 8-bit unsigned.
            Case E_DataType.PBULBS8, E_DataType.NBULBS8, E_DataType.FIELDS8, E_DataType.HEX8, E_DataType.UNSIGNED8, E_DataType.STRING8, E_DataType.CURRENT8, E_DataType.HSTEMP40, E_DataType.JOB, E_DataType.IIR1
                val = Btp64ToInt8u(Btp64)
            Case E_DataType.SIGNED8
                val = Btp64ToInt8s(Btp64)
            Case E_DataType.PBULBS16, E_DataType.NBULBS16, E_DataType.FIELDS16, E_DataType.HEX16, E_DataType.UNSIGNED16, E_DataType.STRING16, E_DataType.MCPHASE
                val = Btp64ToInt16u(Btp64)
            ' REGMAPPING is read signed. A mapping with index 2 or 3 has bit 15 set and arrives
            ' negative. IncrementsToString masks the fields back out.
            Case E_DataType.SIGNED16, E_DataType.SPEED, E_DataType.CURRENT, E_DataType.RAMP, E_DataType.I2TND40, E_DataType.REGMAPPING
                val = Btp64ToInt16s(Btp64)
            Case E_DataType.FIELDS32, E_DataType.HEX32, E_DataType.SIGNED32, E_DataType.STRING32, E_DataType.FLOAT32PKD, E_DataType.POSITION, E_DataType.POSGEAR32, E_DataType.PASSWORD
                val = Btp64ToInt32s(Btp64)
        End Select

        Return val
    End Function

    ''' <summary>Converts human-readable register type name to enumeration type.</summary>
    ''' <param name="Name">Human-readable register type name.</param>
    ''' <param name="BitSize">Register size in bits (8,16 or 32)</param>
    ''' <returns>Enumeration type.</returns>
    Public Function GetDataTypeByName(ByVal Name As String, ByVal BitSize As Integer) As E_DataType
        ' type starts as NOTDEFINED (0). Every unknown name or bit size is logged and returns
        ' NOTDEFINED.
        Dim type As E_DataType
        Dim msg As String

        Select Case Name
            Case "SIGNED"
                If (BitSize = 32) Then
                    type = E_DataType.SIGNED32
                ElseIf (BitSize = 16) Then
                    type = E_DataType.SIGNED16
                ElseIf (BitSize = 8) Then
                    type = E_DataType.SIGNED8
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "UNSIGNED"
                If (BitSize = 32) Then
                    type = E_DataType.SIGNED32
                ElseIf (BitSize = 16) Then
                    type = E_DataType.UNSIGNED16
                ElseIf (BitSize = 8) Then
                    type = E_DataType.UNSIGNED8
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "PBULBS"
                If (BitSize = 8) Then
                    type = E_DataType.PBULBS8
                ElseIf (BitSize = 16) Then
                    type = E_DataType.PBULBS16
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "NBULBS"
                If (BitSize = 8) Then
                    type = E_DataType.NBULBS8
                ElseIf (BitSize = 16) Then
                    type = E_DataType.NBULBS16
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "FIELDS"
                If (BitSize = 8) Then
                    type = E_DataType.FIELDS8
                ElseIf (BitSize = 16) Then
                    type = E_DataType.FIELDS16
                ElseIf (BitSize = 32) Then
                    type = E_DataType.FIELDS32
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            ' ENUM uses the FIELDS types, so enumerations are edited as hex.
            Case "ENUM"
                If (BitSize = 8) Then
                    type = E_DataType.FIELDS8
                ElseIf (BitSize = 16) Then
                    type = E_DataType.FIELDS16
                ElseIf (BitSize = 32) Then
                    type = E_DataType.FIELDS32
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            ' OBSOLETE registers are handled as HEX.
            Case "HEX", "OBSOLETE"
                If (BitSize = 32) Then
                    type = E_DataType.HEX32
                ElseIf (BitSize = 16) Then
                    type = E_DataType.HEX16
                ElseIf (BitSize = 8) Then
                    type = E_DataType.HEX8
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "FLOAT"
                If (BitSize = 32) Then
                    type = E_DataType.FLOAT32PKD
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            ' POSITION, CURRENT and HSTEMP map more than one size onto one type. For these, the
            ' type alone does not tell the register width.
            Case "POSITION"
                If (BitSize = 32) Then
                    type = E_DataType.POSITION
                ElseIf (BitSize = 16) Then
                    type = E_DataType.POSITION
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If

            Case "SPEED"
                If (BitSize = 16) Then
                    type = E_DataType.SPEED
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "CURRENT"
                If (BitSize = 32) Then
                    type = E_DataType.CURRENT
                ElseIf (BitSize = 16) Then
                    type = E_DataType.CURRENT
                ElseIf (BitSize = 8) Then
                    type = E_DataType.CURRENT8
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "RAMP"
                If (BitSize = 16) Then
                    type = E_DataType.RAMP
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If

            Case "I2TND40"
                If (BitSize = 16) Then
                    type = E_DataType.I2TND40
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If

            Case "MCPHASE"
                If (BitSize = 16) Then
                    type = E_DataType.MCPHASE
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If

            Case "HSTEMP"
                If (BitSize = 16) Then
                    type = E_DataType.HSTEMP40
                ElseIf (BitSize = 8) Then
                    type = E_DataType.HSTEMP40
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "STRING"
                If (BitSize = 32) Then
                    type = E_DataType.STRING32
                ElseIf (BitSize = 16) Then
                    type = E_DataType.STRING16
                ElseIf (BitSize = 8) Then
                    type = E_DataType.STRING8
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "JOB"
                If (BitSize = 8) Then
                    type = E_DataType.JOB
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "MAPPING"
                If (BitSize = 16) Then
                    type = E_DataType.REGMAPPING
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "IIR1"
                If (BitSize = 8) Then
                    type = E_DataType.IIR1
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "POSGEAR"
                If (BitSize = 32) Then
                    type = E_DataType.POSGEAR32
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case "PASSWORD"
                If (BitSize = 32) Then
                    type = E_DataType.PASSWORD
                Else
                    msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                    Dic.Log(msg)
                End If
            Case Else
                msg = vbTab + "Unknown data type '" + Name + "' " + BitSize.ToString + " bits."
                Dic.Log(msg)
        End Select
        Return type
    End Function

    ''' <summary>Limit the value into borders.</summary>
    Private Function Limitate(ByVal X As Integer, ByVal Lowside As Integer, ByVal HighSide As Integer) As Integer
        ' The upper bound is checked first: Limitate(300, 0, 255) gives 255.
        If (X > HighSide) Then
            Return HighSide
        ElseIf (X < Lowside) Then
            Return Lowside
        Else
            Return X
        End If
    End Function

    ''' <summary>Converts Editbox content to data.</summary>
    ''' <param name="Text">User input string.</param>
    ''' <param name="type">The language-specified syntax for the datatype can change. Specify which data type you want to convert.</param>
    ''' <param name="Increments">Real register increment size equivalent of the desired data.</param>
    ''' <param name="PreScale">a multiplicator value of the string value.</param>
    ''' <returns>False on error.</returns>
    Public Function StringToIncrements(ByVal Text As String, ByVal type As E_DataType, ByRef Increments As Integer, Optional ByVal PreScale As Double = 1) As Boolean
        Dim value As Double
        Dim arrFields As C_CsvFields
        Dim mappingRegister As C_DescriptionRegister

        ' Any exception in a branch sets Increments to 0 and returns False. Examples are text that
        ' is not a number, or a value too large for Integer. The hex and bit branches never throw
        ' on bad digits. They give 0 or the digits read so far, and the call still returns True.
        Try
            Select Case type
                Case E_DataType.NOTDEFINED, E_DataType.EMPTY, E_DataType.DEFECT
                    Increments = 0
                Case E_DataType.PBULBS8, E_DataType.NBULBS8
                    Increments = BinStr2Int(8, Text)
                Case E_DataType.PBULBS16, E_DataType.NBULBS16
                    Increments = BinStr2Int(16, Text)
                Case E_DataType.FIELDS8, E_DataType.HEX8
                    Increments = HexStr2Int(8, Text)
                Case E_DataType.FIELDS16, E_DataType.HEX16
                    Increments = HexStr2Int(16, Text)
                Case E_DataType.FIELDS32, E_DataType.HEX32
                    Increments = HexStr2Int(32, Text)
                Case E_DataType.SIGNED8
                    ' Double.Parse follows the current culture, so the decimal separator is the
                    ' one set in Windows.
                    value = Double.Parse(Text)
                    ' Example: text "1.5" with PreScale 0.5 gives 3 increments. IncrementsToString
                    ' multiplies back: 3 * 0.5 shows "1.500". A PreScale of 0 makes the value
                    ' infinite, and the call returns False.
                    value /= PreScale
                    ' Assigning a Double to an Integer rounds to nearest, with halves to even (2.5
                    ' becomes 2). It throws when the value is beyond the Integer range, before
                    ' Limitate runs. So "1e12" returns False, not 127.
                    Increments = value
                    Increments = Limitate(Increments, -128, +127)
                Case E_DataType.SIGNED16
                    value = Double.Parse(Text)
                    value /= PreScale
                    Increments = value
                    Increments = Limitate(Increments, -32768, +32767)
                Case E_DataType.SIGNED32
                    value = Double.Parse(Text)
                    value /= PreScale
                    ' No clamp here; the Integer range is the only limit.
                    Increments = value
                Case E_DataType.UNSIGNED8
                    value = Double.Parse(Text)
                    value /= PreScale
                    Increments = value
                    Increments = Limitate(Increments, 0, 255)
                Case E_DataType.UNSIGNED16
                    value = Double.Parse(Text)
                    value /= PreScale
                    Increments = value
                    Increments = Limitate(Increments, 0, 65535)
                Case E_DataType.STRING8
                    Increments = IntStr2Int(1, Text)
                Case E_DataType.STRING16
                    Increments = IntStr2Int(2, Text)
                Case E_DataType.STRING32
                    Increments = IntStr2Int(4, Text)
                Case E_DataType.FLOAT32PKD
                    Increments = FloatStrToBtp64(Text)

                Case E_DataType.POSITION
                    PositionScale.StrToIncrements(Text, Increments)
                Case E_DataType.SPEED
                    SpeedScale.StrToIncrements(Text, Increments)
                    ' Speed is held within ±ReferenceSpeed, that is ±26846 increments.
                    Increments = Limitate(Increments, -(ReferenceSpeed), ReferenceSpeed)
                Case E_DataType.CURRENT
                    CurrentScale.StrToIncrements(Text, Increments)
                    ' Both signs are held to 200 % current: 29696 = 2 * 14848 increments.
                    Increments = Limitate(Increments, -29696, ReferenceCurrent200Percent)
                Case E_DataType.CURRENT8
                    CurrentScale.StrToIncrements(Text, Increments)
                    Increments = Limitate(Increments, -29696, ReferenceCurrent200Percent)
                    ' The 8-bit register holds the upper byte of the 16-bit current scale. The \
                    ' operator truncates toward zero: 14848 (100 %) becomes 58, and 300 becomes 1.
                    Increments = Increments \ 256
                Case E_DataType.RAMP
                    RampScale.StrToIncrements(Text, Increments)
                    ' A ramp of 0 or less becomes 1 increment. The top is ReferenceRamp, 32767.
                    Increments = Limitate(Increments, +1, ReferenceRamp)
                Case E_DataType.I2TND40
                    ' Text is not converted for this type; a write always yields 0.
                    Increments = 0
                Case E_DataType.MCPHASE
                    ' 0..360 degrees map onto 0..4095, then And 4095 wraps the result. 90 gives
                    ' 1024, and -90 gives -1024 And 4095 = 3072, the same as 270.
                    Increments = CInt(Double.Parse(Text) / 360 * 4095) And 4095
                ' This branch has no body, so Increments keeps the value the caller passed in and
                ' the call returns True.
                Case E_DataType.HSTEMP40


                Case E_DataType.JOB
                    ' Only text starting with "#" is read, matching what IncrementsToString
                    ' writes. Other text gives job 0. Empty text throws on Chars(0), so the call
                    ' returns False.
                    If (Text.Chars(0) = "#") Then
                        Increments = Integer.Parse(Text.Substring(1))
                    Else
                        Increments = 0
                    End If
                    Increments = Limitate(Increments, 0, 127)
                Case E_DataType.REGMAPPING
                    ' Text is "index; register". The index goes into bits 14..15, limited to 0..3.
                    ' The register goes into bits 0..9. Example: "2; 10" gives (2 << 14) + 10 =
                    ' 32778 (&H800A).
                    arrFields = New C_CsvFields(Text, ";")
                    Increments = 0
                    If (arrFields.Items > 0) Then
                        Dim index As Integer = Integer.Parse(arrFields.Field(0))
                        If (3 < index) Then
                            Increments += &HC000
                        ElseIf (index < 0) Then
                            Increments += &H0
                        Else
                            Increments += index << 14
                        End If
                    End If
                    If (arrFields.Items > 1) Then
                        ' A known register name is tried first. Otherwise the field must be a
                        ' number, limited to 0..1023. Text that is neither makes Integer.Parse
                        ' throw, and the call returns False.
                        mappingRegister = Dic.RegisterByName(arrFields.Field(1), 0, False)
                        If (mappingRegister.IsValid) Then
                            Increments += mappingRegister.GetAddress
                        Else
                            Dim index As Integer = Integer.Parse(arrFields.Field(1))
                            If (&H3FF < index) Then
                                Increments += &H3FF
                            ElseIf (index < 0) Then
                                Increments += &H0
                            Else
                                Increments += index << 0
                            End If
                        End If
                    End If

                Case E_DataType.IIR1
                    Dim lValue = Double.Parse(Text)
                    lValue /= PreScale
                    ' The value T, after PreScale, is stored as 256 * e^(-1/T). Example: T = 10
                    ' gives 256 * e^-0.1 = 231.6, stored as 232. Reading 232 back shows
                    ' -1/ln(232/256) = 10.158.
                    lValue = 256 * Math.Exp(-1 / lValue)
                    ' Math.Round sends halves to even. T = 0 gives e^-infinity = 0. The result is
                    ' not clamped here.
                    Increments = Math.Round(lValue)

                Case E_DataType.POSGEAR32
                    ' Text "upper/lower" puts upper into bits 16..31 and lower into bits 0..15.
                    ' Text without a slash is converted as one number.
                    Dim gearFields() As String = Text.Split("/"c)
                    If (gearFields.Length = 2) Then
                        Increments = (Integer.Parse(gearFields(0)) << 16) Or (Integer.Parse(gearFields(1)) And &HFFFF)
                    Else
                        Increments = Text
                    End If
                Case Else
                    ' Every type not listed above, such as PASSWORD, converts the
                    ' whole text as one number. Text that is not a number makes the call return
                    ' False.
                    Increments = Text
            End Select
        Catch ex As Exception
            Increments = 0
            Return False
        End Try
        Return True
    End Function

    ''' <summary>Converts register value to text fitting in EditBox.</summary>
    ''' <param name="Data">Increments to convert</param>
    ''' <param name="Type">The language-specified syntax for the datatype can change. Specify which data type you want to convert.</param>
    ''' <param name="PreScale">a multiplicator value of the wanted value.</param>
    ''' <returns>A string specified by type parameter; or empty string - invalid style; description defect (DEFECT).</returns>
    Public Function IncrementsToString(ByVal Data As Integer, ByVal Type As E_DataType, Optional ByVal AbsoluteValue As Boolean = False, Optional ByVal PreScale As Double = 1) As String
        Dim val As String
        Dim value As Double
        Dim mappingRegister As C_DescriptionRegister
        Dim Int16U As Integer

        Select Case Type
            Case E_DataType.NOTDEFINED
                val = "- no data -"
            Case E_DataType.EMPTY
                val = String.Empty
            Case E_DataType.DEFECT
                val = "description defect"

            Case E_DataType.PBULBS8, E_DataType.NBULBS8
                val = Int2BinStr(8, Data)
            Case E_DataType.PBULBS16, E_DataType.NBULBS16
                val = Int2BinStr(16, Data)
            Case E_DataType.FIELDS8, E_DataType.HEX8
                ' The mask shows negative values as two's complement: -1 gives "FF".
                Data = Data And 255
                val = Data.ToString("X2")
            Case E_DataType.FIELDS16, E_DataType.HEX16
                Data = Data And 65535
                val = Data.ToString("X4")
            Case E_DataType.FIELDS32, E_DataType.HEX32
                ' &HFFFFFFFF is the Integer -1, so this And keeps all 32 bits. X8 shows a negative
                ' Integer as its two's complement: -1 gives "FFFFFFFF".
                Data = Data And &HFFFFFFFF
                val = Data.ToString("X8")
            Case E_DataType.SIGNED8
                ' PreScale 1 shows the raw integer. Any other PreScale shows Data * PreScale with
                ' three decimals: 25 with 0.1 shows "2.500".
                If (PreScale = 1) Then
                    val = Data.ToString
                Else
                    value = Data * PreScale
                    val = value.ToString("0.000")
                End If
            Case E_DataType.SIGNED16
                If (PreScale = 1) Then
                    val = Data.ToString
                Else
                    value = Data * PreScale
                    val = value.ToString("0.000")
                End If
            Case E_DataType.SIGNED32
                If (PreScale = 1) Then
                    val = Data.ToString
                Else
                    value = Data * PreScale
                    val = value.ToString("0.000")
                End If
            Case E_DataType.UNSIGNED8
                If (PreScale = 1) Then
                    val = Data.ToString
                Else
                    value = Data * PreScale
                    val = value.ToString("0.000")
                End If
            Case E_DataType.UNSIGNED16
                If (PreScale = 1) Then
                    val = Data.ToString
                Else
                    value = Data * PreScale
                    val = value.ToString("0.000")
                End If
            Case E_DataType.STRING8
                val = Int2AsciiStr(1, Data)
            Case E_DataType.STRING16
                val = Int2AsciiStr(2, Data)
            Case E_DataType.STRING32
                val = Int2AsciiStr(4, Data)

            Case E_DataType.FLOAT32PKD
                val = Btb64ToDouble(Data).ToString("G")


            Case E_DataType.POSITION
                val = PositionScale.IncrementsToStr(Data, AbsoluteValue)
            Case E_DataType.SPEED
                val = SpeedScale.IncrementsToStr(Data, AbsoluteValue)
            Case E_DataType.CURRENT
                val = CurrentScale.IncrementsToStr(Data, AbsoluteValue)
            Case E_DataType.CURRENT8
                ' This reverses the \ 256 of StringToIncrements: 58 becomes 14848, 100 % current.
                Data = Data * 256
                val = CurrentScale.IncrementsToStr(Data, AbsoluteValue)
            Case E_DataType.RAMP
                ' Ramps are always shown as absolute values, whatever AbsoluteValue says.
                val = RampScale.IncrementsToStr(Data, True)
            Case E_DataType.I2TND40
                If (Data < 0) Then
                    val = "negative"
                ElseIf (Data < 16130) Then
                    ' The register is treated as a square: 256 * sqrt(Data) converts it to current
                    ' increments. Example: 3364 = 58^2 gives 14848, 100 % current. The largest
                    ' value shown is 16129 = 127^2, giving 32512.
                    val = CurrentScale.IncrementsToStr(CInt(256 * Math.Sqrt(Data)), True)
                Else
                    val = "overflow"
                End If
            Case E_DataType.MCPHASE
                ' 4095 shows "360.000" and 1024 shows "90.022".
                val = (Data * 360 / 4095).ToString("0.000")
            Case E_DataType.HSTEMP40
                val = Int2HeatsinkTemperatureStr(Data)
            Case E_DataType.JOB
                If (Data < 0) Then
                    val = "-"
                ElseIf (Data < 128) Then
                    val = "#" + Data.ToString
                Else
                    val = "-"
                End If
            Case E_DataType.REGMAPPING
                ' Bits 0..9 hold the address and bits 14..15 the index; bits 10..13 are ignored.
                ' Masking after the shift also handles a negative Data. Example: -16374 (&HC00A)
                ' gives index 3 and address 10.
                mappingRegister = Dic.RegisterByAddress(Data >> 0 And &H3FF, 0, False)
                If (mappingRegister.IsValid) Then
                    Int16U = (Data >> 14) And &H3
                    ' PadLeft right-aligns the name within 15 characters.
                    val = Int16U.ToString + "; " + mappingRegister.GetName.PadLeft(15)
                Else
                    val = ((Data >> 14) And &H3).ToString + "; " + ((Data >> 0) And &H3FF).ToString.PadLeft(15)
                End If
            Case E_DataType.IIR1
                Dim lValue As Double
                ' Data is held in 0..255 so that Data/256 stays below 1 for the logarithm. 0 gives
                ' ln 0 = -infinity and shows "0.000". 255 shows about 255.5 * PreScale.
                If (Data <= 0) Then
                    lValue = 0
                ElseIf (255 <= Data) Then
                    lValue = 255
                Else
                    lValue = Data
                End If
                lValue = -1 / Math.Log(lValue / 256) * PreScale
                val = lValue.ToString("0.000")

            Case E_DataType.POSGEAR32
                ' The upper 16 bits are signed and the lower 16 unsigned. Example: &H23280FA0
                ' shows "9000/4000".
                Dim upper16 As Integer = Dic.Types.GetInt16sFromInteger(Data, 1)
                Int16U = Dic.Types.GetInt16uFromInteger(Data, 0)
                val = upper16.ToString + "/" + Int16U.ToString
            Case E_DataType.PASSWORD
                ' The value itself is never shown. 0 prompts for input; any other value shows only
                ' stars, more for larger values.
                If (Data = 0) Then
                    val = "input ..."
                ElseIf (Data <= 15) Then
                    val = "*"
                ElseIf (Data <= 255) Then
                    val = "**"
                ElseIf (Data <= 4095) Then
                    val = "***"
                ElseIf (Data <= 65535) Then
                    val = "****"
                ElseIf (Data <= 1048575) Then
                    val = "*****"
                ElseIf (Data <= 16777215) Then
                    val = "******"
                ElseIf (Data <= 268435455) Then
                    val = "*******"
                Else
                    val = "********"
                End If

            Case Else
                ' Values outside the listed types show as plain decimal.
                val = Data.ToString
        End Select
        Return val
    End Function

    ''' <summary>Converts register value to text fitting in EditBox. Plus the unit name.
    ''' </summary>
    ''' <param name="Data">Increments to convert.</param>
    ''' <param name="UnitText">specify the unit for NOTDEFINED output.</param>
    ''' <param name="PreScale">a multiplicator value of the wanted value.</param>
    Public Function IncrementsToStringWithUnit(ByVal Data As Integer, ByVal Type As E_DataType, Optional ByVal AbsoluteValue As Boolean = False, Optional ByVal PreScale As Double = 1, Optional UnitText As String = "") As String
        Dim value As String
        value = IncrementsToString(Data, Type, AbsoluteValue, PreScale)
        ' A non-empty UnitText replaces the default unit for every type. One space is always
        ' added, so a type without a unit ends in a space: JOB 3 gives "#3 ".
        If (String.IsNullOrEmpty(UnitText)) Then
            value &= " " & GetUnitName(Type)
        Else
            value &= " " & UnitText
        End If
        Return value
    End Function


    ''' <summary>Get default unit </summary>
    ''' <param name="Type">Register value type in enumeration format.</param>
    Public Function GetUnitName(ByVal Type As E_DataType) As String
        Dim val As String
        Select Case Type
            ' NOTDEFINED and DEFECT get "..?" as their unit; values outside the enum get "???".
            Case E_DataType.NOTDEFINED, E_DataType.DEFECT
                val = "..?"
            Case E_DataType.EMPTY, E_DataType.FLOAT32PKD, E_DataType.JOB, E_DataType.REGMAPPING, E_DataType.IIR1, E_DataType.POSGEAR32, E_DataType.PASSWORD
                val = String.Empty

            Case E_DataType.SIGNED8, E_DataType.SIGNED16, E_DataType.SIGNED32, E_DataType.UNSIGNED8, E_DataType.UNSIGNED16
                val = Dic.SiUnitBySplittedCode(0, 4).GetUnitText

            Case E_DataType.PBULBS8, E_DataType.PBULBS16, E_DataType.NBULBS8, E_DataType.NBULBS16
                val = Dic.SiUnitBySplittedCode(0, 2).GetUnitText

            Case E_DataType.HEX8, E_DataType.HEX16, E_DataType.HEX32
                val = Dic.SiUnitBySplittedCode(0, 3).GetUnitText
            Case E_DataType.FIELDS8, E_DataType.FIELDS16, E_DataType.FIELDS32, E_DataType.STRING8, E_DataType.STRING16, E_DataType.STRING32
                val = "ASCII"

            Case E_DataType.POSITION
                val = PositionScale.GetUnitName
            Case E_DataType.SPEED
                val = SpeedScale.GetUnitName
            Case E_DataType.CURRENT, E_DataType.CURRENT8, E_DataType.I2TND40
                val = CurrentScale.GetUnitName
            Case E_DataType.RAMP
                val = RampScale.GetUnitName

            Case E_DataType.MCPHASE
                val = Dic.SiUnitBySplittedCode(1, 1).GetUnitText
            Case E_DataType.HSTEMP40
                val = Dic.SiUnitBySplittedCode(9, 1).GetUnitText
            Case Else
                val = "???"
        End Select
        Return val
    End Function

    ''' <summary>
    ''' Tells whether a type's value is shown with a sign. Scaled quantities, floats, heatsink
    ''' temperature and gear ratios count as signed. Bit patterns, hex, text, jobs, mappings,
    ''' filters and passwords do not. Unlisted values return False.
    ''' </summary>
    Public Function IsDataTypeSigned(ByVal DataType As E_DataType) As Boolean
        Select Case DataType
            Case E_DataType.NOTDEFINED, E_DataType.EMPTY, E_DataType.DEFECT
                Return False
            Case E_DataType.FIELDS8, E_DataType.FIELDS16, E_DataType.FIELDS32, E_DataType.HEX8, E_DataType.HEX16, E_DataType.HEX32, _
                E_DataType.PBULBS8, E_DataType.PBULBS16, E_DataType.NBULBS8, E_DataType.NBULBS16, E_DataType.UNSIGNED8, E_DataType.UNSIGNED16, E_DataType.STRING8, E_DataType.STRING16, E_DataType.STRING32, _
                E_DataType.MCPHASE, _
                E_DataType.JOB, E_DataType.REGMAPPING, E_DataType.IIR1, E_DataType.PASSWORD
                Return False
            Case E_DataType.SIGNED8, E_DataType.SIGNED16, E_DataType.SIGNED32, _
                E_DataType.FLOAT32PKD, _
                E_DataType.POSITION, E_DataType.SPEED, E_DataType.CURRENT, E_DataType.CURRENT8, E_DataType.RAMP, E_DataType.I2TND40, _
                E_DataType.HSTEMP40, _
                E_DataType.POSGEAR32
                Return True
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>Convert 16 bit integer to Edit box content.</summary>
    ''' <returns>Returns string with particular style (ND30, Modern). Returns error string "invalid style" if style recognition in dictionary fails.</returns>
    Public Function RegisterAddressToString(ByVal Address As Integer) As String
        ' ND30 style puts "0x" before a 16-bit hex string. Modern style shows at least three
        ' decimal digits: 10 gives "010". Any other style returns "invalid style" rather than
        ' throwing.
        Select Case Dic.Style
            Case C_DictionaryBase.E_Style.ND30
                Return "0x" + Dic.Types.Int2HexStr(16, Address)
            Case C_DictionaryBase.E_Style.Modern
                Return Address.ToString("000")
            Case Else
                Return "invalid style"
        End Select
    End Function

    '''<summary>Converts the register contents of the specified number of bits into numbers that fit the specified number of bits. 
    ''' The SIGNEDxx/UNSIGNEDxx numbers do not fit into the 64-bit internal format Btp64 register range, so the maximum and minimum values are limited to this range.</summary>
    '''<param name="Btp64">Real register value with 64 bit size.</param>
    '''<returns>Number with 8-bit size.</returns>
    Private Function Btp64ToInt8u(ByVal Btp64 As Long) As Integer
        'range for unsigned8 [   0 :+255]
        'range for signed8  [-128 :+127]
        If (Btp64 > 255) Then
            Return 255
        ElseIf (Btp64 >= 0) Then
            ' Values above the range become the maximum and negative values 0; nothing wraps.
            Return Btp64
        Else
            Return 0
        End If
    End Function

    '''<summary>Converts the register contents of the specified number of bits into numbers that fit the specified number of bits. 
    ''' The SIGNEDxx/UNSIGNEDxx numbers do not fit into the 64-bit internal format Btp64 register range, so the maximum and minimum values are limited to this range.</summary>
    '''<param name="Btp64">Real register value with 64 bit size.</param>
    '''<returns>Number with 8-bit size.</returns>
    Private Function Btp64ToInt8s(ByVal Btp64 As Long) As Integer
        'range for unsigned8 [   0 :+255]
        'range for signed8  [-128 :+127]
        If (Btp64 > 255) Then
            Return 127
        ElseIf (Btp64 > 127) Then
            ' 128..255 are the two's complement pattern of a negative byte: 200 gives -(256 - 200)
            ' = -56.
            Return -(256 - Btp64)
        ElseIf (Btp64 >= 0) Then
            Return Btp64
        Else
            ' Input is expected as the unsigned pattern, so any negative value gives -128.
            Return -128
        End If
    End Function

    '''<summary>Converts the register contents of the specified number of bits into numbers that fit the specified number of bits. 
    ''' The SIGNEDxx/UNSIGNEDxx numbers do not fit into the 64-bit internal format Btp64 register range, so the maximum and minimum values are limited to this range.</summary>
    '''<param name="Btp64">Real register value with 64 bit size.</param>
    '''<returns>Number with 16-bit size.</returns>
    Private Function Btp64ToInt16u(ByVal Btp64 As Long) As Integer
        ' unsigned16 [     0 : +65535]
        ' signed16   [-32768 : + 32767]
        If (Btp64 > 65535) Then
            Return 65535
        ElseIf (Btp64 >= 0) Then
            Return Btp64
        Else
            Return 0
        End If
    End Function

    '''<summary>Converts the register contents of the specified number of bits into numbers that fit the specified number of bits. 
    ''' The SIGNEDxx/UNSIGNEDxx numbers do not fit into the 64-bit internal format Btp64 register range, so the maximum and minimum values are limited to this range.</summary>
    '''<param name="Btp64">Real register value (Btp64 - 64 bit size).</param>
    '''<returns>Number with 16-bit size.</returns>
    Private Function Btp64ToInt16s(ByVal Btp64 As Long) As Integer
        'range for unsigned16 [     0 :+65535]
        'range for signed16  [-32768 :+32767]
        If (Btp64 > 65535) Then
            ' ReferenceRamp is 32767, the signed 16-bit maximum.
            Return ReferenceRamp
        ElseIf (Btp64 > 32767) Then
            ' 40000 gives -(65536 - 40000) = -25536.
            Return -(65536 - Btp64)
        ElseIf (Btp64 >= 0) Then
            Return Btp64
        Else
            Return -32768
        End If
    End Function

    '''<summary>Converts the register contents of the specified number of bits into numbers that fit the specified number of bits. 
    ''' The SIGNEDxx/UNSIGNEDxx numbers do not fit into the 64-bit internal format Btp64 register range, so the maximum and minimum values are limited to this range.</summary>
    '''<param name="Btp64">Real register value (Btp64 - 64 bit size).</param>
    '''<returns>Number with 32-bit size.</returns>
    Private Function Btp64ToInt32s(ByVal Btp64 As Long) As Integer
        'range for unsigned32 [         0 :+4294967295]
        'range for signed32  [-2147483648 :+2147483647]
        If (Btp64 > 4294967295L) Then
            Return Integer.MaxValue
        ElseIf (Btp64 = &H80000000L) Then
            Return Integer.MinValue
        ElseIf (Btp64 > 2147483647) Then
            ' 3000000000 gives -(4294967296 - 3000000000) = -1294967296.
            Return -(4294967296L - Btp64)
        ElseIf (Btp64 >= 0) Then
            Return Btp64
        Else
            Return Integer.MinValue
        End If
    End Function

    Public Function Btb64ToDouble(ByVal Data As Long) As Double
        Dim Btb As Long
        Dim exp As Integer
        Dim mant As Integer
        Dim kal As Double

        Const sign_mask As Long = 2147483648L
        Const exp_mask As Long = 2139095040L
        Const mant_mask As Long = 8388607L


        Dim sign As Integer

        ' An Integer argument widens with sign extension, so a negative register value still has
        ' bit 31 set and decodes as negative.
        Btb = Data

        ' Bit 31: sign
        If ((Btb And sign_mask) <> 0) Then
            sign = -1
        Else
            sign = +1
        End If

        ' Bit 23 - Bit 30: exponent
        exp = (Btb And exp_mask) \ 8388608L

        ' Bit 0 -22: fraction
        mant = (Btb And mant_mask)

        ' Dividing the masked exponent by 8388608 (2^23) gives 0..255. Example: &H3F000000 has
        ' exponent 126 and fraction 0, so the normal branch gives 8388608 * 2^-1 / 2^23 = 0.5.
        If (exp = 0 And mant = 0) Then
            kal = CSng(sign * 0.0)
        ElseIf (exp = 0 And mant > 0) Then
            ' Exponent 0 with a nonzero fraction is a subnormal number: fraction * 2^-149.
            kal = CSng((sign * mant) * 2 ^ (-23 - 126))
        ElseIf (exp > 0 And exp < 255) Then
            ' CSng rounds every result to single precision, so the Double carries no more
            ' precision than the register.
            kal = CSng((sign * (8388608 + mant)) * 2 ^ (exp - 127) / 2 ^ 23)
        ElseIf (exp >= 255 And mant = 0) Then
            ' Exponent 255 with fraction 0 is infinity; with bit 31 set it becomes negative
            ' infinity.
            kal = CSng(sign * Single.PositiveInfinity)
        ElseIf (exp >= 255 And mant <> 0) Then
            kal = Double.NaN
        Else
            kal = Double.NaN

        End If

        Return kal
    End Function

    ''' <summary>Converts part of the number to an ASCII character.</summary>
    ''' <param name="ByteSize">Number of bytes to perform the ASCII conversion in the Input parameter</param>
    ''' <param name="Input">Real register value.</param>
    ''' <returns>An ASCII string; unprintable characters become spaces.</returns>
    Private Function Int2AsciiStr(ByVal ByteSize As Integer, ByVal Input As Integer) As String
        Dim val As String
        Dim ASCII As Integer

        val = String.Empty

        Select Case ByteSize
            Case 1
                ASCII = GetInt8uFromInteger(Input, 0)
                ' Bytes outside 32..126 show as a space. A register of 0 therefore shows spaces,
                ' not an empty string.
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString

            Case 2
                ASCII = GetInt8uFromInteger(Input, 0)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString

                ASCII = GetInt8uFromInteger(Input, 1)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                ' Higher bytes go in front, so byte 0 is the last character. Example: &H53544F50
                ' shows "STOP".
                val = ChrW(ASCII).ToString & val

            Case 4
                ASCII = GetInt8uFromInteger(Input, 0)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString

                ASCII = GetInt8uFromInteger(Input, 1)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString & val

                ASCII = GetInt8uFromInteger(Input, 2)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString & val

                ASCII = GetInt8uFromInteger(Input, 3)
                If (ASCII < 32 Or ASCII > 126) Then ASCII = 32
                val = ChrW(ASCII).ToString & val

        End Select

        Return val
    End Function

    ''' <summary>Converts part of the number to an ASCII numeric character.</summary>
    ''' <param name="BitSize">Number of bits to perform the ASCII conversion in the Input parameter</param>
    ''' <param name="Input">Real register value.</param>
    ''' <returns>integer value.</returns>
    Private Function AsciiStr2Int(ByVal BitSize As Integer, ByVal Input As Integer) As Integer
        Dim i As Integer
        Dim ASCII As Integer
        Dim val As Long

        val = 0
        i = 0
        ' Always reads four bytes. Byte i is the decimal digit of weight 10^i, and bytes other
        ' than "0".."9" count as 0. Example: "3" in byte 0 and "2" in byte 1 give 23.
        Do
            ASCII = GetInt8uFromInteger(Input, i)
            If (ASCII >= 48 And ASCII <= 57) Then
                ASCII -= 48
            Else
                ASCII = 0
            End If
            val = val + ASCII * CInt(Math.Pow(10, i))
            i += 1
        Loop Until (i > 3)

        Return val
    End Function

    ''' <summary>Combine Text characters to big-endian Integer.</summary>
    ''' <param name="ByteSize">Number of bytes to perform the ASCII conversion in the Input parameter</param>
    ''' <param name="Text">User amount.</param>
    ''' <returns>integer value.</returns>
    Private Function IntStr2Int(ByVal ByteSize As Integer, ByVal Text As String) As Integer
        Dim i As Integer
        Dim val As Integer

        Try
            val = 0
            ' Text shorter than ByteSize makes Substring throw, and the whole value becomes 0.
            ' Extra characters are ignored. Each character keeps only the low 8 bits of its UTF-16
            ' code.
            For i = 0 To ByteSize - 1
                ' The first character ends in the highest byte, matching the order Int2AsciiStr
                ' reads.
                val <<= 8
                val += AscW(Text.Substring(i, 1)) And 255
            Next
        Catch ex As Exception
            Return 0
        End Try
        Return val
    End Function

    ''' <summary>Converts part of the number(Data) to n-bit binary representation of the given number of bits (Bits). 
    ''' Returns a binary string.</summary>
    ''' <returns>A binary string. Not use more than 64 digits.</returns>
    Private Function Int2BinStr(ByVal Bits As Integer, ByVal Data As Integer) As String
        Dim bit As Integer
        Dim i As Integer
        Dim val As String

        val = String.Empty

        For i = 0 To Bits - 1
            ' LSB first order
            bit = Data And 1
            ' Only the low Bits bits are output, so the sign bits brought in by shifting a
            ' negative Data never appear.
            Data = Data >> 1
            ' A space goes before each group of four bits, up to 16 bits: 8 bits of 5 give "0000
            ' 0101".
            If (i = 4 Or i = 8 Or i = 12) Then val = " " + val
            If (bit = 1) Then
                val = "1" + val
            Else
                val = "0" + val
            End If
        Next
        Return val
    End Function

    ''' <summary>Converts text content to n-bit binary representation of the given number of bits (Bits). Returns an integer.</summary>
    ''' <returns>Integer.</returns>
    Private Function BinStr2Int(ByVal Bits As Integer, ByVal Text As String) As Integer
        Dim i As Integer
        Dim value As Integer
        Dim chr As String

        value = 0
        ' Spaces are skipped, so Int2BinStr output reads back. Reading stops at the first other
        ' character and returns the bits read so far. Empty text gives 0.
        For i = 0 To Text.Length - 1
            chr = Text.Substring(i, 1)
            If (chr = " ") Then
                ' ignore
            ElseIf (chr = "0") Then
                value = (value << 1) + 0
                Bits -= 1
            ElseIf (chr = "1") Then
                value = (value << 1) + 1
                Bits -= 1
            Else
                ' false digit - terminate
                Return value
            End If
            ' the binary string long enough
            If (Bits <= 0) Then
                ' Setting i to Text.Length ends the loop once Bits digits are read; further digits
                ' are ignored.
                i = Text.Length
            End If
        Next
        Return value
    End Function

    ''' <summary>Converts heatsink sensor increments to a temperature string in degrees Celsius.</summary>
    ''' <param name="Increments">Increments to convert</param>
    ''' <returns>Temperature limited to 0..120.</returns>
    Private Function Int2HeatsinkTemperatureStr(ByVal Increments As Integer) As String
        Dim x As Double = Increments

        ' Example: Increments 200 gives ln(56.32/200 - 0.1)/3730 = -0.000457. Adding 1/298 gives
        ' 0.002898, whose inverse is 345.0. Subtracting 272.5 gives 72.5, shown as "73".
        ' Increments 0 gives -272.5, shown as 0.
        x = Math.Log((56.32 / x) - 0.1) / 3730
        Dim B_NOT_inv As Double = 1 / 298
        x = -272.5 + (1 / (x + B_NOT_inv))

        Dim val As Integer
        ' The result is held to 0..120 and rounded to the nearest integer on assignment.
        If (x > 120) Then
            val = 120
        ElseIf (x < 0) Then
            val = 0
        Else
            val = x
        End If
        Return val.ToString("0")
    End Function

    ''' <summary>converting from string "0.500" to Btp64 (internal 64 bit integer format). It is used to write the react gain and react integral parameters.</summary>
    ''' <returns>64-bit integer converted register value.</returns>
    Private Function FloatStrToBtp64(ByVal fval As String) As Integer
        Dim Myf As Single
        Try
            Myf = Single.Parse(fval)
            If (Single.IsNaN(Myf) Or Single.IsInfinity(Myf)) Then
                ' NaN, infinity and text that fails to parse all write the value of 1.0, so this
                ' type never makes the caller fail.
                Return 1.0F.GetHashCode
            Else
                ' The Single's GetHashCode result is the value written to the register.
                ' Btb64ToDouble reads that value back as sign, exponent and fraction.
                Return Myf.GetHashCode
            End If
        Catch ex As Exception
            Return 1.0F.GetHashCode
        End Try
    End Function

    '''<summary>Converts an integer to a hexadecimal string with the given number of bits.</summary>
    Public Function Int2HexStr(ByVal Bits As Integer, ByVal iValue As Integer) As String
        Dim ret As String
        ' Bits not divisible by 4 give an empty string.
        ret = String.Empty
        'Number of bits must be divisible by four
        If ((Bits Mod 4) = 0) Then
            ' the result format: without the "0x"
            ret = iValue.ToString("X")
            ' add leading zeros
            While (ret.Length < (Bits / 4))
                ret = "0" + ret
            End While
            ' remove the leading numbers
            While (ret.Length > (Bits / 4))
                ' Dropping leading digits keeps the lowest Bits/4 digits: Bits 8 with -1
                ' ("FFFFFFFF") gives "FF".
                ret = ret.Remove(0, 1)
            End While
        End If
        Return ret
    End Function

    ''' <summary>Converts a hexadecimal string to an integer limited to the given number of bits.</summary>
    Public Function HexStr2Int(ByVal Bits As Integer, ByVal Data As String) As Integer
        ' Only a "0x" or "0X" prefix is removed. A Nothing argument throws on StartsWith before
        ' the Try.
        Dim val As Integer

        ' remove the 0x or 0X if given
        If (Data.StartsWith("0x") Or Data.StartsWith("0X")) Then Data = Data.Substring(2)
        Try
            ' HexNumber reads up to 8 digits as a two's complement Integer, so "FFFFFFFF" gives
            ' -1. Text that is not hex, or is longer, gives 0.
            val = Integer.Parse(Data, Globalization.NumberStyles.HexNumber)
        Catch ex As Exception
            val = 0
        End Try

        'clear unused bits here
        Select Case Bits
            Case 4
                Return val And &HF
            Case 8
                Return val And &HFF
            Case 12
                Return val And &HFFF
            Case 16
                Return val And &HFFFF
            Case 32
                Return val And &HFFFFFFFF
        End Select
        ' Any Bits value other than 4, 8, 12, 16 or 32 gives 0.
        Return 0
    End Function

    ''' <summary>To split the integer into a different byte.</summary>
    ''' <returns>A byte from signed/unsigned integer.</returns>
    Public Function GetInt8uFromInteger(ByVal Input As Integer, ByVal ByteNumber As Integer) As Integer
        Dim ret As Integer
        ' The shift binds tighter than And, and the mask removes sign bits from the shift.
        ' Example: &H12345678 with ByteNumber 1 gives &H56. The shift count is taken mod 32, so
        ' ByteNumber 4 reads byte 0 again.
        ret = Input >> (8 * ByteNumber) And &HFF
        Return ret
    End Function

    Public Function GetInt8sFromInteger(ByVal Input As Integer, ByVal ByteNumber As Integer) As Integer
        Dim ret As Integer
        ret = Input >> (8 * ByteNumber) And &HFF
        ' 255 gives -1.
        If (ret > 127) Then ret -= 256
        Return ret
    End Function

    Public Function GetInt16uFromInteger(ByVal Input As Integer, ByVal WordNumber As Integer) As Integer
        Dim ret As Integer
        ret = Input >> (16 * WordNumber) And &HFFFF
        Return ret
    End Function

    Public Function GetInt16sFromInteger(ByVal Input As Integer, ByVal WordNumber As Integer) As Integer
        Dim ret As Integer
        ret = Input >> (16 * WordNumber) And &HFFFF
        ' ReferenceRamp is 32767, the signed 16-bit maximum, so &HFFFF gives -1.
        If (ret > ReferenceRamp) Then ret -= 65536
        Return ret
    End Function
End Class
