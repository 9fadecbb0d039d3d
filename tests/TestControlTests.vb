Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' The Test Control tab: the signal list kept through its buttons and menu items, and the
''' speech-quality runs on the marked, the selected and all signals against the analyzer stand-in.
''' </summary>
Public Class TestControlTests

    ''' <summary>
    ''' The folder is fixed and shared by these tests. It is never deleted; files in it are
    ''' overwritten by name.
    ''' </summary>
    Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "TestControlTests")

    ''' <summary>A wav of Seconds of seeded noise at 48 kHz, named Name.wav.</summary>
    Private Shared Function MakeWav(ByVal Name As String, ByVal Seconds As Double) As String
        Directory.CreateDirectory(Folder)
        Dim FileName As String = Path.Combine(Folder, Name & ".wav")
        ' The seed is the name's length, so a name always gives the same samples, and names of
        ' equal length give identical noise: Alpha and Gamma (5 letters) match, while Beta (4)
        ' differs.
        Dim Noise As New Random(Name.Length)
        ' Seconds × 48000 samples, with the upper bound one less than the count: 1 s gives 48000
        ' samples and 0.5 s gives 24000.
        Dim Samples(CInt(Seconds * 48000) - 1) As Double
        For n As Integer = 0 To Samples.Length - 1
            ' NextDouble lies in [0, 1), so every sample falls in [-0.25, 0.25).
            Samples(n) = 0.5 * (Noise.NextDouble() - 0.5)
        Next
        WaveFile.Write(FileName, Samples)
        Return FileName
    End Function

    ''' <summary>The answers of the Signal dialog: browse to Wav, set the level, OK.</summary>
    Private Shared Function SignalDialog(ByVal Wav As String, ByVal Level As Decimal) As Action(Of Form)()
        ' The answers are used in order. The Signal dialog is filled, and its Browse click opens a
        ' file dialog answered by the second answer, Choose(Wav). The level is set after the file
        ' is chosen, then OK closes the dialog.
        Return {UI.Fill(Of Signal)(Sub(d)
                                       d.BrowseButton.PerformClick()
                                       d.Level = Level
                                       d.OK_Button.PerformClick()
                                   End Sub), UI.Choose(Wav)}
    End Function

    ''' <summary>Starts the program on the Test Control tab with an empty signal list and adds the named signals.</summary>
    Private Shared Function StartWith(ByVal ParamArray Names() As String) As Form1
        Dim Main As Form1 = Start()
        ' A button clicks only while its tab shows.
        UI.Run(Sub() Main.TabControl1.SelectedIndex = 5)
        ' Clearing the list is confirmed with OK, so each test starts from an empty list whatever
        ' an earlier close saved.
        UI.Run(Sub() Main.MenuItem17.PerformClick(), UI.Press("OK"))
        For Each Name As String In Names
            UI.Run(Sub() Main.AddButton.PerformClick(), SignalDialog(MakeWav(Name, 1), -10D))
        Next
        Return Main
    End Function

    Private Shared Function Signals(ByVal Main As Form1) As DataView
        Return CType(Main.SignalDataGrid.DataSource, DataView)
    End Function

    Private Shared Function Names(ByVal Main As Form1) As String
        Dim List As New List(Of String)
        For Each Row As DataRowView In Signals(Main)
            ' No and Name are joined without a separator, so the list reads like "1Alpha,2Beta".
            List.Add(Row("No") & Row("Name"))
        Next
        Return String.Join(",", List)
    End Function

    Private Shared Function Table(ByVal Main As Form1, ByVal Name As String) As DataTable
        Return CType(Main.ResultsDataGrid.DataSource, TableCollection).Tables(Name)
    End Function

    <Fact>
    Public Sub AddEditMoveAndRemoveTheMarkedSignal()
        Dim Main As Form1 = StartWith("Alpha")
        Try
            UI.Run(Sub() Main.MenuItem9.PerformClick(), SignalDialog(MakeWav("Beta", 0.5), -20D))
            Assert.Equal("1Alpha,2Beta", Names(Main))
            ' Beta has 24000 samples at 48 kHz, which is 0.5 s, compared to 3 decimals.
            Assert.Equal(0.5, CDbl(Signals(Main)(1)("Length")), 3)
            Assert.Equal(Folder, Signals(Main)(1)("FolderPath"))

            UI.Run(Sub() Main.SignalDataGrid.CurrentRowIndex = 1)
            ' Beta is the last of two rows, so it can move up but not down.
            Assert.True(Main.UpButton.Enabled)
            Assert.False(Main.DownButton.Enabled)
            UI.Run(Sub() Main.EditButton.PerformClick(), UI.Fill(Of Signal)(Sub(d)
                                                                                   d.Level = -5
                                                                                   d.OK_Button.PerformClick()
                                                                               End Sub))
            Assert.Equal(-5.0, CDbl(Signals(Main)(1)("Level")))

            ' Beta moves up and stays marked; the view now shows it first, the table second.
            UI.Run(Sub() Main.UpButton.PerformClick())
            Assert.Equal("1Beta,2Alpha", Names(Main))
            Assert.Equal(0, Main.SignalDataGrid.CurrentRowIndex)
            Assert.False(Main.UpButton.Enabled)
            Assert.True(Main.DownButton.Enabled)
            ' MenuItem13 moves the marked Beta back down. MenuItem12 then moves it up once more,
            ' so Beta is the marked row again when Remove is pressed.
            UI.Run(Sub() Main.MenuItem13.PerformClick())
            Assert.Equal("1Alpha,2Beta", Names(Main))
            UI.Run(Sub() Main.MenuItem12.PerformClick())

            ' Remove asks first, naming the signal in quotes. OK confirms, leaving Alpha alone.
            UI.Run(Sub() Main.RemoveButton.PerformClick(), UI.Press("OK"))
            Assert.Contains("'Beta'", UI.Seen(0))
            Assert.Equal("1Alpha", Names(Main))
        Finally
            Discard(Main)
        End Try
    End Sub

    <Fact>
    Public Sub SelectDeselectAndRemoveSelectedOrAllSignals()
        Dim Main As Form1 = StartWith("Alpha", "Beta", "Gamma")
        Try
            ' MenuItem22 unticks every row. Removing the selected rows with none ticked shows the
            ' error message, and the list stays as it was.
            UI.Run(Sub() Main.MenuItem22.PerformClick())
            UI.Run(Sub() Main.MenuItem23.PerformClick(), UI.Press("OK"))
            Assert.Contains("Error deleting selected table rows.", UI.Seen(0))
            Assert.Equal("1Alpha,2Beta,3Gamma", Names(Main))

            ' MenuItem21 ticks every row and Beta is then unticked. Removing the ticked rows drops
            ' Alpha and Gamma, Beta is renumbered 1, and a single row disables both move buttons.
            UI.Run(Sub() Main.MenuItem21.PerformClick())
            UI.Run(Sub() Signals(Main)(1)("Select") = False)
            UI.Run(Sub() Main.MenuItem23.PerformClick())
            Assert.Equal("1Beta", Names(Main))
            Assert.False(Main.UpButton.Enabled)
            Assert.False(Main.DownButton.Enabled)

            UI.Run(Sub() Main.MenuItem17.PerformClick(), UI.Press("Cancel"))
            Assert.Equal("1Beta", Names(Main))
            UI.Run(Sub() Main.MenuItem17.PerformClick(), UI.Press("OK"))
            Assert.Equal("", Names(Main))
        Finally
            Discard(Main)
        End Try
    End Sub

    <Fact>
    Public Sub SaveThenLoadAndAppendTheSignalList()
        Dim List As String = Path.Combine(Folder, "list.sgn")
        ' The list file from an earlier run is removed so the save writes a new one. File.Delete
        ' does nothing if the file is absent.
        File.Delete(List)
        Dim Main As Form1 = StartWith("Alpha", "Beta")
        Try
            UI.Run(Sub() Main.MenuItem18.PerformClick(), UI.Choose(List))
            UI.Run(Sub() Main.MenuItem17.PerformClick(), UI.Press("OK"))
            ' Load asks first; OK confirms replacing the list before the file is chosen. Append
            ' adds the saved rows numbered on as 3 and 4.
            UI.Run(Sub() Main.MenuItem19.PerformClick(), UI.Press("OK"), UI.Choose(List))
            Assert.Equal("1Alpha,2Beta", Names(Main))
            Assert.Equal(Folder, Signals(Main)(1)("FolderPath"))
            UI.Run(Sub() Main.MenuItem20.PerformClick(), UI.Choose(List))
            Assert.Equal("1Alpha,2Beta,3Alpha,4Beta", Names(Main))
            Assert.True(Main.DownButton.Enabled)
        Finally
            Discard(Main)
        End Try
    End Sub

    ''' <summary>The run settings these tests rely on (others may have saved theirs).</summary>
    Private Shared Sub RunSettings(ByVal Main As Form1, ByVal Repetitions As Integer)
        ' Nothing is ignored, so every run counts in the statistics, and all paths are unticked so
        ' only what a test ticks is measured.
        Main.RepetitionNumericUpDown.Value = Repetitions
        Main.IgnoreHighestNumericUpDown.Value = 0
        Main.IgnoreLowestNumericUpDown.Value = 0
        Main.AutoGainRadioButton.Checked = True
        Main.MinLevelCheckBox.Checked = False
        Main.StoreCheckBox.Checked = False
        Main.ToResultsCheckBox.Checked = False
        For Each Box As CheckBox In {Main.UplinkCheckBox, Main.DownlinkCheckBox, Main.NetLoopCheckBox, Main.MobileLoopCheckBox}
            Box.Checked = False
        Next
    End Sub

    ''' <summary>Rows of the table from index From on.</summary>
    Private Shared Function NewRows(ByVal Main As Form1, ByVal Name As String, ByVal From As Integer) As List(Of DataRow)
        Dim Rows As New List(Of DataRow)
        Dim All As DataTable = Table(Main, Name)
        ' From is the row count taken before a run. Rows from that index on are the ones the run
        ' appended.
        For i As Integer = From To All.Rows.Count - 1
            Rows.Add(All.Rows(i))
        Next
        Return Rows
    End Function

    <Fact>
    Public Sub RunMarkedWithNoPathAsksAndMeasuresWithTheLoadedSetupAndStoresTheDegradedSignals()
        Dim Degraded As String = Path.Combine(Folder, "Degraded")
        If Directory.Exists(Degraded) Then Directory.Delete(Degraded, True)
        Dim Main As Form1 = StartWith("Alpha", "Beta")
        Try
            ' The setup is loaded straight into the analyzer, because with no path ticked the run
            ' measures with the analyzer's current setup.
            SendToAnalyzer("MMEMory:LOAD:STATe '" & Path.Combine(WorkingDir, "SpeechAnalysis_AD.set") & "'")
            Dim Results As Integer = Table(Main, "Result").Rows.Count
            Dim Statistics As Integer = Table(Main, "Statistics").Rows.Count
            UI.Run(Sub()
                       RunSettings(Main, 2)
                       Main.StoreCheckBox.Checked = True
                       Main.ToResultsCheckBox.Checked = True
                       Main.SignalDataGrid.CurrentRowIndex = 1
                       Main.DegradedBrowseButton.PerformClick()
                   End Sub, UI.Choose(Degraded))
            Assert.Equal(Degraded, Main.DegradedFolderTextBox.Text)

            ' The first Yes answers the question that no path is selected. The second answers a
            ' message naming the degraded folder.
            UI.Run(Sub() Main.MarkedButton.PerformClick(), UI.Press("Yes"), UI.Press("Yes"))
            Assert.Contains("No path selected.", UI.Seen(0))
            Assert.Contains(Degraded, UI.Seen(1))
            Dim Rows As List(Of DataRow) = NewRows(Main, "Result", Results)
            Assert.Equal(2, Rows.Count)
            For Each Row As DataRow In Rows
                Assert.Equal("Beta", Row("Signal"))
                Assert.InRange(CDbl(Row("MOS")), 1.0, 5.0)
            Next
            ' The first run's elapsed time is 0 and the second's is larger, so the time is counted
            ' from the first run.
            Assert.Equal(0.0, CDbl(Rows(0)("ElapsedTime")))
            Assert.True(CDbl(Rows(1)("ElapsedTime")) > 0)
            Dim Statistic As DataRow = NewRows(Main, "Statistics", Statistics).Single()
            Assert.Equal("Beta", Statistic("Signal"))
            ' With no run ignored, the average is the plain mean of the two MOS values, compared
            ' to 6 decimals.
            Assert.Equal((CDbl(Rows(0)("MOS")) + CDbl(Rows(1)("MOS"))) / 2, CDbl(Statistic("MOSAverage")), 6)
            Assert.True(File.Exists(Path.Combine(Degraded, "Beta_1.wav")))
            Assert.True(File.Exists(Path.Combine(Degraded, "Beta_2.wav")))
            ' With the results option ticked, the run ends on tab 6, the Results tab.
            Assert.Equal(6, Main.TabControl1.SelectedIndex)

            ' MenuItem14 asks a question. Answering No must add no result rows, so the count stays
            ' at the 2 rows added above.
            UI.Run(Sub() Main.MenuItem14.PerformClick(), UI.Press("No"))
            Assert.Equal(Results + 2, Table(Main, "Result").Rows.Count)
        Finally
            SendToAnalyzer("*RST")
            Discard(Main)
        End Try
    End Sub

    ''' <summary>
    ''' Ticks the uplink path after typing its calibration values (the saves cancelled) and choosing
    ''' the shipped speech analysis setup as the uplink setup.
    ''' </summary>
    Private Shared Sub TickUplink(ByVal Main As Form1)
        ' Tab 0 holds the uplink calibration buttons. Each value entry is followed by a save
        ' dialog, answered with Cancel.
        UI.Run(Sub() Main.TabControl1.SelectedIndex = 0)
        For Each Entry As Button In {Main.MobileInCalEnterButton1, Main.DecoderCalEnterButton1}
            ' The mobile input value is 50 and the decoder value 500; both are in mV, as the
            ' variable name says.
            Dim mV As String = If(Entry Is Main.MobileInCalEnterButton1, "50", "500")
            UI.Run(Sub() Entry.PerformClick(), UI.Fill(Of ValueEntry)(Sub(d)
                                                                          d.ValueTextBox.Text = mV
                                                                          d.OK_Button.PerformClick()
                                                                      End Sub), UI.Answer(DialogResult.Cancel))
        Next
        UI.Run(Sub()
                   Main.GenFiltCheckBox.Checked = False
                   Main.UplinkSetupTextBox.Text = Path.Combine(WorkingDir, "SpeechAnalysis_AD.set")
                   Main.TabControl1.SelectedIndex = 5
                   Main.UplinkCheckBox.Checked = True
               End Sub)
    End Sub

    <Fact>
    Public Sub RunSelectedAndAllLoadTheUplinkSetupAndAddAStatisticsRowPerSignalAndOneCombined()
        Dim Main As Form1 = StartWith("Alpha", "Beta", "Gamma")
        Try
            UI.Run(Sub() RunSettings(Main, 1))
            TickUplink(Main)
            ' A Select cell left empty (the grid's third click) counts as not selected.
            UI.Run(Sub() Signals(Main)(1)("Select") = DBNull.Value)
            Dim Results As Integer = Table(Main, "Result").Rows.Count
            Dim Statistics As Integer = Table(Main, "Statistics").Rows.Count
            SendToAnalyzer("*RST")
            UI.Run(Sub() Main.SelectedButton.PerformClick())
            ' The uplink setup was loaded with the typed mobile input value as the reference.
            Assert.Equal(0.05, Val(SendToAnalyzer("SOURce:VOLTage:REFerence?")), 6)
            Dim Rows As List(Of DataRow) = NewRows(Main, "Statistics", Statistics)
            Assert.Equal({"Alpha", "Gamma", "2 signals average"}, Rows.Select(Function(r) CStr(r("Signal"))))
            For Each Row As DataRow In NewRows(Main, "Result", Results)
                Assert.Equal("Uplink", Row("Direction"))
                Assert.InRange(CDbl(Row("MOS")), 1.0, 5.0)
                ' AvgDelay is expected as UplinkDelay divided by 48, the samples per millisecond
                ' at the 48 kHz rate that MakeWav writes.
                Assert.Equal(Measurement.UplinkDelay / 48.0, CDbl(Row("AvgDelay")), 3)
            Next

            Statistics = Table(Main, "Statistics").Rows.Count
            ' The statistics count is read again so only the rows of the run-all pass are checked.
            ' That pass includes Beta and a three-signal average.
            UI.Run(Sub() Main.MenuItem16.PerformClick())
            Rows = NewRows(Main, "Statistics", Statistics)
            Assert.Equal({"Alpha", "Beta", "Gamma", "3 signals average"}, Rows.Select(Function(r) CStr(r("Signal"))))
            Assert.Equal(Rows(0)("SignalAverageIdentifier"), Rows(2)("SignalAverageIdentifier"))
        Finally
            SendToAnalyzer("*RST")
            Discard(Main)
        End Try
    End Sub

    <Fact>
    Public Sub RunAllOverTwoPathsLinksEachStatisticsRowToItsOwnResults()
        Dim Main As Form1 = StartWith("Alpha", "Beta")
        Try
            UI.Run(Sub() RunSettings(Main, 2))
            TickUplink(Main)
            UI.Run(Sub()
                       ' Tab 3 holds the mobile-loop calibration. 200 is entered for the encoder
                       ' and the save that follows is cancelled.
                       Main.TabControl1.SelectedIndex = 3
                       Main.EncoderCalEnterButton2.PerformClick()
                   End Sub, UI.Fill(Of ValueEntry)(Sub(d)
                                                       d.ValueTextBox.Text = "200"
                                                       d.OK_Button.PerformClick()
                                                   End Sub), UI.Answer(DialogResult.Cancel))
            UI.Run(Sub()
                       Main.MobileLoopSetupTextBox.Text = Path.Combine(WorkingDir, "SpeechAnalysis_AD.set")
                       Main.TabControl1.SelectedIndex = 5
                       Main.MobileLoopCheckBox.Checked = True
                   End Sub)
            Dim Statistics As Integer = Table(Main, "Statistics").Rows.Count
            UI.Run(Sub() Main.AllButton.PerformClick())
            Dim Rows As List(Of DataRow) = NewRows(Main, "Statistics", Statistics)
            ' Each of the two ticked paths adds a row per signal followed by the average row.
            Assert.Equal({"Alpha", "Beta", "2 signals average", "Alpha", "Beta", "2 signals average"}, Rows.Select(Function(r) CStr(r("Signal"))))
            For Each Row As DataRow In Rows
                Dim Results() As DataRow = Row.GetChildRows("StatisticsResult")
                ' Average rows have no results of their own through the relation. Each signal row
                ' must find its 2 runs with the same signal and direction, not the other path's.
                If CStr(Row("Signal")).EndsWith("average") Then
                    Assert.Empty(Results)
                Else
                    Assert.Equal(2, Results.Length)
                    Assert.All(Results, Sub(r) Assert.Equal({Row("Signal"), Row("Direction")}, {r("Signal"), r("Direction")}))
                End If
            Next
        Finally
            SendToAnalyzer("*RST")
            Discard(Main)
        End Try
    End Sub

    ''' <summary>A left click at X, Y on the control, as the mouse gives it.</summary>
    Private Shared Sub Click(ByVal Target As Control, ByVal X As Integer, ByVal Y As Integer)
        ' OnMouseDown and OnMouseUp are protected, so they are invoked by reflection. A press and
        ' release at the same point act as a left click on the grid.
        Dim Args As New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
        For Each Name As String In {"OnMouseDown", "OnMouseUp"}
            Target.GetType().GetMethod(Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
        Next
    End Sub

    <Fact>
    Public Sub AStoredResultOpenedInTheResultsGridIsAnalyzedAsTheRunMeasuredIt()
        Dim Main As Form1 = StartWith("Alpha")
        Try
            UI.Run(Sub() RunSettings(Main, 2))
            TickUplink(Main)
            ResultsTabTests.Empty(Main)
            UI.Run(Sub()
                       Main.StoreCheckBox.Checked = True
                       Main.DegradedFolderTextBox.Text = Path.Combine(Folder, "Degraded")
                       Main.ToResultsCheckBox.Checked = True
                       Main.MarkedButton.PerformClick()
                   End Sub, UI.Press("Yes"))
            Dim Grid As DataGrid = Main.ResultsDataGrid
            Dim Marked As DataRow = Nothing
            ' The expander in the statistics row's header, then the relation's link below the row.
            UI.Run(Sub()
                       ' X - 4 falls just left of the first cell, in the row header where the
                       ' expander sits. Row.Bottom + 4 falls just below the row, where the
                       ' expanded relation link shows.
                       Dim Row As Rectangle = Grid.GetCellBounds(0, 0)
                       Click(Grid, Row.X - 4, Row.Y + Row.Height \ 2)
                       Click(Grid, Row.X + 8, Row.Bottom + 4)
                       Grid.CurrentRowIndex = 1
                       ' After the navigation the grid shows the child rows. The current row is
                       ' read through the BindingContext for the grid's DataSource and DataMember.
                       Marked = CType(Grid.BindingContext(Grid.DataSource, Grid.DataMember).Current, DataRowView).Row
                   End Sub)
            Assert.Equal("Alpha", Marked("Signal"))
            ' Both items are enabled only while a result row is marked in the child view. After
            ' NavigateBack both must be disabled.
            Assert.True(Main.MenuItem27.Enabled And Main.MenuItem45.Enabled)
            Dim MOS, Delay As String
            UI.Run(Sub() Main.MenuItem45.PerformClick(), UI.Fill(Of Analysis)(Sub(Window)
                                                                                    MOS = Window.MOSTextBox.Text
                                                                                    Delay = Window.DelayTextBox.Text
                                                                                    Window.Close()
                                                                                End Sub))
            Assert.InRange(Val(MOS), 4.0, 5.0)
            ' The analyzed delay must lie within 3 of the AvgDelay the run stored for that result.
            Assert.InRange(Val(Delay), CDbl(Marked("AvgDelay")) - 3, CDbl(Marked("AvgDelay")) + 3)
            UI.Run(Sub() Grid.NavigateBack())
            Assert.False(Main.MenuItem27.Enabled Or Main.MenuItem45.Enabled)
        Finally
            SendToAnalyzer("*RST")
            Discard(Main)
        End Try
    End Sub

    <Fact>
    Public Sub CancelInTheMeasuringWindowAbortsTheRun()
        Dim Main As Form1 = StartWith("Alpha", "Beta")
        Try
            SendToAnalyzer("MMEMory:LOAD:STATe '" & Path.Combine(WorkingDir, "SpeechAnalysis_AD.set") & "'")
            Dim Results As Integer = Table(Main, "Result").Rows.Count
            Dim Statistics As Integer = Table(Main, "Statistics").Rows.Count
            ' The watch starts before the run. The timer presses Cancel in the first visible
            ' Measuring window, which is kept in Cancelled.
            CancelMeasuring()
            UI.Run(Sub()
                       RunSettings(Main, 5)
                       Main.AllButton.PerformClick()
                   End Sub, UI.Press("Yes"))
            ' Cancelled set and hidden shows the timer found the window and Cancel closed it.
            Assert.NotNull(Cancelled)
            Assert.False(Cancelled.Visible)
            ' Alpha is stopped before its statistics and Beta is not measured.
            Assert.Equal(Statistics, Table(Main, "Statistics").Rows.Count)
            Assert.DoesNotContain(NewRows(Main, "Result", Results), Function(r) r("Signal") = "Beta")
        Finally
            SendToAnalyzer("*RST")
            Discard(Main)
        End Try
    End Sub

End Class
