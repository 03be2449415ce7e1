''' <summary>
''' The monitor pages against the drive stand-in: the configurable page and the value dialogs, the
''' editable page's option file, the data logger and the XRAM page; then the bit field dialog.
''' </summary>
Public Class MonitorPagesTests

    ''' <summary>A double-click on a cell of the page's grid, as the mouse gives it.</summary>
    Private Shared Sub DoubleClick(ByVal Page As C_PageMonitorBaseV3, ByVal Column As Integer, ByVal Row As Integer)
        ' Calls the grid's double-click handler with the column and row directly, so no mouse
        ' position or hit test is involved.
        UserHand.Raise(Page.DGV_Register, "OnCellDoubleClick", New DataGridViewCellEventArgs(Column, Row))
    End Sub

    ''' <summary>
    ''' Reads a cell as text; the tests use column 0 for the register name and column 2 for the
    ''' shown value.
    ''' </summary>
    Private Shared Function Cell(ByVal Page As C_PageMonitorBaseV3, ByVal Row As Integer, ByVal Column As Integer) As String
        Return CStr(Page.DGV_Register.Rows(Row).Cells(Column).Value)
    End Function

    Private Shared Function RowOf(ByVal Page As C_PageMonitorBaseV3, ByVal Name As String) As Integer
        ' Takes the first row whose name column equals Name; First throws when no row matches,
        ' which fails the test.
        Return Page.DGV_Register.Rows.Cast(Of DataGridViewRow)().First(Function(R) CStr(R.Cells(0).Value) = Name).Index
    End Function

    ''' <summary>Double-clicks the row's value and answers the dialog that opens, then accepts it.</summary>
    Private Shared Sub Edit(Of T As C_DialogRegisterValueBase)(ByVal Page As C_PageMonitorBaseV3, ByVal Name As String, ByVal Answer As Action(Of T))
        ' The answer must be registered before the double-click, because that click opens the
        ' dialog; Accept is clicked after the answer so the value is written.
        UserHand.OnNextDialog(Of T)(Sub(Dialog)
                                        Answer(Dialog)
                                        Dialog.BN_Accept.PerformClick()
                                    End Sub)
        DoubleClick(Page, C_PageMonitorBaseV3.ColIndex.Value, RowOf(Page, Name))
    End Sub

    Private Shared Function ShowExactly(Of T As C_PageBase)(ByVal S As DriveSession) As T
        ' Compares the exact type instead of using OfType, so a page class derived from T is not
        ' picked instead.
        Dim Page As T = CType(DriveSession.PagesOf(S.Form.Explorer).First(Function(P) P.GetType() Is GetType(T)), T)
        ' Selecting the page's tree node brings the page up, and the pump lets it load before the
        ' caller reads it.
        S.Form.Explorer.TC_PageTree.SelectedNode = Page.TreeNode
        S.Pump(300)
        Return Page
    End Function

    <Fact>
    Public Sub ConfigurablePageShowsTheDriveAndEditsEachTypeWithItsDialog()
        Using S As New DriveSession()
            S.Drive.ValueByName("OperationMode") = 2
            Dim Page As PageMonitorConfigureableV3 = S.ShowPage(Of PageMonitorConfigureableV3)()
            Dim Mode As Integer = RowOf(Page, "Operation mode")
            ' Mode 2 was set on the drive before the page opened and shows in the value column
            ' with a leading #.
            S.WaitFor(Function() Cell(Page, Mode, 2) = "#2")

            Edit(Of DialogRegisterValueNumber)(Page, "Default speed", Sub(D) D.TB_Data.Text = "1500")
            S.WaitFor(Function() S.Drive.ValueByName("AsDefSpeed") = 1500)
            ' Ticking row 1 of the control word's field list is expected to leave 0x83 in Control.
            Edit(Of DialogRegisterValueFields)(Page, "Control word", Sub(D)
                                                                         D.DGV_List.CurrentCell = D.DGV_List.Rows(1).Cells(0)
                                                                         UserHand.Raise(D.DGV_List, "OnCellContentClick", New DataGridViewCellEventArgs(0, 1))
                                                                     End Sub)
            S.WaitFor(Function() S.Drive.ValueByName("Control") = &H83)
            ' Picking the Current control pattern is expected to write mode 5.
            Edit(Of DialogRegisterValueJob)(Page, "Operation mode", Sub(D) D.TB_Pattern.Text = "Current control")
            S.WaitFor(Function() S.Drive.ValueByName("OperationMode") = 5)
            Dim Distance As String = ""
            Edit(Of DialogRegisterPosGear)(Page, "Gear factor", Sub(D)
                                                                    ' Steps, quadrature and multiplier give more increments than 32 bits hold.
                                                                    D.LB_DistanceIncrementsValue.Text = "60000"
                                                                    D.RB_QuadratureCounter.Checked = True
                                                                    D.TB_Div.Text = "1"
                                                                    D.TB_Mul.Text = "30000"
                                                                    ' Distance is read while the multiplier is 30000 and
                                                                    ' must say overflow; the numbers are then set to 3
                                                                    ' and 2, so the accepted gear is 0x30002, with the
                                                                    ' multiplier in the high half and the divisor in the
                                                                    ' low half.
                                                                    Distance = D.LB_DistanceSiUnitsValue.Text
                                                                    D.TB_Mul.Text = "3"
                                                                    D.TB_Div.Text = "2"
                                                                End Sub)
            S.WaitFor(Function() S.Drive.ValueByName("GearFactor") = &H30002)
            Assert.Equal("overflow", Distance)
            ' The typed 1A2B is taken as hex, giving 0x1A2B.
            Edit(Of DialogRegisterPassword)(Page, "Password", Sub(D) D.TB_Data.Text = "1A2B")
            S.WaitFor(Function() S.Drive.ValueByName("Password") = &H1A2B)

            ' A read-only row shows the notice, whose accept button is off.
            Dim AcceptOffered As Boolean = True
            ' Accept is recorded before Cancel closes the notice, and the assert below needs it to
            ' be disabled.
            UserHand.OnNextDialog(Of DialogRegisterReadonly)(Sub(D)
                                                                 AcceptOffered = D.BN_Accept.Enabled
                                                                 D.BN_Cancel.PerformClick()
                                                             End Sub)
            DoubleClick(Page, C_PageMonitorBaseV3.ColIndex.Value, RowOf(Page, "Actual speed"))
            Assert.False(AcceptOffered)

            ' The hex view of the edited speed.
            Dim Speed As Integer = RowOf(Page, "Default speed")
            Page.DGV_Register.ClearSelection()
            Page.DGV_Register.Rows(Speed).Selected = True
            Page.TSMI_UnitHex.PerformClick()
            ' Only this row is selected before the menu click, so it is the row that switches to
            ' hex; 1500 is 05DC.
            S.WaitFor(Function() Cell(Page, Speed, 2) = "05DC" AndAlso Cell(Page, Speed, 3) = "hex")
        End Using
    End Sub

    <Fact>
    Public Sub EditablePageKeepsItsRegistersAndCommentAfterARestart()
        Dim Names As String() = {"AsDefSpeed", "GearFactor", "Password"}
        Dim OptionFile As String = Path.Combine(Application.StartupPath, "401", "Register", "Register1.txt")
        ' Deleting the option file first makes the page start with no registers left over from an
        ' earlier run.
        File.Delete(OptionFile)
        Using S As New DriveSession()
            Dim Page As PageMonitorEditableV3 = ShowExactly(Of PageMonitorEditableV3)(S)
            For Row As Integer = 0 To 2
                Dim Name As String = Names(Row)
                UserHand.OnNextDialog(Of DialogRegisterDescription)(Sub(D)
                                                                        D.TB_Pattern.Text = Name
                                                                        D.BN_Accept.PerformClick()
                                                                    End Sub)
                ' A double-click on the name column of rows 0, 1 and 2 opens the description
                ' dialog, which picks the register by its name.
                DoubleClick(Page, C_PageMonitorBaseV3.ColIndex.Name, Row)
            Next
            ' The comment is set before the first session ends, and the second session expects to
            ' find it again.
            Page.RTB_Comment.Text = "three registers"
        End Using
        Using S As New DriveSession()
            ' The value is set before the page opens: the names and the comment must come back
            ' from the file, and the value from the drive.
            S.Drive.ValueByName("AsDefSpeed") = 777
            Dim Page As PageMonitorEditableV3 = ShowExactly(Of PageMonitorEditableV3)(S)
            Assert.Equal(Names, {Cell(Page, 0, 0), Cell(Page, 1, 0), Cell(Page, 2, 0)})
            Assert.Equal("three registers", Page.RTB_Comment.Text)
            S.WaitFor(Function() Cell(Page, 0, 2) = "777")
        End Using
        File.Delete(OptionFile)
    End Sub

    <Fact>
    Public Sub DataLoggerWritesTheHeaderAndALineAStepAlsoWhenTheDataTurnsInvalid()
        ' GetTempFileName creates the file, and the delete below removes it, so the logger writes
        ' a new one.
        Dim LogFile As String = Path.GetTempFileName()
        Dim PageOptions As String = Path.Combine(Application.StartupPath, "401", "Register", "Data-Logger.txt")
        Directory.CreateDirectory(Path.GetDirectoryName(PageOptions))
        ' The page's option file is written first, so the page shows the single register
        ' OperationMode.
        File.WriteAllLines(PageOptions, {"0=OperationMode", "Comment="})
        File.Delete(LogFile)
        Using S As New DriveSession()
            S.Drive.ValueByName("OperationMode") = 3
            Dim Page As PageMonitorLogV3 = S.ShowPage(Of PageMonitorLogV3)()
            Page.TSMI_Properties.PerformClick()
            ' Single with Visible takes the logger that the properties click showed; two visible
            ' loggers would fail the test.
            Dim Logger As DialogLogger = Application.OpenForms.OfType(Of DialogLogger)().Single(Function(F) F.Visible)
            Logger.TB_FileName.Text = LogFile
            Logger.NUD_TimeStep.Value = 1
            Logger.CB_Run.Checked = True
            ' With a step of 1, about 2.5 s of running should give the steps 0:00:01 and 0:00:02,
            ' which carry the mode.
            S.Pump(2500)
            ' The drive goes away: the page shows no data, and the logger goes on writing.
            S.Drive.Stop()
            S.Pump(2000)
            Logger.CB_Run.Checked = False
            ' Closed by its title bar, the logger opens again.
            Logger.Close()
            ' Visible is checked on the old reference, so the closed dialog object itself must be
            ' shown again.
            Page.TSMI_Properties.PerformClick()
            Assert.True(Logger.Visible)
        End Using
        Dim Lines As String() = File.ReadAllLines(LogFile)
        Assert.Contains("OperationMode", Lines)
        Dim Steps As String() = Lines.Where(Function(L) L.StartsWith("0:00:0")).ToArray()
        ' Allowing 3 to 5 step lines absorbs timing spread over the roughly 4.5 s pumped in total.
        Assert.InRange(Steps.Length, 3, 5)
        Assert.StartsWith("0:00:01" & vbTab & "#3" & vbTab, Steps(0))
        ' A timestamp such as 0:00:04 takes 7 characters, so two tabs right after it mean an empty
        ' value on the last step, after the drive stopped.
        Assert.StartsWith(vbTab & vbTab, Steps.Last().Substring(7))
        File.Delete(LogFile)
        File.Delete(PageOptions)
        File.Delete(Path.Combine(Application.StartupPath, "DataLoggerDialog.txt"))
    End Sub

    <Fact>
    Public Sub XramPageMovesItsBlockByTheAddressDialogAndWritesAWordInHex()
        Using S As New DriveSession()
            S.Drive.XramValue(105) = &H1234
            Dim Page As PageMonitorXramV3 = S.ShowPage(Of PageMonitorXramV3)()
            UserHand.OnNextDialog(Of DialogXramAddress)(Sub(D)
                                                            ' [100] moves the block so rows 0 to 15 cover 100 to
                                                            ' 115, which puts address 105 in row 5.
                                                            D.TB_Data.Text = "[100]"
                                                            D.BN_Accept.PerformClick()
                                                        End Sub)
            DoubleClick(Page, C_PageMonitorBaseV3.ColIndex.Name, 0)
            Assert.Equal({"[100]", "[115]"}, {Cell(Page, 0, 0), Cell(Page, 15, 0)})
            ' 0x1234, set at address 105 before the page opened, shows in decimal as 4660.
            S.WaitFor(Function() Cell(Page, 5, 2) = "4660")

            Page.DGV_Register.ClearSelection()
            Page.DGV_Register.Rows(5).Selected = True
            Page.TSMI_UnitHex.PerformClick()
            S.WaitFor(Function() Cell(Page, 5, 2) = "1234")
            ' Because the row is now in hex, the typed ABCD is read as hex and written as 0xABCD.
            Edit(Of DialogRegisterValueNumber)(Page, "[105]", Sub(D) D.TB_Data.Text = "ABCD")
            S.WaitFor(Function() S.Drive.XramValue(105) = &HABCD)
        End Using
    End Sub

    <Fact>
    Public Sub FieldsDialogTakesATickAtOnceAndRewritesATypedNumberField()
        Dim Dic As New C_DictionaryApp()
        ' EN is bit 0 under mask 0001, MODE is a hex number field under mask 0F00, and OFF stands
        ' for the whole value 0.
        Dim Register As New C_DescriptionRegister(New C_CsvFields("300;VARUSR;INT16;RW;FIELDS;Test;;EN:Enable=0001:0001;MODE:Mode=0F00:x:hex;OFF:All off=0", ";"), Dic)
        Using D As New DialogRegisterValueFields()
            D.Configure(Dic, Register)
            D.Show()
            ' 0x301 sets EN's bit and puts 3 in MODE's nibble, so the first two rows are ticked
            ' and OFF is not.
            D.PreSelect(&H301)
            Assert.Equal({True, True, False}, D.DGV_List.Rows.Cast(Of DataGridViewRow)().Select(Function(R) CBool(R.Cells(0).Value)).ToArray())
            ' A number typed into the field is written back in the field's form.
            D.DGV_List.Rows(1).Cells(1).Value = "5"
            ' The typed 5 is rewritten as eight hex digits, and the selection becomes 0x500 with
            ' EN's bit 1 still set.
            Assert.Equal("00000005", D.DGV_List.Rows(1).Cells(1).Value)
            Assert.Equal(&H501, D.SelectionGet())
            ' A click that clears a tick counts at once.
            D.DGV_List.CurrentCell = D.DGV_List.Rows(0).Cells(0)
            UserHand.Raise(D.DGV_List, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
            ' Clearing EN's tick takes effect within the click, which drops bit 0 and leaves
            ' 0x500.
            Assert.Equal(&H500, D.SelectionGet())
            ' The whole-value option clears the number field's bits too.
            D.DGV_List.CurrentCell = D.DGV_List.Rows(2).Cells(0)
            UserHand.Raise(D.DGV_List, "OnCellContentClick", New DataGridViewCellEventArgs(0, 2))
            ' OFF clears MODE's nibble as well as EN's bit, so the value text reads 0000.
            Assert.Equal("0000", D.TB_Value.Text)
        End Using
        ' A register without fields gets one placeholder row; a click on its tick box keeps the value.
        Using D As New DialogRegisterValueFields()
            D.Configure(Dic, New C_DescriptionRegister(New C_CsvFields("301;VARUSR;INT16;RW;UNSIGNED;Plain", ";"), Dic))
            D.Show()
            D.PreSelect(5)
            D.DGV_List.CurrentCell = D.DGV_List.Rows(0).Cells(0)
            UserHand.Raise(D.DGV_List, "OnCellContentClick", New DataGridViewCellEventArgs(0, 0))
            Assert.Equal(5, D.SelectionGet())
        End Using
    End Sub

End Class
