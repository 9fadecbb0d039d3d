' Runs the mobile loop in/out calibrations and prepares the loop delay measurement, keeping
' results in form-level fields and mirroring them into several text boxes. The uplink routines
' fill MobileInCalValue and DecoderCalValue, and the downlink routines fill EncoderCalValue and
' MobileOutCalValue. LoadMobileLoopDelaySetup stops unless both EncoderCalValue and
' DecoderCalValue hold values, so one calibration from each direction, or loaded values, must come
' first. Each calibration resets the UPV error state, opens a session on localhost, measures,
' closes the session and checks UPVError before it publishes values and offers SaveFileDialog1 to
' store them, with CalibDir following each saved path.
Imports System.IO
Imports System.Text
Imports System.Windows

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " functions for mobile loop delay measurement"
    ''' <summary>
    ''' Returns True only when DelayMeasurement.LoadSetup or LoadSetupPrecondition reports success
    ''' and the UPV raised no error afterwards. Every early stop leaves the result False, and the
    ''' user is told why in a message box.
    ''' </summary>
    Private Function LoadMobileLoopDelaySetup() As Boolean
        Dim Success As Boolean
        Dim DelaySignalLength As String
        Dim DelSignal As String
        Success = True
        ' The function name holds the return value, so False is the default for every path that
        ' never reaches a DelayMeasurement call.
        LoadMobileLoopDelaySetup = False
        ' SelectedIndex is -1 when nothing is chosen, so no signal file or length can be picked.
        If DelaySignalComboBox.SelectedIndex = -1 Then
            MessageBox.Show("Select delay test signal first!", "Load Setup for Uplink Delay", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            LoadMobileLoopDelaySetup = False
        Else
            ' Each index selects a signal file in WorkingDir together with its length string. For
            ' example, index 1 gives CSS_64k_48kHz.wav and "2.6 S". These strings must stay
            ' paired, because the length is sent to the analyzer later in this method.
            Select Case DelaySignalComboBox.SelectedIndex
                Case 0
                    DelSignal = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_32k_48kHz.wav"
                    DelaySignalLength = "1.35 S"
                Case 1
                    DelSignal = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_64k_48kHz.wav"
                    DelaySignalLength = "2.6 S"
                Case 2
                    DelSignal = WorkingDir & IO.Path.DirectorySeparatorChar & "ef1_2nd_SWB.wav"
                    DelaySignalLength = "3.1 S"
            End Select
            ' A calibration value counts as present only when it compares below NaN. Any other
            ' value is reported as missing.
            If Not EncoderCalValue < NaN Then
                MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Success is only cleared here, not returned, so both the encoder check and the
                ' decoder check run. The user sees every missing value at once.
                Success = False
            End If
            If Not DecoderCalValue < NaN Then
                MessageBox.Show("Decoder calibration value missing." & ControlChars.CrLf & _
                " Perform decoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
                "or load decoder calibration value!", "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Success = False
            End If
            If Success Then
                ' The setup file name is fixed and taken from WorkingDir. It does not come from a
                ' text box.
                If File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_MobileLoop.set") Then
                    ' The error info is reset before the session opens, so UPVError at the later
                    ' check reflects only this load attempt.
                    UPVRemote.ResetUPVErrorInfo()
                    UPVRemote.InitiateUpx("localhost")
                    If PreconditionCheckBox.Checked Then
                        If File.Exists(PreconditionSignalTextBox.Text) Then
                            ' This is the preconditioning variant. It takes the same first
                            ' arguments as the plain LoadSetup call below, plus the
                            ' preconditioning file and its level. The leading 2 and the two empty
                            ' strings are passed as they stand in both calls.
                            LoadMobileLoopDelaySetup = DelayMeasurement.LoadSetupPrecondition(2, EncoderCalValue, DecoderCalValue, WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_MobileLoop.set", DelSignal, DelaydBFSUpDown.Value, String.Empty, String.Empty, _
                            DelayFSCheckBox.Checked, PreconditionSignalTextBox.Text, PreconditiondBFSNumericUpDown.Value)
                        Else
                            MessageBox.Show("Preconditioning signal file" & ControlChars.CrLf & _
                            "'" & PreconditionSignalTextBox.Text & "'" & ControlChars.CrLf & _
                            "not found." & ControlChars.CrLf & _
                            "Open existing signal file and re-try!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    Else
                        LoadMobileLoopDelaySetup = DelayMeasurement.LoadSetup(2, EncoderCalValue, DecoderCalValue, WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_MobileLoop.set", DelSignal, DelaydBFSUpDown.Value, String.Empty, String.Empty, _
                        DelayFSCheckBox.Checked)
                    End If
                    ' An analyzer error overrides whatever the load call returned. The function
                    ' exits with False before the monitor or trigger settings are touched.
                    If UPVRemote.UPVError Then
                        MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LoadMobileLoopDelaySetup = False
                        Exit Function
                    End If
                    ' The monitor settings are reapplied only on request, after the setup load.
                    If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                    ' The length string chosen in the Select Case above is appended to this
                    ' command. With index 0 the text sent ends in "1.35 S".
                    UPVCommand("SENS7:TRIG:TRCL " & DelaySignalLength)
                Else
                    MessageBox.Show("Setup file" & ControlChars.CrLf & _
                    "'" & MobileLoopSetupTextBox.Text & "'" & ControlChars.CrLf & _
                    "does not exist." & ControlChars.CrLf & _
                    "Open existing setup file and re-try!", "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    LoadMobileLoopDelaySetup = False
                End If
            Else
                LoadMobileLoopDelaySetup = False
            End If
        End If
    End Function
#End Region

#Region " functions for uplink io-calibration (encoder)"
    ''' <summary>
    ''' Measures the uplink path with Calib.InOutCal. It then stores the A value as the mobile input
    ''' calibration and the B value as the decoder calibration, and offers three saves: the two
    ''' values and the in/out curve.
    ''' </summary>
    Private Sub UplinkIOCalibration()
        Dim UserResponse As DialogResult
        Dim MobileLoopCalibParameters As CMUCalFunctions.ValuePair
        Dim Filter1 As String, Filter2 As String


        ' Nothing runs unless the user confirms with OK. Cancel leaves every calibration value and
        ' text box unchanged.
        UserResponse = MessageBox.Show("Do not use this function with coupling via loudspeaker or artificial mouth!" & ControlChars.CrLf & _
        "The speaker may be damaged by overload!" & ControlChars.CrLf & _
        "Click 'Ok' to continue or 'Cancel' to abort!", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
        ' An empty filter string is passed when the related check box is off.
        Filter1 = String.Empty
        Filter2 = String.Empty
        If UserResponse = DialogResult.OK Then

            ' In the uplink direction, the generator filter goes into the first filter slot and
            ' the second slot stays empty.
            If GenFiltCheckBox.Checked Then Filter1 = GenFiltTextBox.Text
            MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            UPVRemote.ResetUPVErrorInfo()
            UPVRemote.InitiateUpx("localhost")
            ' The uplink routines pass 1, 2 here, and the downlink routines pass the same two
            ' numbers reversed.
            MobileLoopCalibParameters = Calib.InOutCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 1, 2, Filter1, Filter2)
            ' The session is closed before the error check, so it is released even when the
            ' measurement failed.
            UPVRemote.CloseUpx()
            If UPVRemote.UPVError Then
                MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Both results must pass the NaN comparison. If either one fails, neither value is
            ' stored and the earlier calibration stays in effect.
            If MobileLoopCalibParameters.AValue < NaN And MobileLoopCalibParameters.BValue < NaN Then
                MobileInCalValue = MobileLoopCalibParameters.AValue
                ' The value is shown in millivolts. For example, 0.12345 becomes "123.45 mV". The
                ' "#.##" pattern drops the leading zero, so 0.0004 shows as ".4 mV".
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                ' This is the value that LoadMobileLoopDelaySetup checks, so a successful uplink
                ' run satisfies its decoder precondition.
                DecoderCalValue = MobileLoopCalibParameters.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                ' Pending window messages are processed so that the updated text boxes repaint
                ' before the modal save dialogs appear.
                Application.DoEvents()
                ' SaveFileDialog1 is shared by all save prompts, so its title, directory and
                ' filter are set again each time.
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                    If .ShowDialog() = DialogResult.OK Then
                        ' Of the stored calibrations, only the mobile input one is saved together
                        ' with the generator filter string.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", Filter1)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        ' CalibDir becomes the folder of the chosen file. For example, with
                        ' "C:\cal\enc.ccl" the last separator is at index 6 in a 14-character
                        ' string. Remove(6, 8) leaves "C:\cal", which seeds the next dialog.
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        ' Cancelling clears only the file path display. The measured value stays
                        ' in the field and in the value text boxes.
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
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
                With SaveFileDialog1
                    .Title = "Save In/Out-Curve"
                    .InitialDirectory = CalibDir
                    .Filter = "Comma Separated Files (*.csv)|*.csv"
                    If .ShowDialog() = DialogResult.OK Then
                        ' The curve data is read from Calib and is expected to come from the
                        ' InOutCal run just above. Cancelling this dialog simply skips the curve.
                        StoreCurve(.FileName, Calib.IOCurveXValues, Calib.IOCurveYValues)
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    End If
                End With
            Else
                ' This message is reached only when a result fails the NaN comparison. Analyzer
                ' errors have already exited above.
                MessageBox.Show("Calibration not successful.", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Follows the same steps as UplinkIOCalibration, with the same channel order, filter and save
    ''' prompts. The difference is that the measurement comes from Calib.InOutSpeechCal.
    ''' </summary>
    Private Sub UplinkIOSpeechCalibration()
        Dim UserResponse As DialogResult
        Dim MobileLoopCalibParameters As CMUCalFunctions.ValuePair
        Dim Filter1 As String, Filter2 As String


        UserResponse = MessageBox.Show("Do not use this function with coupling via loudspeaker or artificial mouth!" & ControlChars.CrLf & _
        "The speaker may be damaged by overload!" & ControlChars.CrLf & _
        "Click 'Ok' to continue or 'Cancel' to abort!", "Warning", MessageBoxButtons.OKCancel, MessageBoxIcon.Warning)
        Filter1 = String.Empty
        Filter2 = String.Empty
        If UserResponse = DialogResult.OK Then

            If GenFiltCheckBox.Checked Then Filter1 = GenFiltTextBox.Text
            MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            UPVRemote.ResetUPVErrorInfo()
            UPVRemote.InitiateUpx("localhost")
            ' Takes the same arguments as the uplink InOutCal call, so changes to the setup file
            ' or channel numbers must be made in both routines.
            MobileLoopCalibParameters = Calib.InOutSpeechCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 1, 2, Filter1, Filter2)
            UPVRemote.CloseUpx()
            If UPVRemote.UPVError Then
                MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Both values must pass before either field is overwritten, as in the non-speech
            ' routine.
            If MobileLoopCalibParameters.AValue < NaN And MobileLoopCalibParameters.BValue < NaN Then
                MobileInCalValue = MobileLoopCalibParameters.AValue
                MessageBox.Show("FS peak mobile input voltage = " & (1000 * MobileInCalValue).ToString("#.## mV"), "Mobile Input Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                ' A successful run also satisfies the decoder precondition of
                ' LoadMobileLoopDelaySetup.
                DecoderCalValue = MobileLoopCalibParameters.BValue
                MessageBox.Show("FS peak decoder output voltage = " & (1000 * DecoderCalValue).ToString("#.## mV"), "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
                DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                Application.DoEvents()
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                    If .ShowDialog() = DialogResult.OK Then
                        ' The mobile input file keeps the generator filter string, as in
                        ' UplinkIOCalibration.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", Filter1)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                    End If
                End With
                With SaveFileDialog1
                    .Title = "Save Decoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                    If .ShowDialog() = DialogResult.OK Then
                        ' The decoder calibration is stored without a filter argument.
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
                With SaveFileDialog1
                    .Title = "Save In/Out-Curve"
                    .InitialDirectory = CalibDir
                    .Filter = "Comma Separated Files (*.csv)|*.csv"
                    If .ShowDialog() = DialogResult.OK Then
                        ' The curve again comes from Calib properties, here from the speech
                        ' measurement.
                        StoreCurve(.FileName, Calib.IOCurveXValues, Calib.IOCurveYValues)
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    End If
                End With
            Else
                MessageBox.Show("Calibration not successful.", "Uplink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End If
    End Sub

#End Region

#Region " functions for downlink io-calibration (decoder)"
    ''' <summary>
    ''' Measures the downlink path with Calib.InOutCal. It stores the A value as the encoder
    ''' calibration and the B value as the mobile output calibration, then offers two saves. Unlike
    ''' the uplink routines, it shows no overload warning and saves no curve.
    ''' </summary>
    Private Sub DownlinkIOCalibration()
        Dim MobileLoopCalibParameters As CMUCalFunctions.ValuePair
        Dim Filter1 As String, Filter2 As String

        Filter1 = String.Empty
        Filter2 = String.Empty
        ' In the downlink direction, the analyzer filter goes into the second filter slot and the
        ' first slot stays empty.
        If AnFiltCheckBox1.Checked Then Filter2 = AnFiltTextBox1.Text
        MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        UPVRemote.ResetUPVErrorInfo()
        UPVRemote.InitiateUpx("localhost")
        ' The numbers 2, 1 are the reverse of the uplink call, which matches the A and B results
        ' being assigned to different fields below.
        MobileLoopCalibParameters = Calib.InOutCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 2, 1, Filter1, Filter2)
        UPVRemote.CloseUpx()
        If UPVRemote.UPVError Then
            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        If MobileLoopCalibParameters.AValue < NaN And MobileLoopCalibParameters.BValue < NaN Then
            ' EncoderCalValue is the other value that LoadMobileLoopDelaySetup needs, so a
            ' downlink run completes its preconditions together with an uplink run.
            EncoderCalValue = MobileLoopCalibParameters.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            MobileOutCalValue = MobileLoopCalibParameters.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            ' Lets the refreshed value text boxes paint before the first save dialog takes focus.
            Application.DoEvents()
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' The encoder calibration is stored without a filter argument.
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                    ' The folder from this save becomes the starting folder for the mobile output
                    ' dialog.
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    ' Cancelling clears only the file name boxes. EncoderCalValue remains set and
                    ' still satisfies the delay setup check.
                    EncoderCalFileTextBox1.Text = ""
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' The mobile output value is stored with the "mobile_out" tag and no filter
                    ' string.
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
            ' This is reached when either result fails the NaN comparison. The earlier encoder and
            ' mobile output values stay untouched.
            MessageBox.Show("Calibration not successful.", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Repeats DownlinkIOCalibration step for step. The only difference is that
    ''' Calib.InOutSpeechCal takes the place of InOutCal.
    ''' </summary>
    Private Sub DownlinkIOSpeechCalibration()
        Dim MobileLoopCalibParameters As CMUCalFunctions.ValuePair
        Dim Filter1 As String, Filter2 As String

        Filter1 = String.Empty
        Filter2 = String.Empty
        If AnFiltCheckBox1.Checked Then Filter2 = AnFiltTextBox1.Text
        MessageBox.Show("Set CMU speech codec to 'Handset Low'!", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        UPVRemote.ResetUPVErrorInfo()
        UPVRemote.InitiateUpx("localhost")
        ' Uses the downlink channel order 2, 1 with the analyzer filter in the second slot,
        ' mirroring the non-speech routine.
        MobileLoopCalibParameters = Calib.InOutSpeechCal(WorkingDir & IO.Path.DirectorySeparatorChar & "LoopCal.SET", 2, 1, Filter1, Filter2)
        UPVRemote.CloseUpx()
        If UPVRemote.UPVError Then
            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' Both values must pass the NaN comparison before any field or text box changes.
        If MobileLoopCalibParameters.AValue < NaN And MobileLoopCalibParameters.BValue < NaN Then
            EncoderCalValue = MobileLoopCalibParameters.AValue
            MessageBox.Show("FS peak encoder input voltage = " & (1000 * EncoderCalValue).ToString("#.## mV"), "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
            MobileOutCalValue = MobileLoopCalibParameters.BValue
            MessageBox.Show("Maximum peak mobile output voltage = " & (1000 * MobileOutCalValue).ToString("#.## mV"), "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
            MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
            Application.DoEvents()
            With SaveFileDialog1
                .Title = "Save Encoder Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' Saves under the "encoder" tag, matching the non-speech downlink routine.
                    StoreCalFile(.FileName, EncoderCalValue, "encoder")
                    EncoderCalFileTextBox1.Text = .FileName
                    EncoderCalFileTextBox2.Text = .FileName
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    EncoderCalFileTextBox1.Text = ""
                    EncoderCalFileTextBox2.Text = ""
                End If
            End With
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"
                If .ShowDialog() = DialogResult.OK Then
                    ' The stored mobile output file carries no filter, just as in the non-speech
                    ' routine.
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
            ' This failure message leaves the previous calibration values in place.
            MessageBox.Show("Calibration not successful.", "Downlink In/Out Calibration", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

#End Region
End Class
