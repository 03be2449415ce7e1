' Groups integer feedback and encoder settings into one value type, and declares an interface for
' objects that define, update and invalidate variables and refresh their display.
#Region "N_Device"
''' <summary>
''' Being a Structure, each assignment copies all seven fields, so changing a copy leaves the
''' original unchanged.
''' </summary>
Public Structure C_LanrivelFeedbackParameter
    Public FeedbackInfo As Integer
    Public FeedbackSystem As Integer
    Public EncInterpolationBits As Integer
    Public EncCounterMask As Integer
    Public EncMcShift As Integer
    Public PositionInitMask As Integer
    Public ScFactor As Integer
End Structure

#Region "Interface"
Public Interface I_DisplayObject
    Sub VariablesDefines()
    Sub VariablesUpdate()
    Sub VariablesInvalid()
    Sub DisplayUpdate(ByVal IsDataValid As Boolean)
End Interface
#End Region
#End Region
