Public Class PageScaleCurrent
    Inherits C_PageScale

    Protected Overrides Sub VariablesDefines()
        ScaleQuantity = "Current"
        SiUnitMainIndex = 5
        MyBase.VariablesDefines()
    End Sub

    Public Overrides Sub PageInit(ByRef NewExplorer As C_DeviceExplorerDeviceBase, ByRef NewDictionary As C_DictionaryApp, ByRef NewMap As C_NbMap)
        MyBase.PageInit(NewExplorer, NewDictionary, NewMap)
        PageContentsId = C_PageBase.E_PageContents.ScalingCurrent
    End Sub

    ''' <summary>
    ''' Returns the factor from one increment to the unit UnitCode names. Units with another main
    ''' index give 0, and a sub-index not listed leaves Scale at 0.
    ''' </summary>
    Protected Overrides Function CalculateUnitScale(ByVal UnitCode As Integer, ByVal Direction As Integer) As Double
        Dim MyUnit As C_SiUnit
        Dim Scale As Double

        MyUnit = Dic.SiUnitByCode(UnitCode)

        If (MyUnit.GetMainIndex = SiUnitMainIndex) Then

            Select Case MyUnit.GetSubIndex
                Case 0 ' increments
                    Scale = 1
                Case 1 ' Milliampere
                    ' This equals 100 / (29 * 4 * 128), which is 100 / 14848.
                    Scale = 0.006734913793103448
                Case 2 ' rated current
                    ' PageScaleInformation uses the same divisor, so keep both in step. Example:
                    ' RatedCurrent 14848 gives 1.0 per increment, and 0 gives 0.
                    Scale = Var.RatedCurrent / (29 * 4 * 128)
            End Select

            Scale = Scale * MyUnit.GetDecimalFactor

            If (Direction > 0) Then
                Scale = Scale
            ElseIf (Direction < 0) Then
                ' Only a negative Direction flips the sign; zero leaves it as it is.
                Scale = -Scale
            Else
                Scale = Scale
            End If
        Else
            Scale = 0.0
        End If

        Return Scale
    End Function

    Protected Overrides Sub ResolutionUpdate()
        Dim reso As String

        ' get resolution from the dictionary ( here measured in microamps, but toString re-measures it to more natural units )
        reso = Dic.Types.IncrementsToStringWithUnit(1, C_RegisterTypes.E_DataType.CURRENT, True, 1.0, "")

        ' display resolution
        TB_Resolution.Text = reso

    End Sub

    ''' <summary>
    ''' 29696 is twice 14848, the divisor used for the rated-current scale.
    ''' </summary>
    Protected Overrides Sub RangeUpdate()
        Dim rang As String

        ' get range from the dictionary ( here measured in microamps, but toString re-measures it to more natural units )
        rang = Dic.Types.IncrementsToStringWithUnit(29696, C_RegisterTypes.E_DataType.CURRENT, True, 1.0, "")

        ' display range
        TB_Range.Text = rang
    End Sub

End Class
