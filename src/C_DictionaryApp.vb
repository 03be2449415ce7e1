''' <summary>
''' Holds a device dictionary that binds three identity registers (type, inverter id, software
''' version) and, when the database has them, eight scale and unit registers to map sub-indexes by
''' name. The Valid and Invalid hooks either decode the map data into string fields and scale
''' settings or reset them to placeholders, and the constructor applies the placeholders first. The
''' Get functions then parse those strings into numbers, returning 0 for any string that does not
''' fit. A default register table of six semicolon rows is also built here.
''' </summary>
Public Class C_DictionaryApp
    Inherits C_DictionaryBase

    ''' <summary>
    ''' Sub-indexes 1 to 3 inside the DICTIONARY_BG_STD map entry.
    ''' </summary>
    Protected Enum E_MTSTD
        LanrivelType = 1
        HardwareVersion
        SoftwareVersion
    End Enum

    ''' <summary>
    ''' Sub-indexes 1 to 8 inside DICTIONARY_BG_EXT, four scale factors followed by their four unit
    ''' codes.
    ''' </summary>
    Protected Enum E_MTEXT
        PositionScale = 1
        SpeedScale
        CurrentScale
        RampScale
        PositionScaleUnit
        SpeedScaleUnit
        CurrentScaleUnit
        RampScaleUnit
    End Enum

    ''' <summary>
    ''' Set by VariablesExtDefines; True only when all eight scale registers are present.
    ''' </summary>
    Private DoScaleUnitsExist As Boolean = False

    Private LanrivelType As String
    Private InverterId As String
    Private SoftwareVersion As String

    ''' <summary>
    ''' Starting from the placeholder values means the string fields are never Nothing when the Get
    ''' functions call Substring on them.
    ''' </summary>
    Public Sub New()
        DeviceInfoInit()
    End Sub

#Region "data processing"
    Protected Overrides Sub VariablesStdDefines()
        ' Allocates exactly three sub-indexes to match the three E_MTSTD entries bound below.
        Map.SubIndexAllocate(C_NbMap.E_MI.DICTIONARY_BG_STD, 3)
        Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.LanrivelType, "LanrivelType")
        Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.HardwareVersion, "InverterId")
        Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.SoftwareVersion, "SoftwareVersion")
    End Sub

    ''' <summary>
    ''' Uses the non-short-circuit And, so all eight names are looked up even after one is missing.
    ''' </summary>
    Protected Overrides Sub VariablesExtDefines()
        'check if scale units exist in dictionary
        DoScaleUnitsExist = NameIsInDataBase("PositionScale", False) And _
            NameIsInDataBase("SpeedScale", False) And _
            NameIsInDataBase("CurrentScale", False) And _
            NameIsInDataBase("RampScale", False) And _
            NameIsInDataBase("PositionScaleUnit", False) And _
            NameIsInDataBase("SpeedScaleUnit", False) And _
            NameIsInDataBase("CurrentScaleUnit", False) And _
            NameIsInDataBase("RampScaleUnit", False)
        If DoScaleUnitsExist Then
            Map.SubIndexAllocate(C_NbMap.E_MI.DICTIONARY_BG_EXT, 8)
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.PositionScale, "PositionScale")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.SpeedScale, "SpeedScale")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.CurrentScale, "CurrentScale")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.RampScale, "RampScale")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.PositionScaleUnit, "PositionScaleUnit")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.SpeedScaleUnit, "SpeedScaleUnit")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.CurrentScaleUnit, "CurrentScaleUnit")
            Map.setObjByName(Me, C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.RampScaleUnit, "RampScaleUnit")
        Else
            ' With any one register missing, the whole extension entry is freed rather than partly
            ' bound.
            Map.SubIndexFree(C_NbMap.E_MI.DICTIONARY_BG_EXT)
        End If
    End Sub

    Protected Overrides Sub VariablesStdValid()
        Dim Data As Integer

        ' Each identity register is read as 64-bit map data, reduced to an integer as STRING32,
        ' then turned back into text with scale 1.0.
        Data = Types.Btp64ToInteger( _
            Map.getData(C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.LanrivelType), C_RegisterTypes.E_DataType.STRING32)
        LanrivelType = Types.IncrementsToString(Data, C_RegisterTypes.E_DataType.STRING32, False, 1.0)

        Data = Types.Btp64ToInteger( _
            Map.getData(C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.HardwareVersion), C_RegisterTypes.E_DataType.STRING32)
        InverterId = Types.IncrementsToString(Data, C_RegisterTypes.E_DataType.STRING32, False, 1.0)

        Data = Types.Btp64ToInteger( _
            Map.getData(C_NbMap.E_MI.DICTIONARY_BG_STD, E_MTSTD.SoftwareVersion), C_RegisterTypes.E_DataType.STRING32)
        SoftwareVersion = Types.IncrementsToString(Data, C_RegisterTypes.E_DataType.STRING32, False, 1.0)

    End Sub

    ''' <summary>
    ''' Placeholders chosen so the Get functions return 0, e.g. "unknown" does not start with "ND".
    ''' </summary>
    Protected Overrides Sub VariablesStdInvalid()
        LanrivelType = "unknown"
        InverterId = "0000"
        SoftwareVersion = "0000"
    End Sub

    Protected Overrides Sub VariablesExtValid()

        'register Scale exists at this point
        Dim Data As Integer

        ' For each scale, the unit register is decoded as HEX16 into a code, while the
        ' scale-factor data is passed as read.
        Data = Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.PositionScaleUnit), C_RegisterTypes.E_DataType.HEX16)
        Types.PositionScale.SetCode(Data)
        Types.PositionScale.SetScaleFactor(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.PositionScale))
        Data = Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.SpeedScaleUnit), C_RegisterTypes.E_DataType.HEX16)
        Types.SpeedScale.SetCode(Data)
        Types.SpeedScale.SetScaleFactor(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.SpeedScale))
        Data = Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.CurrentScaleUnit), C_RegisterTypes.E_DataType.HEX16)
        Types.CurrentScale.SetCode(Data)
        Types.CurrentScale.SetScaleFactor(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.CurrentScale))
        Data = Types.Btp64ToInteger(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.RampScaleUnit), C_RegisterTypes.E_DataType.HEX16)
        Types.RampScale.SetCode(Data)
        Types.RampScale.SetScaleFactor(Map.getData(C_NbMap.E_MI.DICTIONARY_BG_EXT, E_MTEXT.RampScale))
    End Sub

    ''' <summary>
    ''' Sets each of the four scales back to code 0 and its default factor.
    ''' </summary>
    Protected Overrides Sub VariablesExtInvalid()
        Types.PositionScale.SetCode(0)
        Types.PositionScale.ResetScaleFactor()
        Types.SpeedScale.SetCode(0)
        Types.SpeedScale.ResetScaleFactor()
        Types.CurrentScale.SetCode(0)
        Types.CurrentScale.ResetScaleFactor()
        Types.RampScale.SetCode(0)
        Types.RampScale.ResetScaleFactor()
    End Sub

#End Region
#Region "device info"
    Private Sub DeviceInfoInit()
        VariablesStdInvalid()
        VariablesExtInvalid()
    End Sub

    'returns the type id if present, i.e. it returns 3,4,5... if a 4xG device is present
    Public Overrides Function GetDeviceTypeId() As Integer
        Try
            ' Wrong prefix returns 0, e.g. "ND4x" gives 4 and "unknown" gives 0, and a short
            ' string or a non-digit third character throws and is caught as 0.
            If LanrivelType.Substring(0, 2) <> "ND" Then
                Return 0
            End If
            Return Int32.Parse(LanrivelType.Substring(2, 1))
        Catch
            Return 0
        End Try
    End Function
    'returns the 2 MSBs of the drive addressing if available or 0 element
    Public Overrides Function GetDeviceInverterId() As Integer
        Try
            If LanrivelType.Substring(0, 2) <> "ND" Then
                Return 0
            End If
            ' Types below 4 return 0 even with the "ND" prefix.
            If Int32.Parse(LanrivelType.Substring(2, 1)) < 4 Then
                Return 0
            End If
            ' Takes the first two characters of InverterId, e.g. "1203" gives 12, and the
            ' placeholder "0000" gives 0.
            Return Int32.Parse(InverterId.Substring(0, 2))
        Catch
            Return 0
        End Try
    End Function

    'returns the full software version if available or 0
    Public Overrides Function GetSoftwareVersionFull() As Integer
        Try
            If LanrivelType.Substring(0, 2) <> "ND" Then
                Return 0
            End If
            If Int32.Parse(LanrivelType.Substring(2, 1)) < 4 Then
                Return 0
            End If
            ' Parses the whole string, e.g. "1234" gives 1234, with the same prefix and type
            ' checks as GetDeviceInverterId.
            Return Int32.Parse(SoftwareVersion)
        Catch EX As Exception
            Return 0
        End Try
    End Function

    'returns the device operating system version if available or 0
    Public Overrides Function GetSoftwareVersionPure() As Integer
        Try
            ' Characters 1 to 3 with no device-type check, e.g. "1234" gives 234.
            Return Int32.Parse(SoftwareVersion.Substring(1, 3))
        Catch
            Return 0
        End Try
    End Function

    'returns the EDC prefix ID of the internal SW components if available or 0
    Public Overrides Function GetSubsystemPrefixId() As Integer
        Try
            ' First character only, e.g. "1234" gives 1.
            Return Int32.Parse(SoftwareVersion.Substring(0, 1))
        Catch
            Return 0
        End Try
    End Function
#End Region

#Region "register tab"
    Protected Overrides Sub RegisterTabExceptions()
        ' Slots 0 and 1 hold a not-defined entry and an empty entry.
        RegisterDescriptionTab(0) = New C_DescriptionRegister("---", C_RegisterTypes.E_DataType.NOTDEFINED, 0)
        RegisterDescriptionTab(1) = New C_DescriptionRegister("", C_RegisterTypes.E_DataType.EMPTY, 0)
    End Sub

    Protected Overrides Function RegisterTabCreateDefault() As Integer
        Dim Csv As C_CsvFields
        Dim Index As Integer
        Dim Scan As C_DescriptionRegister
        Dim DirectFields() As String = {
          "100;VARUSR;INT32;RO;STRING;LanrivelType",
          "101;VARUSR;INT16;RO;UNSIGNED;RatedVoltage",
          "102;VARUSR;INT16;RO;UNSIGNED;RatedCurrent",
          "104;VARUSR;INT32;RW;UNSIGNED;SerialNumber",
          "105;VARUSR;INT32;RO;STRING;InverterId",
          "106;VARUSR;INT32;RO;STRING;SoftwareVersion"}

        ' Each row is split on ";" and built into a register description, which is then added to
        ' the table.
        For Index = 0 To DirectFields.Length - 1
            Csv = New C_CsvFields(DirectFields(Index), ";")
            Scan = New C_DescriptionRegister(Csv, Me)
            Me.RegisterTabPut(Scan)
        Next Index
        ' After the loop, Index is one past the last row, so this returns the row count, 6.
        Return Index
    End Function
#End Region
End Class
