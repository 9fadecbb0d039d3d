Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' The Delay Meas. and Delay Results tabs through Form1's buttons and menu items with the dialogs
''' answered: a single delay measurement, a delay test run over ticked paths, and the export, save,
''' load and clear jobs on its results. Expected delays come from the stand-in's path delays.
''' </summary>
Public Class DelayTabTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "DelayTabTests")
    Private ReadOnly Main As Form1
    Private ReadOnly ClipboardProfile As String

    ''' <summary>
    ''' Starts the program without saved settings, enters the calibration values of the uplink and
    ''' the mobile loop (mobile input, decoder, encoder; each save dialog cancelled) and chooses
    ''' CSS 32k with speed factor 10, which keeps the correlation quick. At that factor the mobile
    ''' loop's S/N is just under 2, so the minimum S/N is 1.5.
    ''' </summary>
    Public Sub New()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        File.Delete(Path.Combine(WorkingDir, "setup.set"))
        File.Delete(Path.Combine(WorkingDir, "data.xml"))
        Main = Start()
        ClipboardProfile = SendToAnalyzer("SYSTem:PROFile:CLIPboard?")
        UI.Run(Sub()
                   Main.MobileInCalEnterButton1.PerformClick()
                   Main.DecoderCalEnterButton1.PerformClick()
                   Main.TabControl1.SelectedIndex = 3
                   Main.EncoderCalEnterButton2.PerformClick()
                   Main.TabControl1.SelectedIndex = 7
                   Main.DelaySignalComboBox.SelectedIndex = 0
                   Main.SpeedFactorUpDown.Value = 10
                   Main.MinSNUpDown.Value = 1.5D
               End Sub,
               Enter(1000 * Measurement.MobileInFullScale), UI.Press("Cancel"),
               Enter(1000 * Measurement.DecoderFullScale), UI.Press("Cancel"),
               Enter(1000 * Measurement.EncoderFullScale), UI.Press("Cancel"))
    End Sub

    ''' <summary>
    ''' Ends the program without its close sequence, so the clipboard profile that the curve
    ''' screenshots set is put back here, and the settings a run saves are removed.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Discard(Main)
        SendToAnalyzer("SYSTem:PROFile:CLIPboard " & ClipboardProfile)
        File.Delete(Path.Combine(WorkingDir, "setup.set"))
        File.Delete(Path.Combine(WorkingDir, "data.xml"))
        Directory.Delete(Folder, True)
    End Sub

    Private Shared Function Enter(ByVal Millivolts As Double) As Action(Of Form)
        Return UI.Fill(Of ValueEntry)(Sub(D)
                                          D.ValueTextBox.Text = Millivolts.ToString()
                                          D.OK_Button.PerformClick()
                                      End Sub)
    End Function

    Private Function InFolder(ByVal Name As String) As String
        Return Path.Combine(Folder, Name)
    End Function

    Private Function Table(ByVal Name As String) As DataTable
        Return CType(Main.DelayResultDataGrid.DataSource, TableCollection).Tables(Name)
    End Function

    ''' <summary>The values of every delay statistics row, then of every delay result row.</summary>
    Private Function Rows() As List(Of Object())
        Return Table("DelayStatistics").Rows.Cast(Of DataRow).Concat(Table("DelayResult").Rows.Cast(Of DataRow)) _
               .Select(Function(R) R.ItemArray).ToList()
    End Function

    ''' <summary>
    ''' Runs the delay tests over the uplink (5 ms subtracted) and the mobile loop (10 ms) with the
    ''' given repetitions.
    ''' </summary>
    Private Sub RunUplinkAndMobileLoop(ByVal Repetitions As Integer)
        UI.Run(Sub()
                   Main.DelayUplinkCheckBox.Checked = True
                   Main.DelayDownlinkCheckBox.Checked = False
                   Main.DelayNetloopCheckBox.Checked = False
                   Main.DelayMobileloopCheckBox.Checked = True
                   Main.ULSubtractUpDown.Value = 5
                   Main.MLSubtractUpDown.Value = 10
                   Main.DelayRepetitionUpDown.Value = Repetitions
                   Main.DelayRunButton.PerformClick()
               End Sub)
    End Sub

    <Fact>
    Public Sub SingleUplinkMeasurementShowsTheUplinkDelayAndTheCurve()
        UI.Run(Sub()
                   Main.ShowCurvesCheckBox.Checked = True
                   Main.UplinkDelayButton.PerformClick()
               End Sub)
        Assert.Equal((Measurement.UplinkDelay / 48.0).ToString("0.000"), Main.DelayResultTextBox.Text)
        Assert.NotNull(Main.CrossCorrPictureBox.Image)
        ' The S/N compares the peak with the next one beyond the ignored 20 ms, about 2.3 for the
        ' stand-in's noise signal.
        UI.Run(Sub()
                   Main.MinSNUpDown.Value = 3
                   Main.UplinkDelayButton.PerformClick()
               End Sub, UI.Press("OK"))
        Assert.Contains("S/N in delay measurement below specified minimum.", UI.Seen(0))
    End Sub

    <Fact>
    Public Sub RunOverTwoPathsGivesOneSeriesEachLessItsSubtract()
        RunUplinkAndMobileLoop(3)
        Dim Series As DataTable = Table("DelayStatistics")
        Assert.Equal(2, Series.Rows.Count)
        Assert.Equal({"Uplink", "Mobile Loop"}, {Series.Rows(0)("Direction"), Series.Rows(1)("Direction")})
        Dim Expected() As Double = {Measurement.UplinkDelay / 48.0 - 5, Measurement.MobileLoopDelay / 48.0 - 10}
        For i As Integer = 0 To 1
            Dim Results() As DataRow = Series.Rows(i).GetChildRows("DelayStatisticsDelayResult")
            Assert.Equal(3, Results.Length)
            For Each Result As DataRow In Results
                Assert.Equal(Expected(i), CDbl(Result("Delay")), 6)
            Next
            Assert.Equal(0.0, CDbl(Results(0)("ElapsedTime")))
            Assert.Equal(Expected(i), CDbl(Series.Rows(i)("DelayAverage")), 6)
        Next
    End Sub

    <Fact>
    Public Sub CancelDuringTheFirstPathEndsTheRun()
        SendToAnalyzer("*RST")
        CancelMeasuring()
        RunUplinkAndMobileLoop(2)
        Assert.NotNull(Cancelled)
        Assert.EndsWith("Delay_Uplink.set'", SendToAnalyzer("MMEMory:LOAD:STATe?"))
        Assert.DoesNotContain(Rows(), Function(R) R.Contains("Mobile Loop"))
        ' The cancel is spent with the run, so the next measurement is not broken.
        UI.Run(Sub() Main.UplinkDelayButton.PerformClick())
        Assert.Equal((Measurement.UplinkDelay / 48.0).ToString("0.000"), Main.DelayResultTextBox.Text)
    End Sub

    <Fact>
    Public Sub StoredCurvesGetAFileEach()
        UI.Run(Sub()
                   Main.StoreCurvesCheckBox.Checked = True
                   Main.CurvesFolderTextBox.Text = InFolder("Curves")
               End Sub)
        RunUplinkAndMobileLoop(2)
        Dim Files As List(Of String) = Table("DelayResult").Rows.Cast(Of DataRow).Select(Function(R) CStr(R("CrossCorrelationFile"))).ToList()
        Assert.Equal(4, Files.Distinct().Count())
        Assert.Equal(Files.OrderBy(Function(F) F), Directory.GetFiles(InFolder("Curves")).OrderBy(Function(F) F))
    End Sub

    <Fact>
    Public Sub ExportSelectedWritesOnlyTheTickedSeries()
        RunUplinkAndMobileLoop(1)
        UI.Run(Sub() Table("DelayStatistics").Rows(0)("Select") = False)
        Dim Export As String = InFolder("delays.txt")
        UI.Run(Sub()
                   Main.TabControl1.SelectedIndex = 8
                   Main.Button1.PerformClick()
               End Sub, UI.Choose(Export))
        Dim Lines() As String = File.ReadAllLines(Export)
        Assert.Equal(6, Lines.Length)
        Assert.Equal({"Delay Statistics", "Delay Result"}, {Lines(0), Lines(3)})
        Assert.StartsWith("2" & vbTab & "Mobile Loop" & vbTab, Lines(2))
        Assert.StartsWith("1" & vbTab & "Mobile Loop" & vbTab, Lines(5))
    End Sub

    <Fact>
    Public Sub SaveThenLoadRestoresTheSeries()
        RunUplinkAndMobileLoop(1)
        Dim Saved As List(Of Object()) = Rows()
        Dim Results As String = InFolder("delays.rld")
        UI.Run(Sub()
                   Main.MenuItem36.PerformClick()
                   Main.MenuItem35.PerformClick()
                   Main.MenuItem37.PerformClick()
               End Sub, UI.Choose(Results), UI.Press("OK"), UI.Press("OK"), UI.Choose(Results))
        Assert.Equal(Saved, Rows())
    End Sub

    <Fact>
    Public Sub ClearMarkedRemovesOneSeriesWithItsResults()
        RunUplinkAndMobileLoop(1)
        UI.Run(Sub()
                   Main.TabControl1.SelectedIndex = 8
                   Main.DelayResultDataGrid.CurrentRowIndex = 1
                   Main.DelayClearMarkedButton8.PerformClick()
               End Sub)
        Assert.Equal(1, Table("DelayStatistics").Rows.Count)
        Assert.Equal("Uplink", Table("DelayStatistics").Rows(0)("Direction"))
        Assert.Equal(1, Table("DelayResult").Rows.Count)
        Assert.Single(Table("DelayStatistics").Rows(0).GetChildRows("DelayStatisticsDelayResult"))
    End Sub

End Class
