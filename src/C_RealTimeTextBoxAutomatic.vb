''' <summary>
''' Sources and Configure must be called before any update, since both directions use dic, map,
''' DataType and PreScale. UpdateOutputValid also skips the map read while editing.
''' </summary>
Public Class C_RealTimeTextBoxAutomatic : Inherits C_RealTimeTextBoxBasic

    ' données
    '--------

    ' dictionary (contains informations to convert Text to the right data format)
    Protected dic As C_DictionaryApp

    ' map
    Protected map As C_NbMap

    ' parameters (from the map)
    Protected MainIndex As C_NbMap.E_MI
    Protected SubIndex As Integer

    ' variable type
    Protected DataType As C_RegisterTypes.E_DataType

    ' prescaling factor
    Protected PreScale As Double

#Region "Initialization"

    ' constructeur
    '-------------
    Sub New()
        MyBase.New()
    End Sub

    ' sources
    '--------
    Public Sub Sources(ByVal NewDic As C_DictionaryApp, ByVal NewMap As C_NbMap)
        dic = NewDic
        map = NewMap
    End Sub

    ' configure
    '----------
    Public Sub Configure(ByVal NewRegDesc As C_DescriptionRegister, ByVal NewSubIndex As Integer, Optional ByVal NewMainIndex As C_NbMap.E_MI = C_NbMap.E_MI.PAGE_RT)

        ' keep settings
        MainIndex = NewMainIndex
        SubIndex = NewSubIndex

        ' get register parameters related to number representation
        DataType = NewRegDesc.GetUsrDataType()
        PreScale = NewRegDesc.GetUsrUnitScale()

    End Sub

#End Region

#Region "Inputs"

    ' update object (from the network)
    '----------------------------------
    Protected Overrides Sub UpdateOutputValid()

        ' do we want to update?
        If Not LockedByEditing Then

            ' get data from the map
            Dim regvalue As Integer = dic.Types.Btp64ToInteger(map.getData(MainIndex, SubIndex), DataType)

            ' display data in our control
            Text = dic.Types.IncrementsToString(regvalue, DataType, False, PreScale)

        End If

    End Sub

    ' update dictionary (user inputs from GUI)
    '------------------------------------------
    Public Overrides Sub UpdateInput()

        ' The map is written only when StringToIncrements returns True; otherwise it is left
        ' unchanged and the next valid update replaces the typed text.
        Dim regvalue As Integer

        ' convert the data into increments
        If dic.Types.StringToIncrements(Text, DataType, regvalue, PreScale) Then

            ' send it to the map
            map.setData(MainIndex, SubIndex, regvalue)

        End If

    End Sub

#End Region

End Class
