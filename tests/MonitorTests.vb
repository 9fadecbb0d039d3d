Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' The Monitor tab sends its state to the analyzer, and a setup load with Keep Monitor ticked
''' applies it again.
''' </summary>
Public Class MonitorTests

    Private Shared Function MonitorState() As String
        Return String.Join(",", {SendToAnalyzer("SYSTem:MONitor:STATe?"), SendToAnalyzer("SYSTem:MONitor:SOURce?"), _
                                 SendToAnalyzer("SYSTem:MONitor:HEADphones?"), SendToAnalyzer("SYSTem:MONitor:GAIN?")})
    End Function

    Private Shared Function Enter(ByVal Millivolts As String) As Action(Of Form)
        Return UI.Fill(Of ValueEntry)(Sub(D)
                                          D.ValueTextBox.Text = Millivolts
                                          D.OK_Button.PerformClick()
                                      End Sub)
    End Function

    <Fact>
    Public Sub MonitorOnWithGeneratorAndHeadphonesReachesTheAnalyzerAndSurvivesASetupLoad()
        Dim Main As Form1 = Program.Start()
        Try
            UI.Run(Sub()
                       Main.VolumeTrackBar.Value = -50
                       Main.GeneratorRadioButton.Checked = True
                       Main.HeadphonesCheckBox.Checked = True
                       Main.MonitorOnRadioButton.Checked = True
                   End Sub)
            Assert.Equal(-20, Main.VolumeTrackBar.Value)
            Assert.Equal("1,GENERATOR,1,-20", MonitorState())

            Dim Setup As String = Path.Combine(Program.WorkingDir, "UplinkTest.set")
            File.WriteAllLines(Setup, {"SOURce:FUNCtion PLAY", "SENSe:FUNCtion POLQa"})
            UI.Run(Sub()
                       Main.KeepMonitorCheckBox.Checked = True
                       Main.TabControl1.SelectedTab = Main.TabPage1
                       Main.DecoderCalEnterButton1.PerformClick()
                       Main.MobileInCalEnterButton1.PerformClick()
                       Main.WavFileTextBox1.Text = Path.Combine(Program.WorkingDir, "CSS_32k_48kHz.wav")
                       Main.UplinkSetupTextBox.Text = Setup
                       Main.UplinkSetupLoadButton.PerformClick()
                   End Sub, Enter("500"), UI.Press("Cancel"), Enter("50"), UI.Press("Cancel"))
            Assert.Equal("1,GENERATOR,1,-20", MonitorState())
        Finally
            Program.Discard(Main)
        End Try
    End Sub

End Class
