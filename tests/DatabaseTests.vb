''' <summary>
''' The drive database shipped with the program, as the dictionary loads it once the drive is
''' recognised.
''' </summary>
Public Class DatabaseTests

    <Fact>
    Public Sub TheShippedFilesFillEveryTable()
        Using S As New DriveSession()
            Dim Dic As C_DictionaryApp = S.Form.Dic
            ' A floor of 150 registers shows that the shipped register file filled the table.
            Assert.True(Dic.GetRegisterDatas() > 150)
            ' Ready, an error and a limit in one status word.
            Dim Status As Integer = &H2900
            Assert.Equal("ERROR", Dic.RegisterByName("Status16.Drive").FieldValue2Text(Status))
            Assert.Contains("Parameter set inconsistent", Dic.GetErrorDescription("453", "ERROR"))
            ' A code with no entry of its own falls back to the text Generic Error.
            Assert.Equal("Generic Error", Dic.GetErrorDescription("FFF", "ERROR"))
            Assert.Equal("rpm", Dic.SiUnitBySplittedCode(2, 4).GetUnitText())
            Assert.True(Dic.FeedbackByInfo(3).IsLinear())
            Assert.True(Dic.FeedbackByInfo(1).IsRotary())
            Assert.Equal("Automatic commutation adjustment", Dic.JobModeByNumber(3, 1).GetName())
            ' Job mode 3 has an entry for sub-number 1 but none for 2, so that lookup gives an
            ' invalid entry.
            Assert.False(Dic.JobModeByNumber(3, 2).IsValid())
            ' System registers only at user level expert.
            Assert.True(Dic.NameIsInDataBase("SpeedCtrlGainP", False))
            Assert.Equal("Scaling/Position", S.ShowPage(Of PageScalePosition)().GetPageName())
        End Using
    End Sub

    <Fact>
    Public Sub AMalformedRegisterLineIsNotLoaded()
        ' The shipped usr tree is copied to a fresh temporary folder, so the lines appended below
        ' leave the shipped file untouched.
        Dim Dir As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString())
        Dim Source As String = Path.Combine(Application.StartupPath, "usr")
        For Each FilePath As String In Directory.GetFiles(Source, "*", SearchOption.AllDirectories)
            ' Cutting off the source folder's length plus one separator leaves the path relative
            ' to usr, which is then rebuilt under the copy.
            Dim Target As String = Path.Combine(Dir, "usr", FilePath.Substring(Source.Length + 1))
            Directory.CreateDirectory(Path.GetDirectoryName(Target))
            File.Copy(FilePath, Target)
        Next
        ' One appended line has an address that is not a number, and the other has no name field.
        File.AppendAllText(Path.Combine(Dir, "usr", "401", "RegUB0000.csv"), _
            "x7G0;VARUSR;INT16;RO;UNSIGNED;Broken" & vbLf & "900;VARUSR;INT16;RO;UNSIGNED" & vbLf)
        Using S As New DriveSession("standard", Dir)
            Assert.False(S.Form.Dic.NameIsInDataBase("Broken", True))
            Assert.False(S.Form.Dic.AddressIsInDataBase(900, True))
            ' The bad lines are skipped without stopping the load, so the registers ahead of them
            ' stay loaded.
            Assert.True(S.Form.Dic.NameIsInDataBase("Control", False))
            ' System registers stay hidden below user level expert.
            Assert.False(S.Form.Dic.NameIsInDataBase("SpeedCtrlGainP", False))
        End Using
    End Sub

End Class
