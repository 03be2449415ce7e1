''' <summary>
''' What a user's hand does on a page: answers the dialog a click opens, types into a real-time box
''' and presses Enter, picks an item of a drop-down list.
''' </summary>
Friend Module UserHand

    ''' <summary>Answers the next dialog of type T once it shows; the click that opens it waits in ShowDialog.</summary>
    Public Sub OnNextDialog(Of T As Form)(ByVal Answer As Action(Of T))
        Dim Watch As New Timer With {.Interval = 50}
        AddHandler Watch.Tick, Sub()
                                   Dim Dialog As T = Application.OpenForms.OfType(Of T)().FirstOrDefault()
                                   If Dialog IsNot Nothing AndAlso Dialog.Visible Then
                                       Watch.Dispose()
                                       Answer(Dialog)
                                   End If
                               End Sub
        Watch.Start()
    End Sub

    Public Sub TypeInto(ByVal Box As C_RealTimeTextBoxBasic, ByVal Text As String)
        ' The text goes in first: the box drops Text writes while it is being edited.
        Box.Text = Text
        Raise(Box, "OnKeyDown", New KeyEventArgs(Keys.D0))
        Raise(Box, "OnKeyDown", New KeyEventArgs(Keys.Enter))
    End Sub

    Public Sub Choose(ByVal List As ComboBox, ByVal Index As Integer)
        List.SelectedIndex = Index
        Raise(List, "OnDropDownClosed", EventArgs.Empty)
    End Sub

    Public Sub Raise(ByVal Target As Control, ByVal Method As String, ByVal Args As EventArgs)
        Target.GetType().GetMethod(Method, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Target, {Args})
    End Sub

    ''' <summary>Images compared pixel by pixel (the resources give a new object each time).</summary>
    Public Function SameImage(ByVal A As Drawing.Image, ByVal B As Drawing.Image) As Boolean
        Dim X As New Drawing.Bitmap(A)
        Dim Y As New Drawing.Bitmap(B)
        If X.Size <> Y.Size Then Return False
        For i As Integer = 0 To X.Width - 1
            For j As Integer = 0 To X.Height - 1
                If X.GetPixel(i, j) <> Y.GetPixel(i, j) Then Return False
            Next
        Next
        Return True
    End Function

End Module
