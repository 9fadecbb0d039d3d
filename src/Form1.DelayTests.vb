' Event handlers of the delay-test tabs. Most hand off to shared routines that report, clear,
' check, export, save or load delay results for the marked row, the rows ticked in Select, or all
' rows. A series run goes from DelayRunButton_Click to RunDelayMeasurements. For each ticked path,
' that routine calls a setup loader, then DelayMeasurement.LengthRunMultiple and
' DelayMeasurement.Statistics, and then closes the UPVRemote session. The four single-delay
' buttons instead pass a loader's result to MeasureSingleDelay. SpecialSpeedFactor holds one
' factor per delay signal and is kept in step with SpeedFactorUpDown, and the CS, MS, CMW and
' CSCMW radio buttons are mirrored across four tabs.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Type Definitions "
    ''' <summary>
    ''' Four text fields that describe a device; DelayDUTEditButton_Click copies the same four
    ''' fields of TestObject into the DUT dialog and back.
    ''' </summary>
    Public Structure ObjectDescription
        Public Name As String
        Public Type As String
        Public Manufacturer As String
        Public Serial As String
    End Structure

    ''' <summary>
    ''' Chooses which rows a report covers: the row marked as the grid's current row, the rows
    ''' selected in the Select column, or every row.
    ''' </summary>
    Private Enum ReportMode
        Marked = 0
        Selected = 1
        All = 2
    End Enum


    Private Enum SourceMode
        Quality = 0
        Delay = 1
    End Enum

#End Region

#Region " Delay Tests "

    Private Sub DelayRunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayRunButton.Click
        ' With all four path boxes unticked the run stops here, before any settings are saved or
        ' controls disabled.
        If Not DelayUplinkCheckBox.Checked And Not DelayDownlinkCheckBox.Checked And Not DelayNetloopCheckBox.Checked And Not DelayMobileloopCheckBox.Checked Then
            MessageBox.Show("No path selected.", "Run Delay Tests", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        SaveSettings()
        ' The monitor controls stay disabled for the whole run; EnableMonitorControl(True) is
        ' reached only if RunDelayMeasurements returns without an exception.
        EnableMonitorControl(False)
        ClearDelayResults()
        RunDelayMeasurements()
        EnableMonitorControl(True)
    End Sub

    Private Sub CurvesBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurvesBrowseButton1.Click
        With FolderBrowserDialog1
            ' The dialog opens at the folder now in the text box; Cancel leaves the text box
            ' unchanged.
            .SelectedPath = CurvesFolderTextBox.Text
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                CurvesFolderTextBox.Text = .SelectedPath
            End If
        End With
    End Sub

    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Dim i As Integer
        ' Ticks the Select column of every statistics row, which the selected-row routines then
        ' act on.
        For i = 0 To DelayStatisticsList.Rows.Count - 1
            DelayStatisticsList.Rows.Item(i).Item("Select") = True
        Next
    End Sub

    Private Sub MenuItem29_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem29.Click
        Dim i As Integer
        For i = 0 To DelayStatisticsList.Rows.Count - 1
            DelayStatisticsList.Rows.Item(i).Item("Select") = False
        Next
    End Sub

    Private Sub MenuItem30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem30.Click
        ExportDelayResults()
    End Sub

    Private Sub MenuItem31_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem31.Click
        ' DataGrid.NavigateBack returns the grid to the table it showed before navigating into a
        ' child table, before the selected rows are reported.
        DelayResultDataGrid.NavigateBack()
        ReportSelectedDelay()
    End Sub

    Private Sub MenuItem32_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem32.Click
        ReportAllDelay()
    End Sub

    Private Sub MenuItem33_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem33.Click
        ClearMarkedDelayResult()
    End Sub

    Private Sub MenuItem34_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem34.Click
        DelayResultDataGrid.NavigateBack()
        ClearSelectedDelayResults()
    End Sub

    Private Sub MenuItem35_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem35.Click
        ClearAllDelayResults()
    End Sub

    Private Sub MenuItem36_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem36.Click
        SaveDelayResults()
    End Sub

    Private Sub MenuItem37_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem37.Click
        LoadDelayResults()
    End Sub

    Private Sub MenuItem38_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem38.Click
        AppendDelayResults()
    End Sub

    Private Sub DelayExportButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayExportButton.Click
        ExportDelayResults()
    End Sub

    Private Sub DelayClearMarkedButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayClearMarkedButton8.Click
        ClearMarkedDelayResult()
    End Sub

    Private Sub DelayClearSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayClearSelectedButton.Click
        ClearSelectedDelayResults()
    End Sub

    Private Sub DelayClearAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayClearAllButton.Click
        ClearAllDelayResults()
    End Sub

    Private Sub DelayReportSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayReportSelectedButton.Click
        ReportSelectedDelay()
    End Sub

    Private Sub DelayReportAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayReportAllButton.Click
        ReportAllDelay()
    End Sub

    Private Sub DelayOperatorEditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayOperatorEditButton.Click
        ' The dialog is filled with the current OperatorName and only OK writes the edited text
        ' back. A form shown with ShowDialog is not disposed when it closes, hence the explicit
        ' Dispose.
        Dim Editor As New TextEntry
        Editor.Text = "Operator Name"
        Editor.Textstring = OperatorName
        If Editor.ShowDialog = Windows.Forms.DialogResult.OK Then
            OperatorName = Editor.Textstring
        End If
        Editor.Dispose()
    End Sub

    Private Sub DelayDUTEditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayDUTEditButton.Click
        ' Same pattern as the operator editor: the four TestObject fields go in, and come back
        ' only on OK.
        Dim Editor As New DUT
        With Editor
            .DeviceName = TestObject.Name
            .Type = TestObject.Type
            .Manufacturer = TestObject.Manufacturer
            .Serial = TestObject.Serial
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                TestObject.Name = .DeviceName
                TestObject.Type = .Type
                TestObject.Manufacturer = .Manufacturer
                TestObject.Serial = .Serial
            End If
        End With
        Editor.Dispose()
    End Sub

    Private Sub RetriesUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetriesUpDown.ValueChanged
        ' MaxRetry follows the spin box at once, so a change takes effect for the next measurement
        ' without a run having to read it.
        DelayMeasurement.MaxRetry = RetriesUpDown.Value
    End Sub

    Private Sub DecoderCalEnterButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalEnterButton1.Click
        DecoderCalEnter()
    End Sub

    Private Sub MobileInCalEnterButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInCalEnterButton1.Click
        MobileInCalEnter()
    End Sub

    Private Sub DecoderCalEnterButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalEnterButton2.Click
        DecoderCalEnter()
    End Sub

    Private Sub EncoderCalEnterButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalEnterButton1.Click
        EncoderCalEnter()
    End Sub

    Private Sub MobileOutCalEnterButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalEnterButton1.Click
        MobileOutCalEnter()
    End Sub

    Private Sub MobileInputCalEnterButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileInputCalEnterButton2.Click
        MobileInCalEnter()
    End Sub

    Private Sub MobileOutCalEnterButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileOutCalEnterButton2.Click
        MobileOutCalEnter()
    End Sub

    Private Sub DecoderCalEnterButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DecoderCalEnterButton3.Click
        DecoderCalEnter()
    End Sub

    Private Sub EncoderCalEnterButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EncoderCalEnterButton2.Click
        EncoderCalEnter()
    End Sub

    Private Sub CSCMWRadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton1.CheckedChanged
        ' The If ignores the event raised when the button is unchecked. Checking CSCMWRadioButton1
        ' cascades: setting button 2 runs its handler, which checks 3 and 4, so back here those If
        ' tests find them already checked and each button changes only once.
        If CSCMWRadioButton1.Checked Then
            If Not CSCMWRadioButton2.Checked Then CSCMWRadioButton2.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton4.Checked Then CSCMWRadioButton4.Checked = True
        End If
    End Sub

    Private Sub CSCMWRadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton2.CheckedChanged
        If CSCMWRadioButton2.Checked Then
            If Not CSCMWRadioButton1.Checked Then CSCMWRadioButton1.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton4.Checked Then CSCMWRadioButton4.Checked = True
        End If
    End Sub

    Private Sub CSCMWRadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton4.CheckedChanged
        If CSCMWRadioButton4.Checked Then
            If Not CSCMWRadioButton2.Checked Then CSCMWRadioButton2.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton1.Checked Then CSCMWRadioButton1.Checked = True
        End If
    End Sub

    Private Sub CSCMWRadioButton3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton3.CheckedChanged
        If CSCMWRadioButton3.Checked Then
            If Not CSCMWRadioButton2.Checked Then CSCMWRadioButton2.Checked = True
            If Not CSCMWRadioButton1.Checked Then CSCMWRadioButton1.Checked = True
            If Not CSCMWRadioButton4.Checked Then CSCMWRadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule for the CS, MS and CMW buttons of the four tabs: checking one checks its three
    ''' twins, so every tab shows the same connection type.
    ''' </summary>
    Private Sub CSRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSRadioButton1.CheckedChanged, CSRadioButton2.CheckedChanged, CSRadioButton3.CheckedChanged, CSRadioButton4.CheckedChanged
        ' The sender is whichever of the four buttons changed. An unchecking, raised when another
        ' button in the same group takes over, fails this test and changes nothing.
        If CType(sender, RadioButton).Checked Then
            If Not CSRadioButton1.Checked Then CSRadioButton1.Checked = True
            If Not CSRadioButton2.Checked Then CSRadioButton2.Checked = True
            If Not CSRadioButton3.Checked Then CSRadioButton3.Checked = True
            If Not CSRadioButton4.Checked Then CSRadioButton4.Checked = True
        End If
    End Sub

    Private Sub MSRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MSRadioButton1.CheckedChanged, MSRadioButton2.CheckedChanged, MSRadioButton3.CheckedChanged, MSRadioButton4.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            If Not MSRadioButton1.Checked Then MSRadioButton1.Checked = True
            If Not MSRadioButton2.Checked Then MSRadioButton2.Checked = True
            If Not MSRadioButton3.Checked Then MSRadioButton3.Checked = True
            If Not MSRadioButton4.Checked Then MSRadioButton4.Checked = True
        End If
    End Sub

    Private Sub CMWRadioButton_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CMWRadioButton1.CheckedChanged, CMWRadioButton2.CheckedChanged, CMWRadioButton3.CheckedChanged, CMWRadioButton4.CheckedChanged
        If CType(sender, RadioButton).Checked Then
            If Not CMWRadioButton1.Checked Then CMWRadioButton1.Checked = True
            If Not CMWRadioButton2.Checked Then CMWRadioButton2.Checked = True
            If Not CMWRadioButton3.Checked Then CMWRadioButton3.Checked = True
            If Not CMWRadioButton4.Checked Then CMWRadioButton4.Checked = True
        End If
    End Sub

    Private Sub MinSNUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MinSNUpDown.ValueChanged
        ' MinSN is the S/N floor that both RunDelayMeasurements and MeasureSingleDelay pass to
        ' DelayMeasurement.
        MinSN = MinSNUpDown.Value
    End Sub

    Private Sub MenuItem39_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem39.Click
        CheckSelectedMOSResults()
    End Sub

    Private Sub MenuItem41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem41.Click
        CheckMarkedMOSResult()
    End Sub

    Private Sub MenuItem40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem40.Click
        CheckAllMOSResults()
    End Sub

    Private Sub MOSCheckMarkedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOSCheckMarkedButton.Click
        CheckMarkedMOSResult()
    End Sub

    Private Sub MOSCheckSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOSCheckSelectedButton.Click
        CheckSelectedMOSResults()
    End Sub

    Private Sub MOSCheckAllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MOSCheckAllButton.Click
        CheckAllMOSResults()
    End Sub

    Private Sub DelayCheckMarkedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayCheckMarkedButton.Click
        CheckMarkedDelayResult()
    End Sub

    Private Sub DelayCheckSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayCheckSelectedButton.Click
        CheckSelectedDelayResults()
    End Sub

    Private Sub DelayCheckAllButtonButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayCheckAllButtonButton.Click
        CheckAllDelayResults()
    End Sub

    Private Sub MenuItem42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem42.Click
        CheckMarkedDelayResult()
    End Sub

    Private Sub MenuItem43_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem43.Click
        CheckSelectedDelayResults()
    End Sub

    Private Sub MenuItem44_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem44.Click
        CheckAllDelayResults()
    End Sub

    ''' <summary>
    ''' Measures each ticked path in turn (uplink, downlink, network loop, mobile loop): its delay
    ''' setup is loaded, the repetitions run with the tab's values, and the series gets its
    ''' statistics row on the Delay Results tab. The loaders leave the session open, so it is closed
    ''' after each path. An abort or an analyzer error ends the run; a path whose setup does not
    ''' load is skipped.
    ''' </summary>
    Private Sub RunDelayMeasurements()
        ' These three arrays are indexed by the path number i (0 uplink, 1 downlink, 2 network
        ' loop, 3 mobile loop), and their order must match the Select Case of loaders below.
        Dim PathCheckBox As CheckBox() = {DelayUplinkCheckBox, DelayDownlinkCheckBox, DelayNetloopCheckBox, DelayMobileloopCheckBox}
        Dim Direction As String() = {"Uplink", "Downlink", "Network Loop", "Mobile Loop"}
        Dim Subtract As NumericUpDown() = {ULSubtractUpDown, DLSubtractUpDown, NLSubtractUpDown, MLSubtractUpDown}
        Dim CurveDirectory As String = String.Empty
        Dim Identifier As String
        Dim NewRows As DataRow()
        Dim Break As Boolean = False
        Dim Loaded As Boolean
        Dim Success As Boolean

        ' The curves folder is passed only when Store Curves is ticked; otherwise CurveDirectory
        ' keeps its initial String.Empty.
        If StoreCurvesCheckBox.Checked Then CurveDirectory = CurvesFolderTextBox.Text
        DelayMeasurement.ShowCurve = ShowCurvesCheckBox.Checked

        ' Paths always run in the fixed order 0 to 3, whatever order they were ticked in.
        For i As Integer = 0 To 3
            If PathCheckBox(i).Checked Then
                Select Case i
                    Case 0
                        Loaded = LoadUplinkDelaySetup()
                    Case 1
                        Loaded = LoadDownlinkDelaySetup()
                    Case 2
                        Loaded = LoadNetworkLoopDelaySetup()
                    Case 3
                        Loaded = LoadMobileLoopDelaySetup()
                End Select
                ' Reset for each path, so a skipped or failed path cannot pass the previous path's
                ' success or rows on to Statistics or CalculateElapsedTime.
                Success = False
                NewRows = Nothing
                If Loaded Then
                    ' The identifier links the series' result rows with its statistics row; the
                    ' milliseconds keep two series started within one second apart.
                    Identifier = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
                    ' Arguments: the path name, the factor of the chosen signal, length, S/N
                    ' floor, the ignore value, this path's subtract value, repetitions, curve
                    ' folder, working folder, the identifier and the results table. Break is only
                    ' read after this call.
                    Success = DelayMeasurement.LengthRunMultiple(Direction(i), SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex), _
                                                                 CInt(LengthUpDown.Value), MinSN, CDbl(IgnoreNumericUpDown.Value), _
                                                                 CDbl(Subtract(i).Value), CInt(DelayRepetitionUpDown.Value), _
                                                                 CurveDirectory, WorkingDir, Identifier, DelayResultsList, NewRows, Break)
                    If Success Then
                        ' Statistics runs only for a series that succeeded. It drops the given
                        ' numbers of highest and lowest values and writes the row tagged with the
                        ' same Identifier into DelayStatisticsList.
                        DelayMeasurement.Statistics(Direction(i), CInt(DelayIgnoreHighestUpDown.Value), CInt(DelayIgnoreLowestUpDown.Value), _
                                                    Identifier, DelayResultsList, DelayStatisticsList, NewRows)
                    End If
                    ' Runs for every loaded path, even a failed one, with NewRows as
                    ' LengthRunMultiple left it.
                    CalculateElapsedTime(NewRows)
                End If
                ' The session is closed after every ticked path, including one whose loader
                ' failed.
                UPVRemote.CloseUpx()
                If UPVRemote.UPVError Then
                    ' A loader that met the error has shown it already.
                    If Loaded Then MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit For
                End If
                ' And binds tighter than Or, so this reads Break Or (Loaded And Not Success And
                ' ErrorMessage = "Aborted"). Any other failed path just moves on to the next
                ' ticked path.
                If Break Or Loaded And Not Success And DelayMeasurement.ErrorMessage = "Aborted" Then Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' One delay measurement of the path whose setup the loader has just loaded (Loaded is its
    ''' result). The delay and its S/N go into the Results box, and the curve too when Show Curves
    ''' is ticked. The loaders leave the session open, so it is closed here.
    ''' </summary>
    Private Sub MeasureSingleDelay(ByVal Loaded As Boolean)
        Dim XValues() As Double
        Dim YValues() As Double
        Dim Delay As Double
        Dim SN As Double

        ' The result boxes and the picture are cleared first, so a failed or aborted measurement
        ' leaves them empty.
        ClearDelayResults()
        CrossCorrPictureBox.Image = Nothing
        If Loaded Then
            ' Correlation and analysis lengths of the chosen signal, as LengthRunMultiple takes
            ' them for CSS 32k (index 0) and for the 64k signals.
            Dim CorrLength As Integer = IIf(DelaySignalComboBox.SelectedIndex = 0, &H8000, &H10000)
            ' Any index other than 0 takes the larger values: 65536 and 1450 instead of 32768 and
            ' 725, both doubled.
            Dim AnaLength As Integer = IIf(DelaySignalComboBox.SelectedIndex = 0, 725, 1450)
            DelayMeasurement.SpeedFactor = SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex)
            ' A low S/N returns True with the delay left at the "no delay" mark (Single.MaxValue).
            If DelayMeasurement.LengthDelayMeasurement(CDbl(IgnoreNumericUpDown.Value), CorrLength, AnaLength, CInt(LengthUpDown.Value), _
                                                       MinSN, False, XValues, YValues, Delay, SN) And Delay < 3.0E+38 Then
                DelayResultTextBox.Text = Delay.ToString("0.000")
                SNTextBox.Text = SN.ToString("0.000")
                If ShowCurvesCheckBox.Checked Then
                    ' The screenshot size is set from the picture box before CurveDiagram builds
                    ' the image, so the diagram fits the box.
                    DelayMeasurement.SetScreenshot(WorkingDir, CrossCorrPictureBox.Width, CrossCorrPictureBox.Height)
                    CrossCorrPictureBox.Image = DelayMeasurement.CurveDiagram(XValues, YValues)
                End If
            ElseIf DelayMeasurement.ErrorMessage <> "Aborted" Then
                MessageBox.Show("No delay measured." & vbCrLf & DelayMeasurement.ErrorMessage, "Delay Measurement", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
        ' Closed whether or not the setup loaded. As in RunDelayMeasurements, the error is shown
        ' here only when the loader succeeded, since a loader that met it has shown it.
        UPVRemote.CloseUpx()
        If Loaded And UPVRemote.UPVError Then
            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub UplinkDelayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UplinkDelayButton.Click
        ' The loader runs first, and its True or False decides whether MeasureSingleDelay measures
        ' at all.
        MeasureSingleDelay(LoadUplinkDelaySetup())
    End Sub

    Private Sub DownlinkDelayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownlinkDelayButton.Click
        MeasureSingleDelay(LoadDownlinkDelaySetup())
    End Sub

    Private Sub NetLoopDelayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NetLoopDelayButton.Click
        MeasureSingleDelay(LoadNetworkLoopDelaySetup())
    End Sub

    Private Sub MobileLoopDelayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MobileLoopDelayButton.Click
        MeasureSingleDelay(LoadMobileLoopDelaySetup())
    End Sub

    ''' <summary>
    ''' The spin box shows the factor of the chosen delay signal, so choosing another signal shows
    ''' that signal's factor.
    ''' </summary>
    Private Sub DelaySignalComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelaySignalComboBox.SelectedIndexChanged
        ' SelectedIndex is -1 when no signal is chosen. Setting Value raises
        ' SpeedFactorUpDown_ValueChanged, which writes the same factor back and refreshes the
        ' resolution; no event follows when the value is unchanged.
        If DelaySignalComboBox.SelectedIndex > -1 Then SpeedFactorUpDown.Value = SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex)
    End Sub

    ''' <summary>
    ''' Keeps the factor for the chosen delay signal and shows the resolution it gives: one
    ''' decimated lag is SpeedFactor samples at 48 samples per ms.
    ''' </summary>
    Private Sub SpeedFactorUpDown_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpeedFactorUpDown.ValueChanged
        ' The guard keeps a change made with no signal chosen out of the array. Example: a factor
        ' of 24 gives 24 / 48 = 0.5 and shows "0.500 ms"; a factor of 48 shows "1.000 ms".
        If DelaySignalComboBox.SelectedIndex > -1 Then SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex) = SpeedFactorUpDown.Value
        ResolutionTextBox.Text = (SpeedFactorUpDown.Value / 48).ToString("0.000 ms")
    End Sub

    Private Sub PreconditionSignalBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PreconditionSignalBrowseButton.Click
        PreconditionFileBrowse()
    End Sub

#End Region

#Region " Export Results "
    Private Sub ExportSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSelectedButton.Click
        ' Exports the results selected in the quality results list.
        ExportSelectedResults()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' Exports only the selected delay results, unlike DelayExportButton, which calls
        ' ExportDelayResults.
        ExportSelectedDelayResults()
    End Sub


    Private Sub SignalDataGrid_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles SignalDataGrid.Navigate

    End Sub
End Class
