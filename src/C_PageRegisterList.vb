''' <summary>
''' Describes one display page as a list of rows. Each row is classed as unused, header, value from
''' a device or value for a device, and carries its display text, register name and fixed value.
''' </summary>
Public Class C_PageRegisterRow
    Public Enum E_ItemClass As Integer
        Unused
        Header
        DataFromDevice
        DataForDevice
    End Enum
    Public ClassOfContents As E_ItemClass = E_ItemClass.Unused
    Public TextToDisplay As String = String.Empty
    Public NameOfRegister As String = String.Empty
    Public FixedValue As Integer = 0
End Class

Public Class C_PageRegisterList
    Public NameOfPage As String = String.Empty
    Public Comment As String = String.Empty
    Public NameOfImage As String = String.Empty
    Public DefinedForSystem As Boolean
    Public Rows() As C_PageRegisterRow = New C_PageRegisterRow(-1) {}

    ''' <summary>
    ''' Rows starts empty. Each call grows it by one and returns the new row for the caller to fill.
    ''' </summary>
    Public Function Add() As C_PageRegisterRow
        Dim Element As Integer
        Dim Row As C_PageRegisterRow

        Element = Rows.Length
        ReDim Preserve Rows(Element)
        Row = New C_PageRegisterRow()
        Rows(Element) = Row

        Row.TextToDisplay = String.Empty
        Row.NameOfRegister = String.Empty

        Return Row
    End Function
End Class
