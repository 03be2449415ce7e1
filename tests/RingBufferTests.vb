''' <summary>
''' The ring buffer list page against the stand-in.
''' </summary>
Public Class RingBufferTests

    <Fact>
    Public Sub ReadFromDeviceFillsThe128CellsThroughTheBufferRegisters()
        Using S As New DriveSession()
            ' Presetting the control register to done is what the page's label later shows as
            ' DONE.
            S.Drive.ValueByName("ParamControl") = NbServer.DriveServer.PR_DONE
            Dim Page As PageListNd50RingBuffer = S.ShowPage(Of PageListNd50RingBuffer)()
            Page.TSMI_Read.PerformClick()
            ' The read counts as finished once the Read item is enabled again; the test waits up
            ' to 30000 ms for that.
            S.WaitFor(Function() Page.TSMI_Read.Enabled, 30000)

            ' Column 2 holds each row's value as text, one row per buffer cell.
            Dim Read As String() = Page.DGV_Register.Rows.Cast(Of DataGridViewRow)().Select(Function(R) CStr(R.Cells(2).Value)).ToArray()
            Assert.Equal(128, Read.Length)
            Assert.Equal({"12345678", "0000FFFF", "00020002"}, Read.Take(3))
            Assert.Equal("007F007F", Read(127))
            Assert.Equal("DONE", Page.LB_ParamControl.Text)
        End Using
    End Sub

End Class
