' Describes device registers and memory cells by address, bit size, access flags and data type,
' and turns those descriptions into display text, unit information and decoded field values.
' C_DescriptionBase holds the shared state and all the query methods, while the derived classes
' only fill that state in their constructors. C_DescriptionRegister builds a description from one
' CSV record, parsing address, size and access before class, type, name and unit, because each
' later step reads or masks the flags and size set by the earlier ones. The buffer, EEPROM and
' XRAM classes set fixed values for untyped storage cells, and C_DescFieldPartedEnumeration is one
' of the field kinds a register record can define.
Imports ZentaZo.C_RegisterTypes


''' <summary>
''' Field description built from a definition with exactly two values, a constant value mask and a
''' group mask.
''' </summary>
Public Class C_DescFieldPartedEnumeration
    Inherits C_DescFieldEnumeration

    ''' <summary>
    ''' Two hex values: constant value bits first, then group bits.
    ''' </summary>
    Public Sub New(ByVal NewName As String, ByVal NewFields As C_CsvFields)
        MyBase.New(NewName)

        Try
            ' Both values are read as plain hex digits without a 0x prefix, so "00FF" gives 255.
            ConstValueBits = Integer.Parse(NewFields.Field(0), System.Globalization.NumberStyles.AllowHexSpecifier)
            GroupBits = Integer.Parse(NewFields.Field(1), System.Globalization.NumberStyles.AllowHexSpecifier)
        Catch ex As Exception
            ' Any parse failure or a missing field sets both masks to zero rather than passing the
            ' exception to the register parser.
            ConstValueBits = 0
            GroupBits = 0
        End Try
    End Sub
End Class


''' <summary>
''' Holds one register or memory cell description and answers every query about it; derived
''' constructors must set Name, Flags, BitSize, Address and the data types before any getter is
''' used.
''' </summary>
Public MustInherit Class C_DescriptionBase

#Region "to be defined"
    Public Const REGF_USR_READ As Integer = &H1     '   user client can read register value
    Public Const REGF_USR_WRITE As Integer = &H2    '   user client can write register value
    Public Const REGF_USR_PARAM As Integer = &H8    '   user client writes parameter register
    Public Const REGF_USR_ALL As Integer = &HB      '   user client has full access rights
    Public Const REGF_SYS_READ As Integer = &H10    '   system client can read register value
    Public Const REGF_SYS_WRITE As Integer = &H20   '   system client can write register value
    Public Const REGF_SYS_PARAM As Integer = &H80   '   system client writes parameter register
    Public Const REGF_SYS_ALL As Integer = &HB0     '   system client has full access rights
    ''' <summary>
    ''' Makes a 16-bit register report ND_XWORD instead of ND_WORD in GetByteSize.
    ''' </summary>
    Public Const REGF_XRAM As Integer = &H200       '   register length 16 bit but address space only 8 bit
    Public Const REGF_REAL As Integer = &H400       '   register becomes send by ND_GETDESC
    Public Const REGF_ABSOLUTE As Integer = &H800   '   register address must not be calulated by component base
    ''' <summary>
    ''' Set by ParseType for FIELDS types; it shares the flag word with the access bits, so it must
    ''' not overlap them.
    ''' </summary>
    Protected Const REGF_SYMBOLSHORT As Integer = &H1000
    '   field type datat shall be concatinated to one ListEntry

    Public Const NoName As String = "---"
    Public Const NoUnit As String = "no unit"
    Public Const NoValue As String = "no data"
    Public Const InvalidValue As String = "invalid data"
    Public Const EmptyField As String = "-"

#End Region

#Region "register description"

    ''' <summary>
    ''' Also used in log messages and in the short and long description texts.
    ''' </summary>
    Protected Name As String                '   register short description, max 8 characters
    Protected Flags As Integer              '   register access attributes
    Protected BitSize As Integer            '   register value bit length = bitlength of var2set
    Protected Address As Integer            '   register address

    ''' <summary>
    ''' The type chosen from the register definition; DetermineRawDataType derives DataTypeRaw and
    ''' DataTypeHex from it together with BitSize and Dictionary.
    ''' </summary>
    Protected DataTypeUsr As E_DataType     '   register data type as defined by user
    Protected DataTypeRaw As E_DataType     '   register data type raw without physical unit
    Protected DataTypeHex As E_DataType     ' hex data type
    ''' <summary>
    ''' Only initialised to zero in the shown constructors and returned unchanged by
    ''' GetUsrPrmGroupMask.
    ''' </summary>
    Protected UsrPrmGroupMask As Integer    '   register group dependence mask, represents actual used component function in configuration

#End Region

#Region "non descriptive data"

    ''' <summary>
    ''' NoUnit means no user unit, in which case GetUsrUnitName falls back to the dictionary's unit
    ''' for the data type.
    ''' </summary>
    Protected SiUnitName As String          '   user defined physical unit
    ''' <summary>
    ''' Multiplier between the raw value and the user unit; for example a unit definition "1:10:V"
    ''' gives 0.1.
    ''' </summary>
    Protected SiUnitScale As Double         '   user unit - dimension scaling factor
    Protected SiUnitPrecision As Integer    '   user unit - digits behind comma


#End Region

#Region "register set info"

    ''' <summary>
    ''' Nothing for descriptions built without a register set; several getters then fall back to hex
    ''' display and a scale of 1.0.
    ''' </summary>
    Protected Dictionary As C_DictionaryBase


#End Region

#Region "enumeration list"

    ''' <summary>
    ''' Grows by one slot per CSV field definition; a slot stays Nothing if its definition had an
    ''' unsupported number of values.
    ''' </summary>
    Protected ItemList() As C_DescFieldBase ' register item/field  description

#End Region

#Region "io class description"

    Protected IoText As String ' icon text popup specification
    Protected IoImage As Bitmap ' icon image specifiaction

#End Region

    ''' <summary>
    ''' Must run after DataTypeUsr, BitSize and Dictionary are set. Sizes 16 and 32 are matched
    ''' through REGF_SYS_READ and REGF_SYS_WRITE, whose values are 16 and 32.
    ''' </summary>
    Protected Sub DetermineRawDataType()

        If DataTypeUsr = E_DataType.PASSWORD Then

            DataTypeRaw = E_DataType.PASSWORD
            DataTypeHex = E_DataType.PASSWORD
        ElseIf IsNothing(Dictionary) Then

            DataTypeRaw = E_DataType.HEX32
            DataTypeHex = E_DataType.HEX32
        Else

            ' Explicit types are checked first; any other type is mapped by its signedness and bit
            ' size.
            If DataTypeUsr = E_DataType.FLOAT32PKD Then
                DataTypeRaw = E_DataType.HEX32
                DataTypeHex = E_DataType.HEX32

            ElseIf DataTypeUsr = E_DataType.UNSIGNED8 Then
                DataTypeRaw = E_DataType.UNSIGNED8
                DataTypeHex = E_DataType.HEX8

            ElseIf DataTypeUsr = E_DataType.UNSIGNED16 Then
                DataTypeRaw = E_DataType.UNSIGNED16
                DataTypeHex = E_DataType.HEX16

            ElseIf Dictionary.Types.IsDataTypeSigned(DataTypeUsr) Then
                ' For example a signed type with BitSize 16 gives raw SIGNED16 and hex HEX16.
                Select Case BitSize
                    Case 8
                        DataTypeRaw = E_DataType.SIGNED8
                        DataTypeHex = E_DataType.HEX8

                    Case REGF_SYS_READ
                        DataTypeRaw = E_DataType.SIGNED16
                        DataTypeHex = E_DataType.HEX16

                    Case REGF_SYS_WRITE
                        DataTypeRaw = E_DataType.SIGNED32
                        DataTypeHex = E_DataType.HEX32

                    ' An unsupported size marks only the raw type as NOTDEFINED; DataTypeHex keeps
                    ' whatever value it had before.
                    Case Else
                        DataTypeRaw = E_DataType.NOTDEFINED
                End Select
            Else ' unsigned ?!

                Select Case BitSize
                    Case 8
                        DataTypeRaw = E_DataType.HEX8
                        DataTypeHex = E_DataType.HEX8

                    Case REGF_SYS_READ
                        DataTypeRaw = E_DataType.HEX16
                        DataTypeHex = E_DataType.HEX16

                    Case REGF_SYS_WRITE
                        DataTypeRaw = E_DataType.HEX32
                        DataTypeHex = E_DataType.HEX32

                    Case Else
                        DataTypeRaw = E_DataType.NOTDEFINED
                End Select

            End If
        End If

    End Sub

    ''' <summary>
    ''' Builds a placeholder field that GetList returns for bad indexes, so callers always receive
    ''' an object to call.
    ''' </summary>
    Protected Function CreateErrorFields() As C_DescFieldBase

        Dim NewText As String = "defect definition=0000:0000"
        Dim NewName As String = ""
        Dim NewFields As New C_CsvFields

        ' The text splits into the name "defect definition" and the two values "0000" and "0000",
        ' which choose the two-value field kind with both masks zero.
        ParseFieldDefinition(NewText, NewName, NewFields)
        CreateErrorFields = New C_DescFieldPartedEnumeration(NewName, NewFields)

    End Function

    ''' <summary>
    ''' Splits "name=v1:v2" into the trimmed name before the first '=' and the rest, passed to
    ''' C_CsvFields with ':' as separator. Text is ByRef and loses its name part on return.
    ''' </summary>
    Protected Sub ParseFieldDefinition(ByRef Text As String, ByRef Name As String, ByRef Fields As C_CsvFields)
        Dim Found As Integer

        ' Empty input gives the NoName placeholder and fields built from the empty text.
        If Text = String.Empty Then
            Name = NoName
            Fields = New C_CsvFields(Text, ":")
            Return
        End If

        ' Without '=' the whole text becomes the name and is also the field text.
        Found = Text.IndexOf("=")
        If 0 <= Found Then
            Name = Text.Substring(0, Found).Trim
            Text = Text.Remove(0, Found + 1)
        Else
            Name = Text
        End If

        Fields = New C_CsvFields(Text, ":")

    End Sub

    Public Function GetName() As String
        Return (Name)
    End Function

    Public Function GetFlags() As Integer
        Return (Flags)
    End Function

    Public Function GetAddress() As Integer
        Return (Address)
    End Function

    ''' <summary>
    ''' Maps the bit size to the transfer size used for access; for example BitSize 16 with
    ''' REGF_XRAM set gives ND_XWORD.
    ''' </summary>
    Public Function GetByteSize() As C_NbMap.E_ObjSize

        Select Case BitSize
            Case 8
                Return (C_NbMap.E_ObjSize.ND_BYTE)

            Case REGF_SYS_READ
                If (0 <> (Flags And REGF_XRAM)) Then
                    Return (C_NbMap.E_ObjSize.ND_XWORD)
                End If
                Return (C_NbMap.E_ObjSize.ND_WORD)

            Case REGF_SYS_WRITE
                Return (C_NbMap.E_ObjSize.ND_LONG)

        End Select
        ' Any unsupported bit size, including 0, returns the enumeration value zero.
        Return (CType(0, C_NbMap.E_ObjSize))
    End Function

    Public Function GetBitSize() As Integer
        Return (BitSize)
    End Function

    ''' <summary>
    ''' A description needs some flag and a defined user type; the CSV constructor always adds
    ''' REGF_REAL after parsing the type, so Flags stays zero only if parsing fails earlier.
    ''' </summary>
    Public Function IsValid() As Boolean
        Return ((0 <> Flags) And (E_DataType.NOTDEFINED <> DataTypeUsr))
    End Function

    Public Function IsReal() As Boolean
        Return (REGF_REAL = (Flags And REGF_REAL))
    End Function

    Public Function IsAbsolute() As Boolean
        Return (REGF_ABSOLUTE = (Flags And REGF_ABSOLUTE))
    End Function

    Public Function IsUsrParameter() As Boolean
        Return (REGF_USR_PARAM = (Flags And REGF_USR_PARAM))
    End Function

    Public Function IsSysParameter() As Boolean
        Return (REGF_SYS_PARAM = (Flags And REGF_SYS_PARAM))
    End Function

    Public Function GetUsrPrmGroupMask() As Integer
        Return (UsrPrmGroupMask)
    End Function

    ''' <summary>
    ''' True if either the user or the system client may read; IsWriteable below checks the two
    ''' write bits the same way.
    ''' </summary>
    Public Function IsReadable() As Boolean

        Return (0 <> ((Flags And REGF_USR_READ) Or (Flags And REGF_SYS_READ)))

    End Function

    Public Function IsWriteable() As Boolean

        Return (0 <> ((Flags And REGF_USR_WRITE) Or (Flags And REGF_SYS_WRITE)))

    End Function

    Public Function IsSigned() As Boolean

        If (IsNothing(Dictionary)) Then
            Return (False)
        End If

        Return (Dictionary.Types.IsDataTypeSigned(DataTypeUsr))

    End Function

    Public Function IsBinary() As Boolean
        Select Case (DataTypeUsr)
            Case E_DataType.PBULBS8, E_DataType.PBULBS16, E_DataType.NBULBS8, E_DataType.NBULBS16
                Return (True)

        End Select

        Return (False)

    End Function

    Public Function IsFields() As Boolean
        Select Case (DataTypeUsr)
            Case E_DataType.FIELDS8, E_DataType.FIELDS16, E_DataType.FIELDS32
                Return (True)

        End Select

        Return (False)

    End Function

    Public Function IsImageDisplay() As Boolean
        Select Case (DataTypeUsr)
            Case E_DataType.PBULBS8, E_DataType.PBULBS16, E_DataType.NBULBS8, E_DataType.NBULBS16
                Return (True)

        End Select

        Return (False)
    End Function

    ''' <summary>
    ''' Returns -1 when no list exists, so a loop from 0 to Items - 1 runs no passes.
    ''' </summary>
    Public Function GetListItems() As Integer

        If IsNothing(ItemList) Then
            Return (-1)
        End If
        Return (ItemList.Length)

    End Function

    ''' <summary>
    ''' Out-of-range indexes and empty slots yield a fresh error field instead of Nothing or an
    ''' exception.
    ''' </summary>
    Public Function GetList(ByVal Index As Integer) As C_DescFieldBase

        If Index < 0 Then
            Return (CreateErrorFields())
        End If

        If ItemList.Length <= Index Then
            Return (CreateErrorFields())
        End If

        If IsNothing(ItemList(Index)) Then
            Return (CreateErrorFields())
        End If

        Return (ItemList(Index))

    End Function

    ''' <summary>
    ''' Builds a seven-character code of size letter, then system p/w/r and user p/w/r; for example
    ''' a 16-bit PRMUSR register with RW access gives "W---pwr". Passwords always show "S------" so
    ''' no access details are exposed.
    ''' </summary>
    Public Function GetDescriptionShort() As String
        Dim Text As String

        If (E_DataType.PASSWORD = DataTypeUsr) Then
            Return ("S------")
        End If

        ' Sizes 16 and 32 are matched through the flag constants, whose values equal those bit
        ' sizes.
        Select Case BitSize
            Case 8
                Text = "B"

            Case REGF_SYS_READ
                Text = "W"

            Case REGF_SYS_WRITE
                Text = "L"

            Case Else
                Text = "?"

        End Select

        ' evaluate system client flags
        If REGF_SYS_PARAM = (Flags And REGF_SYS_PARAM) Then
            Text &= "p"
        Else
            Text &= "-"
        End If
        If REGF_SYS_WRITE = (Flags And REGF_SYS_WRITE) Then
            Text &= "w"
        Else
            Text &= "-"
        End If

        If REGF_SYS_READ = (Flags And REGF_SYS_READ) Then
            Text &= "r"
        Else
            Text &= "-"
        End If


        ' evaluate usermode flags
        If REGF_USR_PARAM = (Flags And REGF_USR_PARAM) Then
            Text &= "p"
        Else
            Text &= "-"
        End If

        If REGF_USR_WRITE = (Flags And REGF_USR_WRITE) Then
            Text &= "w"
        Else
            Text &= "-"
        End If

        If REGF_USR_READ = (Flags And REGF_USR_READ) Then
            Text &= "r"
        Else
            Text &= "-"
        End If

        Return (Text)

    End Function

    ''' <summary>
    ''' Builds a multi-line text of name, decimal and four-digit hex address, bit size and access;
    ''' for address 300 the hex line reads 0x012C.
    ''' </summary>
    Public Function GetDescriptionLong() As String
        Dim Text As String
        Dim tmpHex16 As Integer
        Dim tmpInt32 As Integer
        Dim tmpBool As Boolean


        ' Password registers report fixed zero values instead of their real address and size.
        If (E_DataType.PASSWORD = DataTypeUsr) Then
            Text = "mnemonic = password" & ControlChars.Lf
            Text &= "address dec= " & "0000" & ControlChars.Lf
            Text &= "address hex = " & "0x0000" & ControlChars.Lf
            Text &= "size = 0 bit" & ControlChars.Lf
            Text &= "readable = " & False.ToString & ControlChars.Lf
            Text &= "writeable = " & False.ToString & ControlChars.Lf
            Text &= "parameter = " & False.ToString
            Return (Text)
        End If

        Text = "mnemonic = " & GetName() & ControlChars.Lf
        Text &= "address dec= " & GetAddress().ToString & ControlChars.Lf
        tmpHex16 = GetAddress()
        Text &= "address hex = " & "0x" & tmpHex16.ToString("X4") & ControlChars.Lf
        tmpInt32 = GetBitSize()
        Text &= "size = " & tmpInt32.ToString & " bit" & ControlChars.Lf
        tmpBool = IsReadable()
        Text &= "readable = " & tmpBool.ToString & ControlChars.Lf
        tmpBool = IsWriteable()
        Text &= "writeable = " & tmpBool.ToString & ControlChars.Lf
        ' A register counts as a parameter if either the user or the system parameter flag is set.
        tmpBool = IsUsrParameter() Or IsSysParameter()
        Text &= "parameter = " & tmpBool.ToString

        Return (Text)

    End Function

#Region "data interface"

    Public Function GetIoClassText() As String
        Return (IoText)
    End Function

    Public Function GetIoClassImage() As Bitmap
        Return (IoImage)
    End Function


#End Region

#Region "register value data type"

    ''' <summary>
    ''' Unlike GetHexDataType, this depends only on BitSize, not on the data type or dictionary.
    ''' </summary>
    Public Function GetPackedType() As E_DataType
        Select Case BitSize
            Case 8
                Return (E_DataType.HEX8)

            Case REGF_SYS_READ
                Return (E_DataType.HEX16)

            Case REGF_SYS_WRITE
                Return (E_DataType.HEX32)

        End Select

        Return (E_DataType.NOTDEFINED)
    End Function

    Public Function GetHexDataType() As E_DataType

        Return (DataTypeHex)

    End Function

    Public Function GetHexUnitName() As String

        Return ("hex")

    End Function

    Public Function GetRawDataType() As E_DataType

        Return (DataTypeRaw)

    End Function

    ''' <summary>
    ''' Signed user types are shown as decimal raw values, everything else as hex, and hex is used
    ''' when no dictionary exists.
    ''' </summary>
    Public Function GetRawUnitName() As String
        If IsNothing(Dictionary) Then
            Return ("hex")
        End If

        If Dictionary.Types.IsDataTypeSigned(DataTypeUsr) Then
            Return ("dez")
        End If

        Return ("hex")
    End Function

    Public Function GetUsrDataType() As E_DataType
        Return (DataTypeUsr)
    End Function

    ''' <summary>
    ''' A unit from the register definition wins; only NoUnit falls back to the dictionary's unit
    ''' for the data type.
    ''' </summary>
    Public Function GetUsrUnitName() As String

        If IsNothing(Dictionary) Then
            Return (SiUnitName)
        End If

        If SiUnitName <> NoUnit Then
            Return (SiUnitName)
        End If

        Return (Dictionary.Types.GetUnitName(DataTypeUsr))

    End Function

    ''' <summary>
    ''' Without a dictionary the scale is always 1.0, whatever SiUnitScale holds.
    ''' </summary>
    Public Function GetUsrUnitScale() As Double
        If IsNothing(Dictionary) Then
            Return (1.0)
        End If

        Return (SiUnitScale)
    End Function
#End Region

    ''' <summary>
    ''' Decodes a field-type value by asking each list item for its group text and joining the
    ''' non-Nothing results with '/'. Non-field types return a fixed message instead.
    ''' </summary>
    Public Function FieldValue2Text(ByVal Value As Integer) As String
        Const SEPCHAR As Char = "/"c
        Dim Text As String
        Dim ItemText As String
        Dim Item As Integer
        Dim Items As Integer
        Dim FieldPtr As C_DescFieldBase

        If ((E_DataType.FIELDS8 <> DataTypeUsr) And (E_DataType.FIELDS16 <> DataTypeUsr) _
            And (E_DataType.FIELDS32 <> DataTypeUsr)) Then
            Return ("no field type")
        End If

        ' Text starts empty, never Nothing, so each result is put in front of the previous text
        ' with a trailing separator.
        Text = ""
        Items = GetListItems()
        For Item = 0 To Items - 1
            FieldPtr = GetList(Item)
            ItemText = FieldPtr.GetGroupText(Value)

            If IsNothing(ItemText) Then
                Continue For
            End If

            If IsNothing(Text) Then
                Text = ItemText
            Else
                ' For items giving "A" then "B" the text becomes "A/" and then "B/A/", so items
                ' appear in reverse list order.
                Text = ItemText & CType(SEPCHAR, String) & Text
            End If

        Next Item

        ' The trailing separator is trimmed off, giving "B/A"; no text at all yields EmptyField.
        If String.IsNullOrWhiteSpace(Text) Then
            Text = C_DescriptionBase.EmptyField
        Else
            Text = Text.Trim(SEPCHAR)
        End If

        Return (Text)

    End Function

    ''' <summary>
    ''' Lists every field name one per line; an empty slot shows the error field's name.
    ''' </summary>
    Public Function FieldValueDescription() As String
        Dim ItemPtr As C_DescFieldBase
        Dim Text As String
        Dim Index As Integer
        Dim Items As Integer

        Items = GetListItems()
        Text = ""
        For Index = 0 To Items - 1
            ItemPtr = GetList(Index)
            Text &= ItemPtr.GetFieldName() & ControlChars.NewLine
        Next

        Return (Text)

    End Function

End Class


''' <summary>
''' Fixed 32-bit hex description for a generic I/O buffer cell, with full user and system read and
''' write access.
''' </summary>
Public Class C_DescriptionBuffer32
    Inherits C_DescriptionBase

    Public Sub New()

        Dictionary = Nothing
        Name = "Bug9999"

        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE Or REGF_XRAM)
        BitSize = 4 * 8
        Address = 0

        DataTypeUsr = E_DataType.HEX32
        DataTypeRaw = E_DataType.HEX32

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "I/O buffer"
        IoImage = My.Resources.IoClassBuffer

    End Sub

    ''' <summary>
    ''' The name is the address with three digits, so address 5 gives "Buf005".
    ''' </summary>
    Public Sub New(ByVal NewAddress As Integer, ByRef NewDictionary As C_DictionaryApp)

        Dictionary = NewDictionary
        Name = "Buf" & NewAddress.ToString("000")

        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE Or REGF_XRAM)
        BitSize = 4 * 8
        Address = NewAddress

        DataTypeUsr = E_DataType.HEX32
        DataTypeRaw = E_DataType.HEX32

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "I/O buffer"
        IoImage = My.Resources.IoClassBuffer

    End Sub

End Class


''' <summary>
''' Describes one byte of EEPROM or ROM, read as a byte stream with full read and write access.
''' </summary>
Public Class C_DescriptionEeprom
    Inherits C_DescriptionBase

    Public Sub New()
        Dictionary = Nothing

        Name = "page999.99"

        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE Or REGF_XRAM)
        BitSize = 1 * 8
        ' eeprom or rom as byte stream
        Address = 0

        DataTypeUsr = E_DataType.HEX8
        DataTypeRaw = E_DataType.HEX8

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "parameter system"
        IoImage = My.Resources.IoClassPrmSys

    End Sub

    ''' <summary>
    ''' Splits the address into 32-byte pages; address 70 gives page 2 and offset 6, so the name is
    ''' "page002.06".
    ''' </summary>
    Public Sub New(ByVal NewAddress As Integer, ByRef NewDictionary As C_DictionaryApp)
        Dim Page As Integer
        Dim Offset As Integer

        ' calculate EEPROM page size = 32

        Page = CInt(NewAddress \ 32)
        Offset = CInt(NewAddress Mod 32)

        Dictionary = NewDictionary
        Name = "page" & Page.ToString("000") & "." & Offset.ToString("00")

        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE Or REGF_XRAM)
        BitSize = 1 * 8
        ' eeprom or rom as byte stream
        Address = NewAddress

        DataTypeUsr = E_DataType.HEX8
        DataTypeRaw = E_DataType.HEX8

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "parameter system"
        IoImage = My.Resources.IoClassPrmSys

    End Sub

End Class


''' <summary>
''' Register description read from a CSV register definition; the parse methods fill the base fields
''' in a fixed order and log problems through the dictionary.
''' </summary>
Public Class C_DescriptionRegister
    Inherits C_DescriptionBase


#Region "constructors"

    ''' <summary>
    ''' Placeholder with bit size 0 and no dictionary, so DetermineRawDataType sets both derived
    ''' types to HEX32.
    ''' </summary>
    Public Sub New()

        Dictionary = Nothing

        Name = C_DescriptionBase.NoName
        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE)
        BitSize = 0
        ' byte access
        Address = 0
        ' storage address
        DataTypeUsr = E_DataType.NOTDEFINED
        ' value
        DetermineRawDataType()

        UsrPrmGroupMask = 0

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0

        IoText = "no access"
        IoImage = My.Resources.IoClassAccessNo

    End Sub

    ''' <summary>
    ''' Without a dictionary every type except PASSWORD gets HEX32 as raw and hex type, whatever
    ''' NewType is.
    ''' </summary>
    Public Sub New(ByVal NewName As String, ByVal NewType As E_DataType, Optional ByVal NewAddress As Integer = 0)

        Dictionary = Nothing

        Name = NewName
        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE)
        BitSize = 1 * 8
        Address = NewAddress
        DataTypeUsr = NewType
        DetermineRawDataType()

        UsrPrmGroupMask = 0

        SiUnitName = String.Empty
        SiUnitScale = 1.0

        IoText = "no access"
        IoImage = My.Resources.IoClassAccessNo

    End Sub

    ''' <summary>constructor shall be used, if register description of component shall be written to database</summary>
    Public Sub New(ByRef Fields As C_CsvFields, ByRef NewDictionary As C_DictionaryBase)
        ' device specific class register name list
        Dim FieldNdx As Integer
        Dim Item As Integer
        Dim Fields2 As C_CsvFields
        Dim Text As String
        Dim Enumeration As Boolean

        ' The dictionary must be set before parsing because every parse step logs through it and
        ' ParseType looks up types in it.
        Dictionary = NewDictionary

        Name = C_DescriptionBase.NoName

        Flags = 0
        BitSize = 0
        Address = 0
        DataTypeUsr = E_DataType.NOTDEFINED
        UsrPrmGroupMask = 0

        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0

        Text = ""
        Fields2 = New C_CsvFields
        IoText = "no access"
        IoImage = My.Resources.IoClassAccessNo

        ' Field layout: 0 address, 1 class, 2 size, 3 access, 4 type, 5 name, 6 optional unit, 7
        ' and above field definitions.
        Try
            ParseAddress(Fields.Field(0))
            ParseBitsize(Fields.Field(2))
            ParseAccess(Fields.Field(3))

            ' The class is parsed after the access, because it masks the access flags and picks
            ' the icon from the remaining bits; AccessCheck then checks the result.
            ParseClass(Fields.Field(1))
            AccessCheck()

            ' The type must follow the size, since the type lookup receives BitSize.
            ParseType(Fields.Field(4))
            Flags = Flags Or REGF_REAL
            ParseName(Fields.Field(5))
            ' Reads the unit only if a seventh field exists; otherwise SiUnitName stays NoUnit.
            If (6 < Fields.Items) Then
                ParseUnit(Fields.Field(6))
            End If
            Checkuserunit()

            FieldNdx = 0
            Enumeration = (REGF_SYMBOLSHORT = (Flags And REGF_SYMBOLSHORT))

            ' Each field after the seventh becomes one list item, and the kind depends on how many
            ' ':' separated values it has.
            For Item = 7 To Fields.Items - 1
                ' The array grows before the item is built, so a definition with an unsupported
                ' count leaves a Nothing slot at that index.
                ReDim Preserve ItemList(FieldNdx)
                ParseFieldDefinition(Fields.Field(Item), Text, Fields2)

                Select Case Fields2.Items
                    Case 1
                        ItemList(FieldNdx) = New C_DescFieldFullEnumeration(Text, Fields2)
                    Case 2
                        ItemList(FieldNdx) = New C_DescFieldPartedEnumeration(Text, Fields2)
                    Case 3
                        ItemList(FieldNdx) = New C_DescFieldHex(Text, Fields2)
                    Case Else
                        Dictionary.Log(vbTab & "# field definition error in register " & Name & " item " & Item.ToString)
                End Select

                FieldNdx += 1
            Next Item
        Catch ex As Exception
            ' Any exception, such as a bad address number, marks the description as DEFECT but
            ' keeps what was parsed up to that point.
            DataTypeUsr = E_DataType.DEFECT
            Dictionary.Log("# defect register description <" & Fields.Field(0) & ">")
        End Try

        ' Runs after the try block, so derived types are also set for defect descriptions.
        DetermineRawDataType()

    End Sub

#End Region

#Region "Text to var parsing"

    ''' <summary>
    ''' Accepts "x1F" or "0x1F" as hex and anything else as a decimal number; both hex forms give
    ''' 31.
    ''' </summary>
    Private Sub ParseAddress(ByVal Text As String)
        '' why hell, why tihs parser
        If Text.StartsWith("x") Then
            Address = Integer.Parse(Text.Substring(1), System.Globalization.NumberStyles.HexNumber)
        ElseIf Text.StartsWith("0x") Then
            Address = Integer.Parse(Text.Substring(2), System.Globalization.NumberStyles.HexNumber)
        Else
            Address = Integer.Parse(Text, System.Globalization.NumberStyles.Number)
        End If
    End Sub

    ''' <summary>
    ''' An unknown size text is logged and treated as 8-bit so later steps still have a size.
    ''' </summary>
    Private Sub ParseBitsize(ByVal Text As String)

        Select Case Text
            Case "INT08"
                BitSize = 1 * 8  ' 8 bit access

            Case "INT16"
                BitSize = 2 * 8  ' 16 bit access

            Case "INT32"
                BitSize = 4 * 8  ' 32 bit access

            Case Else
                BitSize = 1 * 8  ' 8  bit access
                Dictionary.Log("# Register <" & Address.ToString & "> unknown register size")
        End Select

    End Sub

    ''' <summary>
    ''' Sets user and system bits together; any other text is logged and leaves Flags at zero.
    ''' </summary>
    Private Sub ParseAccess(ByVal Text As String)

        Select Case Text
            Case "RW"
                Flags = REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE

            Case "RO"
                Flags = REGF_USR_READ Or REGF_SYS_READ

            Case "WO"
                Flags = REGF_USR_WRITE Or REGF_SYS_WRITE

            Case Else
                Dictionary.Log("# Register <" & Address.ToString & "> unknown register access")

        End Select

    End Sub

    ''' <summary>
    ''' Reduces the flags to the client named by the class and picks the I/O text and icon. For
    ''' example RW with PRMUSR gives &amp;H3 plus REGF_USR_PARAM, which is &amp;HB.
    ''' </summary>
    Private Sub ParseClass(ByVal Text As String)

        Select Case Text
            Case "PRMUSR"
                ' The user parameter flag is added only if some write bit was set; the masking
                ' then removes the system bits.
                If (0 <> (Flags And (REGF_USR_WRITE Or REGF_SYS_WRITE))) Then
                    ' valid access bit
                    Flags = REGF_USR_PARAM Or (Flags And REGF_USR_ALL)
                Else
                    ' invalid access type - write will fail
                    Flags = Flags And REGF_USR_ALL
                End If

                IoText = "parameter usr"
                IoImage = My.Resources.IoClassPrmUsr

            Case "VARUSR"
                ' User variables are shown as inputs if writable and outputs if only readable.
                Flags = Flags And REGF_USR_ALL
                If (0 <> (Flags And REGF_USR_WRITE)) Then
                    IoText = "input usr"
                    IoImage = My.Resources.IoClassInputUsr
                ElseIf (0 <> (Flags And REGF_USR_READ)) Then
                    IoText = "output usr"
                    IoImage = My.Resources.IoClassOutputUsr
                Else
                    IoText = "no access"
                    IoImage = My.Resources.IoClassAccessNo
                End If

            ' RO access gives &H10 plus REGF_SYS_PARAM, which is &H90; AccessCheck then logs it
            ' because the write bit is missing.
            Case "PRMSYS"
                ' both param register acess are according ND_DEVCFG
                Flags = (Flags And REGF_SYS_ALL) Or REGF_SYS_PARAM
                ' Tells the shared dictionary that at least one system parameter exists.
                Dictionary.ParameterSystemAvailable = True
                IoText = "parameter system"
                IoImage = My.Resources.IoClassPrmSys

            ' These three classes are treated as system variables with the same masking and icon
            ' choice.
            Case "VARSYS", "DEBUG", "SPEC"
                ' invlalid access type
                Flags = Flags And REGF_SYS_ALL
                If (0 <> (Flags And REGF_SYS_WRITE)) Then
                    IoText = "input system"
                    IoImage = My.Resources.IoClassInputSys
                ElseIf (0 <> (Flags And REGF_SYS_READ)) Then
                    IoText = "output system"
                    IoImage = My.Resources.IoClassOutputSys
                Else
                    IoText = "no access"
                    IoImage = My.Resources.IoClassAccessNo
                End If

            Case Else
                Dictionary.Log("# Register <" & Address.ToString & "> unknown register type")
                IoText = "no access"
                IoImage = My.Resources.IoClassAccessNo
        End Select
    End Sub

    ''' <summary>
    ''' Only logs; the flags are left as they are, so a read-only parameter stays in the
    ''' description.
    ''' </summary>
    Private Sub AccessCheck()

        ' paramter need write access, otherwise nd_setparam will fail
        If (0 <> (Flags And REGF_USR_PARAM)) And (0 = (Flags And REGF_USR_WRITE)) Then
            Dictionary.Log(vbTab & "# ERROR register definition " & Address.ToString & _
                "PRMUSR + RO")
        End If
        If (0 <> (Flags And REGF_SYS_PARAM)) And (0 = (Flags And REGF_SYS_WRITE)) Then
            Dictionary.Log(vbTab & "# ERROR register definition " & Address.ToString & _
                "PRMSYS + RO")
        End If

    End Sub

    ''' <summary>
    ''' A leading '+' marks the register as absolute and is removed, so "+FIELDS16" sets
    ''' REGF_ABSOLUTE and REGF_SYMBOLSHORT and looks up "FIELDS16".
    ''' </summary>
    Private Sub ParseType(ByVal Text As String)

        If Text.StartsWith("+") Then
            Flags = Flags Or REGF_ABSOLUTE
            Text = Text.Substring(1)
        End If

        ' try keep control - hard coded solution
        If (Text.StartsWith("FIELDS")) Then
            Flags = Flags Or REGF_SYMBOLSHORT
        End If

        DataTypeUsr = Dictionary.Types.GetDataTypeByName(Text, BitSize)

    End Sub

    ''' <summary>
    ''' The same '+' prefix is accepted on the name and sets REGF_ABSOLUTE as well.
    ''' </summary>
    Private Sub ParseName(ByVal Text As String)

        If Text.StartsWith("+") Then
            Flags = Flags Or REGF_ABSOLUTE
            Text = Text.Substring(1)
        End If

        Name = Text

    End Sub

    ''' <summary>
    ''' Unit fields are ':' separated; the last value is always the unit name and the values before
    ''' it set scale and precision.
    ''' </summary>
    Private Sub ParseUnit(ByVal Text As String)
        Dim Fields As New C_CsvFields(Text, ":")

        ' in case of empty field, OPEN options will return 0 items

        Select Case Fields.Items
            Case 0
                SiUnitName = C_DescriptionBase.NoUnit
                SiUnitScale = 1.0
                SiUnitPrecision = 3

            Case 1
                SiUnitName = Fields.Field(0)
                SiUnitScale = 1.0
                SiUnitPrecision = 3

            ' Two values give an integer scale, so "1000:mV" gives scale 1000.
            Case 2
                SiUnitName = Fields.Field(1)
                SiUnitScale = CType(Integer.Parse(Fields.Field(0)), Double)
                SiUnitPrecision = 3

            ' Three values give a ratio, so "1:10:V" gives scale 0.1 with precision 3.
            Case 3
                SiUnitName = Fields.Field(2)
                SiUnitScale = CType(Integer.Parse(Fields.Field(0)), Double) / _
                    CType(Integer.Parse(Fields.Field(1)), Double)
                SiUnitPrecision = 3

            ' The third of four values sets the precision, so "1:10:2:V" gives scale 0.1 and two
            ' digits.
            Case 4
                SiUnitName = Fields.Field(3)
                SiUnitScale = CType(Integer.Parse(Fields.Field(0)), Double) / _
                    CType(Integer.Parse(Fields.Field(1)), Double)
                SiUnitPrecision = Integer.Parse(Fields.Field(2))

            ' Five or more values set the name "unit error", which Checkuserunit then logs and
            ' resets unless the type is one it accepts.
            Case Else
                SiUnitName = "unit error"
                SiUnitScale = 1.0

        End Select
    End Sub

    ''' <summary>
    ''' A custom unit is kept only for the listed numeric types; for any other type it is logged and
    ''' reset to NoUnit.
    ''' </summary>
    Private Sub Checkuserunit()

        If (SiUnitName <> C_DescriptionBase.NoUnit) Then
            Select Case DataTypeUsr
                Case E_DataType.SIGNED8, E_DataType.SIGNED16, E_DataType.SIGNED32, _
                    E_DataType.UNSIGNED8, E_DataType.UNSIGNED16, E_DataType.IIR1

                Case Else
                    Dictionary.Log(vbTab & "# register description: " & Name & " invalid unit " & SiUnitName)
                    SiUnitName = C_DescriptionBase.NoUnit
            End Select
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Describes a 16-bit XRAM cell with fixed signed display and full access; Dictionary is not set in
''' any of its constructors.
''' </summary>
Public Class C_DescriptionXram
    Inherits C_DescriptionBase

    Public Sub New()

        Name = "[-]"
        Flags = (REGF_USR_READ Or _
                REGF_USR_WRITE Or _
                REGF_SYS_READ Or _
                REGF_SYS_WRITE Or _
                REGF_XRAM)

        BitSize = 2 * 8
        ' 16 bit access
        Address = 0

        DataTypeUsr = E_DataType.SIGNED16
        DataTypeRaw = E_DataType.HEX16
        DataTypeHex = E_DataType.HEX16

        ' dummy entry
        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "I/O buffer"
        IoImage = My.Resources.IoClassBuffer

    End Sub

    ''' <summary>
    ''' The name is the given name or the three-digit address in brackets, so address 7 gives
    ''' "[007]".
    ''' </summary>
    Public Sub New(ByVal NewAddress As Integer, Optional ByVal NewName As String = Nothing)


        If (IsNothing(NewName)) Then
            Name = "[" & NewAddress.ToString("000") & "]"
        Else
            Name = "[" & NewName & "]"
        End If

        Flags = (REGF_USR_READ Or _
                REGF_USR_WRITE Or _
                REGF_SYS_READ Or _
                REGF_SYS_WRITE Or _
                REGF_XRAM)

        BitSize = 2 * 8
        ' 16 bit access
        Address = NewAddress

        DataTypeUsr = E_DataType.SIGNED16
        DataTypeRaw = E_DataType.HEX16
        DataTypeHex = E_DataType.HEX16

        ' dummy entry
        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "I/O buffer"
        IoImage = My.Resources.IoClassBuffer

    End Sub

    ''' <summary>
    ''' Takes a bracketed name such as "[12]" and reads the address from inside the brackets.
    ''' </summary>
    Public Sub New(ByVal NewName As String)
        Dim Format1 As String
        Dim Format2 As String
        Dim Format3 As String

        Format1 = NewName.Substring(0, 1)
        Format2 = NewName.Substring(NewName.Length - 1, 1)

        ' A name without both brackets is replaced by "[000]", giving address 0.
        If (Format1 = "[") And (Format2 = "]") Then
            Name = NewName
        Else
            Name = "[000]"
        End If

        ' Non-numeric text between the brackets, such as "[abc]", keeps the name but sets address
        ' 0.
        Try
            Format3 = Name.Substring(1, Name.Length - 2)
            Address = Integer.Parse(Format3)
        Catch ex As Exception
            Address = 0
        End Try

        Flags = (REGF_USR_READ Or REGF_USR_WRITE Or REGF_SYS_READ Or REGF_SYS_WRITE Or REGF_XRAM)
        BitSize = 2 * 8
        ' 16 bit access

        DataTypeUsr = E_DataType.SIGNED16
        DataTypeRaw = E_DataType.HEX16
        DataTypeHex = E_DataType.HEX16

        ' dummy entry
        SiUnitName = C_DescriptionBase.NoUnit
        SiUnitScale = 1.0
        SiUnitPrecision = 0

        IoText = "I/O buffer"
        IoImage = My.Resources.IoClassBuffer

    End Sub

End Class
