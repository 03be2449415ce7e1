''' <summary>
''' Each edit of TB_Data converts its text as HEX32 into RegisterValueAccept through the
''' dictionary's type helpers; PreSelect only enables Accept and Cancel.
''' </summary>
Public Class DialogRegisterPassword
    Inherits C_DialogRegisterValueBase

    Public Overloads Sub PreSelect()
        Me.BN_Accept.Enabled = True
        Me.BN_Cancel.Enabled = True
    End Sub

    Private Sub TB_Data_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TB_Data.TextChanged
        Dim Success As Boolean = MyBase.dic.Types.StringToIncrements(Me.TB_Data.Text, C_RegisterTypes.E_DataType.HEX32, MyBase.RegisterValueAccept, 1)
    End Sub

End Class
