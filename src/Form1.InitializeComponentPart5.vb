Imports Microsoft.Win32
Imports System.Math
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()


        Me.TabPage1.Controls.Add(Me.Label14)
        Me.TabPage1.Controls.Add(Me.WavFileBrowseButton1)
        Me.TabPage1.Controls.Add(Me.WavFileTextBox1)
        Me.TabPage1.Controls.Add(Me.Label8)
        Me.TabPage1.Controls.Add(Me.dBFSUpDown1)
        Me.TabPage1.Controls.Add(Me.Label9)
        Me.TabPage1.Controls.Add(Me.ShowUplinkInstructionsButton)
        Me.TabPage1.Controls.Add(Me.ShowUplinkSchematicButton)
        Me.TabPage1.Controls.Add(Me.UplinkSetupBrowseButton)
        Me.TabPage1.Controls.Add(Me.MobileInCalBrowseButton1)
        Me.TabPage1.Controls.Add(Me.DecoderCalButton1)
        Me.TabPage1.Controls.Add(Me.UplinkIOCalButton)
        Me.TabPage1.Controls.Add(Me.MobileInCalFileTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalValueTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalFileTextBox1)
        Me.TabPage1.Controls.Add(Me.DecoderCalBrowseButton1)
        Me.TabPage1.Controls.Add(Me.UplinkSetupTextBox)
        Me.TabPage1.Controls.Add(Me.MobileInCalValueTextBox1)
        Me.TabPage1.Controls.Add(Me.MobileInCalButton)
        Me.TabPage1.Controls.Add(Me.UplinkSetupLoadButton)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(784, 475)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Uplink"
        'MobileInCalEnterButton1
        Me.MobileInCalEnterButton1.Location = New System.Drawing.Point(456, 136)
        Me.MobileInCalEnterButton1.Name = "MobileInCalEnterButton1"
        Me.MobileInCalEnterButton1.Size = New System.Drawing.Size(96, 23)
        Me.MobileInCalEnterButton1.TabIndex = 31
        Me.MobileInCalEnterButton1.Text = "Enter Value"
        'DecoderCalEnterButton1
        Me.DecoderCalEnterButton1.Location = New System.Drawing.Point(456, 56)
        Me.DecoderCalEnterButton1.Name = "DecoderCalEnterButton1"
        Me.DecoderCalEnterButton1.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalEnterButton1.TabIndex = 30
        Me.DecoderCalEnterButton1.Text = "Enter Value"
        'GroupBox15
        Me.GroupBox15.Controls.Add(Me.PlayContRadioButton1)
        Me.GroupBox15.Controls.Add(Me.PlaySingleRadioButton1)
        Me.GroupBox15.Location = New System.Drawing.Point(504, 288)
        Me.GroupBox15.Name = "GroupBox15"
        Me.GroupBox15.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox15.TabIndex = 29
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = "Play"
        'ConnectionGroupBox1
        Me.ConnectionGroupBox1.Controls.Add(Me.CSCMWRadioButton1)
        Me.ConnectionGroupBox1.Controls.Add(Me.CMWRadioButton1)
        Me.ConnectionGroupBox1.Controls.Add(Me.MSRadioButton1)
        Me.ConnectionGroupBox1.Controls.Add(Me.CSRadioButton1)
        Me.ConnectionGroupBox1.Location = New System.Drawing.Point(288, 0)
        Me.ConnectionGroupBox1.Name = "ConnectionGroupBox1"
        Me.ConnectionGroupBox1.Size = New System.Drawing.Size(488, 48)
        Me.ConnectionGroupBox1.TabIndex = 28
        Me.ConnectionGroupBox1.TabStop = False
        Me.ConnectionGroupBox1.Text = "Connection"
        'CSCMWRadioButton1
        Me.CSCMWRadioButton1.Location = New System.Drawing.Point(112, 16)
        Me.CSCMWRadioButton1.Name = "CSCMWRadioButton1"
        Me.CSCMWRadioButton1.Size = New System.Drawing.Size(88, 24)
        Me.CSCMWRadioButton1.TabIndex = 3
        Me.CSCMWRadioButton1.Text = "CS (CMW)"
        'CMWRadioButton1
        Me.CMWRadioButton1.Location = New System.Drawing.Point(360, 16)
        Me.CMWRadioButton1.Name = "CMWRadioButton1"
        Me.CMWRadioButton1.Size = New System.Drawing.Size(120, 24)
        Me.CMWRadioButton1.TabIndex = 2
        Me.CMWRadioButton1.Text = "VoLTE on CMW"
        'MSRadioButton1
        Me.MSRadioButton1.Location = New System.Drawing.Point(224, 16)
        Me.MSRadioButton1.Name = "MSRadioButton1"
        Me.MSRadioButton1.Size = New System.Drawing.Size(128, 24)
        Me.MSRadioButton1.TabIndex = 1
        Me.MSRadioButton1.Text = "VoLTE w. ext. MS"
        'CSRadioButton1
        Me.CSRadioButton1.Checked = True
        Me.CSRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.CSRadioButton1.Name = "CSRadioButton1"
        Me.CSRadioButton1.Size = New System.Drawing.Size(88, 24)
        Me.CSRadioButton1.TabIndex = 0
        Me.CSRadioButton1.TabStop = True
        Me.CSRadioButton1.Text = "CS (CMU)"
        'GenFiltTextBox
        Me.GenFiltTextBox.Location = New System.Drawing.Point(152, 384)
        Me.GenFiltTextBox.Name = "GenFiltTextBox"
        Me.GenFiltTextBox.ReadOnly = True
        Me.GenFiltTextBox.Size = New System.Drawing.Size(296, 21)
        Me.GenFiltTextBox.TabIndex = 26
        Me.GenFiltTextBox.Text = ""
        'MobileInCalFileTextBox1
        Me.MobileInCalFileTextBox1.Location = New System.Drawing.Point(152, 136)
        Me.MobileInCalFileTextBox1.Name = "MobileInCalFileTextBox1"
        Me.MobileInCalFileTextBox1.ReadOnly = True
        Me.MobileInCalFileTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.MobileInCalFileTextBox1.TabIndex = 7
        Me.MobileInCalFileTextBox1.Text = ""
        'DecoderCalFileTextBox1
        Me.DecoderCalFileTextBox1.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox1.Name = "DecoderCalFileTextBox1"
        Me.DecoderCalFileTextBox1.ReadOnly = True
        Me.DecoderCalFileTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.DecoderCalFileTextBox1.TabIndex = 3
        Me.DecoderCalFileTextBox1.Text = ""
        'UplinkSetupTextBox
        Me.UplinkSetupTextBox.Location = New System.Drawing.Point(152, 344)
        Me.UplinkSetupTextBox.Name = "UplinkSetupTextBox"
        Me.UplinkSetupTextBox.ReadOnly = True
        Me.UplinkSetupTextBox.Size = New System.Drawing.Size(296, 21)
        Me.UplinkSetupTextBox.TabIndex = 23
        Me.UplinkSetupTextBox.Text = ""
        'TabPage8
        Me.TabPage8.Controls.Add(Me.GroupBox20)
        Me.TabPage8.Controls.Add(Me.GroupBox13)
        Me.TabPage8.Controls.Add(Me.GroupBox12)
        Me.TabPage8.Controls.Add(Me.GroupBox9)
        Me.TabPage8.Controls.Add(Me.GroupBox8)
        Me.TabPage8.Controls.Add(Me.GroupBox7)
        Me.TabPage8.Controls.Add(Me.GroupBox6)
        Me.TabPage8.Location = New System.Drawing.Point(4, 22)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Size = New System.Drawing.Size(784, 475)
        Me.TabPage8.TabIndex = 7
        Me.TabPage8.Text = "Delay Meas."
        'GroupBox20
        Me.GroupBox20.Controls.Add(Me.UplinkDelayButton)
        Me.GroupBox20.Controls.Add(Me.DownlinkDelayButton)
        Me.GroupBox20.Controls.Add(Me.NetLoopDelayButton)
        Me.GroupBox20.Controls.Add(Me.MobileLoopDelayButton)
        Me.GroupBox20.Location = New System.Drawing.Point(200, 128)
        Me.GroupBox20.Name = "GroupBox20"
        Me.GroupBox20.Size = New System.Drawing.Size(96, 176)
        Me.GroupBox20.TabIndex = 6
        Me.GroupBox20.TabStop = False
        Me.GroupBox20.Text = "Single Meas."
        'UplinkDelayButton
        Me.UplinkDelayButton.Location = New System.Drawing.Point(8, 40)
        Me.UplinkDelayButton.Name = "UplinkDelayButton"
        Me.UplinkDelayButton.Size = New System.Drawing.Size(72, 23)
        Me.UplinkDelayButton.TabIndex = 0
        Me.UplinkDelayButton.Text = "Uplink"
        'DownlinkDelayButton
        Me.DownlinkDelayButton.Location = New System.Drawing.Point(8, 72)
        Me.DownlinkDelayButton.Name = "DownlinkDelayButton"
        Me.DownlinkDelayButton.Size = New System.Drawing.Size(72, 23)
        Me.DownlinkDelayButton.TabIndex = 1
        Me.DownlinkDelayButton.Text = "Downlink"
        'NetLoopDelayButton
        Me.NetLoopDelayButton.Location = New System.Drawing.Point(8, 104)
        Me.NetLoopDelayButton.Name = "NetLoopDelayButton"
        Me.NetLoopDelayButton.Size = New System.Drawing.Size(72, 23)
        Me.NetLoopDelayButton.TabIndex = 2
        Me.NetLoopDelayButton.Text = "Net. Loop"
        'MobileLoopDelayButton
        Me.MobileLoopDelayButton.Location = New System.Drawing.Point(8, 136)
        Me.MobileLoopDelayButton.Name = "MobileLoopDelayButton"
        Me.MobileLoopDelayButton.Size = New System.Drawing.Size(72, 23)
        Me.MobileLoopDelayButton.TabIndex = 3
        Me.MobileLoopDelayButton.Text = "Mob. Loop"
        'GroupBox13
        Me.GroupBox13.Controls.Add(Me.Label53)
        Me.GroupBox13.Controls.Add(Me.MLSubtractUpDown)
        Me.GroupBox13.Controls.Add(Me.Label54)
        Me.GroupBox13.Controls.Add(Me.Label51)
        Me.GroupBox13.Controls.Add(Me.NLSubtractUpDown)
        Me.GroupBox13.Controls.Add(Me.Label52)
        Me.GroupBox13.Controls.Add(Me.Label49)
        Me.GroupBox13.Controls.Add(Me.DLSubtractUpDown)
        Me.GroupBox13.Controls.Add(Me.Label50)
        Me.GroupBox13.Controls.Add(Me.Label48)
        Me.GroupBox13.Controls.Add(Me.ULSubtractUpDown)
        Me.GroupBox13.Controls.Add(Me.Label47)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 128)
        Me.GroupBox13.Name = "GroupBox13"
        Me.GroupBox13.Size = New System.Drawing.Size(184, 176)
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = "Subtract Delay"
        'Label53
        Me.Label53.Location = New System.Drawing.Point(152, 136)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(24, 23)
        Me.Label53.TabIndex = 11
        Me.Label53.Text = "ms"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'MLSubtractUpDown
        Me.MLSubtractUpDown.DecimalPlaces = 1
        Me.MLSubtractUpDown.Location = New System.Drawing.Point(80, 136)
        Me.MLSubtractUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.MLSubtractUpDown.Name = "MLSubtractUpDown"
        Me.MLSubtractUpDown.Size = New System.Drawing.Size(64, 21)
        Me.MLSubtractUpDown.TabIndex = 3
        Me.MLSubtractUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        'Label54
        Me.Label54.Location = New System.Drawing.Point(8, 136)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(128, 23)
        Me.Label54.TabIndex = 9
        Me.Label54.Text = "Mob. Loop"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label51
        Me.Label51.Location = New System.Drawing.Point(152, 104)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(24, 23)
        Me.Label51.TabIndex = 8
        Me.Label51.Text = "ms"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'NLSubtractUpDown
        Me.NLSubtractUpDown.DecimalPlaces = 1
        Me.NLSubtractUpDown.Location = New System.Drawing.Point(80, 104)
        Me.NLSubtractUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.NLSubtractUpDown.Name = "NLSubtractUpDown"
        Me.NLSubtractUpDown.Size = New System.Drawing.Size(64, 21)
        Me.NLSubtractUpDown.TabIndex = 2
        Me.NLSubtractUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        'Label52
        Me.Label52.Location = New System.Drawing.Point(8, 104)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(136, 23)
        Me.Label52.TabIndex = 6
        Me.Label52.Text = "Net. Loop"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label49
        Me.Label49.Location = New System.Drawing.Point(152, 72)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(24, 23)
        Me.Label49.TabIndex = 5
        Me.Label49.Text = "ms"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'DLSubtractUpDown
        Me.DLSubtractUpDown.DecimalPlaces = 1
        Me.DLSubtractUpDown.Location = New System.Drawing.Point(80, 72)
        Me.DLSubtractUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.DLSubtractUpDown.Name = "DLSubtractUpDown"
        Me.DLSubtractUpDown.Size = New System.Drawing.Size(64, 21)
        Me.DLSubtractUpDown.TabIndex = 1
        Me.DLSubtractUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        'Label50
        Me.Label50.Location = New System.Drawing.Point(8, 72)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(104, 23)
        Me.Label50.TabIndex = 3
        Me.Label50.Text = "Downlink"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label48
        Me.Label48.Location = New System.Drawing.Point(152, 40)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(24, 23)
        Me.Label48.TabIndex = 2
        Me.Label48.Text = "ms"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ULSubtractUpDown
        Me.ULSubtractUpDown.DecimalPlaces = 1
        Me.ULSubtractUpDown.Location = New System.Drawing.Point(80, 40)
        Me.ULSubtractUpDown.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.ULSubtractUpDown.Name = "ULSubtractUpDown"
        Me.ULSubtractUpDown.Size = New System.Drawing.Size(64, 21)
        Me.ULSubtractUpDown.TabIndex = 0
        Me.ULSubtractUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        'Label47
        Me.Label47.Location = New System.Drawing.Point(8, 40)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(112, 23)
        Me.Label47.TabIndex = 0
        Me.Label47.Text = "Uplink"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'GroupBox12
        Me.GroupBox12.Controls.Add(Me.Label58)
        Me.GroupBox12.Controls.Add(Me.IgnoreNumericUpDown)
        Me.GroupBox12.Controls.Add(Me.Label43)
        Me.GroupBox12.Controls.Add(Me.MinSNUpDown)
        Me.GroupBox12.Controls.Add(Me.Label57)
        Me.GroupBox12.Controls.Add(Me.LengthUpDown)
        Me.GroupBox12.Controls.Add(Me.Label55)
        Me.GroupBox12.Controls.Add(Me.ResolutionTextBox)
        Me.GroupBox12.Controls.Add(Me.Label45)
        Me.GroupBox12.Controls.Add(Me.SpeedFactorUpDown)
        Me.GroupBox12.Controls.Add(Me.Label44)
        Me.GroupBox12.Controls.Add(Me.ShowCurvesCheckBox)
        Me.GroupBox12.Location = New System.Drawing.Point(496, 8)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(280, 112)
        Me.GroupBox12.TabIndex = 1
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "Correlation"
        'Label58
        Me.Label58.Location = New System.Drawing.Point(248, 80)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(28, 23)
        Me.Label58.TabIndex = 9
        Me.Label58.Text = "ms"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'IgnoreNumericUpDown
        Me.IgnoreNumericUpDown.DecimalPlaces = 1
        Me.IgnoreNumericUpDown.Location = New System.Drawing.Point(200, 80)
        Me.IgnoreNumericUpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
        Me.IgnoreNumericUpDown.Name = "IgnoreNumericUpDown"
        Me.IgnoreNumericUpDown.Size = New System.Drawing.Size(48, 21)
        Me.IgnoreNumericUpDown.TabIndex = 8
        Me.IgnoreNumericUpDown.Value = New Decimal(New Integer() {20, 0, 0, 0})
        'Label43
        Me.Label43.Location = New System.Drawing.Point(152, 80)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(48, 23)
        Me.Label43.TabIndex = 7
        Me.Label43.Text = "NL Ign."
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'MinSNUpDown
        Me.MinSNUpDown.DecimalPlaces = 1
        Me.MinSNUpDown.Increment = New Decimal(New Integer() {1, 0, 0, 65536})
        Me.MinSNUpDown.Location = New System.Drawing.Point(232, 16)
        Me.MinSNUpDown.Maximum = New Decimal(New Integer() {5, 0, 0, 0})
        Me.MinSNUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.MinSNUpDown.Name = "MinSNUpDown"
        Me.MinSNUpDown.Size = New System.Drawing.Size(40, 21)
        Me.MinSNUpDown.TabIndex = 6
        Me.MinSNUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.MinSNUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        'Label57
        Me.Label57.Location = New System.Drawing.Point(152, 16)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(64, 23)
        Me.Label57.TabIndex = 5
        Me.Label57.Text = "Min. S/N"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'LengthUpDown
        Me.LengthUpDown.Location = New System.Drawing.Point(80, 16)
        Me.LengthUpDown.Maximum = New Decimal(New Integer() {65536, 0, 0, 0})
        Me.LengthUpDown.Minimum = New Decimal(New Integer() {1024, 0, 0, 0})
        Me.LengthUpDown.Name = "LengthUpDown"
        Me.LengthUpDown.Size = New System.Drawing.Size(64, 21)
        Me.LengthUpDown.TabIndex = 4
        Me.LengthUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.LengthUpDown.Value = New Decimal(New Integer() {1024, 0, 0, 0})
        'Label55
        Me.Label55.Location = New System.Drawing.Point(8, 16)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(72, 23)
        Me.Label55.TabIndex = 3
        Me.Label55.Text = "Length"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ResolutionTextBox
        Me.ResolutionTextBox.Location = New System.Drawing.Point(80, 80)
        Me.ResolutionTextBox.Name = "ResolutionTextBox"
        Me.ResolutionTextBox.ReadOnly = True
        Me.ResolutionTextBox.Size = New System.Drawing.Size(64, 21)
        Me.ResolutionTextBox.TabIndex = 1
        Me.ResolutionTextBox.Text = ""
        'Label45
        Me.Label45.Location = New System.Drawing.Point(8, 80)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(72, 23)
        Me.Label45.TabIndex = 2
        Me.Label45.Text = "Resolution"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'SpeedFactorUpDown
        Me.SpeedFactorUpDown.Location = New System.Drawing.Point(80, 48)
        Me.SpeedFactorUpDown.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.SpeedFactorUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.SpeedFactorUpDown.Name = "SpeedFactorUpDown"
        Me.SpeedFactorUpDown.Size = New System.Drawing.Size(64, 21)
        Me.SpeedFactorUpDown.TabIndex = 0
        Me.SpeedFactorUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.SpeedFactorUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        'Label44
        Me.Label44.Location = New System.Drawing.Point(8, 48)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(72, 23)
        Me.Label44.TabIndex = 0
        Me.Label44.Text = "Speed Fact."
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'ShowCurvesCheckBox
        Me.ShowCurvesCheckBox.Location = New System.Drawing.Point(152, 48)
        Me.ShowCurvesCheckBox.Name = "ShowCurvesCheckBox"
        Me.ShowCurvesCheckBox.TabIndex = 5
        Me.ShowCurvesCheckBox.Text = "Show Curves"
        'GroupBox9
        Me.GroupBox9.Controls.Add(Me.StoreCurvesCheckBox)
        Me.GroupBox9.Controls.Add(Me.CurvesBrowseButton1)
        Me.GroupBox9.Controls.Add(Me.CurvesFolderTextBox)
        Me.GroupBox9.Controls.Add(Me.DelayRunButton)
        Me.GroupBox9.Controls.Add(Me.GroupBox10)
        Me.GroupBox9.Location = New System.Drawing.Point(8, 376)
        Me.GroupBox9.Name = "GroupBox9"
        Me.GroupBox9.Size = New System.Drawing.Size(768, 96)
        Me.GroupBox9.TabIndex = 5
        Me.GroupBox9.TabStop = False
        Me.GroupBox9.Text = "Test Automation"
        'StoreCurvesCheckBox
        Me.StoreCurvesCheckBox.Location = New System.Drawing.Point(144, 24)
        Me.StoreCurvesCheckBox.Name = "StoreCurvesCheckBox"
        Me.StoreCurvesCheckBox.Size = New System.Drawing.Size(112, 24)
        Me.StoreCurvesCheckBox.TabIndex = 0
        Me.StoreCurvesCheckBox.Text = "Store Curves to"
        'CurvesBrowseButton1
        Me.CurvesBrowseButton1.Location = New System.Drawing.Point(544, 24)
        Me.CurvesBrowseButton1.Name = "CurvesBrowseButton1"
        Me.CurvesBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.CurvesBrowseButton1.TabIndex = 2
        Me.CurvesBrowseButton1.Text = "Browse"
        'CurvesFolderTextBox
        Me.CurvesFolderTextBox.Location = New System.Drawing.Point(264, 24)
        Me.CurvesFolderTextBox.Name = "CurvesFolderTextBox"
        Me.CurvesFolderTextBox.Size = New System.Drawing.Size(272, 21)
        Me.CurvesFolderTextBox.TabIndex = 1
        Me.CurvesFolderTextBox.Text = LocalRoot("D:\UPV\Curves")
        'DelayRunButton
        Me.DelayRunButton.Location = New System.Drawing.Point(648, 24)
        Me.DelayRunButton.Name = "DelayRunButton"
        Me.DelayRunButton.Size = New System.Drawing.Size(112, 23)
        Me.DelayRunButton.TabIndex = 3
        Me.DelayRunButton.Text = "Run Delay Tests"
        'GroupBox10
        Me.GroupBox10.Controls.Add(Me.DelayMobileloopCheckBox)
        Me.GroupBox10.Controls.Add(Me.DelayNetloopCheckBox)
        Me.GroupBox10.Controls.Add(Me.DelayDownlinkCheckBox)
        Me.GroupBox10.Controls.Add(Me.DelayUplinkCheckBox)
        Me.GroupBox10.Location = New System.Drawing.Point(8, 56)
        Me.GroupBox10.Name = "GroupBox10"
        Me.GroupBox10.Size = New System.Drawing.Size(752, 32)
        Me.GroupBox10.TabIndex = 4
        Me.GroupBox10.TabStop = False
        'GroupBox8
        Me.GroupBox8.Controls.Add(Me.CrossCorrPictureBox)
        Me.GroupBox8.Controls.Add(Me.SNTextBox)
        Me.GroupBox8.Controls.Add(Me.Label46)
        Me.GroupBox8.Controls.Add(Me.Label42)
        Me.GroupBox8.Controls.Add(Me.DelayResultTextBox)
        Me.GroupBox8.Location = New System.Drawing.Point(304, 128)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Size = New System.Drawing.Size(472, 176)
        Me.GroupBox8.TabIndex = 3
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Results"
        'CrossCorrPictureBox
        Me.CrossCorrPictureBox.Location = New System.Drawing.Point(88, 16)
        Me.CrossCorrPictureBox.Name = "CrossCorrPictureBox"
        Me.CrossCorrPictureBox.Size = New System.Drawing.Size(376, 152)
        Me.CrossCorrPictureBox.TabIndex = 8
        Me.CrossCorrPictureBox.TabStop = False
        'SNTextBox
        Me.SNTextBox.Location = New System.Drawing.Point(8, 136)
        Me.SNTextBox.Name = "SNTextBox"
        Me.SNTextBox.ReadOnly = True
        Me.SNTextBox.Size = New System.Drawing.Size(72, 21)
        Me.SNTextBox.TabIndex = 5
        Me.SNTextBox.Text = ""
        'Label46
        Me.Label46.Location = New System.Drawing.Point(8, 80)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(80, 48)
        Me.Label46.TabIndex = 7
        Me.Label46.Text = "S/N (Fact. to next lower Cc. Peak)"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label42
        Me.Label42.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label42.Location = New System.Drawing.Point(8, 16)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(80, 24)
        Me.Label42.TabIndex = 5
        Me.Label42.Text = "Delay (ms)"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'DelayResultTextBox
        Me.DelayResultTextBox.Font = New System.Drawing.Font("Verdana", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelayResultTextBox.Location = New System.Drawing.Point(8, 40)
        Me.DelayResultTextBox.Name = "DelayResultTextBox"
        Me.DelayResultTextBox.ReadOnly = True
        Me.DelayResultTextBox.Size = New System.Drawing.Size(72, 22)
        Me.DelayResultTextBox.TabIndex = 4
        Me.DelayResultTextBox.Text = ""
        Me.DelayResultTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        'GroupBox7
        Me.GroupBox7.Controls.Add(Me.Label61)
        Me.GroupBox7.Controls.Add(Me.Label60)
        Me.GroupBox7.Controls.Add(Me.PreconditiondBFSNumericUpDown)
        Me.GroupBox7.Controls.Add(Me.PreconditionSignalBrowseButton)
        Me.GroupBox7.Controls.Add(Me.PreconditionSignalTextBox)
        Me.GroupBox7.Controls.Add(Me.Label59)
        Me.GroupBox7.Controls.Add(Me.PreconditionCheckBox)
        Me.GroupBox7.Controls.Add(Me.DelaySignalComboBox)
        Me.GroupBox7.Controls.Add(Me.DelayFSCheckBox)
        Me.GroupBox7.Controls.Add(Me.Label40)
        Me.GroupBox7.Controls.Add(Me.DelaydBFSUpDown)
        Me.GroupBox7.Controls.Add(Me.Label41)
        Me.GroupBox7.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(480, 112)
        Me.GroupBox7.TabIndex = 0
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Signal"
        'Label61
        Me.Label61.Location = New System.Drawing.Point(8, 16)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(112, 23)
        Me.Label61.TabIndex = 33
        Me.Label61.Text = "Test Signal"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'Label60
        Me.Label60.Location = New System.Drawing.Point(448, 72)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(24, 23)
        Me.Label60.TabIndex = 32
        Me.Label60.Text = "dBr"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'PreconditionSignalBrowseButton
        Me.PreconditionSignalBrowseButton.Location = New System.Drawing.Point(320, 72)
        Me.PreconditionSignalBrowseButton.Name = "PreconditionSignalBrowseButton"
        Me.PreconditionSignalBrowseButton.Size = New System.Drawing.Size(72, 23)
        Me.PreconditionSignalBrowseButton.TabIndex = 30
        Me.PreconditionSignalBrowseButton.Text = "Browse"
        'PreconditionSignalTextBox
        Me.PreconditionSignalTextBox.Location = New System.Drawing.Point(120, 72)
        Me.PreconditionSignalTextBox.Name = "PreconditionSignalTextBox"
        Me.PreconditionSignalTextBox.Size = New System.Drawing.Size(192, 21)
        Me.PreconditionSignalTextBox.TabIndex = 29
        Me.PreconditionSignalTextBox.Text = ""
        'Label59
        Me.Label59.Location = New System.Drawing.Point(72, 72)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(48, 23)
        Me.Label59.TabIndex = 28
        Me.Label59.Text = "Signal"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        'PreconditionCheckBox
        Me.PreconditionCheckBox.Location = New System.Drawing.Point(16, 72)
        Me.PreconditionCheckBox.Name = "PreconditionCheckBox"
        Me.PreconditionCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.PreconditionCheckBox.TabIndex = 27
        Me.PreconditionCheckBox.Text = "Prec."
        'TabPage6
        Me.TabPage6.Controls.Add(Me.Panel4)
        Me.TabPage6.Controls.Add(Me.Panel1)
        Me.TabPage6.Location = New System.Drawing.Point(4, 22)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(784, 475)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "Results"
        Me.TabPage6.Visible = False
        'Panel4
        Me.Panel4.Controls.Add(Me.ResultsDataGrid)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel4.Location = New System.Drawing.Point(0, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(784, 347)
        Me.Panel4.TabIndex = 2
        'Panel1
        Me.Panel1.Controls.Add(Me.ExportSelectedButton)
        Me.Panel1.Controls.Add(Me.GroupBox21)
        Me.Panel1.Controls.Add(Me.ExportButton)
        Me.Panel1.Controls.Add(Me.ReportGroupBox)
        Me.Panel1.Controls.Add(Me.ClearAllButton)
        Me.Panel1.Controls.Add(Me.ClearSelectedButton)
        Me.Panel1.Controls.Add(Me.ClearMarkedButton)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 347)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(784, 128)
        Me.Panel1.TabIndex = 0
        'GroupBox21
        Me.GroupBox21.Controls.Add(Me.MOSCheckMarkedButton)
        Me.GroupBox21.Controls.Add(Me.MOSCheckSelectedButton)
        Me.GroupBox21.Controls.Add(Me.MOSCheckAllButton)
        Me.GroupBox21.Location = New System.Drawing.Point(0, 80)
        Me.GroupBox21.Name = "GroupBox21"
        Me.GroupBox21.Size = New System.Drawing.Size(784, 48)
        Me.GroupBox21.TabIndex = 5
        Me.GroupBox21.TabStop = False
        Me.GroupBox21.Text = "Limit Check and Statistics"
        'ReportGroupBox
        Me.ReportGroupBox.Controls.Add(Me.IncludeOperatorCheckBox)
        Me.ReportGroupBox.Controls.Add(Me.EditOperatorButton)
        Me.ReportGroupBox.Controls.Add(Me.PreviewCheckBox)
        Me.ReportGroupBox.Controls.Add(Me.IncludeCommentCheckBox)
        Me.ReportGroupBox.Controls.Add(Me.ReportAllButton)
        Me.ReportGroupBox.Controls.Add(Me.IncludeDetailsCheckBox)
        Me.ReportGroupBox.Controls.Add(Me.EditDUTButton)
        Me.ReportGroupBox.Controls.Add(Me.IncludeDUTCheckBox)
        Me.ReportGroupBox.Controls.Add(Me.ReportSelectedButton)
        Me.ReportGroupBox.Location = New System.Drawing.Point(0, 32)
        Me.ReportGroupBox.Name = "ReportGroupBox"
        Me.ReportGroupBox.Size = New System.Drawing.Size(784, 48)
        Me.ReportGroupBox.TabIndex = 4
        Me.ReportGroupBox.TabStop = False
        Me.ReportGroupBox.Text = "Report"
        'TabPage9
        Me.TabPage9.Controls.Add(Me.DelayResultDataGrid)
        Me.TabPage9.Controls.Add(Me.Panel8)
        Me.TabPage9.Location = New System.Drawing.Point(4, 22)
        Me.TabPage9.Name = "TabPage9"
        Me.TabPage9.Size = New System.Drawing.Size(784, 475)
        Me.TabPage9.TabIndex = 8
        Me.TabPage9.Text = "Delay Results"
        'Panel8
        Me.Panel8.Controls.Add(Me.Button1)
        Me.Panel8.Controls.Add(Me.GroupBox22)
        Me.Panel8.Controls.Add(Me.DelayExportButton)
        Me.Panel8.Controls.Add(Me.GroupBox11)
        Me.Panel8.Controls.Add(Me.DelayClearAllButton)
        Me.Panel8.Controls.Add(Me.DelayClearSelectedButton)
        Me.Panel8.Controls.Add(Me.DelayClearMarkedButton8)
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel8.Location = New System.Drawing.Point(0, 347)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(784, 128)
        Me.Panel8.TabIndex = 1
        'GroupBox22
        Me.GroupBox22.Controls.Add(Me.DelayCheckMarkedButton)
        Me.GroupBox22.Controls.Add(Me.DelayCheckSelectedButton)
        Me.GroupBox22.Controls.Add(Me.DelayCheckAllButtonButton)
        Me.GroupBox22.Location = New System.Drawing.Point(0, 80)
        Me.GroupBox22.Name = "GroupBox22"
        Me.GroupBox22.Size = New System.Drawing.Size(784, 48)
        Me.GroupBox22.TabIndex = 6
        Me.GroupBox22.TabStop = False
        Me.GroupBox22.Text = "Limit Check and Statistics"
        'GroupBox11
        Me.GroupBox11.Controls.Add(Me.DelayOperatorCheckBox)
        Me.GroupBox11.Controls.Add(Me.DelayOperatorEditButton)
        Me.GroupBox11.Controls.Add(Me.DelayPreviewCheckBox)
        Me.GroupBox11.Controls.Add(Me.DelayCommentCheckBox)
        Me.GroupBox11.Controls.Add(Me.DelayReportAllButton)
        Me.GroupBox11.Controls.Add(Me.DelayDetailsCheckBox)
        Me.GroupBox11.Controls.Add(Me.DelayDUTEditButton)
        Me.GroupBox11.Controls.Add(Me.DelayDUTCheckBox)
        Me.GroupBox11.Controls.Add(Me.DelayReportSelectedButton)
        Me.GroupBox11.Location = New System.Drawing.Point(0, 32)
        Me.GroupBox11.Name = "GroupBox11"
    End Sub


#End Region

End Class
