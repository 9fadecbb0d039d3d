Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

#End Region

#Region " Variable Definitions "
#End Region

#Region " Type Definitions "
    ''' <summary>
    ''' Value type: TestObject is edited field by field in place, and any copy taken of it does not
    ''' follow later edits.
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

    ''' <summary>
    ''' Runs the chosen delay paths from a fresh start. Settings are saved, monitor controls locked
    ''' and old results cleared, then the controls are unlocked once the measurements return.
    ''' </summary>
    Private Sub DelayRunButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayRunButton.Click
        ' At least one of the four paths must be ticked. Otherwise the handler warns and returns
        ' before anything is saved or cleared, so earlier results stay in the table.
        If Not DelayUplinkCheckBox.Checked And Not DelayDownlinkCheckBox.Checked And Not DelayNetloopCheckBox.Checked And Not DelayMobileloopCheckBox.Checked Then
            MessageBox.Show("No path selected.", "Run Delay Tests", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        SaveSettings()
        EnableMonitorControl(False)
        ' Results of a new run replace those of the last one rather than adding to them.
        ClearDelayResults()
        RunDelayMeasurements()
        EnableMonitorControl(True)
    End Sub

    Private Sub CurvesBrowseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CurvesBrowseButton1.Click
        With FolderBrowserDialog1
            ' The browser opens at the folder already typed, and on cancel the text box keeps its
            ' value.
            .SelectedPath = CurvesFolderTextBox.Text
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                CurvesFolderTextBox.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Marks every result row by setting its Select column. On an empty table the loop does
    ''' nothing.
    ''' </summary>
    Private Sub MenuItem28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem28.Click
        Dim i As Integer
        For i = 0 To DelayStatisticsList.Rows.Count - 1
            DelayStatisticsList.Rows.Item(i).Item("Select") = True
        Next
    End Sub

    ''' <summary>
    ''' Unmarks every result row, the opposite of the mark-all item.
    ''' </summary>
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
        ' Returns the grid to the table it showed before, so the selection read next belongs to
        ' that table. The Report Selected button calls the report without this step.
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
        ' As in the report menu item, the grid goes back first. The Clear Selected button skips
        ' this step.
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

    ''' <summary>
    ''' The operator name is replaced only on OK, so cancelling keeps the old name. The dialog is
    ''' disposed here because a form shown with ShowDialog is not disposed when it closes.
    ''' </summary>
    Private Sub DelayOperatorEditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayOperatorEditButton.Click
        Dim Editor As New TextEntry
        Editor.Text = "Operator Name"
        Editor.Textstring = OperatorName
        If Editor.ShowDialog = Windows.Forms.DialogResult.OK Then
            OperatorName = Editor.Textstring
        End If
        Editor.Dispose()
    End Sub

    ''' <summary>
    ''' Device details are copied into the editor, and back into TestObject only on OK, so
    ''' cancelling leaves the stored details unchanged.
    ''' </summary>
    Private Sub DelayDUTEditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelayDUTEditButton.Click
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
    End Sub

    Private Sub RetriesUpDown1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RetriesUpDown.ValueChanged
        ' Takes effect at once on the measurement object, so the next run uses the new retry
        ' count. The Decimal value is converted to the type of MaxRetry.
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

    ''' <summary>
    ''' Keeps the four CSCMW buttons in step: checking any one checks the other three. Each
    ''' assignment raises that button's own handler, and the Not Checked guards end the chain once
    ''' all four are checked. Unchecking is not passed on.
    ''' </summary>
    Private Sub CSCMWRadioButton1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton1.CheckedChanged
        If CSCMWRadioButton1.Checked Then
            If Not CSCMWRadioButton2.Checked Then CSCMWRadioButton2.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton4.Checked Then CSCMWRadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first button: checking this one checks the other three.
    ''' </summary>
    Private Sub CSCMWRadioButton2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton2.CheckedChanged
        If CSCMWRadioButton2.Checked Then
            If Not CSCMWRadioButton1.Checked Then CSCMWRadioButton1.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton4.Checked Then CSCMWRadioButton4.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first button: checking this one checks the other three.
    ''' </summary>
    Private Sub CSCMWRadioButton4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CSCMWRadioButton4.CheckedChanged
        If CSCMWRadioButton4.Checked Then
            If Not CSCMWRadioButton2.Checked Then CSCMWRadioButton2.Checked = True
            If Not CSCMWRadioButton3.Checked Then CSCMWRadioButton3.Checked = True
            If Not CSCMWRadioButton1.Checked Then CSCMWRadioButton1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Same rule as the first button: checking this one checks the other three.
    ''' </summary>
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
        ' Kept as a Double field, so later code reads the threshold without touching the control.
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

    Private Sub RunDelayMeasurements()
    End Sub

#End Region

#Region " Export Results "
    Private Sub ExportSelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportSelectedButton.Click
        ExportSelectedResults()
    End Sub

#End Region

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ExportSelectedDelayResults()
    End Sub


    Private Sub SignalDataGrid_Navigate(ByVal sender As Object, ByVal ne As System.Windows.Forms.NavigateEventArgs) Handles SignalDataGrid.Navigate

    End Sub
End Class
