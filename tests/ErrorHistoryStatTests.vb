''' <summary>
''' The error history and statistics pages against the stand-in, and the history's row stepping.
''' </summary>
Public Class ErrorHistoryStatTests

    <Fact>
    Public Sub ErrorHistoryListsTheDrivesEntriesWithTheirTextsAndCopiesThem()
        Using S As New DriveSession()
            Dim Page As PageErrorHistory = S.ShowPage(Of PageErrorHistory)()
            ' Showing the page starts the read; it ends after the last row.
            S.WaitFor(Function() Page.TSMI_Read.Enabled, 20000)
            Dim Rows As DataGridViewRowCollection = Page.DGV_History.Rows
            Assert.Equal({"1520", "201", S.Form.Dic.GetErrorText("201", "ERROR"), "00000004"}, Cells(Page, 0))
            Assert.Equal({"1498", "2A0", S.Form.Dic.GetErrorText("2A0", "ERROR"), "00001F40"}, Cells(Page, 1))
            Assert.StartsWith("Following error too large", CStr(Rows(1).Cells(Page.DGVC_Description.Index).Value))
            Assert.Equal({"0", "000", "Error", "00000000"}, Cells(Page, 32))

            Page.DGV_History.SelectAll()
            Page.TSMI_Copy.PerformClick()
            Assert.Contains("Following error too large", Clipboard.GetText())
        End Using
    End Sub

    <Fact>
    Public Sub ErrorHistoryStopKeepsTheRowResumeGoesOnFromItAndReadStartsAgain()
        Using S As New DriveSession()
            Dim Page As PageErrorHistory = S.ShowPage(Of PageErrorHistory)()
            Dim Hour0 As DataGridViewCell = Page.DGV_History.Rows(0).Cells(Page.DGVC_Hour.Index)
            ' Stop once the read has moved past row 0, so Resume does not read it again.
            S.WaitFor(Function() CStr(Hour0.Value) = "1520" AndAlso CStr(Page.DGV_History.Rows(1).Cells(Page.DGVC_Hour.Index).Value) <> "")
            Page.TSMI_Stop.PerformClick()
            S.Pump(300)
            Assert.Equal("", CStr(Page.DGV_History.Rows(32).Cells(Page.DGVC_Hour.Index).Value))

            ' Resume reads on to the last row and leaves the rows before the stop alone.
            Hour0.Value = "kept"
            Page.TSMI_Resume.PerformClick()
            S.WaitFor(Function() Page.TSMI_Read.Enabled, 20000)
            Assert.Equal("kept", Hour0.Value)
            Assert.Equal("0", Page.DGV_History.Rows(32).Cells(Page.DGVC_Hour.Index).Value)
            ' After a complete read Resume has no row left to read.
            Page.TSMI_Resume.PerformClick()
            Assert.True(Page.TSMI_Read.Enabled)

            ' Read starts at row 0 again.
            Page.TSMI_Read.PerformClick()
            S.WaitFor(Function() CStr(Hour0.Value) = "1520")
        End Using
    End Sub

    Private Shared Function Cells(ByVal Page As PageErrorHistory, ByVal Row As Integer) As String()
        Dim R As DataGridViewRow = Page.DGV_History.Rows(Row)
        Return {R.Cells(Page.DGVC_Hour.Index).Value, R.Cells(Page.DGVC_Error.Index).Value,
                R.Cells(Page.DGVC_Description.Index).Value, R.Cells(Page.DGVC_Info0.Index).Value}
    End Function

    <Fact>
    Public Sub StatisticsShowsTheChosenRegisterAndItsCountersAsBars()
        Using S As New DriveSession()
            Dim Page As PageStat = S.ShowPage(Of PageStat)()
            UserHand.OnNextDialog(Of DialogRegisterDescription)(Sub(D)
                                                                    D.TB_Pattern.Text = "AsDefSpeed"
                                                                    D.BN_Accept.PerformClick()
                                                                End Sub)
            Page.BN_Register.PerformClick()
            S.WaitFor(Function() S.Drive.ValueByName("RegIndexQuery") = S.Reg("AsDefSpeed") AndAlso Page.BN_Register.Text = "AsDefSpeed")

            ' A new register restarts the drive's timer; the bars are drawn when it passes 2.
            Dim Graph As Drawing.Bitmap = CType(Page.BackgroundImage, Drawing.Bitmap)
            S.WaitFor(Function() RedPerRow(Graph).Sum() > 0)
            ' Counter09 (104 of 869 in all) is the longest bar, Counter19 (1) a 2 px dot.
            Dim Longest As Integer = CInt(104 / 869 * (Graph.Width - 20))
            Assert.InRange(RedPerRow(Graph).Max(), Longest - 1, Longest + 1)
            Assert.Contains(2, RedPerRow(Graph))
        End Using
    End Sub

    Private Shared Function RedPerRow(ByVal Graph As Drawing.Bitmap) As Integer()
        Return Enumerable.Range(0, Graph.Height).Select(Function(Y) Enumerable.Range(0, Graph.Width).Count( _
            Function(X) Graph.GetPixel(X, Y).ToArgb() = Drawing.Color.Red.ToArgb())).ToArray()
    End Function

End Class
