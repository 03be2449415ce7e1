''' <summary>
''' Shows a register value read-only: only cancelling stays enabled.
''' </summary>
Public Class DialogRegisterReadonly
    Inherits C_DialogRegisterValueBase

    Public Sub PreSelect()
        BN_Accept.Enabled = False
        BN_Cancel.Enabled = True
    End Sub
End Class
