' Restores the form's controls and several fields from setup.set in WorkingDir, then loads
' data.xml from the same folder into XMLData. The settings file is a plain list of values, one per
' line, with no keys. It is read in order through legacy file number 1, so the order of lines in
' the file must match the order of reads here exactly. After a fixed core block, later fields sit
' in nested groups guarded by EOF tests, so shorter files stop early and the controls they do not
' reach keep their current values. Any exception, from a short group, a bad number or a control
' value out of range, jumps to the Catch, which closes the file and skips everything after it,
' including the XML load.
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads are positional, so inserting or removing a line anywhere in setup.set shifts every
    ''' later field onto the wrong control. File number 1 must be free when this runs, since
    ''' FileOpen uses it without checking.
    ''' </summary>
    Sub LoadSettings()
        Dim SettingsFile As String = WorkingDir & IO.Path.DirectorySeparatorChar & "setup.set"
        Dim SettingsBuffer As String = ""
        ' BoolBuffer keeps a flag read at the start of the first optional group. It has no control
        ' of its own and is used only near the end, to pick a default network level when the file
        ' stops right after ExportDir.
        Dim BoolBuffer As Boolean = False
        Dim XMLFile As String = WorkingDir & IO.Path.DirectorySeparatorChar & "data.xml"
        Try

            ' A missing settings file is not treated as an error: the controls keep their current
            ' values and only the XML load below runs.
            If System.IO.File.Exists(SettingsFile) = True Then
                FileSystem.FileOpen(1, SettingsFile, OpenMode.Input, OpenAccess.Default, OpenShare.Default)

                ' The first line acts as a format tag. On any other text nothing more is read, and
                ' the file is closed at once.
                If FileSystem.LineInput(1) = "UPV_1GA50_SETUP" Then

                    ' Each calibration entry is a pair of lines: a file path shown on every tab
                    ' that uses it, then a value. The decoder path goes to three text boxes, and
                    ' the other entries below go to two each.
                    SettingsBuffer = FileSystem.LineInput(1)
                    DecoderCalFileTextBox1.Text = SettingsBuffer
                    DecoderCalFileTextBox2.Text = SettingsBuffer
                    DecoderCalFileTextBox3.Text = SettingsBuffer
                    SettingsBuffer = FileSystem.LineInput(1)
                    ' An empty value line leaves DecoderCalValue and its boxes unchanged. Val
                    ' reads the leading number and gives 0 for text that has none. The value is
                    ' shown in millivolts: 0.0245 becomes 24.5 and formats as "24.5 mV". The '#'
                    ' digits drop a zero integer part, so 0.0005 shows as ".5 mV" and 0 as " mV".
                    If SettingsBuffer <> String.Empty Then
                        DecoderCalValue = Val(SettingsBuffer)
                        DecoderCalValueTextBox1.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                        DecoderCalValueTextBox2.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                        DecoderCalValueTextBox3.Text = (1000 * DecoderCalValue).ToString("#.## mV")
                    End If

                    ' Encoder calibration uses the same path-then-value pair, shown on two tabs.
                    SettingsBuffer = FileSystem.LineInput(1)
                    EncoderCalFileTextBox1.Text = SettingsBuffer
                    EncoderCalFileTextBox2.Text = SettingsBuffer
                    SettingsBuffer = FileSystem.LineInput(1)
                    If SettingsBuffer <> String.Empty Then
                        EncoderCalValue = Val(SettingsBuffer)
                        EncoderCalValueTextBox1.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                        EncoderCalValueTextBox2.Text = (1000 * EncoderCalValue).ToString("#.## mV")
                    End If

                    ' Mobile input calibration updates MobileInCalValue only when its value line
                    ' is not empty.
                    SettingsBuffer = FileSystem.LineInput(1)
                    MobileInCalFileTextBox1.Text = SettingsBuffer
                    MobileInCalFileTextBox2.Text = SettingsBuffer
                    SettingsBuffer = FileSystem.LineInput(1)
                    If SettingsBuffer <> String.Empty Then
                        MobileInCalValue = Val(SettingsBuffer)
                        MobileInCalValueTextBox1.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                        MobileInCalValueTextBox2.Text = (1000 * MobileInCalValue).ToString("#.## mV")
                    End If

                    ' Mobile output calibration is the last of the four fixed path/value pairs.
                    SettingsBuffer = FileSystem.LineInput(1)
                    MobileOutCalFileTextBox1.Text = SettingsBuffer
                    MobileOutCalFileTextBox2.Text = SettingsBuffer

                    SettingsBuffer = FileSystem.LineInput(1)

                    If SettingsBuffer <> String.Empty Then
                        MobileOutCalValue = Val(SettingsBuffer)
                        MobileOutCalValueTextBox1.Text = (1000 * MobileOutCalValue).ToString("#.## mV")
                        MobileOutCalValueTextBox2.Text = (1000 * MobileOutCalValue).ToString("#.## mV")

                    End If

                    ' These four setup entries have no emptiness check, so blank lines clear the
                    ' boxes.
                    UplinkSetupTextBox.Text = FileSystem.LineInput(1)
                    DownlinkSetupTextBox.Text = FileSystem.LineInput(1)
                    NetworkLoopSetupTextBox.Text = FileSystem.LineInput(1)
                    MobileLoopSetupTextBox.Text = FileSystem.LineInput(1)
                    ' A single stored WAV path is mirrored into four boxes. The next line is a
                    ' single level applied to four dBFS spinners.
                    WavFileTextBox1.Text = FileSystem.LineInput(1)
                    WavFileTextBox2.Text = WavFileTextBox1.Text
                    WavFileTextBox3.Text = WavFileTextBox1.Text
                    WavFileTextBox4.Text = WavFileTextBox1.Text
                    SettingsBuffer = FileSystem.LineInput(1)
                    ' Val returns a Double, which is converted implicitly to the spinner's Decimal
                    ' Value. A number outside a spinner's Minimum to Maximum range throws and ends
                    ' loading through the Catch.
                    dBFSUpDown1.Value = Val(SettingsBuffer)
                    dBFSUpDown2.Value = Val(SettingsBuffer)
                    dBFSUpDown3.Value = Val(SettingsBuffer)
                    dBFSUpDown4.Value = Val(SettingsBuffer)

                    SettingsBuffer = FileSystem.LineInput(1)
                    ' Flags are stored as 1 for set. Any other content, such as "0", "-1", "True"
                    ' or an empty line, gives a Val other than 1 and clears the box.
                    MinimizeCheckBox.Checked = (Val(SettingsBuffer) = 1)
                    SettingsBuffer = FileSystem.LineInput(1)
                    StartCheckBox.Checked = (Val(SettingsBuffer) = 1)

                    ' Each group from here on is entered only if more lines remain, so files that
                    ' end after an earlier group still load. Within a group there are no EOF
                    ' tests, so a file that ends mid-group makes LineInput throw, and the Catch
                    ' abandons the rest.
                    If Not (FileSystem.EOF(1)) Then
                        SettingsBuffer = FileSystem.LineInput(1)
                        ' This flag is stored only in BoolBuffer and matters only in the ElseIf
                        ' that supplies a default network level.
                        BoolBuffer = (Val(SettingsBuffer) = 1)
                        GenFiltTextBox.Text = FileSystem.LineInput(1)
                        SettingsBuffer = FileSystem.LineInput(1)
                        GenFiltCheckBox.Checked = (Val(SettingsBuffer) = 1)
                        AnFiltTextBox1.Text = FileSystem.LineInput(1)
                        SettingsBuffer = FileSystem.LineInput(1)
                        AnFiltCheckBox1.Checked = (Val(SettingsBuffer) = 1)
                        SettingsBuffer = FileSystem.LineInput(1)
                        ' Restores the selected tab from its stored index.
                        TabControl1.SelectedIndex = Val(SettingsBuffer)

                        If Not (FileSystem.EOF(1)) Then
                            SettingsBuffer = FileSystem.LineInput(1)
                            FSCheckBox1.Checked = (Val(SettingsBuffer) = 1)

                            If Not (FileSystem.EOF(1)) Then
                                SettingsBuffer = FileSystem.LineInput(1)
                                ' These are the repetition count and the numbers of highest and
                                ' lowest results to ignore. All three are spinners, so each stored
                                ' number must lie within its spinner's range.
                                RepetitionNumericUpDown.Value = Val(SettingsBuffer)
                                SettingsBuffer = FileSystem.LineInput(1)
                                IgnoreHighestNumericUpDown.Value = Val(SettingsBuffer)
                                SettingsBuffer = FileSystem.LineInput(1)
                                IgnoreLowestNumericUpDown.Value = Val(SettingsBuffer)
                                SettingsBuffer = FileSystem.LineInput(1)
                                ' NormalizeEach and LengthWeight are stored as separate flags. The
                                ' third gain choice, NormalizeOnce, is derived only after AutoGain
                                ' is read in the next group.
                                NormalizeEachRadioButton.Checked = (Val(SettingsBuffer) = 1)
                                SettingsBuffer = FileSystem.LineInput(1)
                                LengthWeightRadioButton.Checked = (Val(SettingsBuffer) = 1)
                                SettingsBuffer = FileSystem.LineInput(1)
                                StoreCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                ' The folder for degraded files is taken as written and is not
                                ' checked for existence here.
                                DegradedFolderTextBox.Text = FileSystem.LineInput(1)


                                SettingsBuffer = FileSystem.LineInput(1)
                                ToControlCheckBox.Checked = (Val(SettingsBuffer) = 1)

                                If Not (FileSystem.EOF(1)) Then
                                    SettingsBuffer = FileSystem.LineInput(1)
                                    AutoGainRadioButton.Checked = (Val(SettingsBuffer) = 1)
                                    ' NormalizeOnce is checked only when neither NormalizeEach nor
                                    ' AutoGain was set by the file. For example, flags 0 and 0
                                    ' give NormalizeOnce, while 1 and 0 give NormalizeEach.
                                    NormalizeOnceRadioButton.Checked = Not (NormalizeEachRadioButton.Checked) And Not (AutoGainRadioButton.Checked)

                                    If Not (FileSystem.EOF(1)) Then

                                        ' Report options follow: each include flag is followed by
                                        ' its stored text where it has one, so flag and text lines
                                        ' alternate in this fixed order.
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        IncludeDetailsCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        IncludeCommentCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        CommentText = FileSystem.LineInput(1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        IncludeOperatorCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        OperatorName = FileSystem.LineInput(1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        IncludeDUTCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        ' The device-under-test details are four plain lines with
                                        ' no flags between them.
                                        TestObject.Name = FileSystem.LineInput(1)
                                        TestObject.Type = FileSystem.LineInput(1)
                                        TestObject.Manufacturer = FileSystem.LineInput(1)
                                        TestObject.Serial = FileSystem.LineInput(1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        PreviewCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        ' These lines enable or disable each of the four
                                        ' measurement paths.
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        UplinkCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        DownlinkCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        NetLoopCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                        SettingsBuffer = FileSystem.LineInput(1)
                                        MobileLoopCheckBox.Checked = (Val(SettingsBuffer) = 1)

                                        If Not FileSystem.EOF(1) Then

                                            ' The three folders are read together with no EOF test
                                            ' between them, so once the first is present the file
                                            ' must hold all three.
                                            SetupDir = FileSystem.LineInput(1)
                                            SignalDir = FileSystem.LineInput(1)
                                            CalibDir = FileSystem.LineInput(1)
                                            If Not FileSystem.EOF(1) Then
                                                ExportDir = FileSystem.LineInput(1)
                                                If Not FileSystem.EOF(1) Then
                                                    SettingsBuffer = FileSystem.LineInput(1)
                                                    ' When this line is present, the stored net level is
                                                    ' used and the default in the ElseIf is never
                                                    ' applied.
                                                    NetLevelNumericUpDown.Value = Val(SettingsBuffer)
                                                    If Not FileSystem.EOF(1) Then
                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        ' Unlike the Val-based Select below, the raw line is
                                                        ' compared directly with the numeric labels, so it
                                                        ' is converted as a number. A value outside 1 to 4
                                                        ' checks none of the four buttons and leaves the
                                                        ' previous choice. Checking one radio button
                                                        ' unchecks its siblings in the same container.
                                                        Select Case SettingsBuffer
                                                            Case 1 : CSRadioButton1.Checked = True
                                                            Case 2 : MSRadioButton1.Checked = True
                                                            Case 3 : CMWRadioButton1.Checked = True
                                                            Case 4 : CSCMWRadioButton1.Checked = True
                                                        End Select
                                                    End If
                                                    If Not FileSystem.EOF(1) Then
                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        ' TrackBar.Value throws when the stored number lies
                                                        ' outside its Minimum to Maximum range, which ends
                                                        ' loading through the Catch.
                                                        VolumeTrackBar.Value = Val(SettingsBuffer)
                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        ' A value of 1 selects the generator and 2 the
                                                        ' analyzer; any other value leaves the current
                                                        ' choice.
                                                        Select Case Val(SettingsBuffer)
                                                            Case 1 : GeneratorRadioButton.Checked = True
                                                            Case 2 : AnalyzerRadioButton.Checked = True
                                                        End Select
                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        SpeakerCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        HeadphonesCheckBox.Checked = (Val(SettingsBuffer) = 1)

                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                        AnlgAuxOutCheckBox.Checked = (Val(SettingsBuffer) = 1)

                                                        If Not FileSystem.EOF(1) Then
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' A stored -1 leaves no delay signal selected and
                                                            ' stops the speed factor from being applied below.
                                                            ' Any other index must exist in the list, or the
                                                            ' setter throws into the Catch.
                                                            DelaySignalComboBox.SelectedIndex = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelaydBFSUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayFSCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' SpecialSpeedFactor holds one speed factor per
                                                            ' delay signal, indexed by the combo box position.
                                                            SpecialSpeedFactor(0) = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            SpecialSpeedFactor(1) = Val(SettingsBuffer)
                                                            ' This line belongs to ULSubtractUpDown. The
                                                            ' speed-factor statement in between reads only the
                                                            ' array, so SettingsBuffer still holds the uplink
                                                            ' value when the next statement uses it.
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' Shows the speed factor for the selected signal.
                                                            ' For index 2 the array slot is not loaded yet, so
                                                            ' the same assignment is repeated once
                                                            ' SpecialSpeedFactor(2) has been read further down.
                                                            If DelaySignalComboBox.SelectedIndex > -1 Then SpeedFactorUpDown.Value = SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex)
                                                            ULSubtractUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DLSubtractUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            NLSubtractUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            MLSubtractUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' These are the delay measurement's own repetition
                                                            ' and ignore counts, kept apart from the MOS counts
                                                            ' above.
                                                            DelayRepetitionUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayIgnoreHighestUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayIgnoreLowestUpDown.Value = Val(SettingsBuffer)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' The flag for storing curves is followed by the
                                                            ' folder they go to.
                                                            StoreCurvesCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            CurvesFolderTextBox.Text = FileSystem.LineInput(1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            ' The delay test's path and report flags follow, one
                                                            ' per line in this order, parallel to the MOS
                                                            ' options above.
                                                            DelayUplinkCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayDownlinkCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayNetloopCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayMobileloopCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayDetailsCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayCommentCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayOperatorCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayDUTCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                            SettingsBuffer = FileSystem.LineInput(1)
                                                            DelayPreviewCheckBox.Checked = (Val(SettingsBuffer) = 1)

                                                            If Not FileSystem.EOF(1) Then
                                                                SettingsBuffer = FileSystem.LineInput(1)
                                                                ' The minimum-level flag and its threshold spinner
                                                                ' come as a pair.
                                                                MinLevelCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                                SettingsBuffer = FileSystem.LineInput(1)
                                                                MinLevelUpDown.Value = Val(SettingsBuffer)


                                                                If Not FileSystem.EOF(1) Then
                                                                    SettingsBuffer = FileSystem.LineInput(1)
                                                                    ' A value of 1 picks single playback, and anything
                                                                    ' else, including 0 or a blank line, picks
                                                                    ' continuous. So, unlike the other choices here, one
                                                                    ' of the two buttons always ends up checked.
                                                                    If Val(SettingsBuffer) = 1 Then PlaySingleRadioButton1.Checked = True Else PlayContRadioButton1.Checked = True

                                                                    If Not FileSystem.EOF(1) Then
                                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                                        ShowCurvesCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                                        ' Length, minimum S/N and retry count are spinners
                                                                        ' and follow the same range rule as the others.
                                                                        LengthUpDown.Value = Val(SettingsBuffer)
                                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                                        MinSNUpDown.Value = Val(SettingsBuffer)
                                                                        SettingsBuffer = FileSystem.LineInput(1)
                                                                        RetriesUpDown.Value = Val(SettingsBuffer)
                                                                        If Not FileSystem.EOF(1) Then
                                                                            ' The paths of the MOS and delay limit files are
                                                                            ' only stored in fields; no file is opened here.
                                                                            MOSLimitFile = FileSystem.LineInput(1)
                                                                            DelayLimitFile = FileSystem.LineInput(1)

                                                                            If Not FileSystem.EOF(1) Then
                                                                                SettingsBuffer = FileSystem.LineInput(1)
                                                                                ' Slot 2 arrives later than slots 0 and 1, so the
                                                                                ' speed-factor spinner is refreshed again. With
                                                                                ' delay signal index 2 selected, it now shows this
                                                                                ' value.
                                                                                SpecialSpeedFactor(2) = Val(SettingsBuffer)
                                                                                If DelaySignalComboBox.SelectedIndex > -1 Then SpeedFactorUpDown.Value = SpecialSpeedFactor(DelaySignalComboBox.SelectedIndex)


                                                                                ' Preconditioning
                                                                                If Not FileSystem.EOF(1) Then
                                                                                    ' Preconditioning comes as three lines: an enable
                                                                                    ' flag, a signal path and a dBFS level.
                                                                                    SettingsBuffer = FileSystem.LineInput(1)
                                                                                    PreconditionCheckBox.Checked = (Val(SettingsBuffer) = 1)
                                                                                    PreconditionSignalTextBox.Text = FileSystem.LineInput(1)
                                                                                    SettingsBuffer = FileSystem.LineInput(1)
                                                                                    PreconditiondBFSNumericUpDown.Value = Val(SettingsBuffer)
                                                                                End If

                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                ElseIf BoolBuffer = True Then
                                                    ' This branch is reached only when the file ends
                                                    ' right after ExportDir, where no net level was
                                                    ' stored. The early BoolBuffer flag then picks -26
                                                    ' when it was 1 and -16 otherwise. Files that end
                                                    ' earlier leave the spinner unchanged.
                                                    NetLevelNumericUpDown.Value = -26
                                                Else
                                                    NetLevelNumericUpDown.Value = -16
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
                ' Closes file number 1 on both the normal path and the wrong-tag path.
                FileSystem.FileClose(1)

            End If

            ' Runs even when setup.set is absent or has the wrong tag, but not after an exception
            ' while reading the settings.
            If System.IO.File.Exists(XMLFile) = True Then XMLData.ReadXml(XMLFile)

        Catch ex As Exception
            ' FileClose with no arguments closes every file opened through FileOpen, so file
            ' number 1 is released whichever read failed. The error is otherwise dropped: controls
            ' already set keep their new values, and later ones keep their old values.
            FileSystem.FileClose()
        End Try

    End Sub


End Class
