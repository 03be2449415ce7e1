''' <summary>
''' The CAN PDO mapping page against the stand-in, and the byte choice bits of its mapping words.
''' </summary>
Public Class CanMappingTests

    <Fact>
    Public Sub MapsARegisterToAByteOfTheChosenSetAndRemaps()
        Using S As New DriveSession()
            Dim Page As PageCanEvtezaMapping = S.ShowPage(Of PageCanEvtezaMapping)()
            ' Choosing transmit set 1 makes the byte buttons edit the PdoT1 words, and the pump
            ' lets the page take that choice before the click.
            Page.RB_Transmit1.PerformClick()
            S.Pump(200)
            ' The handler is registered before the click that opens the dialog, so it is in place
            ' to pick SerialNumber and accept.
            UserHand.OnNextDialog(Of DialogRegisterDescription)(Sub(D)
                                                                    D.TB_Pattern.Text = "SerialNumber"
                                                                    D.BN_Accept.PerformClick()
                                                                End Sub)
            Page.BN_PDOxB0.PerformClick()
            Dim Word As Integer = S.Reg("PdoT1Byte_0")
            ' A fresh mapping writes the bare register address with no byte choice bits, flags
            ' that a remap is needed and shows the register name on the button.
            S.WaitFor(Function() S.Drive.Value(Word) = S.Reg("SerialNumber") AndAlso Page.LB_NeedReMap.Visible _
                AndAlso Page.BN_PDOxB0.Text = "SerialNumber")

            ' Choice 2 is 2 shifted left by 14, which is &H8000, set on top of the unchanged
            ' address bits.
            UserHand.Choose(Page.DDB_PDOxB0, 2)
            S.WaitFor(Function() S.Drive.Value(Word) = (&H8000 Or S.Reg("SerialNumber")))
            ' Only the transmit set was edited, so the receive word for the same byte stays 0.
            Assert.Equal(0, S.Drive.ValueByName("PdoR1Byte_0"))

            Page.BN_Remap.PerformClick()
            S.WaitFor(Function() S.Drive.ValueByName("ParamControl") = NbServer.DriveServer.PR_DONE AndAlso Not Page.LB_NeedReMap.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub ByteChoiceBitsPickTheByteAndOffClearsTheWord()
        Using S As New DriveSession()
            Dim Page As PageCanEvtezaMapping = S.ShowPage(Of PageCanEvtezaMapping)()
            ' Bits 14-15 choose the byte: byte 2 of a 32-bit register, and byte 2 of a 16-bit one is "Off".
            S.Drive.ValueByName("PdoR1Byte_1") = &H8000 Or S.Reg("SerialNumber")
            S.Drive.ValueByName("PdoR1Byte_2") = &H8000 Or S.Reg("AsDefSpeed")
            S.WaitFor(Function() CStr(Page.DDB_PDOxB1.SelectedItem) = "--B-" AndAlso Page.DDB_PDOxB1.Enabled _
                AndAlso CStr(Page.DDB_PDOxB2.SelectedItem) = "Off" AndAlso Not Page.DDB_PDOxB2.Enabled)

            ' A new byte keeps the address bits; "Off" writes 0.
            UserHand.Choose(Page.DDB_PDOxB1, 3)
            ' Choice 3 is 3 shifted left by 14, which is &HC000, so both choice bits are now set
            ' above the same address.
            S.WaitFor(Function() S.Drive.ValueByName("PdoR1Byte_1") = (&HC000 Or S.Reg("SerialNumber")))
            UserHand.Choose(Page.DDB_PDOxB1, 4)
            S.WaitFor(Function() S.Drive.ValueByName("PdoR1Byte_1") = 0)
        End Using
    End Sub

End Class
