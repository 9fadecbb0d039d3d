' Runs measurements over rows of the signal grid and maintains the Result, Statistics,
' DelayResult, DelayStatistics and Signal tables in XMLData. RunMarked, RunSelected and RunAll
' load each ticked path setup in the fixed order uplink, downlink, network loop, mobile loop, then
' call the matching Test method. Each Test method opens the UPV connection and calls MeasureSignal
' per row, which hands the raw results to Calib.SingleSignalStatistics. The selected and all
' variants then combine the per-signal rows with Calib.MultipleSignalStatistics. A
' Calib.ErrorMessage of "Aborted" ends the path loop, and Break or an abort ends a row loop. The
' Clear methods delete result rows by AverageIdentifier, then the statistics rows, and renumber
' No.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Member functions of Form 1"


    'Purpose: measure RoundTrip delay of a signal in table row SignalTableRow
    'input: Identifier. Result identifier is used to mark repetition of measurement with the same identifier
    'output: Results, segment for output
    'operation: use data in row of SignalTableRow in SignalTable to measure
    Private Function MeasureSignal(ByVal SignalTableRow As Integer, ByVal Identifier As String, ByRef ResultsTable As TableCollection.ResultDataTable, ByRef Direction As String, ByRef NewRows As DataRow(), ByRef Break As Boolean) As Boolean
        ' Returns False after a UPV error or any exception, otherwise the Success reported by
        ' Calib.RunMultipleOnSingle. ResultsTable, Direction, NewRows and Break are passed ByRef
        ' straight on to that call, so whatever it sets reaches the caller.
        Dim DegradedPath As String
        Dim CurrentRow As Integer = SignalDataGrid.CurrentRowIndex

        Try
            'get degraded signal path
            Dim SignalPath As String = SignalDataGrid(SignalTableRow, 6) & IO.Path.DirectorySeparatorChar & SignalDataGrid(SignalTableRow, 2) & ".wav"
            ' StoreCheckBox is read here, after ConfirmSaveDegraded may have unticked it, so
            ' declining the store prompt yields an empty DegradedPath for Calib.
            If StoreCheckBox.Checked Then
                DegradedPath = DegradedFolderTextBox.Text
            Else
                DegradedPath = String.Empty
            End If

            'check initialization of UPV
            UPVRemote.ResetUPVErrorInfo()
            ' The Test callers open the connection first and CloseUpx below closes it after each
            ' signal, so this reconnects whenever UPVConnected reports False.
            If UPVRemote.UPVConnected = False Then
                'UPV is not initialized, then initialize
                UPVRemote.InitiateUpx("localhost")
            End If

            'set asymmetric
            Dim AsymmetricSignal As Integer
            ' Column 5 is mapped to three states: DBNull gives -1, True gives 1, False gives 0.
            If IsDBNull(SignalDataGrid(SignalTableRow, 5)) Then
                AsymmetricSignal = -1
            ElseIf CBool(SignalDataGrid(SignalTableRow, 5)) Then
                AsymmetricSignal = 1
            Else
                AsymmetricSignal = 0
            End If


            'run test with repetitions
            Dim Success As Boolean = Calib.RunMultipleOnSingle(SignalPath, SignalDataGrid(SignalTableRow, 4), _
                                                               AsymmetricSignal, _
                                                               CInt(RepetitionNumericUpDown.Value), _
                                                               AutoGainRadioButton.Checked, _
                                                               NormalizeEachRadioButton.Checked, _
                                                               DegradedPath, Identifier, 0, ResultsTable, Direction, NewRows, Break)


            ' Closing happens whether Success is True or False, but an exception inside the Try
            ' jumps to the Catch and skips it.
            UPVRemote.CloseUpx()
            ' Fills ElapsedTime on the rows just returned, before any statistics are computed from
            ' them.
            CalculateElapsedTime(NewRows)

            ' A UPV error overrides Success: the error text is shown and False is returned even if
            ' Calib reported success.
            If UPVRemote.UPVError Then
                MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                Return Success
            End If

        Catch ex As Exception
            ' Any exception ends in this generic message and False, and Break keeps whatever value
            ' it had.
            MessageBox.Show("Error in measurement.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    'Purpose: test the signal on which the focus is
    'output: Results, segment for output
    'operation: use data in row with focus to measure
    Private Sub TestMarkedSignal()
        ' The millisecond timestamp links the raw Result rows of this signal to its Statistics
        ' row, and ClearMarkedResult later finds the results by it.
        Dim AverageIdentifier As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
        Dim Break As Boolean = False
        Dim Direction As String
        Dim MeasuredRows As DataRow()

        ' InitiateUpx returning False means no measurement is started and only the warning below
        ' is shown.
        If UPVRemote.InitiateUpx("localhost") Then
            ' Asked once per run, before any signal is measured, so a refusal applies to the whole
            ' run.
            If StoreCheckBox.Checked Then
                ConfirmSaveDegraded()
            End If
            ' The signal measured is the one at the grid's current row index.
            If MeasureSignal(SignalDataGrid.CurrentRowIndex, _
                             AverageIdentifier, _
                             ResultsList, _
                             Direction, _
                             MeasuredRows, Break) Then
                UPVRemote.ResetUPVErrorInfo()
                ' The highest and lowest counts from the up-down controls are passed through as
                ' Integers, and the row name comes from column 2. The returned row is not kept
                ' here, because a marked run has only one signal and no multi-signal statistics.
                Calib.SingleSignalStatistics(Direction, _
                                             SignalDataGrid(SignalDataGrid.CurrentRowIndex, 2), _
                                             CInt(IgnoreHighestNumericUpDown.Value), _
                                             CInt(IgnoreLowestNumericUpDown.Value), _
                                             AverageIdentifier, ResultsList, _
                                             StatisticsList, MeasuredRows)

                ' Moves the focus of the results grid to the last index of StatisticsList.
                ResultsDataGrid.CurrentRowIndex = StatisticsList.Rows.Count - 1
                If ToResultsCheckBox.Checked Then
                    ' Switches to the tab at index 6 only when ToResultsCheckBox is ticked.
                    TabControl1.SelectedIndex = 6
                End If
            End If
            ' Called whether or not MeasureSignal succeeded, after MeasureSignal has already
            ' closed once.
            UPVRemote.CloseUpx()
        Else
            MessageBox.Show("No connection to UPV firmware." & vbCrLf & "Check whether UPV firmware is running and try again!", _
            "1GA62", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Sub


    'Purpose: Measure with current setup, but the path that have been selected
    'output: Table RoundTripDelay
    Private Sub RunMarked()
        ' The array order fixes the run order, and index i selects the loader in the Select Case
        ' below.
        Dim PathCheckBox As CheckBox() = {UplinkCheckBox, DownlinkCheckBox, NetLoopCheckBox, MobileLoopCheckBox}
        Dim LoadSuccess As Boolean

        ' With no path ticked, the user may measure with the setup already loaded.
        ' MinimumDegradedLevel is then left as it is.
        If UplinkCheckBox.Checked = False And DownlinkCheckBox.Checked = False And _
        MobileLoopCheckBox.Checked = False And NetLoopCheckBox.Checked = False Then
            If MessageBox.Show("No path selected." & vbCrLf & "Measure with currently loaded setup?", _
                                "Run Marked", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                TestMarkedSignal()
            End If
        Else
            ' The minimum level is set once for all paths; with the box unticked a fixed -250 is
            ' used.
            If MinLevelCheckBox.Checked Then
                Calib.MinimumDegradedLevel = CDbl(MinLevelUpDown.Value)
            Else
                Calib.MinimumDegradedLevel = -250
            End If
            'Uplink
            For i As Integer = 0 To 3
                If PathCheckBox(i).Checked Then
                    Select Case i
                        Case 0
                            ' Each loader is called with False, and a failed load skips only that
                            ' path; the loop goes on with the next ticked one.
                            LoadSuccess = LoadUplinkSetup(False)
                        Case 1
                            LoadSuccess = LoadDownlinkSetup(False)
                        Case 2
                            LoadSuccess = LoadNetworkLoopSetup(False)
                        Case 3
                            LoadSuccess = LoadMobileLoopSetup(False)
                    End Select
                    If LoadSuccess Then
                        TestMarkedSignal()
                        ' An abort during one path stops the remaining paths; other errors do not.
                        If Calib.ErrorMessage = "Aborted" Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub


    'Purpose: test the signals on which the focus is
    'output: Results, segment for output
    'operation: use data in row with focus to measure
    Private Sub TestSelectedSignals()
        ' AverageIdentifier gets one timestamp per measured row, and AverageRows keeps one
        ' statistics row per successful signal for MultipleSignalStatistics.
        Dim AverageIdentifier As String()
        Dim Direction As String
        Dim SignalRow As Integer = 0
        Dim MeasurementSuccessful As Boolean = True
        Dim Break As Boolean = False
        Dim AllRows As DataRow()
        Dim AverageRows As DataRow()

        If UPVRemote.InitiateUpx("localhost") Then
            If StoreCheckBox.Checked Then
                ConfirmSaveDegraded()
            End If

            Do
                ' DoEvents lets the form repaint and process clicks between signals, since the
                ' loop runs on the UI thread.
                If ToResultsCheckBox.Checked Then TabControl1.SelectedIndex = 6
                System.Windows.Forms.Application.DoEvents()
                ' Column 1 is the selection tick: DBNull counts as not selected, and AndAlso keeps
                ' DBNull from being converted to Boolean.
                If Not IsDBNull(SignalDataGrid(SignalRow, 1)) AndAlso SignalDataGrid(SignalRow, 1) Then
                    ' Grows the array by one: Nothing becomes length 1, and length 2 becomes ReDim
                    ' Preserve (2), which is length 3.
                    If AverageIdentifier Is Nothing Then ReDim AverageIdentifier(0) Else ReDim Preserve AverageIdentifier(AverageIdentifier.Length)
                    AverageIdentifier(AverageIdentifier.Length - 1) = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
                    ' The AND keeps the flag False once any signal fails, and the Loop Until then
                    ' stops after this row.
                    MeasurementSuccessful = MeasurementSuccessful And MeasureSignal(SignalRow, _
                                                                                    AverageIdentifier(AverageIdentifier.Length - 1), _
                                                                                    ResultsList, _
                                                                                    Direction, _
                                                                                    AllRows, Break)
                    ' Break or an abort returns at once, skipping MultipleSignalStatistics,
                    ' SaveSettings and CloseUpx.
                    If Break Then
                        Exit Sub
                    ElseIf Calib.ErrorMessage = "Aborted" Then
                        Exit Sub
                    End If
                    If MeasurementSuccessful Then
                        ' Sizing AverageRows from AverageIdentifier keeps both arrays the same
                        ' length. For the third successful signal, AverageIdentifier has length 3
                        ' and ReDim Preserve AverageRows(2) gives length 3.
                        If AverageRows Is Nothing Then ReDim AverageRows(0) Else ReDim Preserve AverageRows(AverageIdentifier.Length - 1)
                        UPVRemote.ResetUPVErrorInfo()
                        AverageRows(AverageRows.Length - 1) = Calib.SingleSignalStatistics(Direction, _
                                                        SignalDataGrid(SignalRow, 2), _
                                                        CInt(IgnoreHighestNumericUpDown.Value), _
                                                        CInt(IgnoreLowestNumericUpDown.Value), _
                                                        AverageIdentifier(AverageIdentifier.Length - 1), ResultsList, _
                                                        StatisticsList, _
                                                        AllRows)
                        ' A UPV error raised during the statistics step ends the whole run without
                        ' the combined statistics.
                        If UPVRemote.UPVError Then
                            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                        ' Settings are saved after every successful signal, not only at the end.
                        SaveSettings()
                    End If
                    ResultsDataGrid.CurrentRowIndex = StatisticsList.Rows.Count - 1
                End If
                SignalRow += 1
            Loop Until SignalRow = SignalDataGrid.DataSource.Count Or Not MeasurementSuccessful

            ' Combined statistics are built only when every selected signal succeeded, weighted by
            ' length when LengthWeightRadioButton is checked.
            If MeasurementSuccessful Then
                Calib.MultipleSignalStatistics(AverageRows, LengthWeightRadioButton.Checked, StatisticsList)
                ResultsDataGrid.CurrentRowIndex = StatisticsList.Rows.Count - 1
                SaveSettings()
            End If

            UPVRemote.CloseUpx()
        Else
            MessageBox.Show("No connection to UPV firmware." & vbCrLf & "Check whether UPV firmware is running and try again!", _
           "1GA62", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    'Purpose: Measure with current setup, but the path that have been selected
    'output: Table RoundTripDelay
    Private Sub RunSelected()
        ' Same path sequence and abort handling as RunMarked, but each loaded path measures every
        ' ticked signal through TestSelectedSignals.
        Dim PathCheckBox As CheckBox() = {UplinkCheckBox, DownlinkCheckBox, NetLoopCheckBox, MobileLoopCheckBox}
        Dim LoadSuccess As Boolean

        If UplinkCheckBox.Checked = False And DownlinkCheckBox.Checked = False And _
        MobileLoopCheckBox.Checked = False And NetLoopCheckBox.Checked = False Then
            If MessageBox.Show("No path selected." & vbCrLf & "Measure with currently loaded setup?", _
                                "Run Marked", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                TestSelectedSignals()
            End If
        Else
            ' The minimum degraded level applies to every path of this run.
            If MinLevelCheckBox.Checked Then
                Calib.MinimumDegradedLevel = CDbl(MinLevelUpDown.Value)
            Else
                Calib.MinimumDegradedLevel = -250
            End If
            'Uplink
            For i As Integer = 0 To 3
                If PathCheckBox(i).Checked Then
                    Select Case i
                        Case 0
                            LoadSuccess = LoadUplinkSetup(False)
                        Case 1
                            LoadSuccess = LoadDownlinkSetup(False)
                        Case 2
                            LoadSuccess = LoadNetworkLoopSetup(False)
                        Case 3
                            LoadSuccess = LoadMobileLoopSetup(False)
                    End Select
                    If LoadSuccess Then
                        ' An abort in one path stops the later paths.
                        TestSelectedSignals()
                        If Calib.ErrorMessage = "Aborted" Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub

    'Purpose: test the signals ORDER BY No
    'output: Results, segment for output
    'operation: use order of rows and data in rows to measure
    Private Sub TestAllSignals()
        ' AverageIdentifierTime is one run-wide stamp, taken in the default culture format, while
        ' AverageIdentifier holds one fixed-format stamp per signal.
        Dim AverageIdentifier As String()
        Dim AverageIdentifierTime As Object
        Dim SignalRow As Integer = 0
        Dim MeasurementRow As Integer = 0
        Dim MeasurementSuccessful As Boolean = True
        Dim Break As Boolean = False
        Dim Direction As String
        Dim AllRows As DataRow()
        Dim AverageRows As DataRow()

        ' The tab switch and DoEvents happen once before the connection opens, so the form
        ' repaints before the blocking run starts.
        If ToResultsCheckBox.Checked Then TabControl1.SelectedIndex = 6
        System.Windows.Forms.Application.DoEvents()

        If UPVRemote.InitiateUpx("localhost") Then
            If StoreCheckBox.Checked Then
                ConfirmSaveDegraded()
            End If
            ' Taken once, so every signal of this run shares the same value.
            AverageIdentifierTime = DateTime.Now.ToString
            ' Unlike TestSelectedSignals, every row is measured whatever its Select column holds.
            Do
                If AverageIdentifier Is Nothing Then ReDim AverageIdentifier(0) Else ReDim Preserve AverageIdentifier(AverageIdentifier.Length)
                AverageIdentifier(AverageIdentifier.Length - 1) = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")
                'measure, store results and statistics in tables, recall data rows for this initial measurement
                MeasurementSuccessful = MeasurementSuccessful And MeasureSignal(SignalRow, _
                                                                                AverageIdentifier(AverageIdentifier.Length - 1), _
                                                                                ResultsList, _
                                                                                Direction, _
                                                                                AllRows, Break)
                If Break Then
                    Exit Sub
                ElseIf Calib.ErrorMessage = "Aborted" Then
                    Exit Sub
                End If
                If MeasurementSuccessful Then
                    If AverageRows Is Nothing Then ReDim AverageRows(0) Else ReDim Preserve AverageRows(AverageIdentifier.Length - 1)
                    UPVRemote.ResetUPVErrorInfo()
                    ' The per-signal statistics row is kept so MultipleSignalStatistics can
                    ' combine the whole run.
                    AverageRows(AverageRows.Length - 1) = Calib.SingleSignalStatistics(Direction, _
                                                    SignalDataGrid(SignalRow, 2), _
                                                    CInt(IgnoreHighestNumericUpDown.Value), _
                                                    CInt(IgnoreLowestNumericUpDown.Value), _
                                                    AverageIdentifier(AverageIdentifier.Length - 1), ResultsList, _
                                                    StatisticsList, _
                                                    AllRows)
                    ' Stamps the run-wide identifier into SignalAverageIdentifier, which groups
                    ' all signals of one run.
                    AverageRows(AverageRows.Length - 1)("SignalAverageIdentifier") = AverageIdentifierTime
                    ' A UPV error from the statistics step ends the run at once, without CloseUpx.
                    If UPVRemote.UPVError Then
                        MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                    SaveSettings()
                End If
                ' The focus moves to the last statistics row even after a failed signal.
                ResultsDataGrid.CurrentRowIndex = StatisticsList.Rows.Count - 1

                SignalRow += 1
            Loop Until SignalRow = SignalDataGrid.DataSource.Count Or Not MeasurementSuccessful

            ' The combined statistics need every signal in the run to have succeeded.
            If MeasurementSuccessful Then
                Calib.MultipleSignalStatistics(AverageRows, LengthWeightRadioButton.Checked, StatisticsList)
                ResultsDataGrid.CurrentRowIndex = StatisticsList.Rows.Count - 1
                Delay(100)
                SaveSettings()
            End If

            UPVRemote.CloseUpx()
        Else
            MessageBox.Show("No connection to UPV firmware." & vbCrLf & "Check whether UPV firmware is running and try again!", _
           "1GA62", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    'Purpose: Measure with current setup, but the path that have been selected
    'output: Table RoundTripDelay
    Private Sub RunAll()
        ' Same path sequence as RunMarked and RunSelected, running every signal for each loaded
        ' path.
        Dim PathCheckBox As CheckBox() = {UplinkCheckBox, DownlinkCheckBox, NetLoopCheckBox, MobileLoopCheckBox}
        Dim LoadSuccess As Boolean

        If UplinkCheckBox.Checked = False And DownlinkCheckBox.Checked = False And _
        MobileLoopCheckBox.Checked = False And NetLoopCheckBox.Checked = False Then
            If MessageBox.Show("No path selected." & vbCrLf & "Measure with currently loaded setup?", _
                                "Run All", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                TestAllSignals()
            End If
        Else
            If MinLevelCheckBox.Checked Then
                Calib.MinimumDegradedLevel = CDbl(MinLevelUpDown.Value)
            Else
                Calib.MinimumDegradedLevel = -250
            End If
            'Uplink
            For i As Integer = 0 To 3
                If PathCheckBox(i).Checked Then
                    Select Case i
                        Case 0
                            LoadSuccess = LoadUplinkSetup(False)
                        Case 1
                            LoadSuccess = LoadDownlinkSetup(False)
                        Case 2
                            LoadSuccess = LoadNetworkLoopSetup(False)
                        Case 3
                            LoadSuccess = LoadMobileLoopSetup(False)
                    End Select
                    If LoadSuccess Then
                        TestAllSignals()
                        ' An abort stops the remaining paths.
                        If Calib.ErrorMessage = "Aborted" Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' The button and its menu item share this handler.
    ''' </summary>
    Private Sub MarkedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MarkedButton.Click, MenuItem14.Click
        RunMarked()
    End Sub

    Private Sub SelectedButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectedButton.Click, MenuItem15.Click
        RunSelected()
    End Sub

    Private Sub AllButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AllButton.Click, MenuItem16.Click
        RunAll()
    End Sub

    'Purpose: clear Results row with focus
    'output: Results tables, both RoundTripDelay and StatisticsRoundTripDelay
    Private Sub ClearMarkedResult()
        Dim ResultAvgIdInd As Integer        'Results are identified by index along with time as secondary identifier
        ' The view over Result is sorted on AverageIdentifier so that Find can look rows up by
        ' that key.
        Dim TableFindingsDataView As DataView = _
        XMLData.DefaultViewManager.CreateDataView(XMLData.Tables.Item("Result"))

        TableFindingsDataView.Sort = "AverageIdentifier"

        ' The focused row index of the results grid is used directly as the row index in the
        ' Statistics table.
        ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("Statistics").Rows(ResultsDataGrid.CurrentRowIndex).Item("AverageIdentifier"))
        ' Find returns one match at a time and deleted rows drop out of the view, so the loop
        ' repeats until no Result row with that identifier is left.
        While Not ResultAvgIdInd = -1
            TableFindingsDataView(ResultAvgIdInd).Row.Delete()
            ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("Statistics").Rows(ResultsDataGrid.CurrentRowIndex).Item("AverageIdentifier"))
        End While
        ' The statistics row is removed only after all its raw results are gone.
        XMLData.Tables.Item("Statistics").Rows(ResultsDataGrid.CurrentRowIndex).Delete()
        ' No is rewritten as position plus one for each row in Rows.
        For Row As Integer = 0 To XMLData.Tables.Item("Statistics").Rows.Count - 1
            XMLData.Tables.Item("Statistics").Rows(Row).Item("No") = Row + 1
        Next
    End Sub

    'Purpose: clear Results row with focus
    'output: Results tables, both RoundTripDelay and StatisticsRoundTripDelay
    Private Sub ClearMarkedDelayResult()
        Dim ResultAvgIdInd As Integer        'Results are identified by index along with time as secondary identifier
        ' Same lookup view as ClearMarkedResult, built over DelayResult.
        Dim TableFindingsDataView As DataView = _
        XMLData.DefaultViewManager.CreateDataView(XMLData.Tables.Item("DelayResult"))

        TableFindingsDataView.Sort = "AverageIdentifier"

        ' This works the same way as ClearMarkedResult, but on the delay tables. DelayResultDataGrid's
        ' focused row is used as the index into DelayStatistics.
        ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("DelayStatistics").Rows(DelayResultDataGrid.CurrentRowIndex).Item("AverageIdentifier"))
        While Not ResultAvgIdInd = -1
            TableFindingsDataView(ResultAvgIdInd).Row.Delete()
            ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("DelayStatistics").Rows(DelayResultDataGrid.CurrentRowIndex).Item("AverageIdentifier"))
        End While
        ' The delay statistics row goes last, after its delay results.
        XMLData.Tables.Item("DelayStatistics").Rows(DelayResultDataGrid.CurrentRowIndex).Delete()
        For Row As Integer = 0 To XMLData.Tables.Item("DelayStatistics").Rows.Count - 1
            XMLData.Tables.Item("DelayStatistics").Rows(Row).Item("No") = Row + 1
        Next
    End Sub

    'Purpose: delete all selected rows from results table
    'output: Statistics table, identified by index is secondary identifier, 
    'primary identifier is column called Select
    Private Sub ClearSelectedResults()
        ' Collects the indexes of ticked Statistics rows while deleting their Result rows, then
        ' deletes those Statistics rows and renumbers No.
        Dim ResultAvgIdInd As Integer
        Dim TableFindingsDataView As DataView = _
        XMLData.DefaultViewManager.CreateDataView(XMLData.Tables.Item("Result"))
        Dim SelectedRows As Integer()

        Try
            TableFindingsDataView.Sort = "AverageIdentifier"

            'mark selected rows
            For StatRow As Integer = 0 To XMLData.Tables.Item("Statistics").Rows.Count - 1
                ' A DBNull in Select counts as not selected.
                If Not IsDBNull(XMLData.Tables.Item("Statistics").Rows(StatRow).Item("Select")) Then
                    If XMLData.Tables.Item("Statistics").Rows(StatRow).Item("Select") Then
                        ' Removes every Result row sharing the identifier, one Find at a time.
                        ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("Statistics").Rows(StatRow).Item("AverageIdentifier"))
                        While Not ResultAvgIdInd = -1
                            TableFindingsDataView(ResultAvgIdInd).Row.Delete()
                            ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("Statistics").Rows(StatRow).Item("AverageIdentifier"))
                        End While
                        ' Indexes are collected in ascending order, so the delete loop below can
                        ' walk them backwards.
                        If SelectedRows Is Nothing Then ReDim SelectedRows(0) Else ReDim Preserve SelectedRows(SelectedRows.Length)
                        SelectedRows(SelectedRows.Length - 1) = StatRow
                    End If
                End If
            Next

            'Delete selected rows
            For StatRow As Integer = SelectedRows.Length - 1 To 0 Step -1
                XMLData.Tables.Item("Statistics").Rows(SelectedRows(StatRow)).Delete()
            Next

            'update No column values
            For Row As Integer = 0 To XMLData.Tables.Item("Statistics").Rows.Count - 1
                XMLData.Tables.Item("Statistics").Rows(Row).Item("No") = Row + 1
            Next
        Catch ex As Exception
            MessageBox.Show("Error deleting selected table rows.", _
             "Clear Selected Results", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Purpose: delete all selected delay rows from results table
    'output: DelayStatistics table, identified by index is secondary identifier, 
    'primary identifier is column called Select
    Private Sub ClearSelectedDelayResults()
        ' Mirrors ClearSelectedResults on DelayStatistics and DelayResult.
        Dim ResultAvgIdInd As Integer
        Dim TableFindingsDataView As DataView = _
        XMLData.DefaultViewManager.CreateDataView(XMLData.Tables.Item("DelayResult"))
        Dim SelectedRows As Integer()

        Try
            TableFindingsDataView.Sort = "AverageIdentifier"

            'mark selected rows
            For StatRow As Integer = 0 To XMLData.Tables.Item("DelayStatistics").Rows.Count - 1
                If Not IsDBNull(XMLData.Tables.Item("DelayStatistics").Rows(StatRow).Item("Select")) Then
                    If XMLData.Tables.Item("DelayStatistics").Rows(StatRow).Item("Select") Then
                        ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("DelayStatistics").Rows(StatRow).Item("AverageIdentifier"))
                        While Not ResultAvgIdInd = -1
                            TableFindingsDataView(ResultAvgIdInd).Row.Delete()
                            ResultAvgIdInd = TableFindingsDataView.Find(XMLData.Tables.Item("DelayStatistics").Rows(StatRow).Item("AverageIdentifier"))
                        End While
                        If SelectedRows Is Nothing Then ReDim SelectedRows(0) Else ReDim Preserve SelectedRows(SelectedRows.Length)
                        SelectedRows(SelectedRows.Length - 1) = StatRow
                    End If
                End If
            Next

            'Delete selected rows
            For StatRow As Integer = SelectedRows.Length - 1 To 0 Step -1
                XMLData.Tables.Item("DelayStatistics").Rows(SelectedRows(StatRow)).Delete()
            Next

            'update No column values
            For Row As Integer = 0 To XMLData.Tables.Item("DelayStatistics").Rows.Count - 1
                XMLData.Tables.Item("DelayStatistics").Rows(Row).Item("No") = Row + 1
            Next
        Catch ex As Exception
            MessageBox.Show("Error deleting selected table rows.", _
             "Clear Selected Results", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Purpose: clear all Results
    'output: Results table
    Private Sub ClearAllResults()
        ' Both tables are cleared together, so no statistics row is left with its results gone.
        If MessageBox.Show("Delete all results of PESQ and POLQA measurements?", Me.Text, _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            XMLData.Tables.Item("Result").Clear()
            XMLData.Tables.Item("Statistics").Clear()
        End If
    End Sub

    'Purpose: clear all Delay Results
    'output: Delay result table
    Private Sub ClearAllDelayResults()
        ' Delay results and delay statistics are cleared together, only on OK.
        If MessageBox.Show("Delete all results of delay measurements?", Me.Text, _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            XMLData.Tables.Item("DelayResult").Clear()
            XMLData.Tables.Item("DelayStatistics").Clear()
        End If
    End Sub

    'Purpose: delete all selected rows from signal table
    'output: Signal table, identified by index is secondary identifier, 
    'primary identifier is column called Select
    ''' <summary>
    ''' Asks the user to confirm the folder for degraded signals before a run stores them, and
    ''' creates the folder when it is missing. No unticks Store, so the run goes on without storing.
    ''' </summary>
    Private Sub ConfirmSaveDegraded()
        If MessageBox.Show("Degraded signals will be stored in" & vbCrLf & "'" & DegradedFolderTextBox.Text & "'." & vbCrLf & _
                           "Do you want to store them there?", "Store Degraded Signals", _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            If Not IO.Directory.Exists(DegradedFolderTextBox.Text) Then
                ' CreateDirectory also creates any missing parent folders.
                IO.Directory.CreateDirectory(DegradedFolderTextBox.Text)
            End If
        Else
            StoreCheckBox.Checked = False
        End If
    End Sub

    Private Sub DegradedBrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DegradedBrowseButton.Click
        With FolderBrowserDialog1
            ' As for the curves folder: the browser opens at the folder typed, cancel keeps it.
            .SelectedPath = DegradedFolderTextBox.Text
            If .ShowDialog() = Windows.Forms.DialogResult.OK Then
                DegradedFolderTextBox.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Fills ElapsedTime of each row with the seconds since the first row of the series, from the
    ''' rows' Time column. Slots of runs that did not complete are Nothing and are skipped.
    ''' </summary>
    Private Sub CalculateElapsedTime(ByVal Rows() As DataRow)
        Dim StartTime As Date
        Dim HasStart As Boolean = False
        ' A run that returned no rows leaves nothing to compute.
        If Rows Is Nothing Then Exit Sub
        For Each Row As DataRow In Rows
            If Row IsNot Nothing AndAlso Not IsDBNull(Row("Time")) Then
                ' The start is the first row that is not Nothing and has a Time, not necessarily
                ' index 0.
                If Not HasStart Then
                    StartTime = CDate(Row("Time"))
                    HasStart = True
                End If
                ' Times of 10:00:00 and 10:00:02.5 give 0 and 2.5. A row earlier in time but later
                ' in the array would get a negative value.
                Row("ElapsedTime") = CDate(Row("Time")).Subtract(StartTime).TotalSeconds
            End If
        Next
    End Sub

    ''' <summary>
    ''' Records the indexes of Signal rows whose Select is True, deletes them from the highest index
    ''' down, then renumbers No from 1.
    ''' </summary>
    Private Sub ClearSelectedSignals()
        Dim SelectedRows As Integer()

        Try
            'mark selected rows
            For i As Integer = 0 To XMLData.Tables.Item("Signal").Rows.Count - 1
                ' A DBNull in Select counts as not selected.
                If Not IsDBNull(XMLData.Tables.Item("Signal").Rows(i).Item("Select")) Then
                    If XMLData.Tables.Item("Signal").Rows(i).Item("Select") Then
                        If SelectedRows Is Nothing Then ReDim SelectedRows(0) Else ReDim Preserve SelectedRows(SelectedRows.Length)
                        SelectedRows(SelectedRows.Length - 1) = i
                    End If
                End If
            Next

            'Delete selected rows
            For i As Integer = SelectedRows.Length - 1 To 0 Step -1
                XMLData.Tables.Item("Signal").Rows(SelectedRows(i)).Delete()
            Next

            'update No column values
            For i As Integer = 0 To XMLData.Tables.Item("Signal").Rows.Count - 1
                XMLData.Tables.Item("Signal").Rows(i).Item("No") = i + 1
            Next
        Catch ex As Exception
            MessageBox.Show("Error deleting selected table rows.", _
             "Remove Selected Signals", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    'Purpose: clear all signals from signal table
    'output: Signal table
    Private Sub ClearAllSignals()
        ' Signals are removed only on OK; result tables are not touched.
        If MessageBox.Show("Remove all signals?", Me.Text, _
                            MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            XMLData.Tables.Item("Signal").Clear()
        End If
    End Sub

    Private Sub MenuItem23_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem23.Click
        ClearSelectedSignals()
        ' EnableUpDown runs after each change these menu items make to the signal list.
        EnableUpDown()
    End Sub

    Private Sub MenuItem17_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem17.Click
        ClearAllSignals()
        EnableUpDown()
    End Sub

    ''' <summary>
    ''' Ticks Select of every signal; Deselect All below clears it.
    ''' </summary>
    Private Sub MenuItem21_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem21.Click
        For i As Integer = 0 To SignalList.Rows.Count - 1
            SignalList.Rows.Item(i).Item("Select") = True
        Next
    End Sub

    Private Sub MenuItem22_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem22.Click
        ' Unticks Select on every signal row.
        For i As Integer = 0 To SignalList.Rows.Count - 1
            SignalList.Rows.Item(i).Item("Select") = False
        Next
    End Sub

    Private Sub MenuItem18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem18.Click
        SaveSignalList()
    End Sub

    Private Sub MenuItem19_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem19.Click
        LoadSignalList()
        EnableUpDown()
    End Sub

    Private Sub MenuItem20_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem20.Click
        AppendSignalList()
        EnableUpDown()
    End Sub

    ''' <summary>
    ''' Copies every Signal row into a new SignalStructure and writes it as XML to the chosen .sgn
    ''' file.
    ''' </summary>
    Private Sub SaveSignalList()
        Dim SourceSignalStructure As New SignalStructure
        Dim Column As Integer
        Dim NewRow As DataRow

        With SaveFileDialog1
            ' The dialog opens in SignalListDir, which is updated after a save.
            .InitialDirectory = SignalListDir
            .Filter = "Signal list files (*.sgn)|*.sgn"
            If .ShowDialog = DialogResult.OK Then
                For Each SourceDataSignalRow As DataRow In XMLData.Tables.Item("Signal").Rows
                    NewRow = SourceSignalStructure.Tables.Item("Signal").NewRow
                    ' Values are copied by column position, so both tables must have their columns
                    ' in the same order.
                    For Column = 0 To SourceDataSignalRow.ItemArray.Length - 1
                        NewRow(Column) = SourceDataSignalRow.Item(Column)
                    Next
                    SourceSignalStructure.Tables.Item("Signal").Rows.Add(NewRow)
                Next
                SourceSignalStructure.WriteXml(.FileName)
                ' Keeps only the folder part: for "C:\lists\a.sgn" the last separator is at index
                ' 8, and removing 6 characters from there leaves "C:\lists".
                SignalListDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With
    End Sub

#End Region

End Class
