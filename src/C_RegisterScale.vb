''' <summary>
''' Converts between raw integer register increments and display text, using a scale factor together
''' with the decimal factor and decimal places of an SI unit looked up through the dictionary.
''' SetCode must run before SetScaleFactor, because the factor is only taken from the raw value
''' while the current unit is valid; otherwise it is forced to 1.
''' </summary>
Public Class C_RegisterScale
Private ScaleFactor As Double = 0
Private SiUnit As New C_SiUnit
Private dic As C_DictionaryBase

    Public Sub New(ByVal NewDic As C_DictionaryBase)
        dic = NewDic
    End Sub

    Public Sub SetCode(ByVal NewCode As Integer)
        SiUnit = dic.SiUnitByCode(NewCode)
        If Not SiUnit.IsValid Then
            ScaleFactor = 1
        End If
    End Sub

    Public Sub SetScaleFactor(ByVal NewScaleFactor As Long)
        If SiUnit.IsValid Then
            ScaleFactor = dic.Types.Btb64ToDouble(NewScaleFactor)
        Else
            ScaleFactor = 1
        End If
    End Sub

    Public Sub ResetScaleFactor()
        ScaleFactor = 1
    End Sub

    Public Function StrToIncrements(ByVal Text As String, ByRef Increments As Integer) As Boolean
        Dim Value As Double

        Try
            Value = Double.Parse(Text)
            ' For example, with a decimal factor of 1000 and a scale factor of 0.5, the text "2.5"
            ' gives 2.5 * 1000 / 0.5 = 5000 increments. Results outside the Int32 range are
            ' clamped and return False, and CInt rounds halves to even.
            Value = Value * SiUnit.GetDecimalFactor / ScaleFactor
            If Value > Int32.MaxValue Then
                Increments = Int32.MaxValue
                Return False
            End If
            If Value < Int32.MinValue Then
                Increments = Int32.MinValue
                Return False
            End If
            Increments = CInt(Value)
            Return True
        Catch ex As Exception
            Increments = 0
            Return False
        End Try
    End Function

    Public Function IncrementsToStr(ByVal Increments As Integer, ByVal Absolute As Boolean) As String
        Dim Value As Double
        Dim Text As String

        Try
            Value = Increments
            If Absolute Then
                ' Absolute drops the sign of the scale factor, so a negative factor does not flip
                ' the sign of the shown value.
                Value = Value * Math.Abs(ScaleFactor) / SiUnit.GetDecimalFactor
            Else
                Value = Value * ScaleFactor / SiUnit.GetDecimalFactor
            End If
        Catch ex As Exception
            Return "overflow"
        End Try
        ' Only zero to three decimal places have a format, with group separators. Any other count
        ' gives an empty string.
        Select Case SiUnit.GetDecimalPlaces
            Case 0
                Text = Value.ToString("###,###,##0.")
            Case 1
                Text = Value.ToString("###,###,##0.0")
            Case 2
                Text = Value.ToString("###,###,##0.00")
            Case 3
                Text = Value.ToString("###,###,##0.000")
            Case Else
                Text = String.Empty
        End Select
        Return Text
    End Function

    Public Function GetUnitName() As String
        Return SiUnit.GetUnitText()
    End Function
End Class
