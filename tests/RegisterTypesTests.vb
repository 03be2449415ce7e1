''' <summary>
''' The conversions between register values and the texts the value dialogs show and read, and the
''' field text of a bit field register.
''' </summary>
Public Class RegisterTypesTests

    Private ReadOnly Dic As New C_DictionaryApp()

    <Fact>
    Public Sub NumbersTakeTheirScaleAndAreHeldToTheirWidth()
        Dim Value As Integer
        ' With scale 2.0, the text is divided by the scale: 30 gives 15 increments, and 15 shows
        ' again as 30 in the 0.000 format of the current culture.
        Assert.True(Dic.Types.StringToIncrements("30", C_RegisterTypes.E_DataType.SIGNED16, Value, 2.0))
        Assert.Equal(15, Value)
        Assert.Equal((30.0).ToString("0.000"), Dic.Types.IncrementsToString(15, C_RegisterTypes.E_DataType.SIGNED16, False, 2.0))
        ' Text out of range is clamped instead of refused: -40000 becomes -32768, -5 becomes 0 for
        ' UNSIGNED16, and 300 becomes 255 for UNSIGNED8.
        Assert.True(Dic.Types.StringToIncrements("-40000", C_RegisterTypes.E_DataType.SIGNED16, Value))
        Assert.Equal(-32768, Value)
        Assert.True(Dic.Types.StringToIncrements("-5", C_RegisterTypes.E_DataType.UNSIGNED16, Value))
        Assert.Equal(0, Value)
        Assert.True(Dic.Types.StringToIncrements("300", C_RegisterTypes.E_DataType.UNSIGNED8, Value))
        Assert.Equal(255, Value)
        ' Text that does not parse returns False and leaves Value at 0.
        Assert.False(Dic.Types.StringToIncrements("abc", C_RegisterTypes.E_DataType.SIGNED32, Value))
        Assert.Equal(0, Value)
    End Sub

    <Fact>
    Public Sub HexAndFieldsShowTheirWidthAndReadBackMasked()
        Dim Value As Integer
        ' Hex and field texts are padded to their width of 2, 4 or 8 digits, and -1 shows as all
        ' F.
        Assert.Equal({"FF", "0081", "FFFFFFFF"}, {Dic.Types.IncrementsToString(-1, C_RegisterTypes.E_DataType.HEX8), Dic.Types.IncrementsToString(&H81, C_RegisterTypes.E_DataType.FIELDS16), Dic.Types.IncrementsToString(-1, C_RegisterTypes.E_DataType.HEX32)})
        Assert.True(Dic.Types.StringToIncrements("0x1234", C_RegisterTypes.E_DataType.HEX16, Value))
        Assert.Equal(&H1234, Value)
        ' 12345 is read as hex and masked to 16 bits, which leaves 0x2345.
        Assert.True(Dic.Types.StringToIncrements("12345", C_RegisterTypes.E_DataType.FIELDS16, Value))
        Assert.Equal(&H2345, Value)
        ' Bad hex text still returns True, with Value 0.
        Assert.True(Dic.Types.StringToIncrements("xyz", C_RegisterTypes.E_DataType.HEX8, Value))
        Assert.Equal(0, Value)
    End Sub

    <Fact>
    Public Sub PositionGearAndPasswordAreShownAndTheGearIsReadBack()
        Dim Value As Integer
        ' The high 16 bits hold the numerator and the low 16 bits the divisor: 0x2328 is 9000,
        ' 0x0FA0 is 4000, and 0xFFFF reads signed as -1.
        Assert.Equal({"9000/4000", "-1/2"}, {Dic.Types.IncrementsToString(&H23280FA0, C_RegisterTypes.E_DataType.POSGEAR32), Dic.Types.IncrementsToString(&HFFFF0002, C_RegisterTypes.E_DataType.POSGEAR32)})
        Assert.True(Dic.Types.StringToIncrements("-1/2", C_RegisterTypes.E_DataType.POSGEAR32, Value))
        Assert.Equal(&HFFFF0002, Value)
        ' 0 shows the input prompt; other values show one star for each hex digit: F gives one,
        ' 1A2B four, 7FFFFFFF eight.
        Assert.Equal({"input ...", "*", "****", "********"}, {0, 15, &H1A2B, Integer.MaxValue}.Select(Function(V) Dic.Types.IncrementsToString(V, C_RegisterTypes.E_DataType.PASSWORD)).ToArray())
    End Sub

    <Fact>
    Public Sub FieldTextNamesTheMatchingEnumerationsAndShowsNumberFields()
        Dim Register As New C_DescriptionRegister(New C_CsvFields("300;VARUSR;INT16;RW;FIELDS;Test;;ERR:Error=2000:2000;RDY:Ready=0100:2300;MODE:Mode=00F0:x:hex;OFF:All off=0", ";"), Dic)
        ' For 0x130, MODE's 00F0 gives 3, RDY matches because 0x130 And 0x2300 is 0x100, and ERR
        ' does not match because its 0x2000 bit is clear.
        Assert.Equal("Mode=00000003/RDY", Register.FieldValue2Text(&H130))
        ' 0x2100 has ERR's bit, but 0x2100 And 0x2300 is 0x2100, not RDY's 0x100.
        Assert.Equal("Mode=00000000/ERR", Register.FieldValue2Text(&H2100))
        Assert.Equal("OFF/Mode=00000000", Register.FieldValue2Text(0))
        Assert.Equal("no field type", Dic.RegisterByName("SoftwareVersion", 0, False).FieldValue2Text(0))
    End Sub

End Class
