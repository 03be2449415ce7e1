''' <summary>
''' Auto-adjustment warning dialog class that declares no members of its own.
''' </summary>
Public Class DialogWarningAutoJustage

End Class
