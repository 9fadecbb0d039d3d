Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' The Uplink, Downlink, Loop on Network Side and Loop on Mobile Side tabs, through Form1's
''' buttons with the dialogs answered: the calibrations against the analyzer stand-in (expected
''' values from its path constants), calibration files, signal options, setup loads, schematics
''' and instructions.
''' </summary>
Public Class PathTabTests
    Implements IDisposable

    Private ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "PathTabTests")
    Private ReadOnly Setup As String = Path.Combine(Folder, "speech.set")
    Private ReadOnly Wav As String = Path.Combine(WorkingDir, "CSS_32k_48kHz.wav")
    Private ReadOnly Main As Form1
    ' A culture that writes decimals with a comma; Press clicks under it when it is set.
    Private Shared ReadOnly Comma As New Globalization.CultureInfo("de-DE")
    Private PressCulture As Globalization.CultureInfo

    Public Sub New()
        If Directory.Exists(Folder) Then Directory.Delete(Folder, True)
        Directory.CreateDirectory(Folder)
        File.WriteAllLines(Setup, {"SOURce:FUNCtion PLAY", "SENSe:FUNCtion POLQa"})
        ' Without saved settings every calibration value starts as not set.
        File.Delete(Path.Combine(WorkingDir, "setup.set"))
        Main = Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Discard(Main)
        Directory.Delete(Folder, True)
    End Sub

    Private Function InFolder(ByVal Name As String) As String
        Return Path.Combine(Folder, Name)
    End Function

    ''' <summary>Shows the tab of the control, as a user does, and clicks it.</summary>
    Private Sub Press(ByVal Item As Control, ByVal ParamArray Answers() As Action(Of Form))
        UI.Run(Sub()
                   ' The culture set here lasts for this call only.
                   If PressCulture IsNot Nothing Then Threading.Thread.CurrentThread.CurrentCulture = PressCulture
                   Dim Page As Control = Item.Parent
                   While Page IsNot Nothing AndAlso Not TypeOf Page Is TabPage
                       Page = Page.Parent
                   End While
                   If Page IsNot Nothing Then Main.TabControl1.SelectedTab = CType(Page, TabPage)
                   If TypeOf Item Is Button Then CType(Item, Button).PerformClick()
                   If TypeOf Item Is CheckBox Then CType(Item, CheckBox).Checked = Not CType(Item, CheckBox).Checked
                   If TypeOf Item Is RadioButton Then CType(Item, RadioButton).PerformClick()
               End Sub, Answers)
    End Sub

    ''' <summary>Types a value into the ValueEntry dialog and confirms it.</summary>
    Private Shared Function Enter(ByVal Millivolts As String) As Action(Of Form)
        Return UI.Fill(Of ValueEntry)(Sub(D)
                                          D.ValueTextBox.Text = Millivolts
                                          D.OK_Button.PerformClick()
                                      End Sub)
    End Function

    Private Function WriteCcl(ByVal Name As String, ByVal ParamArray Lines() As String) As String
        WriteCcl = InFolder(Name)
        File.WriteAllLines(WriteCcl, Lines)
    End Function

    <Fact>
    Public Sub DecoderCalShowsTheDecoderValueInMillivoltsAndSavesIt()
        Dim Ccl As String = InFolder("decoder.ccl")
        Press(Main.DecoderCalButton32, UI.Press("OK"), UI.Press("OK"), UI.Choose(Ccl))
        Dim Shown As String = Main.DecoderCalValueTextBox2.Text
        Assert.InRange(Val(Shown), 997 * Measurement.DecoderFullScale, 1000 * Measurement.DecoderFullScale)
        Assert.Equal("DecoderCalibration: FS peak decoder output voltage = " & Shown, UI.Seen(1))
        Assert.Equal(Shown, Main.DecoderCalValueTextBox1.Text)
        Assert.Equal(Shown, Main.DecoderCalValueTextBox3.Text)
        Dim Lines() As String = File.ReadAllLines(Ccl)
        Assert.Equal({"UPV_1GA50_CAL", "decoder"}, Lines.Take(2))
        Assert.Equal(Val(Shown), 1000 * Val(Lines(2)), 2)
        Assert.Equal(Ccl, Main.DecoderCalFileTextBox3.Text)
    End Sub

    <Fact>
    Public Sub EncoderCalMeasuresTheEncoderInputFromTheLoadedDecoderValue()
        Press(Main.DecoderCalBrowseButton2, UI.Choose(WriteCcl("decoder.ccl", "UPV_1GA50_CAL", "decoder", ".5")))
        Dim Ccl As String = InFolder("encoder.ccl")
        Press(Main.EncoderCalButton1, UI.Press("OK"), UI.Press("OK"), UI.Choose(Ccl), UI.Press("OK"))
        Assert.Equal("EncoderCalibration: FS peak encoder input voltage = " & Main.EncoderCalValueTextBox1.Text, UI.Seen(1))
        Assert.InRange(Val(Main.EncoderCalValueTextBox1.Text), 0.98 * 1000 * Measurement.EncoderFullScale, 1.02 * 1000 * Measurement.EncoderFullScale)
        Assert.Equal("encoder", File.ReadAllLines(Ccl)(1))
    End Sub

    <Fact>
    Public Sub ClearAllValuesEmptiesTheTabsSoEncoderCalSaysTheDecoderValueIsMissing()
        Press(Main.DecoderCalEnterButton1, Enter("500"), UI.Press("Cancel"))
        UI.Run(Sub() Main.dBFSUpDown1.Value = -6)
        Assert.Equal("500 mV", Main.DecoderCalValueTextBox2.Text)
        Press(Main.ClearButton, UI.Press("OK"))
        Assert.Equal("", Main.DecoderCalValueTextBox2.Text)
        Assert.Equal(0D, Main.dBFSUpDown3.Value)
        Press(Main.EncoderCalButton1, UI.Press("OK"))
        Assert.StartsWith("Encoder Calibration: Decoder calibration value missing.", UI.Seen(0))
    End Sub

    <Fact>
    Public Sub MobileOutCalNeedsTheEncoderValueAndMeasuresTheMobileOutputPeak()
        Press(Main.MobileOutCalButton, UI.Press("OK"))
        Assert.StartsWith("Encoder Calibration: Encoder calibration value missing.", UI.Seen(0))
        Press(Main.EncoderCalEnterButton1, Enter("200"), UI.Press("Cancel"))
        Dim Ccl As String = InFolder("mobile_out.ccl")
        Press(Main.MobileOutCalButton, UI.Press("OK"), UI.Choose(Ccl))
        Assert.Equal("Encoder Calibration: Maximum peak mobile output voltage = 1000 mV", UI.Seen(0))
        Assert.Equal("1000 mV", Main.MobileOutCalValueTextBox2.Text)
        Assert.Equal({"UPV_1GA50_CAL", "mobile_out", "1"}, File.ReadAllLines(Ccl))
    End Sub

    <Fact>
    Public Sub MobileInputSpeechCalSavesTheValueWithTheGeneratorFilter()
        Dim Filter As String = InFolder("mouth.npz")
        File.WriteAllText(Filter, "")
        Press(Main.GenFiltCheckBox, UI.Choose(Filter), UI.Press("OK"))
        Press(Main.DecoderCalEnterButton1, Enter("500"), UI.Press("Cancel"))
        Dim Ccl As String = InFolder("mobile_in.ccl")
        Press(Main.MISpeechCalButton, UI.Press("OK"), UI.Press("OK"), UI.Choose(Ccl))
        Dim Shown As String = Main.MobileInCalValueTextBox2.Text
        Assert.Equal("Mobile Input Calibration: FS peak mobile input voltage = " & Shown, UI.Seen(1))
        Dim Lines() As String = File.ReadAllLines(Ccl)
        Assert.Equal({"UPV_1GA50_CAL", "mobile_in", Filter}, {Lines(0), Lines(1), Lines(3)})
        Assert.Equal(Val(Shown), 1000 * Val(Lines(2)), 2)
    End Sub

    <Fact>
    Public Sub DownlinkInOutCalGivesTheEncoderAndMobileOutputValues()
        Dim Encoder As String = InFolder("encoder.ccl")
        Dim MobileOut As String = InFolder("mobile_out.ccl")
        Press(Main.DownlinkIOCalButton, UI.Press("OK"), UI.Press("OK"), UI.Press("OK"), UI.Choose(Encoder), UI.Choose(MobileOut))
        Assert.InRange(Val(Main.EncoderCalValueTextBox1.Text), 997 * Measurement.EncoderFullScale, 1000 * Measurement.EncoderFullScale)
        Assert.InRange(Val(Main.MobileOutCalValueTextBox1.Text), 997 * Measurement.MobileOutFullScale, 1000 * Measurement.MobileOutFullScale)
        Assert.Equal("encoder", File.ReadAllLines(Encoder)(1))
        Assert.Equal("mobile_out", File.ReadAllLines(MobileOut)(1))
    End Sub

    <Fact>
    Public Sub UplinkInOutSpeechCalGivesTheMobileInputAndDecoderValuesAndTheCurve()
        Dim Curve As String = InFolder("curve.csv")
        ' Under a culture that writes decimals with a comma: the files keep the point.
        PressCulture = Comma
        Press(Main.UplinkIOSpeechCalButton, UI.Press("OK"), UI.Press("OK"), UI.Press("OK"), UI.Press("OK"), _
              UI.Choose(InFolder("mobile_in.ccl")), UI.Choose(InFolder("decoder.ccl")), UI.Choose(Curve))
        ' The sweep's 3 dB for a sine's crest lands on a wav played at its peak: the mobile input
        ' comes out at √2 times its full scale.
        Dim Shown As Func(Of TextBox, Double) = Function(Box) Double.Parse(Box.Text.Replace(" mV", ""), Comma)
        Assert.InRange(Shown(Main.MobileInCalValueTextBox1), 1410 * Measurement.MobileInFullScale, 1415 * Measurement.MobileInFullScale)
        Assert.Equal(Shown(Main.MobileInCalValueTextBox1), 1000 * Val(File.ReadAllLines(InFolder("mobile_in.ccl"))(2)), 2)
        Assert.Equal(Shown(Main.DecoderCalValueTextBox3), 1000 * Val(File.ReadAllLines(InFolder("decoder.ccl"))(2)), 2)
        Dim Points() As String = File.ReadAllLines(Curve)
        Assert.Equal({"I/O Curve", "X,Y"}, Points.Take(2))
        Assert.Equal(33, Points.Length)
        Assert.StartsWith("-50,", Points(2))
        Assert.All(Points.Skip(2), Sub(Point) Assert.Equal(2, Point.Split(","c).Length))
    End Sub

    <Fact>
    Public Sub EnteredValueIsSavedAsCcl()
        Dim Ccl As String = InFolder("typed.ccl")
        ' The file keeps the decimal point under a culture that writes a comma.
        PressCulture = Comma
        Press(Main.MobileOutCalEnterButton1, Enter("250"), UI.Choose(Ccl))
        Assert.Equal({"UPV_1GA50_CAL", "mobile_out", ".25"}, File.ReadAllLines(Ccl))
        Assert.Equal("250 mV", Main.MobileOutCalValueTextBox2.Text)
        Assert.Equal(Ccl, Main.MobileOutCalFileTextBox2.Text)
    End Sub

    <Fact>
    Public Sub LoadingACclTakesItsValueAndRefusesAnotherTypeOrFile()
        Press(Main.MobileOutCalBrowseButton1, UI.Choose(WriteCcl("out.ccl", "UPV_1GA50_CAL", "mobile_out", ".8")))
        Assert.Equal("800 mV", Main.MobileOutCalValueTextBox2.Text)
        Press(Main.DecoderCalBrowseButton2, UI.Choose(InFolder("out.ccl")), UI.Press("OK"))
        Assert.Equal("Input and Output Calibration for PESQ: This file does not match the type of calibration value.", UI.Seen(1))
        Press(Main.EncoderCalBrowseButton1, UI.Choose(WriteCcl("bad.ccl", "something else")), UI.Press("OK"))
        Assert.Equal("Input and Output Calibration for PESQ: This file is not a valid calibration file.", UI.Seen(1))
        Assert.Equal("", Main.DecoderCalValueTextBox2.Text & Main.EncoderCalValueTextBox1.Text)
    End Sub

    <Fact>
    Public Sub WavFileChosenOnOneTabIsTheWavOfAllAndClearEmptiesThem()
        Press(Main.WavFileBrowseButton2, UI.Choose(Wav))
        Assert.Equal({Wav, Wav, Wav, Wav}, {Main.WavFileTextBox1.Text, Main.WavFileTextBox2.Text, Main.WavFileTextBox3.Text, Main.WavFileTextBox4.Text})
        Press(Main.WavFileClearButton2)
        Assert.Equal("", Main.WavFileTextBox1.Text & Main.WavFileTextBox2.Text & Main.WavFileTextBox3.Text & Main.WavFileTextBox4.Text)
    End Sub

    <Fact>
    Public Sub UplinkLoadSetupLeavesTheAnalyzerWithTheTabsWavLevelAndFilter()
        Dim Filter As String = InFolder("mouth.npz")
        File.WriteAllText(Filter, "")
        Press(Main.GenFiltCheckBox, UI.Choose(Filter), UI.Press("OK"))
        UI.Run(Sub() Main.UplinkSetupTextBox.Text = Setup)
        Press(Main.UplinkSetupLoadButton, UI.Press("OK"))
        Assert.StartsWith("Load Setup: Calibration was done with different filter setting.", UI.Seen(0))
        Press(Main.MobileInCalBrowseButton1, UI.Choose(WriteCcl("in.ccl", "UPV_1GA50_CAL", "mobile_in", ".05", Filter)))
        Press(Main.DecoderCalBrowseButton1, UI.Choose(WriteCcl("dec.ccl", "UPV_1GA50_CAL", "decoder", ".5")))
        Press(Main.WavFileBrowseButton1, UI.Choose(Wav))
        UI.Run(Sub() Main.dBFSUpDown1.Value = -12)
        Press(Main.UplinkSetupLoadButton)
        Assert.Equal("'" & Wav & "'", SendToAnalyzer("MMEMory:LOAD:ARBitrary?"))
        Assert.Equal(0.05 * 10 ^ (-12 / 20), Val(SendToAnalyzer("SOURce:VOLTage:TOTal?")), 9)
        Assert.Equal("'" & Filter & "'", SendToAnalyzer("SENSe:UFILter9:FNAMe?"))
        Assert.Equal("UFIL9", SendToAnalyzer("SOURce:FILTer?"))
        Assert.Equal(5, Main.TabControl1.SelectedIndex)
    End Sub

    <Fact>
    Public Sub DownlinkBrowseAndLoadSetupStartsAndUsesTheAnalyzerFilter()
        Dim Filter As String = InFolder("ear.npz")
        File.WriteAllText(Filter, "")
        Press(Main.EncoderCalEnterButton1, Enter("200"), UI.Press("Cancel"))
        Press(Main.MobileOutCalEnterButton1, Enter("1000"), UI.Press("Cancel"))
        Press(Main.AnFiltBrowseButton2, UI.Choose(Filter))
        Press(Main.AnFiltCheckBox2)
        ' The measurement runs on continuously until Start makes it single.
        File.AppendAllText(Setup, "INITiate:CONTinuous ON" & vbCrLf)
        UI.Run(Sub() Main.StartCheckBox.Checked = True)
        Press(Main.DownlinkSetupBrowseButton, UI.Choose(Setup))
        Assert.Equal(Setup, Main.DownlinkSetupTextBox.Text)
        Assert.Equal(5, Main.TabControl1.SelectedIndex)
        Assert.Equal("OFF", SendToAnalyzer("INITiate:CONTinuous?"))
        Assert.Equal("1", SendToAnalyzer("OUTPut?"))
        Assert.Equal("UFIL8", SendToAnalyzer("INPut:FILTer?"))
        Assert.Equal("'" & Filter & "'", SendToAnalyzer("SENSe:UFILter8:FNAMe?"))
    End Sub

    <Fact>
    Public Sub NetworkLoopLoadSetupTakesTheSignalOptionsChosenOnAnotherTab()
        Press(Main.MobileInputCalEnterButton2, Enter("50"), UI.Press("Cancel"))
        Press(Main.MobileOutCalEnterButton2, Enter("1000"), UI.Press("Cancel"))
        Dim Filter As String = InFolder("ear.npz")
        File.WriteAllText(Filter, "")
        Press(Main.AnFiltBrowseButton1, UI.Choose(Filter))
        Press(Main.AnFiltCheckBox1)
        UI.Run(Sub() Main.dBFSUpDown2.Value = -6)
        Press(Main.FSCheckBox2)
        Press(Main.PlayContRadioButton2)
        UI.Run(Sub() Main.NetworkLoopSetupTextBox.Text = Setup)
        Press(Main.NetworkLoopSetupLoadButton)
        Assert.Equal(0.05 * 10 ^ (-6 / 20), Val(SendToAnalyzer("SOURce:VOLTage:TOTal?")), 9)
        Assert.Equal("1", SendToAnalyzer("SOURce:PLAY:SCALepktofs?"))
        Assert.Equal("TOCONT", SendToAnalyzer("SOURce:PLAY:MODE?"))
        Assert.Equal("'" & Filter & "'", SendToAnalyzer("SENSe:UFILter8:FNAMe?"))
        Assert.Equal(Filter, Main.AnFiltTextBox2.Text)
        Assert.True(Main.PlayContRadioButton1.Checked And Main.PlayContRadioButton5.Checked)
    End Sub

    <Fact>
    Public Sub MobileLoopLoadSetupNamesMissingValuesAndAMissingSetupFile()
        For Each Load As Button In {Main.MobileLoopSetupLoadButton, Main.MobileLoopBrowseButton}
            Press(Load, UI.Press("OK"), UI.Press("OK"))
            Assert.StartsWith("Load Setup for Mobile Loop: Encoder calibration value missing.", UI.Seen(0))
            Assert.StartsWith("Load Setup for Mobile Loop: Decoder calibration value missing.", UI.Seen(1))
        Next
        Press(Main.EncoderCalEnterButton2, Enter("200"), UI.Press("Cancel"))
        Press(Main.DecoderCalEnterButton3, Enter("500"), UI.Press("Cancel"))
        UI.Run(Sub() Main.MobileLoopSetupTextBox.Text = InFolder("gone.set"))
        Press(Main.MobileLoopSetupLoadButton, UI.Press("OK"))
        Assert.Contains("'" & InFolder("gone.set") & "'" & vbCrLf & "does not exist.", UI.Seen(0))
    End Sub

    <Fact>
    Public Sub ShowSchematicShowsThePictureOfTheConnectionTypeChosenOnAnyTab()
        Press(Main.MSRadioButton2)
        Press(Main.ShowMobileLoopSchematicButton)
        Dim Viewer As PictureViewer = UI.Run(Function() Application.OpenForms.OfType(Of PictureViewer)().Single())
        Assert.Equal("Mobile Loop Measurement", Viewer.Text)
        ' The MS picture is the tif one (CS has a gif).
        Assert.Equal(Imaging.ImageFormat.Tiff, Viewer.PictureBox1.Image.RawFormat)
        UI.Run(Sub() Viewer.Close())
    End Sub

    <Fact>
    Public Sub ShowInstructionsShowsTheShippedTextOfTheConnectionType()
        Press(Main.CMWRadioButton4)
        Press(Main.ShowDownlinkInstructionsButton, UI.Press("OK"))
        Dim Text As String = String.Join(vbCrLf, File.ReadAllLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "downlink_IA.txt")))
        Assert.Equal("Downlink Measurement: " & Text, UI.Seen(0))
    End Sub

End Class
