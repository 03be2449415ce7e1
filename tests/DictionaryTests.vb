''' <summary>
''' The register lookups every page rests on, on the dictionary's default table.
''' </summary>
Public Class DictionaryTests

    ' Opens RegisterTabPut, which the loaders use, to a test.
    Private Class DictionaryWithPut
        Inherits C_DictionaryApp
        ''' <summary>
        ''' Parses one semicolon-separated line into a register description tied to this dictionary
        ''' and stores it the way the loaders do.
        ''' </summary>
        Public Sub Put(ByVal Line As String)
            RegisterTabPut(New C_DescriptionRegister(New C_CsvFields(Line, ";"), Me))
        End Sub
    End Class

    <Fact>
    Public Sub RegisterByNameFindsByNameAddressAndReference()
        ' A dictionary with no files loaded holds only its default table.
        Dim Dic As New C_DictionaryApp()
        Dim ByName As C_DescriptionRegister = Dic.RegisterByName("SoftwareVersion", 0, False)
        Assert.True(ByName.IsValid())
        Assert.Equal(106, ByName.GetAddress())
        ' A leading plus, or a percent sign followed by the decimal address, resolves to the same
        ' entry object as the plain name.
        Assert.Same(ByName, Dic.RegisterByName("+SoftwareVersion", 0, False))
        Assert.Same(ByName, Dic.RegisterByName("%106", 0, False))
    End Sub

    <Fact>
    Public Sub RegisterByNameGivesReservedEntriesForEmptyUnknownAndBadAddress()
        Dim Dic As New C_DictionaryApp()
        Dim Unknown As C_DescriptionRegister = Dic.RegisterByName("NoSuchRegister", 0, False)
        Assert.False(Unknown.IsValid())
        ' An unknown name gives the reserved entry at enumeration index 0.
        Assert.Same(Unknown, Dic.RegisterByEnumerationIndex(0, 0, True))
        ' The empty name gets a second reserved entry, which malformed references share: a percent
        ' sign with no number, or a plus with no name.
        Dim Empty As C_DescriptionRegister = Dic.RegisterByName("", 0, False)
        Assert.NotSame(Unknown, Empty)
        Assert.Same(Empty, Dic.RegisterByName("%abc", 0, False))
        Assert.Same(Empty, Dic.RegisterByName("+", 0, False))
        Assert.False(Dic.NameIsInDataBase("NoSuchRegister", True))
    End Sub

    <Fact>
    Public Sub RegisterTabPutRedefinesANameInPlace()
        Dim Dic As New DictionaryWithPut()
        Dim Count As Integer = Dic.GetRegisterDatas()
        ' Redefining an existing name updates its entry in place: the count stays the same, the
        ' address moves to 333 and 106 is no longer found.
        Dic.Put("333;VARUSR;INT16;RO;UNSIGNED;SoftwareVersion")
        Assert.Equal(Count, Dic.GetRegisterDatas())
        Assert.Equal(333, Dic.RegisterByName("SoftwareVersion", 0, False).GetAddress())
        Assert.False(Dic.AddressIsInDataBase(106, True))
        Dic.Put("334;VARUSR;INT16;RO;UNSIGNED;Added")
        Assert.Equal(Count + 1, Dic.GetRegisterDatas())
    End Sub

    <Fact>
    Public Sub ErrorCodeTextKeepsTheLowTwelveBits()
        Dim Dic As New C_DictionaryApp()
        ' HEX12 prints three hex digits: &H1453 masked to 12 bits is &H453, and &HA is padded to
        ' 00A.
        Assert.Equal("453", Dic.Types.Int2HexStr(C_RegisterTypes.E_DataType.HEX12, &H1453 And &HFFF))
        Assert.Equal("00A", Dic.Types.Int2HexStr(C_RegisterTypes.E_DataType.HEX12, &HA))
    End Sub

End Class
