Imports System.Collections.Generic
Imports System.Linq
Imports System.Diagnostics
Imports System.Drawing.Printing
Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' Reports through Form1's Report buttons on results of runs against the analyzer stand-in. The
''' preview is answered by printing its document to a PostScript file, whose text Ghostscript (which
''' the PDF queue's driver brings) reads back page by page.
''' </summary>
Public Class ReportTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance of the class for each test, so every test gets its own Form1.
    ''' Dispose discards it without the close sequence, so nothing a test adds is written back to
    ''' the working folder.
    ''' </summary>
    Private ReadOnly Main As Form1 = Start()

    ''' <summary>
    ''' Form1 starts with whatever results an earlier close left, so both result tables are emptied
    ''' first. The preview is ticked so a Report button opens the PrintPreviewDialog that Report
    ''' answers. Every optional header part is unticked so the printed text holds only the headings
    ''' and the table rows the tests count.
    ''' </summary>
    Public Sub New()
        ResultsTabTests.Empty(Main)
        UI.Run(Sub()
                   Main.TabControl1.SelectedTab = Main.TabPage6
                   Main.PreviewCheckBox.Checked = True
                   Main.IncludeDetailsCheckBox.Checked = False
                   Main.IncludeCommentCheckBox.Checked = False
                   Main.IncludeOperatorCheckBox.Checked = False
                   Main.IncludeDUTCheckBox.Checked = False
               End Sub)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Discard(Main)
    End Sub

    ''' <summary>Presses Button, answers the preview and returns the text of each printed page.</summary>
    Friend Shared Function Report(ByVal Button As Button) As String()
        ' Each call gets its own random folder, so the page files of one report never mix with
        ' another's. The folder and everything in it is removed before returning.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Printed As String = Path.Combine(Folder, "report.ps")
        Directory.CreateDirectory(Folder)
        ' The answer runs once the preview shows. StandardPrintController prints without a
        ' progress window. PrintToFile with PrintFileName sends the printer's PostScript to
        ' report.ps instead of a printer. Closing the preview lets PerformClick return.
        UI.Run(Sub() Button.PerformClick(), UI.Fill(Of PrintPreviewDialog)(Sub(Preview)
                                                                                Preview.Document.PrintController = New StandardPrintController
                                                                                Preview.Document.PrinterSettings.PrintToFile = True
                                                                                Preview.Document.PrinterSettings.PrintFileName = Printed
                                                                                Preview.Document.Print()
                                                                                Preview.Close()
                                                                            End Sub))
        ' The txtwrite device writes one text file per page, and %d numbers them from 1.
        ' WaitForExit makes sure every page file exists before the loop looks for them.
        Process.Start("gs", "-q -dNOPAUSE -dBATCH -sDEVICE=txtwrite -sOutputFile=" & Path.Combine(Folder, "page%d.txt") & " " & Printed).WaitForExit()
        Dim Pages As New List(Of String)
        ' Reads page1.txt, page2.txt and so on, stopping at the first missing number, so
        ' Pages.Count equals the printed page count. If Ghostscript wrote nothing, the result is
        ' an empty array.
        Do While File.Exists(Path.Combine(Folder, "page" & (Pages.Count + 1) & ".txt"))
            Pages.Add(File.ReadAllText(Path.Combine(Folder, "page" & (Pages.Count + 1) & ".txt")))
        Loop
        Directory.Delete(Folder, True)
        Return Pages.ToArray()
    End Function

    ''' <summary>The signal names of Names in the order the lines of Text show them.</summary>
    Private Shared Function Order(ByVal Text As String, ByVal ParamArray Names() As String) As String()
        ' Lines are walked in order, and every name a line contains is taken. A line naming two
        ' signals adds both, a name on three lines appears three times, and a name that is part of
        ' longer text still matches.
        Return Text.Split({vbLf}, StringSplitOptions.None).SelectMany(Function(Line) Names.Where(Function(Name) Line.Contains(Name))).ToArray()
    End Function

    <Fact>
    Public Sub TheSelectedRowsReportDrawsOnlyTheTickedRows()
        ResultsTabTests.Measure(Main, "Alpha", 1)
        ResultsTabTests.Measure(Main, "Bravo", 1)
        ResultsTabTests.Measure(Main, "Charlie", 1)
        ' Rows(1) in table order is Bravo's statistics row, the second one added. Unticking it
        ' leaves Alpha and Charlie for the selected report.
        UI.Run(Sub() ResultsTabTests.Statistics(Main).Rows(1)("Select") = False)
        Dim Pages() As String = Report(Main.ReportSelectedButton)
        Assert.Equal({"Alpha", "Charlie"}, Order(Pages.Single(), "Alpha", "Bravo", "Charlie"))
    End Sub

    <Fact>
    Public Sub WithDetailsEachStatisticsRowIsFollowedByItsResultRows()
        ResultsTabTests.Measure(Main, "Alpha", 2)
        ResultsTabTests.Measure(Main, "Bravo", 3)
        UI.Run(Sub() Main.IncludeDetailsCheckBox.Checked = True)
        Dim Page As String = Report(Main.ReportAllButton).Single()
        ' Each statistics line is followed by its result lines: Alpha with 2 runs gives 1 + 2 = 3
        ' lines, and Bravo with 3 runs gives 1 + 3 = 4.
        Assert.Equal({"Alpha", "Alpha", "Alpha", "Bravo", "Bravo", "Bravo", "Bravo"}, Order(Page, "Alpha", "Bravo"))
        ' The result rows come under the result columns, which the statistics rows lack.
        Assert.Equal(2, Order(Page, "Gain").Length)
    End Sub

    <Fact>
    Public Sub RowsThatDoNotFitContinueOnTheNextPage()
        ResultsTabTests.Measure(Main, "Alpha", 20)
        ResultsTabTests.Measure(Main, "Bravo", 20)
        ResultsTabTests.Measure(Main, "Charlie", 20)
        UI.Run(Sub() Main.IncludeDetailsCheckBox.Checked = True)
        Dim Pages() As String = Report(Main.ReportAllButton)
        ' With details on, 3 signals of 20 runs each give 3 statistics rows plus 60 result rows.
        ' That is more than one page holds, and the test expects exactly two pages.
        Assert.Equal(2, Pages.Length)
        Dim Rows As Integer = Pages.Sum(Function(Page) Order(Page, "Alpha", "Bravo", "Charlie").Length)
        ' Every row once, and the statistics row whose results go on repeated on the next page.
        Assert.Equal(3 + 60 + 1, Rows)
        Assert.Contains("Page 2", Pages(1))
    End Sub

    <Fact>
    Public Sub TheDelayReportListsTheDelayStatisticsWithTheirResults()
        ' The delay tables belong to the same TableCollection that the results grid is bound to,
        ' so clearing them here also clears what the delay report prints.
        Dim Data As TableCollection = CType(Main.ResultsDataGrid.DataSource, TableCollection)
        UI.Run(Sub()
                   ' Both delay tables are emptied first, so rows from earlier runs do not add to
                   ' the Uplink lines counted below.
                   Data.Tables("DelayResult").Clear()
                   Data.Tables("DelayStatistics").Clear()
                   Main.TabControl1.SelectedTab = Main.TabPage9
                   Main.DelayPreviewCheckBox.Checked = True
                   Main.DelayDetailsCheckBox.Checked = True
                   Main.DelayCommentCheckBox.Checked = False
                   Main.DelayOperatorCheckBox.Checked = False
                   Main.DelayDUTCheckBox.Checked = False
                   Dim Delay As New DelayMeasurementFunctions
                   Dim NewRows() As DataRow = Nothing
                   UPVRemote.ResetUPVErrorInfo()
                   UPVRemote.InitiateUpx("localhost")
                   ' The analyzer session stays open from InitiateUpx through LoadSetup, the extra
                   ' command and RunMultiple. It is closed before Statistics, which only reads and
                   ' writes the tables using the NewRows that RunMultiple passed back.
                   Delay.LoadSetup(2, Measurement.MobileInFullScale, Measurement.DecoderFullScale, Path.Combine(WorkingDir, "Delay_Uplink.set"), _
                                   Path.Combine(WorkingDir, "CSS_32k_48kHz.wav"), -10, "", "", True)
                   UPVRemote.UPVCommand2("SENS7:TRIG:TRCL 1.35 S")
                   Delay.RunMultiple("Uplink", 8, 2.0, 20, 0, 2, "", "D1", Data.Tables("DelayResult"), NewRows, False)
                   UPVRemote.CloseUpx()
                   Delay.Statistics("Uplink", 0, 0, "D1", Data.Tables("DelayResult"), Data.Tables("DelayStatistics"), NewRows)
               End Sub)
        Dim Page As String = Report(Main.DelayReportAllButton).Single()
        Assert.Contains("Delay Results", Page)
        ' Details are ticked, so the result rows print under their statistics row. Each printed
        ' row names its direction, giving three Uplink lines for this run.
        Assert.Equal(3, Order(Page, "Uplink").Length)
        Assert.Contains("Curve File", Page)
        ' The delay rows are removed again so they do not remain in the shared tables for later
        ' use of this window.
        UI.Run(Sub()
                   Data.Tables("DelayResult").Clear()
                   Data.Tables("DelayStatistics").Clear()
               End Sub)
    End Sub

End Class
