' Runs instrument calibrations for the loop paths, manages the optional filter files those runs
' use, and maintains the ordered signal list shown in the grid. Each calibration resets the UPV
' error state, opens the instrument connection, runs one Calib routine with a setup file from
' WorkingDir, and closes the connection. Only after that does it check UPVError and the returned
' values. Accepted values go into form fields and mirrored text boxes, and the user may save each
' one to a .ccl file through StoreCalFile, which also moves CalibDir to that file's folder. Signal
' rows live in SignalList and are shown through SignalDataView sorted by the No column; moving a
' row swaps No values between neighbours.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Calibration"
    ''' <summary>
    ''' Measures the mobile input and mobile output calibration over the network loop in one run. A
    ''' filter path is passed for each side only when its check box is ticked; otherwise an empty
    ''' string goes to InOutCal. Result.AValue becomes the mobile input value and BValue the mobile
    ''' output value.
    ''' </summary>
    Private Sub NetworkLoopIOCalibration()
        Dim MobileInCalFilter As String = String.Empty
        Dim MobileOutCalFilter As String = String.Empty
        If GenFiltCheckBox.Checked = True Then MobileInCalFilter = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked = True Then MobileOutCalFilter = AnFiltTextBox1.Text
        ' The prompt is modal, so the instrument is not touched until the user has confirmed the
        ' codec setting.
        MessageBox.Show("Set CMU speech codec to 'Loopback'!", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' Errors are cleared before connecting so that UPVError after CloseUpx reflects only this
        ' run. The connection is closed before the check, so it is released on both the error path
        ' and the success path.
        ResetUPVErrorInfo()
        InitiateUpx("localhost")
        ' The setup file is LoopCal.SET in WorkingDir, joined with the platform separator. This
        ' network loop run passes 1, 1 where the mobile loop runs pass 2, 2.
        Dim Result As CMUCalFunctions.ValuePair = Calib.InOutCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 1, 1, MobileInCalFilter, MobileOutCalFilter)
        CloseUpx()
        If UPVError Then
            MessageBox.Show(UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            ' The run counts as a success only when both values compare below NaN. If either does
            ' not, nothing is stored and the warning below is shown.
            If Result.AValue < NaN And Result.BValue < NaN Then
                ' Store mobile input calibration value and file.
                MobileInCalValue = Result.AValue
                ' Values are scaled by 1000 for display in mV with at most two decimals, so
                ' 0.0012345 becomes '1.23 mV'. The same string goes to both text boxes so they
                ' stay in step.
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                ' Store mobile output calibration value and file.
                MobileOutCalValue = Result.BValue
                MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
                MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
                ' Lets the updated text boxes repaint before the modal save dialog opens.
                Application.DoEvents()
                ' Cancelling either save dialog keeps the measured value in the field and the
                ' value boxes but clears the file boxes, so no file name is shown for a value that
                ' was not saved.
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in")
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        ' CalibDir becomes the chosen file's folder by removing everything from
                        ' the last separator on. For C:\Cal\in.ccl the separator is at index 6 and
                        ' 7 characters are removed, leaving C:\Cal. Doing this before the second
                        ' dialog makes that dialog open in the same folder.
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
                ' The output value is saved to its own file under the mobile_out tag, starting in
                ' the folder just chosen for the input file.
                With SaveFileDialog1
                    .Title = "Save Mobile Output Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                        MobileOutCalFileTextBox1.Text = .FileName
                        MobileOutCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileOutCalFileTextBox1.Text = ""
                        MobileOutCalFileTextBox2.Text = ""
                    End If
                End With
            Else
                ' A failed measurement leaves the previous values and file boxes unchanged.
                MessageBox.Show("Calibration not successful.", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same flow and storage as NetworkLoopIOCalibration, but the measurement is done
    ''' by InOutSpeechCal with the same setup file, arguments and filters.
    ''' </summary>
    Private Sub NetworkLoopIOSpeechCalibration()
        Dim MobileInCalFilter As String = String.Empty
        Dim MobileOutCalFilter As String = String.Empty
        If GenFiltCheckBox.Checked = True Then MobileInCalFilter = GenFiltTextBox.Text
        If AnFiltCheckBox1.Checked = True Then MobileOutCalFilter = AnFiltTextBox1.Text
        MessageBox.Show("Set CMU speech codec to 'Loopback'!", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ResetUPVErrorInfo()
        InitiateUpx("localhost")
        Dim Result As CMUCalFunctions.ValuePair = Calib.InOutSpeechCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 1, 1, MobileInCalFilter, MobileOutCalFilter)
        CloseUpx()
        If UPVError Then
            MessageBox.Show(UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Result.AValue < NaN And Result.BValue < NaN Then
                ' Store mobile input calibration value and file.
                MobileInCalValue = Result.AValue
                MessageBox.Show("FS peak mobile input voltage = " & ((1000 * MobileInCalValue).ToString("#.## mV")), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                ' Store mobile output calibration value and file.
                MobileOutCalValue = Result.BValue
                MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
                MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
                Application.DoEvents()
                ' Both save dialogs share SaveFileDialog1, so Title, InitialDirectory and Filter
                ' are set again each time rather than carried over from the previous use.
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in")
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
                With SaveFileDialog1
                    .Title = "Save Mobile Output Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                        MobileOutCalFileTextBox1.Text = .FileName
                        MobileOutCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileOutCalFileTextBox1.Text = ""
                        MobileOutCalFileTextBox2.Text = ""
                    End If
                End With
            Else
                ' As in the non-speech run, a failure stores nothing and keeps the earlier mobile
                ' input and output values.
                MessageBox.Show("Calibration not successful.", "Network Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Calibrates the encoder and decoder over the mobile loop. Unlike the network loop runs, it
    ''' passes 2, 2 and no filter files to InOutCal. AValue becomes EncoderCalValue and BValue
    ''' becomes DecoderCalValue.
    ''' </summary>
    Private Sub MobileLoopIOCalibration()
        ' This run needs the codec in 'Codec Cal.' mode rather than 'Loopback'.
        MessageBox.Show("Set CMU speech codec to 'Codec Cal.'!", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ResetUPVErrorInfo()
        InitiateUpx("localhost")
        Dim Result As CMUCalFunctions.ValuePair = Calib.InOutCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 2, 2, "", "")
        CloseUpx()
        If UPVError Then
            MessageBox.Show(UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Result.AValue < NaN And Result.BValue < NaN Then
                ' Store Encoder calibration value and file.
                EncoderCalValue = Result.AValue
                MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                ' Store calibration value and file in decoder calibration tab.
                DecoderCalValue = Result.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                Application.DoEvents()
                With SaveFileDialog1
                    .Title = "Save Encoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, EncoderCalValue, "encoder")
                        EncoderCalFileTextBox1.Text = .FileName
                        EncoderCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        EncoderCalFileTextBox1.Text = ""
                        EncoderCalFileTextBox2.Text = ""
                    End If
                End With
                ' Cancelling this dialog clears all three decoder file boxes, while the decoder
                ' value itself stays set.
                With SaveFileDialog1
                    .Title = "Save Decoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, DecoderCalValue, "decoder")
                        DecoderCalFileTextBox1.Text = .FileName
                        DecoderCalFileTextBox2.Text = .FileName
                        DecoderCalFileTextBox3.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        DecoderCalFileTextBox1.Text = ""
                        DecoderCalFileTextBox2.Text = ""
                        DecoderCalFileTextBox3.Text = ""
                    End If
                End With
            Else
                MessageBox.Show("Calibration not successful.", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Speech-signal variant of MobileLoopIOCalibration. It calls InOutSpeechCal with the same
    ''' setup file and 2, 2 arguments, and stores the encoder and decoder values and files the same
    ''' way.
    ''' </summary>
    Private Sub MobileLoopIOSpeechCalibration()
        MessageBox.Show("Set CMU speech codec to 'Codec Cal.'!", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ResetUPVErrorInfo()
        InitiateUpx("localhost")
        Dim Result As CMUCalFunctions.ValuePair = Calib.InOutSpeechCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 2, 2, "", "")
        CloseUpx()
        If UPVError Then
            MessageBox.Show(UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            If Result.AValue < NaN And Result.BValue < NaN Then
                ' Store Encoder calibration value and file.
                EncoderCalValue = Result.AValue
                MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                ' Store calibration value and file in decoder calibration tab.
                DecoderCalValue = Result.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                Application.DoEvents()
                With SaveFileDialog1
                    .Title = "Save Encoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, EncoderCalValue, "encoder")
                        EncoderCalFileTextBox1.Text = .FileName
                        EncoderCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        EncoderCalFileTextBox1.Text = ""
                        EncoderCalFileTextBox2.Text = ""
                    End If
                End With
                ' The decoder file is written under the decoder tag and shown in three boxes,
                ' matching the three decoder value boxes filled above.
                With SaveFileDialog1
                    .Title = "Save Decoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        StoreCalFile(.FileName, DecoderCalValue, "decoder")
                        DecoderCalFileTextBox1.Text = .FileName
                        DecoderCalFileTextBox2.Text = .FileName
                        DecoderCalFileTextBox3.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        DecoderCalFileTextBox1.Text = ""
                        DecoderCalFileTextBox2.Text = ""
                        DecoderCalFileTextBox3.Text = ""
                    End If
                End With
            Else
                MessageBox.Show("Calibration not successful.", "Mobile Loop In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a text file in a message box, with its lines joined by CrLf. It reads through the VB
    ''' file functions with file number 4, so that number must not already be open when this runs.
    ''' </summary>
    Private Sub ShowInstructions(ByVal CaptionText As String, ByVal TextFileName As String)
        Dim Instructions As String
        Try
            If File.Exists(TextFileName) Then
                FileOpen(4, TextFileName, OpenMode.Input)
                ' The first line is read before the loop so the text gets no leading CrLf. An
                ' empty file makes this read fail, which lands in the Catch.
                Instructions = LineInput(4)
                Do Until EOF(4)
                    Instructions &= ControlChars.CrLf & LineInput(4)
                Loop
                FileClose(4)
            Else
                MessageBox.Show("Instructions not found.", CaptionText, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            MessageBox.Show(Instructions, CaptionText, MessageBoxButtons.OK)
        Catch ex As Exception
            FileClose(4)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Calibrates the mobile input with a speech signal, using the decoder calibration from a
    ''' mobile loop run as its reference and the level from NetLevelNumericUpDown. It does nothing
    ''' unless DecoderCalValue compares below NaN.
    ''' </summary>
    Private Sub MISpeechCalibration()
        Dim InCalFilter As String = String.Empty
        ' The optional input filter comes from GenFiltTextBox only when GenFiltCheckBox is ticked,
        ' the same source the network loop runs use.
        If GenFiltCheckBox.Checked = True Then InCalFilter = GenFiltTextBox.Text
        Dim Level As Double
        If DecoderCalValue < NaN Then
            MessageBox.Show("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!" & ControlChars.CrLf & _
                            "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & ControlChars.CrLf & _
                            "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)'!", "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ResetUPVErrorInfo()
            InitiateUpx("localhost")
            ' Uses UplinkSpeechCal.SET from WorkingDir and returns a single level rather than a
            ' pair.
            Level = Calib.MobileInputSpeechCal(WorkingDir & IO.Path.DirectorySeparatorChar & "UplinkSpeechCal.SET", DecoderCalValue, InCalFilter, NetLevelNumericUpDown.Value)
            CloseUpx()
            If UPVError Then
                MessageBox.Show(UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                ' A level of 3.0E+38 or more counts as a failure and is dropped without a message,
                ' unlike the loop runs, which warn.
                If Level < 3.0E+38 Then
                    ' Store mobile input calibration value and file.
                    MobileInCalValue = Level
                    MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                    MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                    With SaveFileDialog1
                        .Title = "Save Mobile Input Calibration"
                        .InitialDirectory = CalibDir
                        .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                        If .ShowDialog() = DialogResult.OK Then
                            ' The filter path is stored with the calibration file, and
                            ' MobileInCalFilter records it only once the file is saved. On cancel,
                            ' both file boxes and MobileInCalFilter are cleared, while
                            ' MobileInCalValue keeps the new level.
                            StoreCalFile(.FileName, MobileInCalValue, "mobile_in", InCalFilter)
                            MobileInCalFileTextBox1.Text = .FileName
                            MobileInCalFileTextBox2.Text = .FileName
                            MobileInCalFilter = InCalFilter
                            CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                        Else
                            MobileInCalFileTextBox1.Text = ""
                            MobileInCalFileTextBox2.Text = ""
                            MobileInCalFilter = String.Empty
                        End If
                    End With

                End If
            End If
        End If
    End Sub

#End Region

#Region "Filter Management"

    ''' <summary>
    ''' Lets the user pick the generator filter file and copies the chosen path into both generator
    ''' filter text boxes.
    ''' </summary>
    Private Sub GenFiltBrowse()
        With OpenFileDialog1
            ' In this single-line If, both statements after Else run only when the current path is
            ' not an existing file. The dialog therefore either preselects a valid file or starts
            ' empty in WorkingDir.
            If File.Exists(GenFiltTextBox.Text) Then .FileName = GenFiltTextBox.Text Else .FileName = String.Empty : .InitialDirectory = WorkingDir
            .Filter = "UPV Filter Files (*.npz;*.xpz;*.coe)|*.npz;*.xpz;*.coe"
            If .ShowDialog() = DialogResult.OK Then
                GenFiltTextBox.Text = .FileName
                GenFiltTextBox1.Text = .FileName
                Application.DoEvents()
            End If
        End With
        ' If no path is set, whether or not the dialog was cancelled, both check boxes are cleared
        ' so a filter cannot stay enabled without a file.
        If GenFiltTextBox.Text = String.Empty Then ' Reset filter check boxes
            GenFiltCheckBox.Checked = False
            GenFiltCheckBox1.Checked = False
        End If
    End Sub

    ''' <summary>
    ''' Counterpart of GenFiltBrowse for AnFiltTextBox1/2 and AnFiltCheckBox1/2. It uses the same
    ''' rules for the preselected file and for clearing the check boxes when no path is set.
    ''' </summary>
    Private Sub AnFiltBrowse()
        With OpenFileDialog1
            If File.Exists(AnFiltTextBox1.Text) Then .FileName = AnFiltTextBox1.Text Else .FileName = String.Empty : .InitialDirectory = WorkingDir
            .Filter = "UPV Filter Files (*.npz;*.xpz;*.coe)|*.npz;*.xpz;*.coe"
            If .ShowDialog() = DialogResult.OK Then
                AnFiltTextBox1.Text = .FileName
                AnFiltTextBox2.Text = .FileName
                Application.DoEvents()
            End If
        End With
        If AnFiltTextBox1.Text = String.Empty Then ' Reset filter check boxes
            AnFiltCheckBox1.Checked = False
            AnFiltCheckBox2.Checked = False
        End If
    End Sub

#End Region

#Region "Signal Definition"
    ''' <summary>
    ''' Opens the Signal dialog on a new row of SignalList that has not yet been added. The row is
    ''' numbered one past the current count, so it sorts to the end of the view. It is added only on
    ''' OK; on cancel it is dropped and SignalDir stays as it was.
    ''' </summary>
    Private Sub AddSignal()
        With New Signal
            .SignalDataRow = SignalList.NewRow
            .ItemNo = SignalList.Rows.Count + 1
            .SignalFolder = SignalDir
            ' The default level and peak-to-FS choice come from the form's current settings.
            .Level = dBFSUpDown1.Value
            .PeakToFS = FSCheckBox1.Checked
            If .ShowDialog = DialogResult.OK Then
                ' Add new item to SignalList if OK button pressed.
                SignalList.Rows.Add(.SignalDataRow)
                SignalDir = .SignalFolder
                ' Up and Down are recomputed against the grid's current row now that the list is
                ' one row longer.
                UpButton.Enabled = SignalDataGrid.CurrentRowIndex > 0
                DownButton.Enabled = SignalDataGrid.CurrentRowIndex < (SignalList.Rows.Count - 1)
            End If
        End With
    End Sub

    ''' <summary>
    ''' Edits an existing row. Row is an index into SignalList, taken from MarkedSignal, not a grid
    ''' position. The dialog is handed the DataRow object itself, and only SignalDir is taken back
    ''' on OK.
    ''' </summary>
    Private Sub EditSignal(ByVal Row As Integer)
        With New Signal
            .SignalDataRow = SignalList.Rows(Row)
            .SignalFolder = SignalDir
            .ItemNo = SignalList.Rows(Row).Item("No")
            If .ShowDialog = DialogResult.OK Then
                SignalDir = .SignalFolder
            End If
        End With
    End Sub

    ''' <summary>
    ''' Asks for confirmation using the row's Name, then removes the row by its SignalList index. It
    ''' then renumbers No as 1, 2, 3 and so on in SignalList row order, leaving no gaps. For
    ''' example, removing No 2 of three rows leaves the other two numbered 1 and 2.
    ''' </summary>
    Private Sub DeleteSignal(ByVal Row As Integer)
        If MessageBox.Show("Would you like to remove" & ControlChars.CrLf & _
                           "'" & SignalList.Rows(Row).Item("Name") & "'?", Me.Text, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.OK Then
            SignalList.Rows.RemoveAt(Row)
            If SignalList.Rows.Count > 0 Then
                Dim i As Integer
                For i = 0 To SignalList.Rows.Count - 1
                    SignalList.Rows(i).Item("No") = i + 1
                Next
            Else
                ' With the list empty nothing can move. RemoveButton_Click also calls EnableUpDown
                ' afterwards.
                UpButton.Enabled = False
                DownButton.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Row here is a No value, not an index: FindRows searches the view's sort key, which must be
    ''' No. The method swaps No with the row numbered one lower, so rows numbered 3 and 2 become 2
    ''' and 3.
    ''' </summary>
    Private Sub MoveUp(ByVal Row As Integer)
        ' Both rows are looked up before either value changes. A lookup made after the first
        ' assignment would find two rows numbered Row - 1.
        Dim DataRow1 As DataRowView() = SignalDataView.FindRows(Row)
        Dim DataRow2 As DataRowView() = SignalDataView.FindRows(Row - 1)
        ' If either number has no row, nothing changes, so the row numbered 1 never moves up.
        If DataRow1.Length > 0 And DataRow2.Length > 0 Then
            DataRow1(0).Item("No") = Row - 1
            DataRow2(0).Item("No") = Row
            ' Re-applies the sort on No so the view, and the grid bound to it, show the swapped
            ' order.
            SignalDataView.Sort = "No ASC"
        End If
    End Sub

    ''' <summary>
    ''' Mirror of MoveUp: swaps No with the row numbered one higher, and changes nothing if there is
    ''' no such row.
    ''' </summary>
    Private Sub MoveDown(ByVal Row As Integer)
        Dim DataRow1 As DataRowView() = SignalDataView.FindRows(Row)
        Dim DataRow2 As DataRowView() = SignalDataView.FindRows(Row + 1)
        If DataRow1.Length > 0 And DataRow2.Length > 0 Then
            DataRow1(0).Item("No") = Row + 1
            DataRow2(0).Item("No") = Row
            SignalDataView.Sort = "No ASC"
        End If
    End Sub

    ''' <summary>
    ''' The marked signal is the grid's current row. The grid shows SignalDataView sorted by No, so
    ''' the position is mapped through the view to the row's index in SignalList.
    ''' </summary>
    Private Function MarkedSignal() As Integer
        ' EditSignal and DeleteSignal need this index because they address SignalList.Rows
        ' directly. The view indexer fails when the grid has no current row, so callers check
        ' CurrentRowIndex first.
        Return SignalList.Rows.IndexOf(SignalDataView(SignalDataGrid.CurrentRowIndex).Row)
    End Function

    Private Sub AddButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddButton.Click, MenuItem9.Click
        AddSignal()
    End Sub

    Private Sub EditButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditButton.Click, MenuItem10.Click
        ' CurrentRowIndex is -1 when no row is selected, so the button and its menu item then do
        ' nothing.
        If SignalDataGrid.CurrentRowIndex >= 0 Then EditSignal(MarkedSignal())
    End Sub

    Private Sub RemoveButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RemoveButton.Click, MenuItem11.Click
        If SignalDataGrid.CurrentRowIndex >= 0 Then DeleteSignal(MarkedSignal())
        ' Runs even when nothing was removed, so the buttons always match the list after this
        ' click.
        EnableUpDown()
    End Sub

    ''' <summary>
    ''' Moves the marked signal by its No, then the grid cursor with it, so it stays marked.
    ''' </summary>
    Private Sub UpButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UpButton.Click, MenuItem12.Click
        ' Row 0 of the view is already first, so nothing moves there. The value passed is the
        ' row's No, as MoveUp expects.
        If SignalDataGrid.CurrentRowIndex > 0 Then
            MoveUp(SignalDataView(SignalDataGrid.CurrentRowIndex).Item("No"))
            SignalDataGrid.CurrentRowIndex -= 1
        End If
    End Sub

    Private Sub DownButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DownButton.Click, MenuItem13.Click
        ' The last view position has no row below it, so Down does nothing there.
        If SignalDataGrid.CurrentRowIndex < SignalDataView.Count - 1 Then
            MoveDown(SignalDataView(SignalDataGrid.CurrentRowIndex).Item("No"))
            ' Stepping the cursor down after the swap keeps the moved signal marked.
            SignalDataGrid.CurrentRowIndex += 1
        End If
    End Sub

    ''' <summary>
    ''' Keeps Up and Down in step as the user moves through the grid.
    ''' </summary>
    Private Sub SignalDataGrid_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SignalDataGrid.CurrentCellChanged
        EnableUpDown()
    End Sub

    ''' <summary>
    ''' Up and Down follow the grid's current row as Form1_Load and AddSignal set them, when the
    ''' row changes and when the list changes under it.
    ''' </summary>
    Private Sub EnableUpDown()
        ' Both buttons compare the grid position with the row count. With three rows, index 0
        ' enables only Down and index 2 only Up. With an empty grid, index -1 disables both.
        UpButton.Enabled = SignalDataGrid.CurrentRowIndex > 0
        DownButton.Enabled = SignalDataGrid.CurrentRowIndex < (SignalList.Rows.Count - 1)
    End Sub
#End Region

End Class
