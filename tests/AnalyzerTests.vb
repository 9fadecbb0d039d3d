Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports System.Linq
Imports AnalyzerStandIn

''' <summary>
''' The calibrations, speech-quality runs and delay runs, through CMUCalFunctions and
''' DelayMeasurementFunctions as Form1 calls them, against the analyzer stand-in. Expected values
''' come from the stand-in's path constants.
''' </summary>
Public Class AnalyzerTests
    Implements IDisposable

    ''' <summary>
    ''' The setups and signal files that the tests load come from a Files folder next to the test
    ''' binaries, so they resolve the same way in any working directory.
    ''' </summary>
    Private Shared ReadOnly Files As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Files")

    ''' <summary>
    ''' After each test, this closes any session that a failing assertion left open inside UI.Run
    ''' and clears the error flag, so the next test's first UPVError check sees only its own calls.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        UPVRemote.CloseUpx()
        UPVRemote.ResetUPVErrorInfo()
    End Sub

    ''' <summary>
    ''' The tests read element 2 of this path and divide it by 48, the samples per millisecond at 48
    ''' kHz, to get the expected delay in ms.
    ''' </summary>
    Private Shared Function Uplink() As Double()
        Return Measurement.Path(1, 2)
    End Function

    <Fact>
    Public Sub DecoderCalReturnsTheFullScaleOfTheDecoderPath()
        ' The analyzer work runs inside UI.Run, and the test opens and closes its own session
        ' there. The error flag is reset first, so the assertion below reflects only this
        ' calibration.
        Dim Result As Double = UI.Run(Function()
                                          UPVRemote.ResetUPVErrorInfo()
                                          UPVRemote.InitiateUpx("localhost")
                                          Dim Value As Double = New CMUCalFunctions().DecoderCal(Path.Combine(Files, "DecoderCal.SET"))
                                          UPVRemote.CloseUpx()
                                          Return Value
                                      End Function)
        ' The analyzer's error text is passed as the assertion message, so a failure shows what
        ' the analyzer reported.
        Assert.False(UPVRemote.UPVError, UPVRemote.UPVErrorString)
        ' The program adds 3 dB for the sine's crest factor of 3.01 dB: 0.1 % low.
        Assert.InRange(Result, 0.997 * Measurement.DecoderFullScale, Measurement.DecoderFullScale)
    End Sub

    <Fact>
    Public Sub InOutCalReturnsTheTwoFullScalesOfThePath()
        Dim Result As CMUCalFunctions.ValuePair = UI.Run(Function()
                                                             UPVRemote.ResetUPVErrorInfo()
                                                             UPVRemote.InitiateUpx("localhost")
                                                             ' The pair holds the two full scales of the path
                                                             ' between channels 1 and 2: AValue is checked
                                                             ' against the mobile input and BValue against the
                                                             ' decoder.
                                                             Dim Value = New CMUCalFunctions().InOutCal(Path.Combine(Files, "LoopCal.SET"), 1, 2, "", "")
                                                             UPVRemote.CloseUpx()
                                                             Return Value
                                                         End Function)
        Assert.False(UPVRemote.UPVError, UPVRemote.UPVErrorString)
        ' The window runs from 0.997 to 1 times the full scale, which leaves room for the 0.1 %
        ' shortfall noted in the decoder test.
        Assert.InRange(Result.AValue, 0.997 * Measurement.MobileInFullScale, Measurement.MobileInFullScale)
        Assert.InRange(Result.BValue, 0.997 * Measurement.DecoderFullScale, Measurement.DecoderFullScale)
    End Sub

    <Fact>
    Public Sub RunMultipleOnSingleFillsResultsAndStatisticsFromTheAnalyzer()
        Dim Data As New TableCollection
        Dim Results As TableCollection.ResultDataTable = Data.Tables("Result")
        ' The setup is a temporary file of two commands, a playing generator and the POLQA
        ' function, instead of a stored setup file.
        Dim Setup As String = Path.GetTempFileName()
        File.WriteAllLines(Setup, {"SOURce:FUNCtion PLAY", "SENSe:FUNCtion POLQa"})
        Dim Signal As String = Path.Combine(Files, "CSS_32k_48kHz.wav")
        Dim NewRows() As DataRow = Nothing
        Dim Direction As String = Nothing
        UI.Run(Sub()
                   Dim Calib As New CMUCalFunctions
                   Calib.ResultTable = Results
                   ' As LoadUplinkSetup, then MeasureSignal in a new session.
                   UPVRemote.ResetUPVErrorInfo()
                   UPVRemote.InitiateUpx("localhost")
                   Calib.LoadSetup(1, 2, Measurement.MobileInFullScale, Measurement.DecoderFullScale, Setup, Signal, -10, "", "", True, True)
                   UPVRemote.CloseUpx()
                   UPVRemote.InitiateUpx("localhost")
                   ' Direction and NewRows are filled here by reference, and
                   ' SingleSignalStatistics below needs both to build its statistics row.
                   Assert.True(Calib.RunMultipleOnSingle(Signal, -10, 1, 2, False, False, "", "A1", 0, Results, Direction, NewRows, False))
                   UPVRemote.CloseUpx()
                   Calib.SingleSignalStatistics(Direction, "CSS_32k_48kHz", 0, 0, "A1", Results, Data.Tables("Statistics"), NewRows)
               End Sub)
        Assert.False(UPVRemote.UPVError, UPVRemote.UPVErrorString)
        Assert.Equal(2, Results.Rows.Count)
        For Each Row As DataRow In Results.Rows
            Assert.Equal("Uplink", Row("Direction"))
            Assert.Equal(Measurement.PolqaBest, CDbl(Row("MOS")), 6)
            Assert.Equal(Uplink()(2) / 48, CDbl(Row("AvgDelay")), 6)
            ' The degraded level has to land in the same 2 dB window in both runs, which shows
            ' that level normalization worked.
            Assert.InRange(CDbl(Row("DegLevel")), -27.0, -25.0)
        Next
        Dim Statistics As DataRow = Data.Tables("Statistics").Rows(0)
        Assert.Equal(Measurement.PolqaBest, CDbl(Statistics("MOSAverage")), 6)
        Assert.Equal(Uplink()(2) / 48, CDbl(Statistics("DelayAverage")), 6)
        ' The identifier passed as "A1" is expected in the AverageIdentifier column of the second
        ' row.
        Assert.Equal("A1", Results.Rows(1)("AverageIdentifier"))

        ' Played 40 dB lower, the gain needed lies above 30 dB: the input range is lowered instead,
        ' and normalization goes on from the level read at the lowered range.
        UI.Run(Sub()
                   Dim Calib As New CMUCalFunctions
                   Calib.ResultTable = Results
                   UPVRemote.InitiateUpx("localhost")
                   ' The ErrorMessage is the assertion message, so a failed range change or
                   ' normalization explains itself.
                   Assert.True(Calib.RunMultipleOnSingle(Signal, -50, 1, 1, False, False, "", "A2", 0, Results, Direction, NewRows, False), Calib.ErrorMessage)
                   UPVRemote.CloseUpx()
               End Sub)
        ' The signal played at -50 still gives a degraded level of -27 to -25 dB and the best MOS,
        ' so the lowered range and the renormalization have made up the 40 dB.
        Assert.InRange(CDbl(NewRows(0)("DegLevel")), -27.0, -25.0)
        Assert.Equal(Measurement.PolqaBest, CDbl(NewRows(0)("MOS")), 6)
    End Sub

    <Fact>
    Public Sub RunMultipleMeasuresThePathDelayLessTheSubtractValue()
        ' A random folder name keeps curve files from earlier runs out of the check. The folder is
        ' deleted at the end of the test.
        Dim Curves As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Dim Data As New TableCollection
        Dim NewRows() As DataRow = Nothing
        UI.Run(Sub()
                   Dim Delay As New DelayMeasurementFunctions
                   ' As LoadUplinkDelaySetup with CSS 32k, then the run in the same session.
                   UPVRemote.ResetUPVErrorInfo()
                   UPVRemote.InitiateUpx("localhost")
                   Delay.LoadSetup(2, Measurement.MobileInFullScale, Measurement.DecoderFullScale, Path.Combine(Files, "Delay_Uplink.set"), _
                                   Path.Combine(Files, "CSS_32k_48kHz.wav"), -10, "", "", True)
                   ' This is sent after LoadSetup, so the setup file loaded just before does not
                   ' overwrite it for this run.
                   UPVRemote.UPVCommand2("SENS7:TRIG:TRCL 1.35 S")
                   Assert.True(Delay.RunMultiple("Uplink", 8, 2.0, 20, 5, 2, Curves, "D1", Data.Tables("DelayResult"), NewRows, False), Delay.ErrorMessage)
                   Delay.Statistics("Uplink", 0, 0, "D1", Data.Tables("DelayResult"), Data.Tables("DelayStatistics"), NewRows)
               End Sub)
        Assert.False(UPVRemote.UPVError, UPVRemote.UPVErrorString)
        ' The expected delay is the path's delay in ms less the 5 ms passed to RunMultiple.
        Dim Expected As Double = Uplink()(2) / 48 - 5
        Assert.Equal(Expected, CDbl(NewRows(0)("Delay")), 6)
        Assert.Equal(Expected, CDbl(NewRows(1)("Delay")), 6)
        Dim Statistics As DataRow = Data.Tables("DelayStatistics").Rows(0)
        Assert.Equal(Expected, CDbl(Statistics("DelayAverage")), 6)
        Assert.Equal("CSS_32k_48kHz.wav", Statistics("Signal"))
        ' Every display point of the stored curve is written: its lag rises from point to point.
        Dim Lags() As Double = File.ReadAllLines(CStr(NewRows(0)("CrossCorrelationFile"))).Select(Function(Line) Val(Line)).ToArray()
        Assert.True(Lags.Length > 250)
        ' Each index is passed as the message, so a failure names the first point whose lag does
        ' not rise.
        Assert.All(Enumerable.Range(1, Lags.Length - 1), Sub(i) Assert.True(Lags(i) > Lags(i - 1), i.ToString()))
        Directory.Delete(Curves, True)
    End Sub

    <Fact>
    Public Sub AbortOnARejectedCommandEndsTheMeasurement()
        ' Delay is declared outside the lambda so that its ErrorMessage can still be read after
        ' UI.Run returns.
        Dim Delay As DelayMeasurementFunctions = Nothing
        Dim Loaded As Boolean = UI.Run(Function()
                                           Delay = New DelayMeasurementFunctions
                                           UPVRemote.ResetUPVErrorInfo()
                                           UPVRemote.InitiateUpx("localhost")
                                           ' The setup names a file, missing.npz, that the
                                           ' analyzer rejects. The error dialog this raises is
                                           ' answered with Abort, so LoadSetup has to return
                                           ' False.
                                           Return Delay.LoadSetup(2, 0.05, 0.5, Path.Combine(Files, "Delay_Uplink.set"), "", -10, "", "missing.npz", True)
                                       End Function, UI.Press("Abort"))
        Assert.False(Loaded)
        Assert.Equal("Aborted", Delay.ErrorMessage)
        ' UI.Seen(0) is the text of the first dialog shown, which is the analyzer's error dialog.
        Assert.StartsWith("Analyzer Error", UI.Seen(0))
    End Sub

    <Fact>
    Public Sub ContinueAsksOnceAndTheErrorStaysForTheJob()
        Dim Loaded As Boolean = UI.Run(Function()
                                           UPVRemote.ResetUPVErrorInfo()
                                           UPVRemote.InitiateUpx("localhost")
                                           ' The same rejection answered with Continue lets
                                           ' LoadSetup succeed, but UPVError stays set with the
                                           ' file name in its text.
                                           Return New DelayMeasurementFunctions().LoadSetup(2, 0.05, 0.5, Path.Combine(Files, "Delay_Uplink.set"), "", -10, "", "missing.npz", True)
                                       End Function, UI.Press("Continue"))
        UPVRemote.CloseUpx()
        Assert.True(Loaded)
        Assert.True(UPVRemote.UPVError)
        Assert.Contains("missing.npz", UPVRemote.UPVErrorString)
    End Sub

    <Fact>
    Public Sub NoSessionOpensOnAnotherHost()
        ' Only a local session is served, so opening a session on any other host fails and sets
        ' the error. Calling CloseUpx afterwards leaves the session disconnected.
        Assert.False(UPVRemote.InitiateUpx("analyzer.example"))
        UPVRemote.CloseUpx()
        Assert.False(UPVRemote.UPVConnected)
        Assert.True(UPVRemote.UPVError)
    End Sub

End Class
