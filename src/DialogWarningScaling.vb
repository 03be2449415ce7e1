''' <summary>
''' Scaling warning dialog class that declares no members of its own.
''' </summary>
Public Class DialogWarningScaling

End Class
