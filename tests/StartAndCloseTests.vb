Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' Start and close: the working folder is installed, checked and updated from the shipped files,
''' the analyzer is checked, and the state is saved on close and restored on the next start.
''' </summary>
Public Class StartAndCloseTests

    ''' <summary>
    ''' The version stamp's second line holds the version, as the reads of index 1 below show.
    ''' </summary>
    Private Shared ReadOnly VersionFile As String = Path.Combine(WorkingDir, "Version.Inf")

    <Fact>
    Public Sub FirstStartInstallsTheWorkingFolderAndChecksTheAnalyzerWithoutWarning()
        ' Deleting the working folder makes the start install it from the shipped files. No
        ' answers are passed to Start, matching the test's claim that the start shows no warning.
        ' The enabled auto-gain option is checked as the sign that the analyzer check passed.
        If Directory.Exists(WorkingDir) Then Directory.Delete(WorkingDir, True)
        Dim Main As Form1 = Start()
        Assert.True(File.Exists(Path.Combine(WorkingDir, "Delay_Uplink.set")))
        Assert.Equal("1.3.5", File.ReadAllLines(VersionFile)(1))
        Assert.True(Main.AutoGainRadioButton.Enabled)
        Discard(Main)
    End Sub

    <Fact>
    Public Sub AChangedShippedFileIsRestoredAndAnOlderVersionAsksToUpdate()
        ' A first start and discard makes sure the folder is installed and current before the test
        ' changes files.
        Discard(Start())
        Dim Setup As String = Path.Combine(WorkingDir, "LoopCal.SET")
        Dim Shipped As String = File.ReadAllText(Setup)
        ' The appended line changes a shipped setup. The next start reports it as modified, Yes is
        ' answered, and the file must be back to its shipped text.
        File.AppendAllText(Setup, "*RST" & vbCrLf)
        Dim Main As Form1 = Start(UI.Press("Yes"))
        Assert.Contains("Modified File", UI.Seen(0))
        Discard(Main)
        Assert.Equal(Shipped, File.ReadAllText(Setup))

        ' A stamp with an older version makes the start ask to update. Yes must restore the
        ' changed setup and rewrite the stamp.
        File.WriteAllLines(VersionFile, {"UPV_1GA62_VER", "1.0.0"})
        File.AppendAllText(Setup, "*RST" & vbCrLf)
        Main = Start(UI.Press("Yes"))
        Assert.Contains("Do you want to update", UI.Seen(0))
        Discard(Main)
        Assert.Equal(Shipped, File.ReadAllText(Setup))
        Assert.Equal("1.3.5", File.ReadAllLines(VersionFile)(1))

        ' A stamp cut short is reported; the update then writes a whole one.
        File.WriteAllLines(VersionFile, {"UPV_1GA62_VER"})
        ' Answers are used in the order the dialogs appear: OK for the read error, then Yes for
        ' the update question.
        Main = Start(UI.Press("OK"), UI.Press("Yes"))
        Assert.Contains("Error while reading version file.", UI.Seen(0))
        Assert.Contains("Do you want to update", UI.Seen(1))
        Discard(Main)
        Assert.Equal("1.3.5", File.ReadAllLines(VersionFile)(1))
    End Sub

    Private Shared Function ClipboardProfile(Optional ByVal NewProfile As String = Nothing) As String
        ' The profile is set in one session. The query ends in "?", so SendToAnalyzer returns its
        ' reply.
        If NewProfile IsNot Nothing Then SendToAnalyzer("SYSTem:PROFile:CLIPboard '" & NewProfile & "'")
        Return SendToAnalyzer("SYSTem:PROFile:CLIPboard?")
    End Function

    <Fact>
    Public Sub CloseRestoresTheClipboardProfileAndSavesTheStateThatTheNextStartShows()
        File.Delete(Path.Combine(WorkingDir, "setup.set"))
        Dim Main As Form1 = Start()
        Dim Profile As String = ClipboardProfile()
        ' The clipboard profile is changed while the window is open. Close must set back the
        ' profile read at the start.
        Assert.NotEqual(Profile, ClipboardProfile(Path.Combine(WorkingDir, "SmallHardcopy.gpf")))
        UI.Run(Sub()
                   Main.RepetitionNumericUpDown.Value = 7
                   Main.dBFSUpDown1.Value = -12.5D
                   ' Values go by column position in the Signal table: No, Select, Name, Length,
                   ' Level, an empty column, and FolderPath.
                   CType(Main.SignalDataGrid.DataSource, DataView).Table.Rows.Add(1, True, "speech", 2.5, -6.0, DBNull.Value, WorkingDir)
                   ' Saved under a culture that writes decimals with a comma; as in PathTabTests.Press,
                   ' the culture set here lasts for this call only.
                   Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                   ' CloseButton runs the full close sequence, unlike Discard, so the state is
                   ' saved to data.xml.
                   Main.CloseButton.PerformClick()
               End Sub)
        Assert.Equal(Profile, ClipboardProfile())
        Assert.True(File.Exists(Path.Combine(WorkingDir, "data.xml")))
        Main = Start()
        Assert.Equal(7D, Main.RepetitionNumericUpDown.Value)
        Assert.Equal(-12.5D, Main.dBFSUpDown1.Value)
        Assert.Equal("", Main.DecoderCalValueTextBox1.Text)
        Assert.Equal("speech", CType(Main.SignalDataGrid.DataSource, DataView)(0)("Name"))
        Discard(Main)
        ' data.xml is removed so that later starts do not load the state this test saved.
        File.Delete(Path.Combine(WorkingDir, "data.xml"))
    End Sub

End Class
