' Eeprom register file. It builds EepromSize register descriptions when constructed, and when ND4
' lines are read it parses each line's hex contents into the register whose name matches.
Option Explicit On
Option Strict On
Option Infer Off

Public Class C_FileEeprom
    Inherits C_FileND4

    Protected EepromSize As Integer

    Public Sub New(ByRef newDic As C_DictionaryApp, ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByVal Size As Integer)
        MyBase.new(newDic, NewExplorer)
        EepromSize = Size
        ParamSysReset()
        ParamSysPrepare()
    End Sub

    Public Overrides Sub ParamSysPrepare()
        Dim i As Integer

        ' ReDim(EepromSize) makes EepromSize+1 slots. Slot 0 gets no description, and slots
        ' 1..EepromSize map to addresses 0..EepromSize-1, so a size of 4 gives addresses 0 to 3.
        ReDim RegParamSys(EepromSize)
        For i = 1 To RegParamSys.Length - 1
            RegParamSys(i).Description = New C_DescriptionEeprom(i - 1, dic)
            RegParamSys(i).Value = 0
        Next
    End Sub

    Protected Overrides Sub DecodeRegister(ByVal Item As C_FileND4.ND4Line_t)
        Dim i As Integer

        For i = 1 To RegParamSys.Length - 1
            If (RegParamSys(i).Description.GetName = Item.Name) Then
                RegParamSys(i).Value = dic.Types.HexStr2Int(RegParamSys(i).Description.GetBitSize, Item.Contents)
                Return
            End If
        Next
        Explorer.ShowMessage(C_DeviceExplorerDeviceBase.E_MessageMark.InformationMark, (dic.GetMsg(C_DictionaryBase.E_Msg.UnknownRegister) & Item.Name & "'"))
    End Sub

End Class
