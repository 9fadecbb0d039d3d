Imports System.Collections.Generic
Imports System.Linq
Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' The Results tab's buttons and context-menu items on results of runs against the analyzer
''' stand-in: export, clear, save and load, select all, the report header, and playing the
''' degraded signal of the marked result (TestControlTests analyzes one).
''' </summary>
Public Class ResultsTabTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so each test has its own window and its own empty
    ''' temporary folder, and Dispose removes both.
    ''' </summary>
    Private ReadOnly Main As Form1 = Start()
    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())

    ''' <summary>
    ''' The Results tab is selected because a button acts only while its tab shows.
    ''' </summary>
    Public Sub New()
        Empty(Main)
        UI.Run(Sub() Main.TabControl1.SelectedTab = Main.TabPage6)
        Directory.CreateDirectory(Folder)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Discard(Main)
        Directory.Delete(Folder, True)
    End Sub

    ''' <summary>Clears the results that an earlier close left in the working folder's data.</summary>
    Friend Shared Sub Empty(ByVal Main As Form1)
        ' Both tables are reached through the DataSet of the Statistics table the grid is bound
        ' to. This runs on the UI thread because the grid shows these tables.
        UI.Run(Sub()
                   Statistics(Main).DataSet.Tables("Result").Clear()
                   Statistics(Main).Clear()
               End Sub)
    End Sub

    Friend Shared Function Statistics(ByVal Main As Form1) As DataTable
        ' The grid's DataSource is the TableCollection the window works on, so changes made
        ' through this table show in Form1 and in its reports.
        Return CType(Main.ResultsDataGrid.DataSource, TableCollection).Tables("Statistics")
    End Function

    ''' <summary>
    ''' Measures the signal Name (the shipped CSS 32k signal under that name) Runs times on the
    ''' stand-in's uplink path and adds the result rows and their statistics row, identified by Name,
    ''' to Main's tables as Run Marked does; the degraded signals are stored in Degraded if given.
    ''' </summary>
    Friend Shared Sub Measure(ByVal Main As Form1, ByVal Name As String, ByVal Runs As Integer, Optional ByVal Degraded As String = "")
        ' The shipped wav is copied under Name so the signal column and the identifier both read
        ' Name. The copy is kept after the call, while the two-line setup file written next is
        ' deleted at the end.
        Dim Data As DataSet = Statistics(Main).DataSet
        Dim Signal As String = Path.Combine(Path.GetTempPath(), Name & ".wav")
        Dim Setup As String = Path.GetTempFileName()
        ' Overwrite is on because the same names are measured again by later tests.
        File.Copy(Path.Combine(WorkingDir, "CSS_32k_48kHz.wav"), Signal, True)
        File.WriteAllLines(Setup, {"SOURce:FUNCtion PLAY", "SENSe:FUNCtion POLQa"})
        UI.Run(Sub()
                   Dim Calib As New CMUCalFunctions
                   Dim Direction As String = Nothing
                   Dim NewRows() As DataRow = Nothing
                   Calib.ResultTable = Data.Tables("Result")
                   UPVRemote.ResetUPVErrorInfo()
                   UPVRemote.InitiateUpx("localhost")
                   ' The analyzer session opened just before stays open through the runs. It is
                   ' closed before the statistics, which work only on the tables.
                   Calib.LoadSetup(1, 2, Measurement.MobileInFullScale, Measurement.DecoderFullScale, Setup, Signal, -10, "", "", True, True)
                   ' The Boolean result of the runs is asserted on the UI thread. Direction and
                   ' NewRows, as RunMultipleOnSingle leaves them, go on to SingleSignalStatistics,
                   ' which builds the statistics row for those result rows under the identifier
                   ' Name.
                   Assert.True(Calib.RunMultipleOnSingle(Signal, -10, 1, Runs, False, False, Degraded, Name, 0, Data.Tables("Result"), Direction, NewRows, False))
                   UPVRemote.CloseUpx()
                   Calib.SingleSignalStatistics(Direction, Name, 0, 0, Name, Data.Tables("Result"), Data.Tables("Statistics"), NewRows)
               End Sub)
        File.Delete(Setup)
    End Sub

    ''' <summary>The Signal column of Table, row by row.</summary>
    Private Function Signals(ByVal Table As String) As String()
        ' The rows come out in table order, which may differ from the order the grid view shows.
        Return Statistics(Main).DataSet.Tables(Table).Rows.Cast(Of DataRow).Select(Function(Row) CStr(Row("Signal"))).ToArray()
    End Function

    Private Function Lines(ByVal Table As String) As String()
        ' Each row is joined into one string of its values, so whole tables can be compared value
        ' for value before a save and after a load.
        Return Statistics(Main).DataSet.Tables(Table).Rows.Cast(Of DataRow).Select(Function(Row) String.Join("|", Row.ItemArray)).ToArray()
    End Function

    <Fact>
    Public Sub ExportAllWritesTheHeadersAndEveryRow()
        Measure(Main, "Alpha", 2)
        Measure(Main, "Bravo", 1)
        ' UI.Choose answers the save dialog that the button opens, giving it the target path.
        UI.Run(Sub() Main.ExportButton.PerformClick(), UI.Choose(Path.Combine(Folder, "all.txt")))
        Dim All() As String = File.ReadAllLines(Path.Combine(Folder, "all.txt"))
        ' Nine lines are expected. The Statistics block has a title, a header and 2 rows (Alpha
        ' and Bravo). The Result block has a title, a header and 3 rows (2 for Alpha, 1 for
        ' Bravo), which is 4 + 5 lines.
        Assert.Equal(9, All.Length)
        Assert.Equal({"Statistics", "Result"}, {All(0), All(4)})
        Assert.StartsWith("No." & vbTab & "Measurement" & vbTab & "Bandwidth", All(1))
        Assert.EndsWith("Deg. file" & vbTab & "Identifier" & vbTab & "Elapsed Time", All(5))
        ' The fifth tab-separated field, index 4, holds the signal name in both tables. So the
        ' expected list is 2 statistics rows followed by 3 result rows.
        Assert.Equal({"Alpha", "Bravo", "Alpha", "Alpha", "Bravo"}, {All(2), All(3), All(6), All(7), All(8)}.Select(Function(Line) Line.Split(vbTab)(4)))
    End Sub

    <Fact>
    Public Sub ExportAsCommaSeparatedQuotesAFieldThatHoldsAComma()
        Measure(Main, "Alpha, Bravo", 1)
        UI.Run(Sub()
                   ' FilterIndex is set before the click, and the file dialog's filter index
                   ' counts from 1, so 2 picks the comma-separated format.
                   Main.SaveFileDialog1.FilterIndex = 2
                   Main.ExportButton.PerformClick()
               End Sub, UI.Choose(Path.Combine(Folder, "all.csv")))
        Dim Lines As New List(Of String())
        ' TextFieldParser honours quotes. "Alpha, Bravo" comes back as one field only if the
        ' export quoted it; otherwise the field counts below would differ from the headers.
        Using Parser As New FileIO.TextFieldParser(Path.Combine(Folder, "all.csv"))
            Parser.SetDelimiters(",")
            While Not Parser.EndOfData
                Lines.Add(Parser.ReadFields())
            End While
        End Using
        ' The header and the row of each table have the same fields.
        Assert.Equal({Lines(1).Length, Lines(4).Length}, {Lines(2).Length, Lines(5).Length})
        ' The layout matches the text export: index 0 and 3 are the table titles, 1 and 4 the
        ' headers, and 2 and 5 the single data rows.
        Assert.Equal({"Alpha, Bravo", "Alpha, Bravo"}, {Lines(2)(4), Lines(5)(4)})
    End Sub

    <Fact>
    Public Sub ExportSelectedWritesTheHeadersAndTheTickedRows()
        Measure(Main, "Alpha", 2)
        Measure(Main, "Bravo", 1)
        ' Row 0 is Alpha. Unticking it leaves Bravo, which gives title, header and one row per
        ' table, 6 lines in all.
        UI.Run(Sub() Statistics(Main).Rows(0)("Select") = False)
        UI.Run(Sub() Main.ExportSelectedButton.PerformClick(), UI.Choose(Path.Combine(Folder, "selected.txt")))
        Dim Selected() As String = File.ReadAllLines(Path.Combine(Folder, "selected.txt"))
        Assert.Equal(6, Selected.Length)
        Assert.Equal({"Statistics", "Result"}, {Selected(0), Selected(3)})
        Assert.StartsWith("No." & vbTab & "Measurement" & vbTab & "Bandwidth", Selected(1))
        Assert.EndsWith("Deg. file" & vbTab & "Identifier" & vbTab & "Elapsed Time", Selected(4))
        Assert.Equal({"Bravo", "Bravo"}, {Selected(2), Selected(5)}.Select(Function(Line) Line.Split(vbTab)(4)))
    End Sub

    <Fact>
    Public Sub ClearMarkedRemovesTheMarkedRowAndItsResults()
        ' Identifiers that sort against the table order: the view's order is not the table's.
        Measure(Main, "Charlie", 2)
        Measure(Main, "Bravo", 2)
        UI.Run(Sub()
                   ' The marked row is set through the grid, that is by the view's row, not the
                   ' table's. The assertions show Charlie and its results gone, and Bravo, added
                   ' second, renumbered to 1.
                   Main.ResultsDataGrid.CurrentRowIndex = 0
                   Main.ClearMarkedButton.PerformClick()
               End Sub)
        Assert.Equal({"Bravo"}, Signals("Statistics"))
        Assert.Equal({"Bravo", "Bravo"}, Signals("Result"))
        Assert.Equal(1, Statistics(Main).Rows(0)("No"))
    End Sub

    <Fact>
    Public Sub ClearSelectedRemovesTheTickedRowsAndTheirResults()
        ' Identifiers that sort against the table order: the view's order is not the table's.
        Measure(Main, "Charlie", 1)
        Measure(Main, "Alpha", 2)
        Measure(Main, "Bravo", 1)
        UI.Run(Sub()
                   ' Rows are Charlie, Alpha, Bravo in table order. Unticking Rows(1) spares
                   ' Alpha, so clearing the selected rows should leave Alpha and its 2 result
                   ' rows.
                   Statistics(Main).Rows(1)("Select") = False
                   Main.MenuItem7.PerformClick()
               End Sub)
        Assert.Equal({"Alpha"}, Signals("Statistics"))
        Assert.Equal({"Alpha", "Alpha"}, Signals("Result"))
    End Sub

    <Fact>
    Public Sub ClearAllRemovesEveryRowOnceConfirmed()
        Measure(Main, "Alpha", 2)
        ' Cancel must leave the row in place. The context-menu item is then confirmed with OK and
        ' must empty both tables.
        UI.Run(Sub() Main.ClearAllButton.PerformClick(), UI.Press("Cancel"))
        Assert.Single(Signals("Statistics"))
        UI.Run(Sub() Main.MenuItem8.PerformClick(), UI.Press("OK"))
        Assert.Empty(Signals("Statistics"))
        Assert.Empty(Signals("Result"))
    End Sub

    <Fact>
    Public Sub SavedResultsLoadBackInPlaceOfTheCurrentOnes()
        Dim Saved As String = Path.Combine(Folder, "results.rlt")
        Measure(Main, "Alpha", 2)
        ' The snapshot is taken before saving. After Bravo is added, loading (OK to replace, then
        ' the file chosen) must give back exactly these rows, numbers included.
        Dim Before() As String = Lines("Statistics").Concat(Lines("Result")).ToArray()
        UI.Run(Sub() Main.MenuItem24.PerformClick(), UI.Choose(Saved))
        Measure(Main, "Bravo", 1)
        UI.Run(Sub() Main.MenuItem25.PerformClick(), UI.Press("OK"), UI.Choose(Saved))
        Assert.Equal(Before, Lines("Statistics").Concat(Lines("Result")).ToArray())
    End Sub

    <Fact>
    Public Sub AppendedResultsAreNumberedOn()
        Dim Saved As String = Path.Combine(Folder, "results.rlt")
        Measure(Main, "Alpha", 2)
        UI.Run(Sub() Main.MenuItem24.PerformClick(), UI.Choose(Saved))
        ' Appending the saved file adds Alpha again. The statistics row is numbered on as 2, and
        ' the results grow from 2 to 2 + 2 = 4.
        UI.Run(Sub() Main.MenuItem26.PerformClick(), UI.Choose(Saved))
        Assert.Equal({"Alpha", "Alpha"}, Signals("Statistics"))
        Assert.Equal({1, 2}, Statistics(Main).Rows.Cast(Of DataRow).Select(Function(Row) CInt(Row("No"))))
        Assert.Equal(4, Signals("Result").Length)
    End Sub

    <Fact>
    Public Sub SelectAllAndDeselectAllTickAndUntickEveryRow()
        Measure(Main, "Alpha", 1)
        Measure(Main, "Bravo", 1)
        ' MenuItem2 unticks every row and MenuItem1 ticks every row again, as the two checks that
        ' follow require.
        UI.Run(Sub() Main.MenuItem2.PerformClick())
        Assert.All(Statistics(Main).Rows.Cast(Of DataRow), Sub(Row) Assert.False(CBool(Row("Select"))))
        UI.Run(Sub() Main.MenuItem1.PerformClick())
        Assert.All(Statistics(Main).Rows.Cast(Of DataRow), Sub(Row) Assert.True(CBool(Row("Select"))))
    End Sub

    <Fact>
    Public Sub OperatorAndDUTEditsReachTheReportHeader()
        Measure(Main, "Alpha", 1)
        ' Setting DialogResult on the modal TextEntry closes it with OK, so the typed text is
        ' accepted.
        UI.Run(Sub() Main.EditOperatorButton.PerformClick(), UI.Fill(Of TextEntry)(Sub(Entry)
                                                                                       Entry.Textstring = "Jane Roe"
                                                                                       Entry.DialogResult = DialogResult.OK
                                                                                   End Sub))
        UI.Run(Sub() Main.EditDUTButton.PerformClick(), UI.Fill(Of DUT)(Sub(Entry)
                                                                            Entry.DeviceName = "Handset X"
                                                                            Entry.Serial = "SN 4711"
                                                                            Entry.DialogResult = DialogResult.OK
                                                                        End Sub))
        UI.Run(Sub()
                   ' Only the operator and DUT parts of the header are ticked, so the page shows
                   ' those edits and no comment.
                   Main.PreviewCheckBox.Checked = True
                   Main.IncludeOperatorCheckBox.Checked = True
                   Main.IncludeDUTCheckBox.Checked = True
                   Main.IncludeCommentCheckBox.Checked = False
               End Sub)
        Dim Page As String = ReportTests.Report(Main.ReportAllButton).Single()
        Assert.Contains("Operator: Jane Roe", Page)
        Assert.Contains("Device Under Test: Handset X", Page)
        Assert.Contains("Serial No.: SN 4711", Page)
    End Sub

    <Fact>
    Public Sub PlayingTheMarkedResultNeedsItsDegradedFile()
        ' Passing Folder stores the degraded signal of each run there. The file for run 2 of Alpha
        ' is Alpha_2.wav, which is deleted below.
        Measure(Main, "Alpha", 2, Folder)
        UI.Run(Sub()
                   ' The grid moves into statistics row 0's results through the StatisticsResult
                   ' relation, and result row 1 (the second run) is marked. The first play runs
                   ' while the file still exists and is given no dialog answers.
                   Main.ResultsDataGrid.NavigateTo(0, "StatisticsResult")
                   Main.ResultsDataGrid.CurrentRowIndex = 1
                   Main.MenuItem27.PerformClick()
               End Sub)
        ' With its degraded file gone, the same play shows a message. It is answered with OK, and
        ' UI.Seen keeps its text for the check.
        File.Delete(Path.Combine(Folder, "Alpha_2.wav"))
        UI.Run(Sub() Main.MenuItem27.PerformClick(), UI.Press("OK"))
        Assert.Contains("No degraded file", UI.Seen.Single())
    End Sub

End Class
