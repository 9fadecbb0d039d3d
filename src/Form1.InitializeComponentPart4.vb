Option Strict Off
Option Explicit On 

Imports System.Threading
Imports Microsoft.Win32
Imports System.Media
Imports System.Runtime.InteropServices
Imports System.IO


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.ToolTip1.SetToolTip(Me.AllButton, "Run specified number of tests with all signals")
        Me.SelectedButton.Location = New System.Drawing.Point(464, 4)
        Me.SelectedButton.Name = "SelectedButton"
        Me.SelectedButton.Size = New System.Drawing.Size(88, 23)
        Me.SelectedButton.TabIndex = 20
        Me.SelectedButton.Text = "Run Selected"
        Me.ToolTip1.SetToolTip(Me.SelectedButton, "Run specified number of tests with all selected signals")
        Me.DownButton.Location = New System.Drawing.Point(296, 4)
        Me.DownButton.Name = "DownButton"
        Me.DownButton.Size = New System.Drawing.Size(56, 23)
        Me.DownButton.TabIndex = 18
        Me.DownButton.Text = "Down"
        Me.ToolTip1.SetToolTip(Me.DownButton, "Move highlighted signal down in the list")
        Me.UpButton.Location = New System.Drawing.Point(224, 4)
        Me.UpButton.Name = "UpButton"
        Me.UpButton.Size = New System.Drawing.Size(56, 23)
        Me.UpButton.TabIndex = 17
        Me.UpButton.Text = "Up"
        Me.ToolTip1.SetToolTip(Me.UpButton, "Move highlighted signal up in the list")
        Me.RemoveButton.Location = New System.Drawing.Point(152, 4)
        Me.RemoveButton.Name = "RemoveButton"
        Me.RemoveButton.Size = New System.Drawing.Size(56, 23)
        Me.RemoveButton.TabIndex = 16
        Me.RemoveButton.Text = "Remv."
        Me.ToolTip1.SetToolTip(Me.RemoveButton, "Remove highlighted signal from list")
        Me.EditButton.Location = New System.Drawing.Point(80, 4)
        Me.EditButton.Name = "EditButton"
        Me.EditButton.Size = New System.Drawing.Size(56, 23)
        Me.EditButton.TabIndex = 15
        Me.EditButton.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.EditButton, "Edit parameters for highlighted signal")
        Me.AddButton.Location = New System.Drawing.Point(8, 4)
        Me.AddButton.Name = "AddButton"
        Me.AddButton.Size = New System.Drawing.Size(56, 23)
        Me.AddButton.TabIndex = 14
        Me.AddButton.Text = "Add"
        Me.ToolTip1.SetToolTip(Me.AddButton, "Add signal to list")
        Me.SignalDataGrid.CaptionText = "Test Signals"
        Me.SignalDataGrid.ContextMenu = Me.SignalContextMenu
        Me.SignalDataGrid.DataMember = ""
        Me.SignalDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SignalDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.SignalDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.SignalDataGrid.Name = "SignalDataGrid"
        Me.SignalDataGrid.Size = New System.Drawing.Size(784, 211)
        Me.SignalDataGrid.TabIndex = 5
        Me.SignalDataGrid.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle3})
        Me.ToolTip1.SetToolTip(Me.SignalDataGrid, "List of test signals")
        Me.SignalContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem21, Me.MenuItem22, Me.MenuItem9, Me.MenuItem10, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem15, Me.MenuItem16, Me.MenuItem11, Me.MenuItem23, Me.MenuItem17, Me.MenuItem18, Me.MenuItem19, Me.MenuItem20})
        Me.MenuItem21.Index = 0
        Me.MenuItem21.Text = "Select All"
        Me.MenuItem22.Index = 1
        Me.MenuItem22.Text = "Deselect All"
        Me.MenuItem9.Index = 2
        Me.MenuItem9.Text = "Add Signal"
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "Edit Marked Signal"
        Me.MenuItem12.Index = 4
        Me.MenuItem12.Text = "Move Marked Signal Up"
        Me.MenuItem13.Index = 5
        Me.MenuItem13.Text = "Move Marked Signal Down"
        Me.MenuItem14.Index = 6
        Me.MenuItem14.Text = "Run Test with Marked Signal"
        Me.MenuItem15.Index = 7
        Me.MenuItem15.Text = "Run Tests with Selected Signals"
        Me.MenuItem16.Index = 8
        Me.MenuItem16.Text = "Run Tests with All Signals"
        Me.MenuItem11.Index = 9
        Me.MenuItem11.Text = "Remove Marked Signal"
        Me.MenuItem23.Index = 10
        Me.MenuItem23.Text = "Remove Selected Signals"
        Me.MenuItem17.Index = 11
        Me.MenuItem17.Text = "Remove All Signals"
        Me.MenuItem18.Index = 12
        Me.MenuItem18.Text = "Save Signal List ..."
        Me.MenuItem19.Index = 13
        Me.MenuItem19.Text = "Load Signal List ..."
        Me.MenuItem20.Index = 14
        Me.MenuItem20.Text = "Append Signal List ..."
        Me.DataGridTableStyle3.DataGrid = Me.SignalDataGrid
        Me.DataGridTableStyle3.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn59, Me.DataGridBoolColumn5, Me.DataGridTextBoxColumn60, Me.DataGridTextBoxColumn61, Me.DataGridTextBoxColumn62, Me.DataGridBoolColumn6, Me.DataGridTextBoxColumn63})
        Me.DataGridTableStyle3.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle3.MappingName = "Signal"
        Me.DataGridTextBoxColumn59.Format = ""
        Me.DataGridTextBoxColumn59.FormatInfo = Nothing
        Me.DataGridTextBoxColumn59.HeaderText = "No."
        Me.DataGridTextBoxColumn59.MappingName = "No"
        Me.DataGridTextBoxColumn59.ReadOnly = True
        Me.DataGridTextBoxColumn59.Width = 30
        Me.DataGridBoolColumn5.AllowNull = False
        Me.DataGridBoolColumn5.FalseValue = False
        Me.DataGridBoolColumn5.HeaderText = "Sel."
        Me.DataGridBoolColumn5.MappingName = "Select"
        Me.DataGridBoolColumn5.NullValue = CType(resources.GetObject("DataGridBoolColumn5.NullValue"), Object)
        Me.DataGridBoolColumn5.TrueValue = True
        Me.DataGridBoolColumn5.Width = 30
        Me.DataGridTextBoxColumn60.Format = ""
        Me.DataGridTextBoxColumn60.FormatInfo = Nothing
        Me.DataGridTextBoxColumn60.HeaderText = "Signal Name"
        Me.DataGridTextBoxColumn60.MappingName = "Name"
        Me.DataGridTextBoxColumn60.ReadOnly = True
        Me.DataGridTextBoxColumn60.Width = 150
        Me.DataGridTextBoxColumn61.Format = ""
        Me.DataGridTextBoxColumn61.FormatInfo = Nothing
        Me.DataGridTextBoxColumn61.HeaderText = "Dur. (s)"
        Me.DataGridTextBoxColumn61.MappingName = "Length"
        Me.DataGridTextBoxColumn61.ReadOnly = True
        Me.DataGridTextBoxColumn61.Width = 50
        Me.DataGridTextBoxColumn62.Format = ""
        Me.DataGridTextBoxColumn62.FormatInfo = Nothing
        Me.DataGridTextBoxColumn62.HeaderText = "L. (dB)"
        Me.DataGridTextBoxColumn62.MappingName = "Level"
        Me.DataGridTextBoxColumn62.ReadOnly = True
        Me.DataGridTextBoxColumn62.Width = 50
        Me.DataGridBoolColumn6.FalseValue = False
        Me.DataGridBoolColumn6.HeaderText = "Pk to FS"
        Me.DataGridBoolColumn6.MappingName = "PeakToFS"
        Me.DataGridBoolColumn6.NullValue = CType(resources.GetObject("DataGridBoolColumn6.NullValue"), Object)
        Me.DataGridBoolColumn6.ReadOnly = True
        Me.DataGridBoolColumn6.TrueValue = True
        Me.DataGridBoolColumn6.Width = 60
        Me.DataGridTextBoxColumn63.Format = ""
        Me.DataGridTextBoxColumn63.FormatInfo = Nothing
        Me.DataGridTextBoxColumn63.HeaderText = "Folder Path"
        Me.DataGridTextBoxColumn63.MappingName = "FolderPath"
        Me.DataGridTextBoxColumn63.ReadOnly = True
        Me.DataGridTextBoxColumn63.Width = 350
        Me.HeadphonesCheckBox.Location = New System.Drawing.Point(144, 24)
        Me.HeadphonesCheckBox.Name = "HeadphonesCheckBox"
        Me.HeadphonesCheckBox.Size = New System.Drawing.Size(152, 24)
        Me.HeadphonesCheckBox.TabIndex = 1
        Me.HeadphonesCheckBox.Text = "Use Headphones"
        Me.ToolTip1.SetToolTip(Me.HeadphonesCheckBox, "Turn headphones output on/off")
        Me.SpeakerCheckBox.Location = New System.Drawing.Point(16, 24)
        Me.SpeakerCheckBox.Name = "SpeakerCheckBox"
        Me.SpeakerCheckBox.TabIndex = 0
        Me.SpeakerCheckBox.Text = "Use Speaker"
        Me.ToolTip1.SetToolTip(Me.SpeakerCheckBox, "Turn speaker on/off")
        Me.MonitorOffRadioButton.Checked = True
        Me.MonitorOffRadioButton.Location = New System.Drawing.Point(144, 24)
        Me.MonitorOffRadioButton.Name = "MonitorOffRadioButton"
        Me.MonitorOffRadioButton.TabIndex = 1
        Me.MonitorOffRadioButton.TabStop = True
        Me.MonitorOffRadioButton.Text = "Off"
        Me.ToolTip1.SetToolTip(Me.MonitorOffRadioButton, "Deactivate monitor")
        Me.MonitorOnRadioButton.Location = New System.Drawing.Point(16, 24)
        Me.MonitorOnRadioButton.Name = "MonitorOnRadioButton"
        Me.MonitorOnRadioButton.Size = New System.Drawing.Size(48, 24)
        Me.MonitorOnRadioButton.TabIndex = 0
        Me.MonitorOnRadioButton.Text = "On"
        Me.ToolTip1.SetToolTip(Me.MonitorOnRadioButton, "Activate monitor")
        Me.GeneratorRadioButton.Location = New System.Drawing.Point(16, 24)
        Me.GeneratorRadioButton.Name = "GeneratorRadioButton"
        Me.GeneratorRadioButton.TabIndex = 0
        Me.GeneratorRadioButton.Text = "Generator"
        Me.ToolTip1.SetToolTip(Me.GeneratorRadioButton, "Listen to generator output signal")
        Me.AnalyzerRadioButton.Checked = True
        Me.AnalyzerRadioButton.Location = New System.Drawing.Point(144, 24)
        Me.AnalyzerRadioButton.Name = "AnalyzerRadioButton"
        Me.AnalyzerRadioButton.TabIndex = 1
        Me.AnalyzerRadioButton.TabStop = True
        Me.AnalyzerRadioButton.Text = "Analyzer"
        Me.ToolTip1.SetToolTip(Me.AnalyzerRadioButton, "Listen to analyser input signal")
        Me.KeepMonitorCheckBox.Location = New System.Drawing.Point(288, 24)
        Me.KeepMonitorCheckBox.Name = "KeepMonitorCheckBox"
        Me.KeepMonitorCheckBox.Size = New System.Drawing.Size(344, 24)
        Me.KeepMonitorCheckBox.TabIndex = 2
        Me.KeepMonitorCheckBox.Text = "Keep Monitor on when Leaving this Tab"
        Me.ToolTip1.SetToolTip(Me.KeepMonitorCheckBox, "Keep monitor on when you change to another tab")
        Me.VolumeTrackBar.Location = New System.Drawing.Point(64, 48)
        Me.VolumeTrackBar.Maximum = 0
        Me.VolumeTrackBar.Minimum = -120
        Me.VolumeTrackBar.Name = "VolumeTrackBar"
        Me.VolumeTrackBar.Size = New System.Drawing.Size(512, 42)
        Me.VolumeTrackBar.TabIndex = 0
        Me.VolumeTrackBar.TickFrequency = 10
        Me.ToolTip1.SetToolTip(Me.VolumeTrackBar, "Set gain for all activated outputs")
        Me.VolumeTrackBar.Value = -20
        Me.GroupBox6.Controls.Add(Me.Label56)
        Me.GroupBox6.Controls.Add(Me.RetriesUpDown)
        Me.GroupBox6.Controls.Add(Me.Label36)
        Me.GroupBox6.Controls.Add(Me.DelayIgnoreLowestUpDown)
        Me.GroupBox6.Controls.Add(Me.Label37)
        Me.GroupBox6.Controls.Add(Me.DelayIgnoreHighestUpDown)
        Me.GroupBox6.Controls.Add(Me.Label38)
        Me.GroupBox6.Controls.Add(Me.DelayRepetitionUpDown)
        Me.GroupBox6.Controls.Add(Me.Label39)
        Me.GroupBox6.Location = New System.Drawing.Point(8, 312)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(768, 56)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Test Repetitions"
        Me.ToolTip1.SetToolTip(Me.GroupBox6, "Number of tests for each signal")
        Me.Label56.Location = New System.Drawing.Point(600, 24)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(112, 23)
        Me.Label56.TabIndex = 8
        Me.Label56.Text = "Number of re-tries"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.RetriesUpDown.Location = New System.Drawing.Point(712, 24)
        Me.RetriesUpDown.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.RetriesUpDown.Name = "RetriesUpDown"
        Me.RetriesUpDown.Size = New System.Drawing.Size(48, 21)
        Me.RetriesUpDown.TabIndex = 7
        Me.RetriesUpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
        Me.Label36.Location = New System.Drawing.Point(480, 24)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(88, 23)
        Me.Label36.TabIndex = 6
        Me.Label36.Text = "lowest values"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DelayIgnoreLowestUpDown.Location = New System.Drawing.Point(432, 24)
        Me.DelayIgnoreLowestUpDown.Name = "DelayIgnoreLowestUpDown"
        Me.DelayIgnoreLowestUpDown.Size = New System.Drawing.Size(48, 21)
        Me.DelayIgnoreLowestUpDown.TabIndex = 2
        Me.Label37.Location = New System.Drawing.Point(360, 24)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(72, 23)
        Me.Label37.TabIndex = 4
        Me.Label37.Text = "highest and"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DelayIgnoreHighestUpDown.Location = New System.Drawing.Point(312, 24)
        Me.DelayIgnoreHighestUpDown.Name = "DelayIgnoreHighestUpDown"
        Me.DelayIgnoreHighestUpDown.Size = New System.Drawing.Size(48, 21)
        Me.DelayIgnoreHighestUpDown.TabIndex = 1
        Me.Label38.Location = New System.Drawing.Point(264, 24)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(48, 23)
        Me.Label38.TabIndex = 2
        Me.Label38.Text = "Ignore"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DelayRepetitionUpDown.Location = New System.Drawing.Point(184, 24)
        Me.DelayRepetitionUpDown.Name = "DelayRepetitionUpDown"
        Me.DelayRepetitionUpDown.Size = New System.Drawing.Size(48, 21)
        Me.DelayRepetitionUpDown.TabIndex = 0
        Me.DelayRepetitionUpDown.Value = New Decimal(New Integer() {2, 0, 0, 0})
        Me.Label39.Location = New System.Drawing.Point(8, 24)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(176, 23)
        Me.Label39.TabIndex = 0
        Me.Label39.Text = "Repetitions for each direction:"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.DelayFSCheckBox.Location = New System.Drawing.Point(360, 40)
        Me.DelayFSCheckBox.Name = "DelayFSCheckBox"
        Me.DelayFSCheckBox.Size = New System.Drawing.Size(112, 24)
        Me.DelayFSCheckBox.TabIndex = 2
        Me.DelayFSCheckBox.Text = "Scale Pk to FS"
        Me.ToolTip1.SetToolTip(Me.DelayFSCheckBox, "Adjusts peak of signal to full-scale")
        Me.Label40.Location = New System.Drawing.Point(184, 40)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(176, 23)
        Me.Label40.TabIndex = 26
        Me.Label40.Text = "dBFs (peak) of encoder input"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label40, "FS output voltage of mobile phone")
        Me.DelaydBFSUpDown.DecimalPlaces = 1
        Me.DelaydBFSUpDown.Location = New System.Drawing.Point(128, 40)
        Me.DelaydBFSUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.DelaydBFSUpDown.Name = "DelaydBFSUpDown"
        Me.DelaydBFSUpDown.Size = New System.Drawing.Size(48, 21)
        Me.DelaydBFSUpDown.TabIndex = 1
        Me.DelaydBFSUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.DelaydBFSUpDown, "FS peak voltage of signal in terms of dBFS at the encoder input")
        Me.Label41.Location = New System.Drawing.Point(8, 40)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(128, 23)
        Me.Label41.TabIndex = 24
        Me.Label41.Text = "Set Fs of wav file to"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label41, "FS output voltage of mobile phone")
        Me.DelaySignalComboBox.Items.AddRange(New Object() {"CSS with 32k PN size (maximum delay 0.6 s)", "CSS with 64k PN size (maximum delay 1.2 s)", "P.501 real speech (maximum delay 1.2 s)"})
        Me.DelaySignalComboBox.Location = New System.Drawing.Point(120, 16)
        Me.DelaySignalComboBox.Name = "DelaySignalComboBox"
        Me.DelaySignalComboBox.Size = New System.Drawing.Size(352, 21)
        Me.DelaySignalComboBox.TabIndex = 0
        Me.DelaySignalComboBox.Text = "Select ..."
        Me.ToolTip1.SetToolTip(Me.DelaySignalComboBox, "Select test signal for delay measurement")
        Me.DelayMobileloopCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DelayMobileloopCheckBox.Location = New System.Drawing.Point(424, 8)
        Me.DelayMobileloopCheckBox.Name = "DelayMobileloopCheckBox"
        Me.DelayMobileloopCheckBox.Size = New System.Drawing.Size(168, 24)
        Me.DelayMobileloopCheckBox.TabIndex = 3
        Me.DelayMobileloopCheckBox.Text = "Loopback on Mobile Side"
        Me.ToolTip1.SetToolTip(Me.DelayMobileloopCheckBox, "Run specified tests for loopback in the mobile")
        Me.DelayNetloopCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DelayNetloopCheckBox.Location = New System.Drawing.Point(232, 8)
        Me.DelayNetloopCheckBox.Name = "DelayNetloopCheckBox"
        Me.DelayNetloopCheckBox.Size = New System.Drawing.Size(176, 24)
        Me.DelayNetloopCheckBox.TabIndex = 2
        Me.DelayNetloopCheckBox.Text = "Loopback on Network Side"
        Me.ToolTip1.SetToolTip(Me.DelayNetloopCheckBox, "Run specified tests for loopback in the network simulator")
        Me.DelayDownlinkCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DelayDownlinkCheckBox.Location = New System.Drawing.Point(120, 8)
        Me.DelayDownlinkCheckBox.Name = "DelayDownlinkCheckBox"
        Me.DelayDownlinkCheckBox.TabIndex = 1
        Me.DelayDownlinkCheckBox.Text = "Downlink"
        Me.ToolTip1.SetToolTip(Me.DelayDownlinkCheckBox, "Run specified tests for downlink")
        Me.DelayUplinkCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DelayUplinkCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.DelayUplinkCheckBox.Name = "DelayUplinkCheckBox"
        Me.DelayUplinkCheckBox.TabIndex = 0
        Me.DelayUplinkCheckBox.Text = "Uplink"
        Me.ToolTip1.SetToolTip(Me.DelayUplinkCheckBox, "Run specified tests for uplink")
        Me.DelayExportButton.Location = New System.Drawing.Point(144, 8)
        Me.DelayExportButton.Name = "DelayExportButton"
        Me.DelayExportButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayExportButton.TabIndex = 0
        Me.DelayExportButton.Text = "Export All"
        Me.ToolTip1.SetToolTip(Me.DelayExportButton, "Save results table to ASCII file")
        Me.DelayOperatorCheckBox.Location = New System.Drawing.Point(152, 16)
        Me.DelayOperatorCheckBox.Name = "DelayOperatorCheckBox"
        Me.DelayOperatorCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.DelayOperatorCheckBox.TabIndex = 2
        Me.DelayOperatorCheckBox.Text = "Operator"
        Me.ToolTip1.SetToolTip(Me.DelayOperatorCheckBox, "Print operator name in report")
        Me.DelayOperatorEditButton.Location = New System.Drawing.Point(224, 16)
        Me.DelayOperatorEditButton.Name = "DelayOperatorEditButton"
        Me.DelayOperatorEditButton.Size = New System.Drawing.Size(64, 23)
        Me.DelayOperatorEditButton.TabIndex = 3
        Me.DelayOperatorEditButton.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.DelayOperatorEditButton, "Edit operator name")
        Me.DelayPreviewCheckBox.Location = New System.Drawing.Point(448, 16)
        Me.DelayPreviewCheckBox.Name = "DelayPreviewCheckBox"
        Me.DelayPreviewCheckBox.Size = New System.Drawing.Size(72, 24)
        Me.DelayPreviewCheckBox.TabIndex = 6
        Me.DelayPreviewCheckBox.Text = "Preview"
        Me.ToolTip1.SetToolTip(Me.DelayPreviewCheckBox, "Show preview of report")
        Me.DelayCommentCheckBox.Location = New System.Drawing.Point(80, 16)
        Me.DelayCommentCheckBox.Name = "DelayCommentCheckBox"
        Me.DelayCommentCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.DelayCommentCheckBox.TabIndex = 1
        Me.DelayCommentCheckBox.Text = "Commt."
        Me.ToolTip1.SetToolTip(Me.DelayCommentCheckBox, "Print comment in report")
        Me.DelayReportAllButton.Location = New System.Drawing.Point(656, 16)
        Me.DelayReportAllButton.Name = "DelayReportAllButton"
        Me.DelayReportAllButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayReportAllButton.TabIndex = 8
        Me.DelayReportAllButton.Text = "Report All"
        Me.ToolTip1.SetToolTip(Me.DelayReportAllButton, "Start preview or print of report for all results")
        Me.DelayDetailsCheckBox.Location = New System.Drawing.Point(11, 16)
        Me.DelayDetailsCheckBox.Name = "DelayDetailsCheckBox"
        Me.DelayDetailsCheckBox.Size = New System.Drawing.Size(69, 24)
        Me.DelayDetailsCheckBox.TabIndex = 0
        Me.DelayDetailsCheckBox.Text = "Details"
        Me.ToolTip1.SetToolTip(Me.DelayDetailsCheckBox, "Print all detailed results in report")
        Me.DelayDUTEditButton.Location = New System.Drawing.Point(376, 16)
        Me.DelayDUTEditButton.Name = "DelayDUTEditButton"
        Me.DelayDUTEditButton.Size = New System.Drawing.Size(64, 23)
        Me.DelayDUTEditButton.TabIndex = 5
        Me.DelayDUTEditButton.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.DelayDUTEditButton, "Edit information about device under test")
        Me.DelayDUTCheckBox.Location = New System.Drawing.Point(296, 16)
        Me.DelayDUTCheckBox.Name = "DelayDUTCheckBox"
        Me.DelayDUTCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.DelayDUTCheckBox.TabIndex = 4
        Me.DelayDUTCheckBox.Text = "DUT Info"
        Me.ToolTip1.SetToolTip(Me.DelayDUTCheckBox, "Print information about device under test in report")
        Me.DelayReportSelectedButton.Location = New System.Drawing.Point(520, 16)
        Me.DelayReportSelectedButton.Name = "DelayReportSelectedButton"
        Me.DelayReportSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayReportSelectedButton.TabIndex = 7
        Me.DelayReportSelectedButton.Text = "Report Selected"
        Me.ToolTip1.SetToolTip(Me.DelayReportSelectedButton, "Start preview or print of report for selected results")
        Me.DelayClearAllButton.Location = New System.Drawing.Point(656, 8)
        Me.DelayClearAllButton.Name = "DelayClearAllButton"
        Me.DelayClearAllButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayClearAllButton.TabIndex = 3
        Me.DelayClearAllButton.Text = "Clear All Results"
        Me.ToolTip1.SetToolTip(Me.DelayClearAllButton, "Delete all results")
        Me.DelayClearSelectedButton.Location = New System.Drawing.Point(520, 8)
        Me.DelayClearSelectedButton.Name = "DelayClearSelectedButton"
        Me.DelayClearSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayClearSelectedButton.TabIndex = 2
        Me.DelayClearSelectedButton.Text = "Clear Selected"
        Me.ToolTip1.SetToolTip(Me.DelayClearSelectedButton, "Remove selected results from table")
        Me.DelayClearMarkedButton8.Location = New System.Drawing.Point(384, 8)
        Me.DelayClearMarkedButton8.Name = "DelayClearMarkedButton8"
        Me.DelayClearMarkedButton8.Size = New System.Drawing.Size(120, 23)
        Me.DelayClearMarkedButton8.TabIndex = 1
        Me.DelayClearMarkedButton8.Text = "Clear Marked"
        Me.ToolTip1.SetToolTip(Me.DelayClearMarkedButton8, "Remove highlighted result from table")
        Me.PlaySingleRadioButton1.Checked = True
        Me.PlaySingleRadioButton1.Location = New System.Drawing.Point(8, 16)
        Me.PlaySingleRadioButton1.Name = "PlaySingleRadioButton1"
        Me.PlaySingleRadioButton1.Size = New System.Drawing.Size(64, 24)
        Me.PlaySingleRadioButton1.TabIndex = 0
        Me.PlaySingleRadioButton1.TabStop = True
        Me.PlaySingleRadioButton1.Text = "Single"
        Me.ToolTip1.SetToolTip(Me.PlaySingleRadioButton1, "play test signal once")
        Me.PlayContRadioButton1.Location = New System.Drawing.Point(72, 16)
        Me.PlayContRadioButton1.Name = "PlayContRadioButton1"
        Me.PlayContRadioButton1.Size = New System.Drawing.Size(56, 24)
        Me.PlayContRadioButton1.TabIndex = 1
        Me.PlayContRadioButton1.Text = "Cont."
        Me.ToolTip1.SetToolTip(Me.PlayContRadioButton1, "play test signal continuously")
        Me.PlayContRadioButton2.Location = New System.Drawing.Point(72, 16)
        Me.PlayContRadioButton2.Name = "PlayContRadioButton2"
        Me.PlayContRadioButton2.Size = New System.Drawing.Size(56, 24)
        Me.PlayContRadioButton2.TabIndex = 1
        Me.PlayContRadioButton2.Text = "Cont."
        Me.ToolTip1.SetToolTip(Me.PlayContRadioButton2, "play test signal continuously")
        Me.PlaySingleRadioButton2.Checked = True
        Me.PlaySingleRadioButton2.Location = New System.Drawing.Point(8, 16)
        Me.PlaySingleRadioButton2.Name = "PlaySingleRadioButton2"
        Me.PlaySingleRadioButton2.Size = New System.Drawing.Size(64, 24)
        Me.PlaySingleRadioButton2.TabIndex = 0
        Me.PlaySingleRadioButton2.TabStop = True
        Me.PlaySingleRadioButton2.Text = "Single"
        Me.ToolTip1.SetToolTip(Me.PlaySingleRadioButton2, "play test signal once")
        Me.PlayContRadioButton3.Location = New System.Drawing.Point(72, 16)
        Me.PlayContRadioButton3.Name = "PlayContRadioButton3"
        Me.PlayContRadioButton3.Size = New System.Drawing.Size(56, 24)
        Me.PlayContRadioButton3.TabIndex = 1
        Me.PlayContRadioButton3.Text = "Cont."
        Me.ToolTip1.SetToolTip(Me.PlayContRadioButton3, "play test signal continuously")
        Me.PlaySingleRadioButton3.Checked = True
        Me.PlaySingleRadioButton3.Location = New System.Drawing.Point(8, 16)
        Me.PlaySingleRadioButton3.Name = "PlaySingleRadioButton3"
        Me.PlaySingleRadioButton3.Size = New System.Drawing.Size(64, 24)
        Me.PlaySingleRadioButton3.TabIndex = 0
        Me.PlaySingleRadioButton3.TabStop = True
        Me.PlaySingleRadioButton3.Text = "Single"
        Me.ToolTip1.SetToolTip(Me.PlaySingleRadioButton3, "play test signal once")
        Me.PlayContRadioButton4.Location = New System.Drawing.Point(72, 16)
        Me.PlayContRadioButton4.Name = "PlayContRadioButton4"
        Me.PlayContRadioButton4.Size = New System.Drawing.Size(56, 24)
        Me.PlayContRadioButton4.TabIndex = 1
        Me.PlayContRadioButton4.Text = "Cont."
        Me.ToolTip1.SetToolTip(Me.PlayContRadioButton4, "play test signal continuously")
        Me.PlaySingleRadioButton4.Checked = True
        Me.PlaySingleRadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.PlaySingleRadioButton4.Name = "PlaySingleRadioButton4"
        Me.PlaySingleRadioButton4.Size = New System.Drawing.Size(64, 24)
        Me.PlaySingleRadioButton4.TabIndex = 0
        Me.PlaySingleRadioButton4.TabStop = True
        Me.PlaySingleRadioButton4.Text = "Single"
        Me.ToolTip1.SetToolTip(Me.PlaySingleRadioButton4, "play test signal once")
        Me.PlayContRadioButton5.Location = New System.Drawing.Point(72, 24)
        Me.PlayContRadioButton5.Name = "PlayContRadioButton5"
        Me.PlayContRadioButton5.Size = New System.Drawing.Size(56, 24)
        Me.PlayContRadioButton5.TabIndex = 1
        Me.PlayContRadioButton5.Text = "Cont."
        Me.ToolTip1.SetToolTip(Me.PlayContRadioButton5, "play test signal continuously")
        Me.PlaySingleRadioButton5.Checked = True
        Me.PlaySingleRadioButton5.Location = New System.Drawing.Point(8, 24)
        Me.PlaySingleRadioButton5.Name = "PlaySingleRadioButton5"
        Me.PlaySingleRadioButton5.Size = New System.Drawing.Size(64, 24)
        Me.PlaySingleRadioButton5.TabIndex = 0
        Me.PlaySingleRadioButton5.TabStop = True
        Me.PlaySingleRadioButton5.Text = "Single"
        Me.ToolTip1.SetToolTip(Me.PlaySingleRadioButton5, "play test signal once")
        Me.MOSCheckAllButton.Location = New System.Drawing.Point(656, 16)
        Me.MOSCheckAllButton.Name = "MOSCheckAllButton"
        Me.MOSCheckAllButton.Size = New System.Drawing.Size(120, 23)
        Me.MOSCheckAllButton.TabIndex = 9
        Me.MOSCheckAllButton.Text = "Check All"
        Me.ToolTip1.SetToolTip(Me.MOSCheckAllButton, "Start preview or print of report for all results")
        Me.MOSCheckSelectedButton.Location = New System.Drawing.Point(520, 16)
        Me.MOSCheckSelectedButton.Name = "MOSCheckSelectedButton"
        Me.MOSCheckSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.MOSCheckSelectedButton.TabIndex = 10
        Me.MOSCheckSelectedButton.Text = "Check Selected"
        Me.ToolTip1.SetToolTip(Me.MOSCheckSelectedButton, "Start preview or print of report for selected results")
        Me.MOSCheckMarkedButton.Location = New System.Drawing.Point(384, 16)
        Me.MOSCheckMarkedButton.Name = "MOSCheckMarkedButton"
        Me.MOSCheckMarkedButton.Size = New System.Drawing.Size(120, 23)
        Me.MOSCheckMarkedButton.TabIndex = 11
        Me.MOSCheckMarkedButton.Text = "Check Marked"
        Me.ToolTip1.SetToolTip(Me.MOSCheckMarkedButton, "Start preview or print of report for selected results")
        Me.DelayCheckMarkedButton.Location = New System.Drawing.Point(384, 16)
        Me.DelayCheckMarkedButton.Name = "DelayCheckMarkedButton"
        Me.DelayCheckMarkedButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayCheckMarkedButton.TabIndex = 11
        Me.DelayCheckMarkedButton.Text = "Check Marked"
        Me.ToolTip1.SetToolTip(Me.DelayCheckMarkedButton, "Start preview or print of report for selected results")
        Me.DelayCheckSelectedButton.Location = New System.Drawing.Point(520, 16)
        Me.DelayCheckSelectedButton.Name = "DelayCheckSelectedButton"
        Me.DelayCheckSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayCheckSelectedButton.TabIndex = 10
        Me.DelayCheckSelectedButton.Text = "Check Selected"
        Me.ToolTip1.SetToolTip(Me.DelayCheckSelectedButton, "Start preview or print of report for selected results")
        Me.DelayCheckAllButtonButton.Location = New System.Drawing.Point(656, 16)
        Me.DelayCheckAllButtonButton.Name = "DelayCheckAllButtonButton"
        Me.DelayCheckAllButtonButton.Size = New System.Drawing.Size(120, 23)
        Me.DelayCheckAllButtonButton.TabIndex = 9
        Me.DelayCheckAllButtonButton.Text = "Check All"
        Me.ToolTip1.SetToolTip(Me.DelayCheckAllButtonButton, "Start preview or print of report for all results")
        Me.PreconditiondBFSNumericUpDown.DecimalPlaces = 1
        Me.PreconditiondBFSNumericUpDown.Location = New System.Drawing.Point(400, 72)
        Me.PreconditiondBFSNumericUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.PreconditiondBFSNumericUpDown.Name = "PreconditiondBFSNumericUpDown"
        Me.PreconditiondBFSNumericUpDown.Size = New System.Drawing.Size(48, 21)
        Me.PreconditiondBFSNumericUpDown.TabIndex = 31
        Me.PreconditiondBFSNumericUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.PreconditiondBFSNumericUpDown, "FS peak voltage of signal in terms of dBFS at the encoder input")
        Me.ExportSelectedButton.Location = New System.Drawing.Point(8, 8)
        Me.ExportSelectedButton.Name = "ExportSelectedButton"
        Me.ExportSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.ExportSelectedButton.TabIndex = 6
        Me.ExportSelectedButton.Text = "Export Selected"
        Me.ToolTip1.SetToolTip(Me.ExportSelectedButton, "Save selected results to ASCII file")
        Me.Button1.Location = New System.Drawing.Point(8, 8)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(120, 23)
        Me.Button1.TabIndex = 7
        Me.Button1.Text = "Export Selected"
        Me.ToolTip1.SetToolTip(Me.Button1, "Save results table to ASCII file")
        Me.Panel2.Controls.Add(Me.ToResultsCheckBox)
        Me.Panel2.Controls.Add(Me.ToControlCheckBox)
        Me.Panel2.Controls.Add(Me.ClearButton)
        Me.Panel2.Controls.Add(Me.StartCheckBox)
        Me.Panel2.Controls.Add(Me.MinimizeCheckBox)
        Me.Panel2.Controls.Add(Me.CloseButton)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 501)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(792, 72)
        Me.Panel2.TabIndex = 6
        Me.ClearButton.Location = New System.Drawing.Point(552, 16)
        Me.ClearButton.Name = "ClearButton"
        Me.ClearButton.Size = New System.Drawing.Size(104, 23)
        Me.ClearButton.TabIndex = 4
        Me.ClearButton.Text = "Clear All Values"
        Me.CloseButton.Location = New System.Drawing.Point(664, 16)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.Size = New System.Drawing.Size(104, 23)
        Me.CloseButton.TabIndex = 5
        Me.CloseButton.Text = "Close"
        Me.Panel3.Controls.Add(Me.TabControl1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(792, 501)
        Me.Panel3.TabIndex = 7
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage8)
        Me.TabControl1.Controls.Add(Me.TabPage6)
        Me.TabControl1.Controls.Add(Me.TabPage9)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Controls.Add(Me.TabPage7)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TabControl1.Location = New System.Drawing.Point(0, 0)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(792, 501)
        Me.TabControl1.TabIndex = 0
        Me.TabPage1.Controls.Add(Me.MobileInCalEnterButton1)
        Me.TabPage1.Controls.Add(Me.DecoderCalEnterButton1)
        Me.TabPage1.Controls.Add(Me.GroupBox15)
        Me.TabPage1.Controls.Add(Me.ConnectionGroupBox1)
        Me.TabPage1.Controls.Add(Me.FSCheckBox1)
        Me.TabPage1.Controls.Add(Me.GroupBox1)
        Me.TabPage1.Controls.Add(Me.UplinkIOSpeechCalButton)
        Me.TabPage1.Controls.Add(Me.GenFiltBrowseButton)
        Me.TabPage1.Controls.Add(Me.GenFiltTextBox)
        Me.TabPage1.Controls.Add(Me.GenFiltCheckBox)
        Me.TabPage1.Controls.Add(Me.MISpeechCalButton)
        Me.TabPage1.Controls.Add(Me.WavFileClearButton1)
    End Sub

#End Region

End Class
