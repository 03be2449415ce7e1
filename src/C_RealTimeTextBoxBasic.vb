''' <summary>
''' Shows network values until the user edits. While LockedByEditing is set, writes to Text are
''' dropped so incoming updates cannot overwrite the input.
''' </summary>
Public Class C_RealTimeTextBoxBasic : Inherits TextBox

    ' données
    '--------

    ' flag pour autoriser ou pas l'affichage
    Protected LockedByEditing As Boolean = False

    ' dernière saisie acceptée de l'utilisateur
    Protected TextPrevious As String

    ' constructeur
    '-------------
    Sub New()
        MyBase.New()

        Me.InitializeComponent()

        ' init
        LockedByEditing = False
        TextAlign = HorizontalAlignment.Right

    End Sub

    ' Inputs
    '-------

    ' update dictionary (user inputs from GUI)
    Public Overridable Sub UpdateInput()

    End Sub

    ' update object (from the network)
    Public Sub UpdateOutput(ByVal IsDataValid As Boolean)

        ' do we want to update?
        If IsDataValid Then

            ' parameters are valid
            UpdateOutputValid()

        Else

            ' parameters are invalid
            UpdateOutputInvalid()

        End If

    End Sub

    Protected Overridable Sub UpdateOutputValid()

    End Sub

    Protected Sub UpdateOutputInvalid()

        ' non-functional
        Text = "- no data -"

    End Sub

    ' Edition
    '--------

    ' start editing
    Protected Overridable Sub EditStart()

        ' read-only test
        If Not Me.ReadOnly Then

            ' lock
            LockedByEditing = True

            ' save text
            TextPrevious = Me.Text
            Me.Modified = False

            ' change color
            Me.ForeColor = Drawing.Color.Blue

        End If

    End Sub

    ' process user Text when the cursor lies in the text box
    Protected Overridable Sub EditKey(ByVal e As KeyEventArgs)

        ' locked by editing?
        If LockedByEditing Then

            ' then wait for acceptance or cancelation
            Select Case e.KeyData

                ' KeyData includes modifiers, so Shift+Enter or Ctrl+Escape match neither case.
                Case Keys.Enter
                    ' accept
                    EditAccept()

                Case Keys.Escape
                    ' cancel
                    EditCancel()

                ' While not locked, any key starts editing, so a keystroke after Enter locks the
                ' box again.
                Case Else
                    ' nothing

            End Select

        Else

            ' read-only test
            If Not Me.ReadOnly Then

                ' start editing
                EditStart()

            End If

        End If

    End Sub

    ' save value
    Protected Overridable Sub EditAccept()

        ' want to save the displayed data
        LockedByEditing = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' read-only test
        If Not Me.ReadOnly Then

            ' update object
            UpdateInput()

            ' inform object that data is to be updated
            RaiseEvent EditingAccept(Me, Me.Text)

        End If

    End Sub

    ' discard saved value
    Protected Overridable Sub EditCancel()

        ' want to discard the displayed data
        LockedByEditing = False
        ' The lock is cleared on the line above first, otherwise the overriding Text setter would
        ' drop this restore.
        Me.Text = TextPrevious
        Me.ForeColor = System.Drawing.SystemColors.WindowText

        ' read-only test
        If Not Me.ReadOnly Then

            ' inform object that data is to be updated
            RaiseEvent EditingCancel(Me, Me.Text)

        End If

    End Sub

    ' release without updating
    Protected Sub SetActivation()
        ' Clears the lock only, with no text restore, no colour reset and no event.
        LockedByEditing = False
    End Sub

    ' control locking the edited element by refusing modifications to Text
    Public Overrides Property Text() As String
        Get
            Return MyBase.Text
        End Get
        Set(ByVal Text As String)
            ' Incoming updates, including the "- no data -" text, are ignored during editing.
            If Not LockedByEditing Then
                MyBase.Text = Text
            End If

        End Set
    End Property

    ' Warnings
    '---------

    Public Sub SetWarning(ByVal Warning As Integer)

        Select Case Warning

            Case 0 ' none
                Me.BackColor = System.Drawing.SystemColors.Window

            Case 1 ' low
                Me.BackColor = Drawing.Color.Yellow

            ' Any value but 0 or 1, negative included, shows orange.
            Case Else ' severe
                Me.BackColor = Drawing.Color.Orange
        End Select

    End Sub

    Public Sub SetWarning(ByVal IsWarning As Boolean)

        If IsWarning Then
            ' True maps to the severe level, never to yellow.
            SetWarning(2)
        Else
            SetWarning(0)
        End If

    End Sub

    ' Events
    '-------
    Event EditingAccept(ByVal sender As Object, ByVal Text As String)
    Event EditingCancel(ByVal sender As Object, ByVal Text As String)

    Private Sub TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter
        EditStart()
    End Sub

    Private Sub TextBox_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Losing focus accepts the input if the user changed it, otherwise it only releases the lock.
        If Me.Modified Then
            EditAccept()
        Else
            SetActivation()
            Me.ForeColor = System.Drawing.SystemColors.WindowText
        End If
    End Sub

    Private Sub TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        EditKey(e)
    End Sub

End Class
