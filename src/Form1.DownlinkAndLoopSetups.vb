' Loads measurement setups onto the UPV analyzer for the downlink, downlink delay, network loop,
' network loop delay and mobile loop tests, taking paths, levels, filters and options from the
' form's controls. Each path first tests the calibration values it needs against the NaN sentinel
' and warns about each one that is missing. It then calls UPVRemote.ResetUPVErrorInfo and
' InitiateUpx, hands the setup file, signal file, level and filters to Calib.LoadSetup or
' DelayMeasurement, and reads UPVRemote.UPVError afterwards. The Load functions take the setup
' path from a text box and return a Boolean. The Browse subs pick the file with the shared
' OpenFileDialog1 and also update SetupDir. The non-delay paths call CloseUpx on both the error
' and success routes, while the delay paths instead send a capture-duration command after loading.
#Region " Imports "

Imports System.IO
Imports System.IO.Ports
Imports System.Reflection
Imports Microsoft.Win32
#End Region

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Variables "

    ''' <summary>
    ''' Threshold for a missing calibration value. Every check tests Not (value &lt; NaN), so a
    ''' value equal to or above this constant counts as missing. A real Double.NaN also counts as
    ''' missing, because any comparison with NaN is False. Despite its name, this constant is a
    ''' large finite Double, not Double.NaN.
    ''' </summary>
    Private Const NaN As Double = 3.402823466385E+38

    'Calibration values

    'Global references

    'Local variables
#End Region

#Region " Downlink "
    ''' <summary>
    ''' Loads the downlink setup named in DownlinkSetupTextBox and starts a single measurement when
    ''' StartMeasurement is True. Returns the result of Calib.LoadSetup. Returns False when a
    ''' calibration value is missing, the setup file does not exist or the UPV reports an error.
    ''' </summary>
    Private Function LoadDownlinkSetup(ByVal StartMeasurement As Boolean) As Boolean
        Dim ok As Boolean = True
        Dim AnFilter As String = String.Empty
        Dim Status As Boolean = False

        ' The analyzer filter is passed only when its check box is ticked; otherwise an empty
        ' string goes to LoadSetup.
        If AnFiltCheckBox1.Checked Then
            AnFilter = AnFiltTextBox1.Text
        End If

        'Check if all calibration values are available
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        ' Checked independently of the encoder value, so when both values are missing the user
        ' sees both warnings in turn before the function gives up.
        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
                " Perform decoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load mobile output calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        ' The instrument is touched only when both calibration values are present; otherwise
        ' Status stays False and is returned.
        If ok Then
            'Check if setup file exists
            If File.Exists(DownlinkSetupTextBox.Text) Then
                'Open upx
                UPVRemote.ResetUPVErrorInfo()
                ' The session is opened only after File.Exists has succeeded, so a missing setup
                ' file never leads to an InitiateUpx call.
                UPVRemote.InitiateUpx("localhost")

                'Load setup file
                Status = Calib.LoadSetup(2, _
                                         1, _
                                         EncoderCalValue, _
                                         MobileOutCalValue, _
                                         DownlinkSetupTextBox.Text, _
                                         WavFileTextBox2.Text, _
                                         dBFSUpDown2.Value, _
                                         String.Empty, _
                                         AnFilter, _
                                         FSCheckBox1.Checked, _
                                         PlaySingleRadioButton2.Checked)

                ' The error flag decides the outcome here, not LoadSetup's return value. On error
                ' the session is closed before the message box is shown, and the function returns
                ' without starting, minimizing or switching tabs.
                If UPVRemote.UPVError Then
                    UPVRemote.CloseUpx()
                    MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' SetUPVMonitor is reached only after a load without a UPV error, and it runs
                ' before any measurement is started.
                If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                'Start measurement
                If StartMeasurement Then
                    ' Started while the session is still open; CloseUpx is called only after the
                    ' window and tab options below.
                    Calib.StartSingleMeasurement()
                End If

                If MinimizeCheckBox.Checked Then
                    Me.WindowState = FormWindowState.Minimized
                End If

                If ToControlCheckBox.Checked Then
                    ' Index 5 selects the sixth tab page of TabControl1.
                    TabControl1.SelectedIndex = 5
                End If
                'Close upx
                UPVRemote.CloseUpx()


            Else
                ' No session was opened on this branch, so there is nothing to close. The message
                ' quotes the path exactly as typed in the text box.
                MessageBox.Show("Setup file" & ControlChars.CrLf & _
                               "'" & DownlinkSetupTextBox.Text & "'" & ControlChars.CrLf & _
                               "does not exist." & ControlChars.CrLf & _
                               "Open existing setup file and re-try!", _
                               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Status = False
            End If

        Else
            Status = False
        End If

        ' Holds LoadSetup's result on the success path, and False on the missing-value and
        ' missing-file branches.
        Return Status
    End Function

    ''' <summary>
    ''' Dialog counterpart of LoadDownlinkSetup with the same calibration checks. The file comes
    ''' from OpenFileDialog1, and StartCheckBox decides whether a measurement starts. LoadSetup's
    ''' return value is discarded; only UPVError decides whether the remaining steps run.
    ''' </summary>
    Private Sub BrowseDownlinkSetup()
        Dim ok As Boolean = True
        Dim AnFilter As String = String.Empty

        If AnFiltCheckBox1.Checked Then
            AnFilter = AnFiltTextBox1.Text
        End If

        'Check if all calibration values are available 
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
                " Perform decoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load mobile output calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If ok Then
            With OpenFileDialog1
                'Set file name
                If (DownlinkSetupTextBox.Text <> String.Empty) And (File.Exists(DownlinkSetupTextBox.Text)) Then
                    ' And evaluates both operands. File.Exists returns False for an empty string,
                    ' so an empty text box always takes the Else branch, which opens the dialog in
                    ' SetupDir.
                    .FileName = DownlinkSetupTextBox.Text
                Else
                    .FileName = String.Empty
                    ' SetupDir is written by all three Browse subs, so the dialog opens in the
                    ' folder of the last setup any of them loaded.
                    .InitialDirectory = SetupDir
                End If

                ' OpenFileDialog1 is shared by the Browse subs, so the filter is set again on each
                ' call.
                .Filter = "UPV Setup Files (*.set)|*.set"

                ' Cancelling skips everything below, so neither the text box nor SetupDir changes
                ' and no UPV session is opened.
                If .ShowDialog() = DialogResult.OK Then
                    ' The text box takes the new path before the load, so it keeps that path even
                    ' when the UPV later reports an error.
                    DownlinkSetupTextBox.Text = .FileName
                    ' DoEvents lets the form process pending messages, such as repainting the text
                    ' box with the new path, before the UPV calls below.
                    Application.DoEvents()

                    'Open upx
                    UPVRemote.ResetUPVErrorInfo()
                    UPVRemote.InitiateUpx("localhost")

                    'Load setup file
                    Calib.LoadSetup(2, _
                                    1, _
                                    EncoderCalValue, _
                                    MobileOutCalValue, _
                                    DownlinkSetupTextBox.Text, _
                                    WavFileTextBox2.Text, _
                                    dBFSUpDown2.Value, _
                                    String.Empty, _
                                    AnFilter, _
                                    FSCheckBox1.Checked, _
                                    PlaySingleRadioButton2.Checked)

                    ' Exits before SetupDir is updated, so SetupDir only moves to folders whose
                    ' setup loaded without a UPV error.
                    If UPVRemote.UPVError Then
                        UPVRemote.CloseUpx()
                        MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                    If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                    ' Removes everything from the last directory separator to the end, leaving the
                    ' folder path. Example: for C:\Setups\dl.set (length 16) the last separator is
                    ' at index 9, so Remove(9, 7) gives C:\Setups. The name must contain a
                    ' separator: with index -1, Remove throws.
                    SetupDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))

                    'Start measurement
                    If StartCheckBox.Checked Then
                        ' Started before CloseUpx, while the session opened above is still active.
                        Calib.StartSingleMeasurement()
                    End If

                    If MinimizeCheckBox.Checked Then
                        Me.WindowState = FormWindowState.Minimized
                    End If

                    If ToControlCheckBox.Checked Then
                        TabControl1.SelectedIndex = 5
                    End If
                    'Close upx
                    UPVRemote.CloseUpx()
                End If

            End With
        End If
    End Sub
#End Region

#Region " Downlink Delay"

    ''' <summary>
    ''' Loads the fixed Delay_Downlink.set from WorkingDir with the test signal chosen in
    ''' DelaySignalComboBox, optionally with a preconditioning signal, and then sets a capture
    ''' duration matching that signal. It neither starts a measurement nor calls CloseUpx. Returns
    ''' DelayMeasurement's result, or False when no signal is selected, a calibration value is
    ''' missing, the setup file is absent or the UPV reports an error.
    ''' </summary>
    Private Function LoadDownlinkDelaySetup() As Boolean
        Dim ok As Boolean = True
        Dim StrSignalFile As String
        ' Never assigned below, because AnFiltCheckBox1 is not read here, so an empty analyzer
        ' filter is always passed to DelayMeasurement.
        Dim AnFilter As String = String.Empty
        Dim StrCaptureDuration As String
        Dim Status As Boolean = False

        ' The signal selection is tested before the calibration values, so with nothing selected
        ' the function returns at once and shows no calibration warnings.
        If DelaySignalComboBox.SelectedIndex = -1 Then
            MessageBox.Show("Select delay test signal first!", "Load Setup for Uplink Delay", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Return False
        Else
            ' Each index sets the signal file and its capture duration together. Example: index 1
            ' gives WorkingDir plus CSS_64k_48kHz.wav, and the command sent later becomes
            ' SENS7:TRIG:TRCL 2.6 S.
            Select Case DelaySignalComboBox.SelectedIndex
                Case 0
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_32k_48kHz.wav"
                    StrCaptureDuration = "1.35 S"
                Case 1
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_64k_48kHz.wav"
                    StrCaptureDuration = "2.6 S"
                Case 2
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "ef1_2nd_SWB.wav"
                    StrCaptureDuration = "3.1 S"
            End Select
        End If

        'Check if all calibration values are available
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
                " Perform decoder calibration or downlink in/out calibration first" & ControlChars.CrLf & _
                "or load mobile output calibration value!", _
                "Load Setup for Downlink", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        ' Both values must be present; otherwise the function returns False without opening a
        ' session.
        If ok Then
            'Check if setup file exists
            If File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Downlink.set") Then
                'Open upx
                UPVRemote.ResetUPVErrorInfo()
                UPVRemote.InitiateUpx("localhost")

                'Load setup file
                If PreconditionCheckBox.Checked Then
                    ' If preconditioning is requested but its file is absent, only a warning is
                    ' shown and Status stays False. Execution still reaches the UPV error check
                    ' and the capture-duration command below.
                    If File.Exists(PreconditionSignalTextBox.Text) Then
                        Status = DelayMeasurement.LoadSetupPrecondition(1, _
                                                                        EncoderCalValue, _
                                                                        MobileOutCalValue, _
                                                                        WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Downlink.set", _
                                                                        StrSignalFile, _
                                                                        DelaydBFSUpDown.Value, _
                                                                        String.Empty, _
                                                                        AnFilter, _
                                                                        DelayFSCheckBox.Checked, _
                                                                        PreconditionSignalTextBox.Text, _
                                                                        PreconditiondBFSNumericUpDown.Value)
                    Else
                        MessageBox.Show("Preconditioning signal file" & ControlChars.CrLf & _
                        "'" & PreconditionSignalTextBox.Text & "'" & ControlChars.CrLf & _
                        "not found." & ControlChars.CrLf & _
                        "Open existing signal file and re-try!", _
                        "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    ' Without preconditioning, the same arguments are passed minus the
                    ' preconditioning file and its level.
                    Status = DelayMeasurement.LoadSetup(1, _
                                                        EncoderCalValue, _
                                                        MobileOutCalValue, _
                                                        WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Downlink.set", _
                                                        StrSignalFile, _
                                                        DelaydBFSUpDown.Value, _
                                                        String.Empty, _
                                                        AnFilter, _
                                                        DelayFSCheckBox.Checked)
                End If

                ' Checked after whichever load variant ran. On error the function returns before
                ' the capture duration is sent.
                If UPVRemote.UPVError Then
                    MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' Applied after the setup load and before the capture-duration command, which uses
                ' the string chosen from the signal selection.
                If KeepMonitorCheckBox.Checked Then SetUPVMonitor()


                'Set capture duration
                UPVCommand("SENS7:TRIG:TRCL " & StrCaptureDuration)

            Else
                ' The setup path is fixed rather than taken from a text box, so the message names
                ' the expected file inside WorkingDir.
                MessageBox.Show("Setup file" & ControlChars.CrLf & _
                               "'" & WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_Downlink.set" & "'" & ControlChars.CrLf & _
                               "does not exist." & ControlChars.CrLf & _
                               "Open existing setup file and re-try!", _
                               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        Else
            Return False
        End If

        ' Reached only when the setup file existed and no UPV error was flagged. Returns the load
        ' result, or False when preconditioning was requested without its file.
        Return Status

    End Function

#End Region

#Region " Network Loop "
    ''' <summary>
    ''' Loads the network loop setup from NetworkLoopSetupTextBox using the mobile input and mobile
    ''' output calibration values, and starts a single measurement when StartMeasurement is True.
    ''' Before any calibration check, the generator filter must equal MobileInCalFilter. Returns
    ''' False on a filter mismatch, a missing value, a missing file or a UPV error.
    ''' </summary>
    Private Function LoadNetworkLoopSetup(ByVal StartMeasurement As Boolean) As Boolean
        Dim ok As Boolean = True

        Dim AnFilter As String = String.Empty
        Dim GenFilter As String = String.Empty
        Dim Status As Boolean = False

        ' Each filter becomes its text box content only when ticked. Only the generator filter
        ' takes part in the comparison with MobileInCalFilter; the analyzer filter is just passed
        ' on.
        If GenFiltCheckBox.Checked Then
            GenFilter = GenFiltTextBox.Text
        End If

        If AnFiltCheckBox1.Checked Then
            AnFilter = AnFiltTextBox1.Text
        End If

        'Compare filter data as calibration done with different filter setting is not valid
        If GenFilter = MobileInCalFilter Then
            'Check if all calibration values are available 
            If Not (MobileInCalValue < NaN) Then
                MessageBox.Show("Mobile input calibration value missing." & ControlChars.CrLf & _
                   " Perform mobile input calibration or network loop in/out calibration first" & ControlChars.CrLf & _
                   "or load mobile input calibration value!", _
                   "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' Both values are checked even after one fails, so every missing value is
                ' reported.
                ok = False
            End If

            If Not (MobileOutCalValue < NaN) Then
                MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
                  " Perform decoder calibration or network loop in/out calibration first" & ControlChars.CrLf & _
                  "or load mobile output calibration value!", _
                  "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ok = False
            End If

            ' Status stays False when a value is missing, so no measurement can start.
            If ok Then
                'Check if setup file exists
                If File.Exists(NetworkLoopSetupTextBox.Text) Then
                    'Open upx
                    UPVRemote.ResetUPVErrorInfo()
                    ' Opened only after the filter match, both calibration values and the setup
                    ' file have passed.
                    UPVRemote.InitiateUpx("localhost")

                    'Load setup file
                    Status = Calib.LoadSetup(1, _
                                             1, _
                                             MobileInCalValue, _
                                             MobileOutCalValue, _
                                             NetworkLoopSetupTextBox.Text, _
                                             WavFileTextBox3.Text, _
                                             dBFSUpDown3.Value, _
                                             GenFilter, _
                                             AnFilter, _
                                             FSCheckBox1.Checked, _
                                             PlaySingleRadioButton3.Checked)

                    ' On error the session is closed first, and the function then returns False
                    ' without the window or tab changes.
                    If UPVRemote.UPVError Then
                        UPVRemote.CloseUpx()
                        MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return False
                    End If

                    ' Same order as the downlink path: monitor first, then the optional
                    ' measurement, then the window and tab options, then CloseUpx.
                    If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                    'Start measurement
                    If StartMeasurement Then
                        Calib.StartSingleMeasurement()
                    End If

                    If MinimizeCheckBox.Checked Then
                        Me.WindowState = FormWindowState.Minimized
                    End If

                    If ToControlCheckBox.Checked Then
                        TabControl1.SelectedIndex = 5
                    End If
                    'Close upx
                    UPVRemote.CloseUpx()

                Else
                    ' No session was opened on this branch. Status is set to False explicitly.
                    MessageBox.Show("Setup file" & ControlChars.CrLf & _
                                   "'" & NetworkLoopSetupTextBox.Text & "'" & ControlChars.CrLf & _
                                   "does not exist." & ControlChars.CrLf & _
                                   "Open existing setup file and re-try!", _
                                   "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Status = False
                End If

            Else
                Status = False
            End If
        Else
            ' Reached whenever the strings differ, e.g. the generator filter box is ticked with
            ' one filter name while MobileInCalFilter holds another. No calibration warning is
            ' shown, and Status stays False.
            MessageBox.Show("Calibration was done with different filter setting." & ControlChars.CrLf & _
               "Load matching mobile input calibration file " & ControlChars.CrLf & _
               "or perform mobile input (speech) calibration first!", _
               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

        ' False on every branch except a completed load, where it carries LoadSetup's result.
        Return Status
    End Function

    ''' <summary>
    ''' Dialog counterpart of LoadNetworkLoopSetup with the same filter match and calibration
    ''' checks. The file comes from OpenFileDialog1, and StartCheckBox decides whether a measurement
    ''' starts. A filter mismatch or missing value ends the sub before the dialog is shown.
    ''' </summary>
    Private Sub BrowseNetworkLoopSetup()
        Dim ok As Boolean = True
        Dim GenFilter As String = String.Empty
        Dim AnFilter As String = String.Empty

        If GenFiltCheckBox.Checked Then
            GenFilter = GenFiltTextBox.Text
        End If

        If AnFiltCheckBox1.Checked Then
            AnFilter = AnFiltTextBox1.Text
        End If

        'Compare filter data as calibration done with different filter setting is not valid
        If GenFilter = MobileInCalFilter Then
            'Check if all calibration values are available
            If Not (MobileInCalValue < NaN) Then
                MessageBox.Show("Mobile input calibration value missing." & ControlChars.CrLf & _
                   " Perform mobile input calibration or network loop in/out calibration first" & ControlChars.CrLf & _
                   "or load mobile input calibration value!", _
                   "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ok = False
            End If

            If Not (MobileOutCalValue < NaN) Then
                MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
                  " Perform decoder calibration or network loop in/out calibration first" & ControlChars.CrLf & _
                  "or load mobile output calibration value!", _
                  "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ok = False
            End If

            If ok Then
                With OpenFileDialog1
                    'Set file name
                    If (NetworkLoopSetupTextBox.Text <> String.Empty) And _
                    (File.Exists(NetworkLoopSetupTextBox.Text)) Then
                        ' And evaluates both sides; an empty or nonexistent path falls to the Else
                        ' branch and opens the dialog in SetupDir.
                        .FileName = NetworkLoopSetupTextBox.Text
                    Else
                        .FileName = String.Empty
                        .InitialDirectory = SetupDir
                    End If

                    .Filter = "UPV Setup Files (*.set)|*.set"

                    ' Cancelling leaves the text box, SetupDir and the UPV untouched.
                    If .ShowDialog() = DialogResult.OK Then
                        NetworkLoopSetupTextBox.Text = .FileName
                        ' Lets the form repaint the new path before the UPV calls.
                        Application.DoEvents()

                        'Open upx
                        UPVRemote.ResetUPVErrorInfo()
                        UPVRemote.InitiateUpx("localhost")

                        'Load setup file
                        Calib.LoadSetup(1, _
                                                 1, _
                                                 MobileInCalValue, _
                                                 MobileOutCalValue, _
                                                 NetworkLoopSetupTextBox.Text, _
                                                 WavFileTextBox3.Text, _
                                                 dBFSUpDown3.Value, _
                                                 GenFilter, _
                                                 AnFilter, _
                                                 FSCheckBox1.Checked, _
                                                 PlaySingleRadioButton3.Checked)

                        ' Exits before SetupDir is changed, so a failed load does not move the
                        ' shared start folder.
                        If UPVRemote.UPVError Then
                            UPVRemote.CloseUpx()
                            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If

                        If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                        ' Same folder extraction as in BrowseDownlinkSetup: for a name such as
                        ' D:\Sets\loop.set it keeps D:\Sets. The name must contain a directory
                        ' separator.
                        SetupDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                        'Start measurement
                        If StartCheckBox.Checked Then
                            Calib.StartSingleMeasurement()
                        End If

                        If MinimizeCheckBox.Checked Then
                            Me.WindowState = FormWindowState.Minimized
                        End If

                        If ToControlCheckBox.Checked Then
                            TabControl1.SelectedIndex = 5
                        End If
                        'Close upx
                        UPVRemote.CloseUpx()
                    End If

                End With
            End If
        Else
            MessageBox.Show("Calibration was done with different filter setting." & ControlChars.CrLf & _
               "Load matching mobile input calibration file " & ControlChars.CrLf & _
               "or perform mobile input (speech) calibration first!", _
               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

#End Region

#Region " Network Loop Delay"
    ''' <summary>
    ''' Network loop counterpart of LoadDownlinkDelaySetup: loads Delay_NetLoop.set from WorkingDir
    ''' with the mobile input and output calibration values, then sets the capture duration. Unlike
    ''' LoadNetworkLoopSetup, it does not compare any filter with MobileInCalFilter.
    ''' </summary>
    Private Function LoadNetworkLoopDelaySetup() As Boolean

        Dim ok As Boolean = True
        Dim StrSignalFile As String
        Dim StrCaptureDuration As String
        ' Neither filter check box is read here, so both filters stay empty in the calls below.
        Dim AnFilter As String = String.Empty
        Dim GenFilter As String = String.Empty
        Dim Status As Boolean = False

        ' Tested before the calibration values, so with nothing selected the function returns
        ' without calibration warnings.
        If DelaySignalComboBox.SelectedIndex = -1 Then
            MessageBox.Show("Select delay test signal first!", "Load Setup for Uplink Delay", MessageBoxButtons.OK, MessageBoxIcon.Warning)

            Return False
        Else

            ' Same signal table as the downlink delay. Example: index 2 picks ef1_2nd_SWB.wav and
            ' a capture duration of 3.1 S.
            Select Case DelaySignalComboBox.SelectedIndex
                Case 0
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_32k_48kHz.wav"
                    StrCaptureDuration = "1.35 S"
                Case 1
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "CSS_64k_48kHz.wav"
                    StrCaptureDuration = "2.6 S"
                Case 2
                    StrSignalFile = WorkingDir & IO.Path.DirectorySeparatorChar & "ef1_2nd_SWB.wav"
                    StrCaptureDuration = "3.1 S"
            End Select

        End If

        'Check if all calibration values are available 
        If Not (MobileInCalValue < NaN) Then
            MessageBox.Show("Mobile input calibration value missing." & ControlChars.CrLf & _
               " Perform mobile input calibration or network loop in/out calibration first" & ControlChars.CrLf & _
               "or load mobile input calibration value!", _
               "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        ' Both values are checked independently, so each missing one gets its own warning.
        If Not (MobileOutCalValue < NaN) Then
            MessageBox.Show("Mobile output calibration value missing." & ControlChars.CrLf & _
              " Perform decoder calibration or network loop in/out calibration first" & ControlChars.CrLf & _
              "or load mobile output calibration value!", _
              "Load Setup for Network Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If ok Then
            'Check if setup file exists
            If File.Exists(WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_NetLoop.set") Then
                'Open upx
                UPVRemote.ResetUPVErrorInfo()
                UPVRemote.InitiateUpx("localhost")

                If PreconditionCheckBox.Checked Then
                    ' A missing preconditioning file only produces a warning. Status stays False,
                    ' but the UPV error check and capture-duration command below still run.
                    If File.Exists(PreconditionSignalTextBox.Text) Then
                        Status = DelayMeasurement.LoadSetupPrecondition(1, _
                                                                        MobileInCalValue, _
                                                                        MobileOutCalValue, _
                                                                        WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_NetLoop.set", _
                                                                        StrSignalFile, _
                                                                        DelaydBFSUpDown.Value, _
                                                                        GenFilter, _
                                                                        AnFilter, _
                                                                        DelayFSCheckBox.Checked, _
                                                                        PreconditionSignalTextBox.Text, _
                                                                        PreconditiondBFSNumericUpDown.Value)
                    Else
                        MessageBox.Show("Preconditioning signal file" & ControlChars.CrLf & _
                        "'" & PreconditionSignalTextBox.Text & "'" & ControlChars.CrLf & _
                        "not found." & ControlChars.CrLf & _
                        "Open existing signal file and re-try!", _
                        "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    End If
                Else
                    Status = DelayMeasurement.LoadSetup(1, _
                                                        MobileInCalValue, _
                                                        MobileOutCalValue, _
                                                        WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_NetLoop.set", _
                                                        StrSignalFile, _
                                                        DelaydBFSUpDown.Value, _
                                                        GenFilter, _
                                                        AnFilter, _
                                                        DelayFSCheckBox.Checked)
                End If

                ' On error the function returns before the capture duration is sent. CloseUpx is
                ' not called on this path.
                If UPVRemote.UPVError Then
                    MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' Monitor settings are applied before the capture-duration command.
                If KeepMonitorCheckBox.Checked Then SetUPVMonitor()

                'Set capture duration
                UPVCommand("SENS7:TRIG:TRCL " & StrCaptureDuration)

            Else
                ' The message names the fixed setup path inside WorkingDir.
                MessageBox.Show("Setup file" & ControlChars.CrLf & _
                               "'" & WorkingDir & IO.Path.DirectorySeparatorChar & "Delay_NetLoop.set" & "'" & ControlChars.CrLf & _
                               "does not exist." & ControlChars.CrLf & _
                               "Open existing setup file and re-try!", _
                               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If

        Else
            Return False
        End If

        ' Carries the load result, or False when preconditioning was requested without its file.
        Return Status

    End Function
#End Region

#Region " Mobile Loop"
    ''' <summary>
    ''' Loads the mobile loop setup from MobileLoopSetupTextBox using the encoder and decoder
    ''' calibration values, and starts a single measurement when StartMeasurement is True. No
    ''' filters are involved: both filter arguments are empty strings and no filter check box is
    ''' read. Returns LoadSetup's result, or False on a missing value, missing file or UPV error.
    ''' </summary>
    Private Function LoadMobileLoopSetup(ByVal StartMeasurement As Boolean) As Boolean
        Dim ok As Boolean = True
        Dim Status As Boolean = False

        'Check if all calibration values are available 
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", _
                "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        ' This path needs the decoder value, where the downlink and network loop paths use the
        ' mobile output value.
        If Not (DecoderCalValue < NaN) Then
            MessageBox.Show("Decoder calibration value missing." & ControlChars.CrLf & _
               " Perform decoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
               "or load decoder calibration value!", _
               "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If ok Then
            'Check if setup file exists
            If File.Exists(MobileLoopSetupTextBox.Text) Then
                'Open upx
                UPVRemote.ResetUPVErrorInfo()
                ' Reached only with both values present and the setup file found.
                UPVRemote.InitiateUpx("localhost")

                'Load setup file
                Status = Calib.LoadSetup(2, _
                                     2, _
                                     EncoderCalValue, _
                                     DecoderCalValue, _
                                     MobileLoopSetupTextBox.Text, _
                                     WavFileTextBox4.Text, _
                                     dBFSUpDown4.Value, _
                                     String.Empty, _
                                     String.Empty, _
                                     FSCheckBox1.Checked, _
                                     PlaySingleRadioButton4.Checked)

                ' On error the session is closed before the message, and the function returns
                ' False.
                If UPVRemote.UPVError Then
                    UPVRemote.CloseUpx()
                    MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If

                ' Same order as the other non-delay paths: monitor first, then the optional
                ' measurement, then the window and tab options, then CloseUpx.
                If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                'Start measurement
                If StartMeasurement Then
                    Calib.StartSingleMeasurement()
                End If

                If MinimizeCheckBox.Checked Then
                    Me.WindowState = FormWindowState.Minimized
                End If

                If ToControlCheckBox.Checked Then
                    TabControl1.SelectedIndex = 5
                End If
                'Close upx
                UPVRemote.CloseUpx()

            Else
                ' Returns False directly here rather than through Status; the caller sees the same
                ' result.
                MessageBox.Show("Setup file" & ControlChars.CrLf & _
                               "'" & MobileLoopSetupTextBox.Text & "'" & ControlChars.CrLf & _
                               "does not exist." & ControlChars.CrLf & _
                               "Open existing setup file and re-try!", _
                               "Load Setup", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
        Else
            Status = False
        End If

        ' Holds LoadSetup's result on the success path, or False when a calibration value was
        ' missing.
        Return Status

    End Function

    ''' <summary>
    ''' Dialog version of LoadMobileLoopSetup, with the same checks of the calibration values. The
    ''' start decision comes from StartCheckBox. Cancelling leaves the text box and SetupDir
    ''' unchanged.
    ''' </summary>
    Private Sub BrowseMobileLoopSetup()
        ' Collects both calibration checks, so both warnings can appear before the single early
        ' exit below.
        Dim ok As Boolean = True

        'Check if all calibration values are available 
        If Not (EncoderCalValue < NaN) Then
            MessageBox.Show("Encoder calibration value missing." & ControlChars.CrLf & _
                " Perform encoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
                "or load encoder calibration value!", _
                "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If

        If Not (DecoderCalValue < NaN) Then
            MessageBox.Show("Decoder calibration value missing." & ControlChars.CrLf & _
               " Perform decoder calibration or mobile loop in/out calibration first" & ControlChars.CrLf & _
               "or load decoder calibration value!", _
               "Load Setup for Mobile Loop", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ok = False
        End If
        ' Leaves before the dialog is configured or shown, so the text box, SetupDir and the UPV
        ' stay untouched.
        If Not ok Then Exit Sub

        With OpenFileDialog1
            'Set file name
            If (MobileLoopSetupTextBox.Text <> String.Empty) And _
            (File.Exists(MobileLoopSetupTextBox.Text)) Then
                ' And evaluates both sides; an empty or missing path falls to the Else branch and
                ' opens the dialog in the shared SetupDir.
                .FileName = MobileLoopSetupTextBox.Text
            Else
                .FileName = String.Empty
                .InitialDirectory = SetupDir
            End If

            .Filter = "UPV Setup Files (*.set)|*.set"

            ' Cancelling skips everything below, so the text box and SetupDir are left unchanged.
            If .ShowDialog() = DialogResult.OK Then
                MobileLoopSetupTextBox.Text = .FileName
                ' Lets the form repaint the new path before the UPV calls start.
                Application.DoEvents()

                'Open upx
                UPVRemote.ResetUPVErrorInfo()
                UPVRemote.InitiateUpx("localhost")

                'Load setup file
                Calib.LoadSetup(2, _
                                    2, _
                                    EncoderCalValue, _
                                    DecoderCalValue, _
                                    MobileLoopSetupTextBox.Text, _
                                    WavFileTextBox4.Text, _
                                    dBFSUpDown4.Value, _
                                    String.Empty, _
                                    String.Empty, _
                                    FSCheckBox1.Checked, _
                                    PlaySingleRadioButton4.Checked)

                ' Exits before SetupDir is written, so only a load without a UPV error moves the
                ' shared start folder.
                If UPVRemote.UPVError Then
                    UPVRemote.CloseUpx()
                    MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If

                If KeepMonitorCheckBox.Checked Then SetUPVMonitor()
                ' Keeps the folder part of the chosen name: for E:\Mob\m.set (length 12) the last
                ' separator is at index 6, so Remove(6, 6) gives E:\Mob.
                SetupDir = .FileName.Remove(.FileName.LastIndexOf(IO.Path.DirectorySeparatorChar), .FileName.Length - .FileName.LastIndexOf(IO.Path.DirectorySeparatorChar))
                'Start measurement
                If StartCheckBox.Checked Then
                    Calib.StartSingleMeasurement()
                End If

                If MinimizeCheckBox.Checked Then
                    Me.WindowState = FormWindowState.Minimized
                End If

                If ToControlCheckBox.Checked Then
                    ' Index 5 selects the sixth tab page. The session is then closed as the last
                    ' step.
                    TabControl1.SelectedIndex = 5
                End If
                'Close upx
                UPVRemote.CloseUpx()
            End If

        End With
    End Sub

#End Region

End Class
