''' <summary>
''' Holds one feedback device configuration, either as an invalid placeholder or as a parsed CSV
''' record, and exposes its device name, configuration name, increment scales, an icon and a
''' parameter block. The two increment scales decide everything derived from the record. A positive
''' per-meter value marks it linear, a positive per-rotation value marks it rotary, and both at zero
''' make it invalid. ParameterEqual lets callers match a parameter block obtained elsewhere against
''' this record.
''' </summary>
Public Class C_FeedbackData
    Private Parameter As C_LanrivelFeedbackParameter
    Private DeviceName As String
    Private ConfigurationName As String
    Private ClassImage As System.Drawing.Image
    Private IncrementPerRotation As Double
    Private IncrementPerMeter As Double

    'initialize with nothing valid inside
    Public Sub New()
        ' With both increment scales at zero, these defaults leave the record invalid.
        ' PositionInitMask 65535 and ScFactor 1 are the only nonzero parameter defaults, and the
        ' parse-failure path uses the same values.
        Parameter.FeedbackInfo = 0
        DeviceName = "invalid feedback"
        ConfigurationName = "---"
        IncrementPerRotation = 0.0
        IncrementPerMeter = 0.0
        Parameter.FeedbackSystem = 0
        Parameter.EncInterpolationBits = 0
        Parameter.EncCounterMask = 0
        Parameter.EncMcShift = 0
        Parameter.PositionInitMask = 65535
        Parameter.ScFactor = 1
        ClassImage = My.Resources.MoveClassNeutral
    End Sub

    Public Sub New(ByRef Fields As C_CsvFields, ByRef dic As C_DictionaryBase)
        Try
            ' CSV fields are read by fixed positions 0 to 10. Any parse exception sends every
            ' member to the catch defaults, so a bad record ends up invalid rather than half
            ' filled.
            Parameter.FeedbackInfo = Integer.Parse(Fields.Field(0))
            DeviceName = Fields.Field(1).Trim(" "c)
            ConfigurationName = Fields.Field(2).Trim(" "c)
            IncrementPerRotation = Double.Parse(Fields.Field(3))
            IncrementPerMeter = Double.Parse(Fields.Field(4))
            Parameter.FeedbackSystem = Integer.Parse(Fields.Field(5))
            Parameter.EncInterpolationBits = Integer.Parse(Fields.Field(6))
            Parameter.EncCounterMask = Integer.Parse(Fields.Field(7))
            Parameter.EncMcShift = Integer.Parse(Fields.Field(8))
            Parameter.PositionInitMask = Integer.Parse(Fields.Field(9))
            Parameter.ScFactor = Integer.Parse(Fields.Field(10))
            ' Linear wins when both scales are positive. For example, 1000 per meter and 4096 per
            ' rotation gives the linear icon, even though IsRotary also returns True.
            If IncrementPerMeter > 0.0 Then
                ClassImage = My.Resources.MoveClassLinear
            ElseIf IncrementPerRotation > 0.0 Then
                ClassImage = My.Resources.MoveClassRotary
            Else
                ClassImage = My.Resources.MoveClassNeutral
            End If
        Catch ex As Exception
            ' DeviceName becomes "---" here, not "invalid feedback" as in the parameterless
            ' constructor, so the two invalid cases differ by device name.
            Parameter.FeedbackInfo = 0
            DeviceName = "---"
            ConfigurationName = "---"
            IncrementPerRotation = 0.0
            IncrementPerMeter = 0.0
            Parameter.FeedbackSystem = 0
            Parameter.EncInterpolationBits = 0
            Parameter.EncCounterMask = 0
            Parameter.EncMcShift = 0
            Parameter.PositionInitMask = 65535
            Parameter.ScFactor = 1
            ClassImage = My.Resources.MoveClassNeutral

        End Try
    End Sub

    Public Function IsValid() As Boolean
        ' Only exact zero in both scales counts as invalid. A negative scale passes this test,
        ' while IsRotary and IsLinear both return False for it.
        If IncrementPerRotation = 0.0 And IncrementPerMeter = 0.0 Then
            Return False
        End If
        Return True
    End Function

    Public Function IsRotary() As Boolean
        If IncrementPerRotation > 0.0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function IsLinear() As Boolean
        If IncrementPerMeter > 0.0 Then
            Return True
        Else
            Return False
        End If
    End Function

    Public Function GetClassImage() As System.Drawing.Image
        Return ClassImage
    End Function

    Public Function ParameterEqual(ByRef Parameter As C_LanrivelFeedbackParameter) As Boolean
        ' EncMcShift and PositionInitMask are not compared, so blocks that differ only in those
        ' two members count as equal.
        If Me.Parameter.FeedbackInfo <> Parameter.FeedbackInfo Then Return False
        If Me.Parameter.FeedbackSystem <> Parameter.FeedbackSystem Then Return False
        If Me.Parameter.EncInterpolationBits <> Parameter.EncInterpolationBits Then Return False
        If Me.Parameter.EncCounterMask <> Parameter.EncCounterMask Then Return False
        If Me.Parameter.ScFactor <> Parameter.ScFactor Then Return False
        Return True
    End Function

    Public Function GetDevice() As String
        Return DeviceName
    End Function

    Public Function GetName() As String
        Return ConfigurationName
    End Function

    Public Function GetIncrementPerMeter() As Double
        Return IncrementPerMeter
    End Function

    Public Function GetIncrementPerRotation() As Double
        Return IncrementPerRotation
    End Function

    Public Function GetParameter() As C_LanrivelFeedbackParameter
        Return Parameter
    End Function

End Class
