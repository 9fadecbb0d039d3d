' Runs the calibration chain and loads uplink measurement setups for an audio analyzer, which it
' reaches through UPVRemote and the Calib and DelayMeasurement helpers. Each measured calibration
' opens an analyzer session on localhost, runs one measurement, closes the session and checks the
' shared UPV error flag. Only then does it keep the result in a form field, show it in mV in
' several text boxes and offer to save it as a .ccl file. A value of 3.0E+38 or more counts as
' missing. So decoder calibration must come before encoder and mobile input calibration, encoder
' calibration before mobile output calibration, and all three uplink loaders refuse to run until
' decoder and mobile input values exist. CalibDir, SignalDir and SetupDir keep the last folder
' used, so the shared file dialogs reopen there.
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Calibration methods"

    ''' <summary>
    ''' Records a mobile output calibration typed in by hand instead of measuring it. If the entry
    ''' dialog is cancelled, no value, text box or folder changes.
    ''' </summary>
    Private Sub MobileOutCalEnter()

        ' Input value
        Dim lForm As ValueEntry = New ValueEntry
        lForm.HeadingText = "FS Peak Mobile Output (mV)"
        If (lForm.ShowDialog = DialogResult.OK) Then

            ' Dividing by 1000 turns the entered mV into volts, the unit every calibration display
            ' multiplies back by 1000. An entry of 250 is stored as 0.25 and shown as "250 mV".
            MobileOutCalValue = lForm.Value / 1000.0
            ' The "#.##" pattern drops a leading zero and trailing zeros, so 0.5 mV appears as ".5
            ' mV" and 12.30 mV as "12.3 mV".
            MobileOutCalValueTextBox1.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")
            MobileOutCalValueTextBox2.Text = (1000.0 * MobileOutCalValue).ToString("#.## mV")

            ' Store calibration file
            With SaveFileDialog1
                .Title = "Save Mobile Output Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                ' If the save is cancelled, the new value stays in MobileOutCalValue but both file
                ' boxes are blanked, since no file now holds that value.
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    StoreCalFile(.FileName, MobileOutCalValue, "mobile_out")
                    MobileOutCalFileTextBox1.Text = .FileName
                    MobileOutCalFileTextBox2.Text = .FileName
                    ' Cuts the file name off to remember its folder for the next save. For
                    ' "C:\cal\a.ccl" the last separator is at index 6, so Remove(6, 12 - 6) leaves
                    ' "C:\cal". The same expression appears for SignalDir and SetupDir further
                    ' down.
                    CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                Else
                    MobileOutCalFileTextBox1.Text = ""
                    MobileOutCalFileTextBox2.Text = ""
                End If
            End With ' SaveFileDialog1
        End If ' OK-branch

    End Sub

    ''' <summary>
    ''' Blanks the same four signal boxes that WavFileBrowse fills together, so the main testing tab
    ''' and both calibration tabs stay in step.
    ''' </summary>
    Private Sub ClearWavFileTextBoxes()
        ' Uplink and downlink main testing tab
        WavFileTextBox1.Text = ""
        WavFileTextBox2.Text = ""
        ' Uplink out and downlink in calibration tab
        WavFileTextBox3.Text = ""
        ' Mob. in calibration tab
        WavFileTextBox4.Text = ""
    End Sub

    ''' <summary>
    ''' Picks the test signal once and copies the chosen path into all four signal boxes.
    ''' WavFileTextBox1 serves as the remembered path for the next browse.
    ''' </summary>
    Private Sub WavFileBrowse()

        ' OpenFileDialog1 is also used by PreconditionFileBrowse and BrowseUplinkSetup, so each
        ' caller sets its own title, start file and filter before showing it.
        With OpenFileDialog1
            .Title = "Load Test Signal wav File"
            ' Show stored path to signal if still existing.
            If File.Exists(WavFileTextBox1.Text) Then
                .FileName = (WavFileTextBox1.Text)
            Else
                ' An empty or stale path fails File.Exists, so the dialog opens with no file
                ' selected in the last signal folder.
                .FileName = String.Empty
                .InitialDirectory = SignalDir
            End If
            .Filter = "Wave Files (*.wav)|*.wav"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Uplink and downlink main testing tab
                WavFileTextBox1.Text = .FileName
                WavFileTextBox2.Text = .FileName
                ' Uplink out and downlink in calibration tab
                WavFileTextBox3.Text = .FileName
                ' Mob. in calibration tab
                WavFileTextBox4.Text = .FileName
                ' The folder of the chosen signal becomes the start folder for both signal
                ' browsers.
                SignalDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With

    End Sub ' WavFileBrowse

    ''' <summary>
    ''' Follows the WavFileBrowse pattern for the single preconditioning-signal box that
    ''' LoadUplinkDelaySetup reads. Because it shares SignalDir, a choice here also moves the start
    ''' folder of the test-signal browser.
    ''' </summary>
    Private Sub PreconditionFileBrowse()

        With OpenFileDialog1
            .Title = "Load Preconditioning Signal wav File"
            ' Show stored path to signal if still existing.
            If File.Exists(PreconditionSignalTextBox.Text) Then
                .FileName = (PreconditionSignalTextBox.Text)
            Else
                .FileName = String.Empty
                .InitialDirectory = SignalDir
            End If
            .Filter = "Wave Files (*.wav)|*.wav"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Uplink out and downlink in calibration tab
                PreconditionSignalTextBox.Text = .FileName
                SignalDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
            End If
        End With

    End Sub ' PreconditionFileBrowse

    ''' <summary>
    ''' Measures the decoder calibration value that encoder calibration, mobile input calibration
    ''' and every uplink setup loader require.
    ''' </summary>
    Private Sub DecoderCalibration()

        Dim Result As Double ' New in 6.06.

        ' Clearing the error info before opening the session means the UPVError check after
        ' CloseUpx reports only this measurement.
        UPVRemote.ResetUPVErrorInfo()
        UPVRemote.InitiateUpx("localhost")
        ' show hint
        MessageBox.Show("Circuit Switched:" + Chr(13) + Chr(10) + _
            "Make call and set CMU speech codec to 'Decoder Cal.'!" + Chr(13) + Chr(10) + _
            "VoLTE:" + Chr(13) + Chr(10) + _
            "Start program 'CsSinWav.exe'!" + Chr(13) + Chr(10) + _
            "Call must be idle.", _
             "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' The setup file is found under WorkingDir by a fixed name. The returned value is used
        ' only after the error check and the range check below.
        Result = Calib.DecoderCal(WorkingDir & IO.Path.DirectorySeparatorChar & "DecoderCal.SET") ' Modified in 16.05.
        ' The session is closed before the error check, so an analyzer error does not leave it
        ' open.
        UPVRemote.CloseUpx()

        ' On an analyzer error the previous DecoderCalValue is kept and nothing is saved or
        ' displayed.
        If UPVRemote.UPVError = True Then ' New in 6.06.
            MessageBox.Show(UPVRemote.UPVErrorString, _
               "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' A result of 3.0E+38 or more is treated as no result, the same threshold that marks a
        ' calibration as missing elsewhere. Such a run silently leaves the previous value in
        ' place.
        If Result < 3.0E+38 Then ' New in 6.06.
            DecoderCalValue = Result ' Modified in 16.05.
            MessageBox.Show("FS peak decoder output voltage = " + _
                (1000 * DecoderCalValue).ToString("#.## mV"), _
               "DecoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information) ' Modified in 16.05.
            ' The decoder value is shown on three tabs, so all three boxes are updated together,
            ' and the three file boxes below follow the same rule.
            DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV") ' Modified in 16.05.
            DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV") ' Modified in 16.05.
            DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV") ' Modified in 16.05.

            ' Store calibration file
            With SaveFileDialog1
                .Title = "Save Decoder Calibration"
                .InitialDirectory = CalibDir
                .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Each calibration passes StoreCalFile its own tag string along with the value
                    ' and path.
                    StoreCalFile(.FileName, DecoderCalValue, "decoder") ' Modified in 16.05.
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
        End If
    End Sub ' DecoderCalibration

    ''' <summary>
    ''' Encoder calibration reuses the DecoderCal.SET setup and passes the current decoder value
    ''' into Calib.EncoderCal, so its result depends on that value.
    ''' </summary>
    Private Sub EncoderCalibration()


        Dim Result As Double ' New in 6.06.

        ' A DecoderCalValue of 3.0E+38 or more means decoder calibration was neither run nor
        ' loaded. In that case only the warning in the else branch is shown.
        If DecoderCalValue < 3.0E+38 Then ' Modified in 16.05.

            UPVRemote.ResetUPVErrorInfo()
            UPVRemote.InitiateUpx("localhost")
            ' show hint
            MessageBox.Show("Circuit Switched:" + Chr(13) + Chr(10) + _
                "Make call and set CMU speech codec to 'Encoder Cal.'" + Chr(13) + Chr(10) + _
                "VoLTE:" + Chr(13) + Chr(10) + _
                "Start program 'CsWavRec.exe'!" + Chr(13) + Chr(10) + _
                "Call must be idle.", _
                 "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information) ' Modified in 16.05.
            Result = Calib.EncoderCal(WorkingDir & IO.Path.DirectorySeparatorChar & "DecoderCal.SET", DecoderCalValue) 'Modified in GA62
            UPVRemote.CloseUpx()

            If UPVRemote.UPVError = True Then ' New in 6.06.
                MessageBox.Show(UPVRemote.UPVErrorString, _
                   "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Same threshold as in decoder calibration: an out-of-range result leaves
            ' EncoderCalValue unchanged and offers no save.
            If Result < 3.0E+38 Then ' New in 6.06.
                EncoderCalValue = Result
                MessageBox.Show("FS peak encoder input voltage = " + _
                               (1000 * EncoderCalValue).ToString("#.## mV"), _
                               "EncoderCalibration", MessageBoxButtons.OK, MessageBoxIcon.Information) ' Modified in 16.05.
                EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV") ' Modified in 16.05.
                EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV") ' Modified in 16.05.

                ' Store calibration file
                With SaveFileDialog1
                    .Title = "Save Encoder Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        StoreCalFile(.FileName, EncoderCalValue, "encoder") ' Modified in 16.05.
                        EncoderCalFileTextBox1.Text = .FileName
                        EncoderCalFileTextBox2.Text = .FileName
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        EncoderCalFileTextBox1.Text = ""
                        EncoderCalFileTextBox2.Text = ""
                    End If
                End With
            End If

            ' This codec instruction appears after every encoder run that did not end in an
            ' analyzer error, even if the result was rejected or the save was cancelled.
            MessageBox.Show(System.Convert.ToString("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!") & _
                Chr(13) & Chr(10) & _
            "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & Chr(13) & Chr(10) & _
            "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)' or '8k EVRC (Low)'!")
        Else ' Decoder calibration value valid?
            MessageBox.Show("Decoder calibration value missing." & Chr(13) & Chr(10) & _
                            " Perform decoder calibration first!", "Encoder Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

    ''' <summary>
    ''' Mobile output calibration measures with the DownlinkCal.set setup and the encoder value.
    ''' Unlike the other measured calibrations, it shows no hint before measuring.
    ''' </summary>
    Private Sub MobileOutputCalibration()

        Dim Result As Double ' New in 6.06.

        ' An EncoderCalValue of 3.0E+38 or more blocks the measurement, so encoder calibration
        ' must have been run or loaded first.
        If EncoderCalValue < 3.0E+38 Then ' Modified in GA62
            UPVRemote.ResetUPVErrorInfo()
            UPVRemote.InitiateUpx("localhost")
            Result = Calib.MobileOutputCal(WorkingDir & IO.Path.DirectorySeparatorChar & "DownlinkCal.set", EncoderCalValue)
            UPVRemote.CloseUpx()

            If UPVRemote.UPVError = True Then ' New in 6.06.
                MessageBox.Show(UPVRemote.UPVErrorString, _
                   "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' Only results below the missing-value threshold replace MobileOutCalValue, the same
            ' field that MobileOutCalEnter sets by hand.
            If Result < 3.0E+38 Then ' New in 6.06.
                MobileOutCalValue = Result
                MessageBox.Show("Maximum peak mobile output voltage = " + _
                    ((1000 * MobileOutCalValue).ToString("#.## mV")), _
                      "Encoder Calibration", MessageBoxButtons.OK, MessageBoxIcon.Information) ' Modified in 16.05.
                MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV") ' Modified in 16.05.
                MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV") ' Modified in 16.05.

                ' Store calibration file
                With SaveFileDialog1
                    .Title = "Save Mobile Output Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        StoreCalFile(.FileName, MobileOutCalValue, "mobile_out") ' Modified in 16.05.
                        MobileOutCalFileTextBox1.Text = .FileName
                        MobileOutCalFileTextBox2.Text = .FileName
                        ' Both the measured and the hand-entered mobile output paths update
                        ' CalibDir the same way.
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileOutCalFileTextBox1.Text = ""
                        MobileOutCalFileTextBox2.Text = ""
                    End If
                End With
            End If

        Else ' Decoder calibration value valid?
            MessageBox.Show("Encoder calibration value missing." & Chr(13) & Chr(10) & _
                            " Perform decoder calibration first!", "Encoder Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Mobile input calibration passes the optional generator filter, the network level and the
    ''' decoder value to Calib.MobileInputCal with the UplinkCal.SET setup.
    ''' </summary>
    Private Sub MobileInputCalibration()

        Dim GenFilter As String = String.Empty
        Dim Result As Double ' New in 6.06.

        ' An unchecked filter box leaves the filter as an empty string. That string is what gets
        ' recorded in MobileInCalFilter and later compared by the uplink setup loaders.
        If Me.GenFiltCheckBox.Checked Then
            GenFilter = Me.GenFiltTextBox.Text
        End If

        Dim slevel As Double
        ' NumericUpDown.Value is a Decimal, so it is converted to Double for the calibration call.
        slevel = System.Convert.ToDouble(NetLevelNumericUpDown.Value)

        ' Like encoder calibration, this needs a decoder value below the missing-value threshold.
        If DecoderCalValue < 3.0E+38 Then
            UPVRemote.ResetUPVErrorInfo()
            UPVRemote.InitiateUpx("localhost")
            MessageBox.Show(System.Convert.ToString("GSM: Set 'Bit Stream' to 'Speechcod./Handset Low'!") & _
                   Chr(13) & Chr(10) & _
               "UMTS: Set 'Voice Settings' to 'Speechcodec Low'!" & Chr(13) & Chr(10) & _
                "cdma2000: Set 'Voice Coder' to '8k Enhanced (Low)'!", "EncoderCalibration", _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            Result = Calib.MobileInputCal(WorkingDir & IO.Path.DirectorySeparatorChar & "UplinkCal.SET", DecoderCalValue, GenFilter, slevel)
            UPVRemote.CloseUpx()

            If UPVRemote.UPVError = True Then ' New in 6.06.
                MessageBox.Show(UPVRemote.UPVErrorString, _
                    "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Result < 3.0E+38 Then ' New in 6.06.
                ' A valid result replaces MobileInCalValue even if the save dialog below is
                ' cancelled.
                MobileInCalValue = Result
                MessageBox.Show("FS peak mobile input voltage = " + _
                               (1000 * MobileInCalValue).ToString("#.## mV"), _
                               "Mobile Input Calibration", MessageBoxButtons.OK, _
                               MessageBoxIcon.Information)
                MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")

                ' Store calibration file
                With SaveFileDialog1
                    .Title = "Save Mobile Input Calibration"
                    .InitialDirectory = CalibDir
                    .Filter = "UPV Calibration Files (*.ccl)|*.ccl"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' Unlike the other calibrations, the filter string is passed to
                        ' StoreCalFile as an extra argument.
                        StoreCalFile(.FileName, MobileInCalValue, "mobile_in", GenFilter)
                        MobileInCalFileTextBox1.Text = .FileName
                        MobileInCalFileTextBox2.Text = .FileName
                        ' MobileInCalFilter changes only together with the file boxes: a saved
                        ' file sets it, a cancelled save clears it. After a cancel with filter "X"
                        ' active, a later uplink load compares "X" with "" and refuses to run.
                        MobileInCalFilter = GenFilter
                        CalibDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                    Else
                        MobileInCalFileTextBox1.Text = ""
                        MobileInCalFileTextBox2.Text = ""
                        MobileInCalFilter = String.Empty
                    End If
                End With
            End If

        Else ' Decoder calibration value valid?
            MessageBox.Show("Decoder calibration value missing." & Chr(13) & Chr(10) & _
                            " Perform decoder calibration first!", "Mobile Input Calibration", _
                            MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If


    End Sub

    ''' <summary>
    ''' Loads the setup named in UplinkSetupTextBox onto the analyzer. It passes the mobile input
    ''' and decoder values, the test signal from WavFileTextBox1, the dBFS level and the filter. It
    ''' returns what Calib.LoadSetup returned, or False on any failed check or analyzer error.
    ''' StartMeasurement lets the caller decide whether a single measurement starts right after
    ''' loading.
    ''' </summary>
    Private Function LoadUplinkSetup( _
        ByVal StartMeasurement As Boolean) As Boolean

        ' result gathers the results of both value checks, so both missing-value warnings can
        ' appear in one call before the load is skipped.
        Dim result As Boolean = True
        Dim GeneratorFilter As String = String.Empty

        ' Assigning to the function name sets the return value. Starting at False makes every
        ' warning path report failure without further assignments.
        LoadUplinkSetup = False

        ' The filter chosen now must match the one recorded with the mobile input calibration. An
        ' unchecked box gives an empty string, which matches only a calibration also made without
        ' a filter.
        If Me.GenFiltCheckBox.Checked Then
            GeneratorFilter = Me.GenFiltTextBox.Text
        End If

        ' Check if same filter setting as during mobile input 
        ' calibration
        If GeneratorFilter = MobileInCalFilter Then

            ' Written as Not (x < 3.0E+38), so NaN counts as missing as well as values at or above
            ' the threshold.
            If Not (MobileInCalValue < 3.0E+38) Then
                MessageBox.Show("Mobile input calibration value missing." + vbCrLf + _
                    " Perform mobile input calibration or uplink in/out calibration first" + _
                    vbCrLf + "or load mobile input calibration value!", "Load Setup for Uplink", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                result = False
            End If

            If Not (DecoderCalValue < 3.0E+38) Then
                MessageBox.Show("Decoder calibration value missing." + vbCrLf + _
                    " Perform decoder calibration or uplink in/out calibration first" + _
                    vbCrLf + "or load decoder calibration value!", _
                         "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                result = False
            End If

            If result Then
                ' Check existence of setup file
                If File.Exists(UplinkSetupTextBox.Text) Then

                    ' The session stays open from here through the optional monitor, start,
                    ' minimize and tab steps, and is closed only at the end.
                    UPVRemote.ResetUPVErrorInfo()
                    UPVRemote.InitiateUpx("localhost")
                    ' The return value of Calib.LoadSetup becomes this function's result unless
                    ' the analyzer then reports an error. The second filter argument is always
                    ' empty here.
                    LoadUplinkSetup = _
                                    Calib.LoadSetup(1, 2, MobileInCalValue, _
                                                                DecoderCalValue, UplinkSetupTextBox.Text, _
                                                                WavFileTextBox1.Text, Convert.ToDouble(dBFSUpDown1.Value), _
                                                                GeneratorFilter, String.Empty, FSCheckBox1.Checked, _
                                                                PlaySingleRadioButton1.Checked)

                    ' On an analyzer error the session is closed before the message box, and False
                    ' is returned even if LoadSetup itself returned True.
                    If UPVRemote.UPVError = True Then
                        UPVRemote.CloseUpx()
                        MessageBox.Show(UPVRemote.UPVErrorString, _
                            "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        LoadUplinkSetup = False
                        Exit Function
                    End If

                    If KeepMonitorCheckBox.Checked Then
                        SetUPVMonitor()
                    End If

                    ' The caller decides here, whereas BrowseUplinkSetup uses StartCheckBox for
                    ' the same decision.
                    If StartMeasurement Then
                        Calib.StartSingleMeasurement()
                    End If

                    If MinimizeCheckBox.Checked Then
                        Me.WindowState = FormWindowState.Minimized
                    End If

                    If ToControlCheckBox.Checked Then
                        ' Jumps to the tab at index 5, so reordering the tabs changes where this
                        ' lands.
                        Me.TabControl1.SelectedIndex = 5
                    End If

                    UPVRemote.CloseUpx()

                Else
                    ' A missing setup file is reported before any analyzer session is opened.
                    MessageBox.Show( _
                    "Setup file" & Chr(13) & Chr(10) & _
                         "'" + UplinkSetupTextBox.Text + "'" + Chr(13) + Chr(10) + _
                         "does not exist." + Chr(13) + Chr(10) + _
                         "Open existing setup file and re-try!", "Load Setup", _
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    LoadUplinkSetup = False
                End If
            Else
                LoadUplinkSetup = False
            End If

        Else
            MessageBox.Show("Calibration was done with different filter setting." + Chr(13) + _
                Chr(10) + "Load matching mobile input calibration file " + Chr(13) + Chr(10) + _
                "or perform mobile input (speech) calibration first!", "Load Setup", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)

            LoadUplinkSetup = False
        End If

    End Function

    ''' <summary>
    ''' Lets the operator pick an uplink setup file and loads it at once, with the same filter and
    ''' calibration checks as LoadUplinkSetup. It returns nothing, so the operator sees only
    ''' analyzer errors, not the outcome of Calib.LoadSetup.
    ''' </summary>
    Private Sub BrowseUplinkSetup()

        Dim result As Boolean = True
        Dim GeneratorFilter As String = String.Empty

        If Me.GenFiltCheckBox.Checked Then
            GeneratorFilter = Me.GenFiltTextBox.Text
        End If

        ' Check if same filter setting as during mobile input 
        ' calibration
        If GeneratorFilter = MobileInCalFilter Then
            If Not (MobileInCalValue < 3.0E+38) Then
                MessageBox.Show("Mobile input calibration value missing." + vbCrLf + _
                    " Perform mobile input calibration or uplink in/out calibration first" + _
                    vbCrLf + "or load mobile input calibration value!", "Load Setup for Uplink", _
                    MessageBoxButtons.OK, MessageBoxIcon.Warning)
                result = False
            End If

            If Not (DecoderCalValue < 3.0E+38) Then
                MessageBox.Show("Decoder calibration value missing." + vbCrLf + _
                    " Perform decoder calibration or uplink in/out calibration first" + _
                    vbCrLf + "or load decoder calibration value!", _
                         "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                result = False
            End If

            If result Then
                With OpenFileDialog1

                    ' The dialog opens on the current setup file while it still exists, otherwise
                    ' with no file selected in the last setup folder.
                    If (Not UplinkSetupTextBox.Text = String.Empty) And System.IO.File.Exists(UplinkSetupTextBox.Text) Then
                        .FileName = UplinkSetupTextBox.Text
                    Else
                        .FileName = String.Empty
                        .InitialDirectory = SetupDir
                    End If

                    .Filter = "UPV Setup Files (*.set)|*.set"

                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        UplinkSetupTextBox.Text = .FileName
                        ' DoEvents lets the form repaint the new path before the analyzer load
                        ' blocks the UI thread.
                        Application.DoEvents()
                        UPVRemote.ResetUPVErrorInfo()
                        UPVRemote.InitiateUpx("localhost")
                        Calib.LoadSetup(1, 2, MobileInCalValue, _
                                                DecoderCalValue, UplinkSetupTextBox.Text, _
                                                WavFileTextBox1.Text, Convert.ToDouble(dBFSUpDown1.Value), _
                                                GeneratorFilter, String.Empty, FSCheckBox1.Checked, _
                                                PlaySingleRadioButton1.Checked)

                        If UPVRemote.UPVError = True Then
                            UPVRemote.CloseUpx()
                            MessageBox.Show(UPVRemote.UPVErrorString, _
                               "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        If KeepMonitorCheckBox.Checked Then
                            SetUPVMonitor()
                        End If

                        ' SetupDir changes only after a load without analyzer error, so a failed
                        ' load keeps the previous folder.
                        SetupDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))

                        If StartCheckBox.Checked Then
                            Calib.StartSingleMeasurement()
                        End If

                        If MinimizeCheckBox.Checked Then
                            Me.WindowState = FormWindowState.Minimized
                        End If

                        If ToControlCheckBox.Checked Then
                            Me.TabControl1.SelectedIndex = 5
                        End If

                        UPVRemote.CloseUpx()

                    End If
                End With
            End If
        Else ' GeneratorFilter = MobileInCalFilter?

            MessageBox.Show("Calibration was done with different filter setting." + Chr(13) + _
                Chr(10) + "Load matching mobile input calibration file " + Chr(13) + Chr(10) + _
                "or perform mobile input (speech) calibration first!", "Load Setup", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

    End Sub

    ''' <summary>
    ''' Loads the fixed Delay_Uplink.set setup from WorkingDir for an uplink delay measurement. The
    ''' signal file and capture length come from the combo box, and a preconditioning signal can be
    ''' added. Unlike LoadUplinkSetup, it passes no generator filter and does not compare against
    ''' MobileInCalFilter.
    ''' </summary>
    Private Function LoadUplinkDelaySetup() As Boolean


        Dim result As Boolean = True
        Dim GeneratorFilter As String = String.Empty
        Dim signalFile As String
        Dim waveformCaptureDuration As String

        LoadUplinkDelaySetup = False


        ' Without a selection, signalFile and waveformCaptureDuration would have no value, so the
        ' function returns False before anything else is checked.
        If Me.DelaySignalComboBox.SelectedIndex = -1 Then
            MessageBox.Show("Select delay test signal first!", "Load Setup for Uplink Delay", _
                             MessageBoxButtons.OK, MessageBoxIcon.Warning)

            LoadUplinkDelaySetup = False
            Exit Function
        End If


        ' Each combo box index maps to a signal file under WorkingDir and a capture length. A new
        ' entry needs its own case here with both values.
        Select Case DelaySignalComboBox.SelectedIndex
            Case 0 ' CSS, 32kbps, 48kHz
                signalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_32k_48kHz.wav"
                waveformCaptureDuration = "1.35 S"
            Case 1 ' CSS, 64kbps, 48kHz
                signalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_64k_48kHz.wav"
                waveformCaptureDuration = "2.6 S"
            Case 2 ' EF1_2nd_SWB
                signalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "ef1_2nd_SWB.wav"
                waveformCaptureDuration = "3.1 S"
        End Select

        ' Same missing-value checks as the other uplink loaders. Both warnings can appear before
        ' result stops the load.
        If Not (MobileInCalValue < 3.0E+38) Then
            MessageBox.Show("Mobile input calibration value missing." + vbCrLf + _
                " Perform mobile input calibration or uplink in/out calibration first" + _
                vbCrLf + "or load mobile input calibration value!", "Load Setup for Uplink", _
                MessageBoxButtons.OK, MessageBoxIcon.Warning)
            result = False
        End If

        If Not (DecoderCalValue < 3.0E+38) Then
            MessageBox.Show("Decoder calibration value missing." + vbCrLf + _
                " Perform decoder calibration or uplink in/out calibration first" + _
                vbCrLf + "or load decoder calibration value!", _
                     "Load Setup for Uplink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            result = False
        End If

        If result Then
            ' Check existence of setup file
            If File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Uplink.set") Then

                UPVRemote.ResetUPVErrorInfo()
                UPVRemote.InitiateUpx("localhost")

                ' With preconditioning on, the preconditioning signal and its own level are added
                ' to the load. If that file is missing, only a warning appears and the return
                ' value stays False.
                If PreconditionCheckBox.Checked Then
                    If File.Exists(PreconditionSignalTextBox.Text) Then
                        LoadUplinkDelaySetup = DelayMeasurement.LoadSetupPrecondition( _
                            2, MobileInCalValue, _
                                                             DecoderCalValue, WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Uplink.set", _
                                                             signalFile, Convert.ToDouble(DelaydBFSUpDown.Value), _
                                                             String.Empty, String.Empty, DelayFSCheckBox.Checked, _
                                                             PreconditionSignalTextBox.Text, _
                                                             Convert.ToDouble(PreconditiondBFSNumericUpDown.Value))
                    Else ' File not found
                        MessageBox.Show("Preconditioning signal file" & Chr(13) & Chr(10) & _
                        "'" + PreconditionSignalTextBox.Text + "'" + Chr(13) + Chr(10) + _
                        "not found." + Chr(13) + Chr(10) + _
                        "Open existing signal file and re-try!", "Load Setup", _
                        MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else ' No preconditioning

                    ' Without preconditioning, the plain LoadSetup gets the same signal, level and
                    ' full-scale option.
                    LoadUplinkDelaySetup = DelayMeasurement.LoadSetup(2, MobileInCalValue, _
                                                                DecoderCalValue, WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Uplink.set", _
                                                                signalFile, Convert.ToDouble(DelaydBFSUpDown.Value), _
                                                                String.Empty, String.Empty, DelayFSCheckBox.Checked)

                End If


                ' After an analyzer error the function returns False and the capture length is
                ' never sent.
                If UPVRemote.UPVError = True Then
                    MessageBox.Show(UPVRemote.UPVErrorString, _
                        "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    LoadUplinkDelaySetup = False
                    Exit Function
                End If

                If KeepMonitorCheckBox.Checked Then
                    SetUPVMonitor()
                End If

                ' Appends the duration chosen above to the command string. Combo box index 1, for
                ' example, sends "SENS7:TRIG:TRCL 2.6 S" after the setup and monitor steps.
                UPVCommand("SENS7:TRIG:TRCL " + waveformCaptureDuration)

            Else
                MessageBox.Show( _
                "Setup file" & Chr(13) & Chr(10) & _
                     "'" + UplinkSetupTextBox.Text + "'" + Chr(13) + Chr(10) + _
                     "does not exist." + Chr(13) + Chr(10) + _
                     "Open existing setup file and re-try!", "Load Setup", _
                     MessageBoxButtons.OK, MessageBoxIcon.Warning)

                LoadUplinkDelaySetup = False
            End If
        Else
            LoadUplinkDelaySetup = False
        End If
    End Function

#End Region

End Class
