''' <summary>
''' Fixes the user's access level once, at construction, from the "Level" entry of the dictionary's
''' options, and exposes it through GetActual. The text is matched case-sensitively against
''' "service", "standard" and "expert", and anything else yields SERVICE.
''' </summary>
Public Class C_UserLevel

#Region "Enums"

    Public Enum E_UserLevel
        SERVICE   ' Devicehersteller
        STANDARD  ' Standard Benutzer
        EXPERT    ' Experte
    End Enum

#End Region

#Region "Members"

    Protected Dic As C_DictionaryBase
    Protected Level As E_UserLevel

#End Region

    Public Sub New(ByVal NewDic As C_DictionaryBase)
        Dic = NewDic

        Select Case Dic.Options.GetItem("Level", "").GetText("service")
            Case "service"
                Level = E_UserLevel.SERVICE
            Case "standard"
                Level = E_UserLevel.STANDARD
            Case "expert"
                Level = E_UserLevel.EXPERT
            Case Else
                Level = E_UserLevel.SERVICE
        End Select
    End Sub

    Public Function GetActual() As E_UserLevel
        Return Level
    End Function

End Class
