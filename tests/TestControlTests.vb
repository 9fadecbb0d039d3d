Imports SELDANOR.DRAROTIA.GA62_WithDelay
Imports AnalyzerStandIn

''' <summary>
''' The Test Control tab: the signal list kept through its buttons and menu items, and the
''' speech-quality runs on the marked, the selected and all signals against the analyzer stand-in.
''' </summary>
Public Class TestControlTests

    Private Shared ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "TestControlTests")

    ''' <summary>A wav of Seconds of seeded noise at 48 kHz, named Name.wav.</summary>
    Private Shared Function MakeWav(ByVal Name As String, ByVal Seconds As Double) As String
        Directory.CreateDirectory(Folder)
        Dim FileName As String = Path.Combine(Folder, Name & ".wav")
        Dim Noise As New Random(Name.Length)
        Dim Samples(CInt(Seconds * 48000) - 1) As Double
        For n As Integer = 0 To Samples.Length - 1
            Samples(n) = 0.5 * (Noise.NextDouble() - 0.5)
        Next
        WaveFile.Write(FileName, Samples)
        Return FileName
    End Function

    ''' <summary>The answers of the Signal dialog: browse to Wav, set the level, OK.</summary>
    Private Shared Function SignalDialog(ByVal Wav As String, ByVal Level As Decimal) As Action(Of Form)()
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
            Assert.Equal(0.5, CDbl(Signals(Main)(1)("Length")), 3)
            Assert.Equal(Folder, Signals(Main)(1)("FolderPath"))

            UI.Run(Sub() Main.SignalDataGrid.CurrentRowIndex = 1)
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
            UI.Run(Sub() Main.MenuItem13.PerformClick())
            Assert.Equal("1Alpha,2Beta", Names(Main))
            UI.Run(Sub() Main.MenuItem12.PerformClick())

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
            UI.Run(Sub() Main.MenuItem22.PerformClick())
            UI.Run(Sub() Main.MenuItem23.PerformClick(), UI.Press("OK"))
            Assert.Contains("Error deleting selected table rows.", UI.Seen(0))
            Assert.Equal("1Alpha,2Beta,3Gamma", Names(Main))

            UI.Run(Sub() Main.MenuItem21.PerformClick())
            Signals(Main)(1)("Select") = False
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
        File.Delete(List)
        Dim Main As Form1 = StartWith("Alpha", "Beta")
        Try
            UI.Run(Sub() Main.MenuItem18.PerformClick(), UI.Choose(List))
            UI.Run(Sub() Main.MenuItem17.PerformClick(), UI.Press("OK"))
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

End Class
