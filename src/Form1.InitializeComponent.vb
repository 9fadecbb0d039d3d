#Region " Option Statements "
Option Strict Off
#End Region

#Region " Imports statements "
Imports System.IO
Imports System.Xml.XPath
Imports System.Xml.Serialization
#End Region


Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.UplinkIOSpeechCalButton = New System.Windows.Forms.Button
        Me.GenFiltBrowseButton = New System.Windows.Forms.Button
        Me.MISpeechCalButton = New System.Windows.Forms.Button
        Me.WavFileClearButton1 = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.WavFileBrowseButton1 = New System.Windows.Forms.Button
        Me.WavFileTextBox1 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.dBFSUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.ShowUplinkInstructionsButton = New System.Windows.Forms.Button
        Me.ShowUplinkSchematicButton = New System.Windows.Forms.Button
        Me.UplinkSetupBrowseButton = New System.Windows.Forms.Button
        Me.MobileInCalBrowseButton1 = New System.Windows.Forms.Button
        Me.DecoderCalButton1 = New System.Windows.Forms.Button
        Me.UplinkIOCalButton = New System.Windows.Forms.Button
        Me.DecoderCalValueTextBox1 = New System.Windows.Forms.TextBox
        Me.DecoderCalBrowseButton1 = New System.Windows.Forms.Button
        Me.MobileInCalValueTextBox1 = New System.Windows.Forms.TextBox
        Me.MobileInCalButton = New System.Windows.Forms.Button
        Me.UplinkSetupLoadButton = New System.Windows.Forms.Button
        Me.NetworkLoopSpeechCalButton = New System.Windows.Forms.Button
        Me.AnFiltBrowseButton1 = New System.Windows.Forms.Button
        Me.GenFiltBrowseButton1 = New System.Windows.Forms.Button
        Me.WavFileClearButton3 = New System.Windows.Forms.Button
        Me.Label16 = New System.Windows.Forms.Label
        Me.WavFileBrowseButton3 = New System.Windows.Forms.Button
        Me.WavFileTextBox3 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.dBFSUpDown3 = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.ShowNetworkLoopInstructionsButton = New System.Windows.Forms.Button
        Me.ShowNetworkLoopSchematicButton = New System.Windows.Forms.Button
        Me.NetworkLoopBrowseButton = New System.Windows.Forms.Button
        Me.MobileInCalValueTextBox2 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.MobileOutCalValueTextBox2 = New System.Windows.Forms.TextBox
        Me.NetworkLoopSetupLoadButton = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.MobileInCalBrowseButton2 = New System.Windows.Forms.Button
        Me.NetworkLoopIOCalButton = New System.Windows.Forms.Button
        Me.MobileOutCalBrowseButton2 = New System.Windows.Forms.Button
        Me.MobileLoopSpeechCalButton = New System.Windows.Forms.Button
        Me.EncoderCalButton2 = New System.Windows.Forms.Button
        Me.DecoderCalButton3 = New System.Windows.Forms.Button
        Me.WavFileClearButton4 = New System.Windows.Forms.Button
        Me.Label17 = New System.Windows.Forms.Label
        Me.WavFileBrowseButton4 = New System.Windows.Forms.Button
        Me.WavFileTextBox4 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.dBFSUpDown4 = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.ShowMobileLoopInstructionsButton = New System.Windows.Forms.Button
        Me.ShowMobileLoopSchematicButton = New System.Windows.Forms.Button
        Me.MobileLoopBrowseButton = New System.Windows.Forms.Button
        Me.EncoderCalValueTextBox2 = New System.Windows.Forms.TextBox
        Me.MobileLoopSetupLoadButton = New System.Windows.Forms.Button
        Me.DecoderCalValueTextBox3 = New System.Windows.Forms.TextBox
        Me.MobileLoopIOCalButton = New System.Windows.Forms.Button
        Me.EncoderCalBrowseButton2 = New System.Windows.Forms.Button
        Me.DecoderCalBrowseButton3 = New System.Windows.Forms.Button
        Me.DownlinkIOSpeechCalButton = New System.Windows.Forms.Button
        Me.MobileOutCalButton = New System.Windows.Forms.Button
        Me.AnFiltBrowseButton2 = New System.Windows.Forms.Button
        Me.WavFileClearButton2 = New System.Windows.Forms.Button
        Me.Label15 = New System.Windows.Forms.Label
        Me.WavFileBrowseButton2 = New System.Windows.Forms.Button
        Me.WavFileTextBox2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.dBFSUpDown2 = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.ShowDownlinkInstructionsButton = New System.Windows.Forms.Button
        Me.ShowDownlinkSchematicButton = New System.Windows.Forms.Button
        Me.DownlinkSetupBrowseButton = New System.Windows.Forms.Button
        Me.DecoderCalValueTextBox2 = New System.Windows.Forms.TextBox
        Me.MobileOutCalFileTextBox1 = New System.Windows.Forms.TextBox
        Me.DownlinkSetupLoadButton = New System.Windows.Forms.Button
        Me.MobileOutCalValueTextBox1 = New System.Windows.Forms.TextBox
        Me.DecoderCalButton32 = New System.Windows.Forms.Button
        Me.EncoderCalButton1 = New System.Windows.Forms.Button
        Me.EncoderCalValueTextBox1 = New System.Windows.Forms.TextBox
        Me.DecoderCalBrowseButton2 = New System.Windows.Forms.Button
        Me.DownlinkIOCalButton = New System.Windows.Forms.Button
        Me.MobileOutCalBrowseButton1 = New System.Windows.Forms.Button
        Me.EncoderCalBrowseButton1 = New System.Windows.Forms.Button
        Me.EncoderCalFileTextBox1 = New System.Windows.Forms.TextBox
        Me.DecoderCalFileTextBox2 = New System.Windows.Forms.TextBox
        Me.ToResultsCheckBox = New System.Windows.Forms.CheckBox
        Me.ToControlCheckBox = New System.Windows.Forms.CheckBox
        Me.StartCheckBox = New System.Windows.Forms.CheckBox
        Me.MinimizeCheckBox = New System.Windows.Forms.CheckBox
        Me.FSCheckBox1 = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.NetLevelNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.GenFiltCheckBox = New System.Windows.Forms.CheckBox
        Me.FSCheckBox2 = New System.Windows.Forms.CheckBox
        Me.AnFiltCheckBox2 = New System.Windows.Forms.CheckBox
        Me.FSCheckBox3 = New System.Windows.Forms.CheckBox
        Me.AnFiltCheckBox1 = New System.Windows.Forms.CheckBox
        Me.GenFiltCheckBox1 = New System.Windows.Forms.CheckBox
        Me.FSCheckBox4 = New System.Windows.Forms.CheckBox
        Me.ResultsDataGrid = New System.Windows.Forms.DataGrid
        Me.ResultsContextMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.MenuItem4 = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        Me.MenuItem41 = New System.Windows.Forms.MenuItem
        Me.MenuItem39 = New System.Windows.Forms.MenuItem
        Me.MenuItem40 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.MenuItem7 = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem25 = New System.Windows.Forms.MenuItem
        Me.MenuItem26 = New System.Windows.Forms.MenuItem
        Me.MenuItem27 = New System.Windows.Forms.MenuItem
        Me.MenuItem45 = New System.Windows.Forms.MenuItem
        Me.DataGridTableStyle2 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn50 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn4 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn51 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn52 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn53 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn54 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn55 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn56 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn57 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn58 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn64 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn65 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn66 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTableStyle5 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn67 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn68 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn69 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn70 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn71 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn7 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn72 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn73 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn74 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn75 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn76 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn77 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn78 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn79 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn80 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn81 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn82 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn83 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn84 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn85 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DelayResultDataGrid = New System.Windows.Forms.DataGrid
        Me.DelayResultsContextMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem28 = New System.Windows.Forms.MenuItem
        Me.MenuItem29 = New System.Windows.Forms.MenuItem
        Me.MenuItem30 = New System.Windows.Forms.MenuItem
        Me.MenuItem31 = New System.Windows.Forms.MenuItem
        Me.MenuItem32 = New System.Windows.Forms.MenuItem
        Me.MenuItem42 = New System.Windows.Forms.MenuItem
        Me.MenuItem43 = New System.Windows.Forms.MenuItem
        Me.MenuItem44 = New System.Windows.Forms.MenuItem
        Me.MenuItem33 = New System.Windows.Forms.MenuItem
        Me.MenuItem34 = New System.Windows.Forms.MenuItem
        Me.MenuItem35 = New System.Windows.Forms.MenuItem
        Me.MenuItem36 = New System.Windows.Forms.MenuItem
        Me.MenuItem37 = New System.Windows.Forms.MenuItem
        Me.MenuItem38 = New System.Windows.Forms.MenuItem
        Me.DataGridTableStyle4 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn30 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn3 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn31 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn32 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn88 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn35 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn36 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn37 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn38 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn39 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn40 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn41 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn42 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn43 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTableStyle1 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn33 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn34 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn44 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn86 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn45 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn46 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn47 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn48 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn49 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn87 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.ExportButton = New System.Windows.Forms.Button
        Me.IncludeOperatorCheckBox = New System.Windows.Forms.CheckBox
        Me.EditOperatorButton = New System.Windows.Forms.Button
        Me.PreviewCheckBox = New System.Windows.Forms.CheckBox
        Me.IncludeCommentCheckBox = New System.Windows.Forms.CheckBox
        Me.ReportAllButton = New System.Windows.Forms.Button
        Me.IncludeDetailsCheckBox = New System.Windows.Forms.CheckBox
        Me.EditDUTButton = New System.Windows.Forms.Button
        Me.IncludeDUTCheckBox = New System.Windows.Forms.CheckBox
        Me.ReportSelectedButton = New System.Windows.Forms.Button
        Me.ClearAllButton = New System.Windows.Forms.Button
        Me.ClearSelectedButton = New System.Windows.Forms.Button
        Me.ClearMarkedButton = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.StoreCheckBox = New System.Windows.Forms.CheckBox
        Me.DegradedBrowseButton = New System.Windows.Forms.Button
        Me.DegradedFolderTextBox = New System.Windows.Forms.TextBox
        Me.WeightingGroupBox = New System.Windows.Forms.GroupBox
        Me.EqualWeightRadioButton = New System.Windows.Forms.RadioButton
        Me.LengthWeightRadioButton = New System.Windows.Forms.RadioButton
        Me.NormalizationGroupBox = New System.Windows.Forms.GroupBox
        Me.AutoGainRadioButton = New System.Windows.Forms.RadioButton
        Me.NormalizeEachRadioButton = New System.Windows.Forms.RadioButton
        Me.NormalizeOnceRadioButton = New System.Windows.Forms.RadioButton
        Me.TestRepetitionGroupBox = New System.Windows.Forms.GroupBox
        Me.IgnoreLowestNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.IgnoreHighestNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label4 = New System.Windows.Forms.Label
        Me.RepetitionNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.MobileLoopCheckBox = New System.Windows.Forms.CheckBox
        Me.NetLoopCheckBox = New System.Windows.Forms.CheckBox
        Me.DownlinkCheckBox = New System.Windows.Forms.CheckBox
        Me.UplinkCheckBox = New System.Windows.Forms.CheckBox
        Me.MarkedButton = New System.Windows.Forms.Button
        Me.AllButton = New System.Windows.Forms.Button
        Me.SelectedButton = New System.Windows.Forms.Button
        Me.DownButton = New System.Windows.Forms.Button
        Me.UpButton = New System.Windows.Forms.Button
        Me.RemoveButton = New System.Windows.Forms.Button
        Me.EditButton = New System.Windows.Forms.Button
        Me.AddButton = New System.Windows.Forms.Button
        Me.SignalDataGrid = New System.Windows.Forms.DataGrid
        Me.SignalContextMenu = New System.Windows.Forms.ContextMenu
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.MenuItem18 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.DataGridTableStyle3 = New System.Windows.Forms.DataGridTableStyle
        Me.DataGridTextBoxColumn59 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn5 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn60 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn61 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn62 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn6 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn63 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.HeadphonesCheckBox = New System.Windows.Forms.CheckBox
        Me.SpeakerCheckBox = New System.Windows.Forms.CheckBox
        Me.MonitorOffRadioButton = New System.Windows.Forms.RadioButton
        Me.MonitorOnRadioButton = New System.Windows.Forms.RadioButton
        Me.GeneratorRadioButton = New System.Windows.Forms.RadioButton
        Me.AnalyzerRadioButton = New System.Windows.Forms.RadioButton
        Me.KeepMonitorCheckBox = New System.Windows.Forms.CheckBox
        Me.VolumeTrackBar = New System.Windows.Forms.TrackBar
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label56 = New System.Windows.Forms.Label
        Me.RetriesUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label36 = New System.Windows.Forms.Label
        Me.DelayIgnoreLowestUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label37 = New System.Windows.Forms.Label
        Me.DelayIgnoreHighestUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label38 = New System.Windows.Forms.Label
        Me.DelayRepetitionUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label39 = New System.Windows.Forms.Label
        Me.DelayFSCheckBox = New System.Windows.Forms.CheckBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.DelaydBFSUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label41 = New System.Windows.Forms.Label
        Me.DelaySignalComboBox = New System.Windows.Forms.ComboBox
        Me.DelayMobileloopCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayNetloopCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayDownlinkCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayUplinkCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayExportButton = New System.Windows.Forms.Button
        Me.DelayOperatorCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayOperatorEditButton = New System.Windows.Forms.Button
        Me.DelayPreviewCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayCommentCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayReportAllButton = New System.Windows.Forms.Button
        Me.DelayDetailsCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayDUTEditButton = New System.Windows.Forms.Button
        Me.DelayDUTCheckBox = New System.Windows.Forms.CheckBox
        Me.DelayReportSelectedButton = New System.Windows.Forms.Button
        Me.DelayClearAllButton = New System.Windows.Forms.Button
        Me.DelayClearSelectedButton = New System.Windows.Forms.Button
        Me.DelayClearMarkedButton8 = New System.Windows.Forms.Button
        Me.PlaySingleRadioButton1 = New System.Windows.Forms.RadioButton
        Me.PlayContRadioButton1 = New System.Windows.Forms.RadioButton
        Me.PlayContRadioButton2 = New System.Windows.Forms.RadioButton
        Me.PlaySingleRadioButton2 = New System.Windows.Forms.RadioButton
        Me.PlayContRadioButton3 = New System.Windows.Forms.RadioButton
        Me.PlaySingleRadioButton3 = New System.Windows.Forms.RadioButton
        Me.PlayContRadioButton4 = New System.Windows.Forms.RadioButton
        Me.PlaySingleRadioButton4 = New System.Windows.Forms.RadioButton
        Me.PlayContRadioButton5 = New System.Windows.Forms.RadioButton
        Me.PlaySingleRadioButton5 = New System.Windows.Forms.RadioButton
        Me.MOSCheckAllButton = New System.Windows.Forms.Button
        Me.MOSCheckSelectedButton = New System.Windows.Forms.Button
        Me.MOSCheckMarkedButton = New System.Windows.Forms.Button
        Me.DelayCheckMarkedButton = New System.Windows.Forms.Button
        Me.DelayCheckSelectedButton = New System.Windows.Forms.Button
        Me.DelayCheckAllButtonButton = New System.Windows.Forms.Button
        Me.PreconditiondBFSNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.ExportSelectedButton = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ClearButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.MobileInCalEnterButton1 = New System.Windows.Forms.Button
        Me.DecoderCalEnterButton1 = New System.Windows.Forms.Button
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.ConnectionGroupBox1 = New System.Windows.Forms.GroupBox
        Me.CSCMWRadioButton1 = New System.Windows.Forms.RadioButton
        Me.CMWRadioButton1 = New System.Windows.Forms.RadioButton
        Me.MSRadioButton1 = New System.Windows.Forms.RadioButton
        Me.CSRadioButton1 = New System.Windows.Forms.RadioButton
        Me.GenFiltTextBox = New System.Windows.Forms.TextBox
        Me.MobileInCalFileTextBox1 = New System.Windows.Forms.TextBox
        Me.DecoderCalFileTextBox1 = New System.Windows.Forms.TextBox
        Me.UplinkSetupTextBox = New System.Windows.Forms.TextBox
        Me.TabPage8 = New System.Windows.Forms.TabPage
        Me.GroupBox20 = New System.Windows.Forms.GroupBox
        Me.UplinkDelayButton = New System.Windows.Forms.Button
        Me.DownlinkDelayButton = New System.Windows.Forms.Button
        Me.NetLoopDelayButton = New System.Windows.Forms.Button
        Me.MobileLoopDelayButton = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.Label53 = New System.Windows.Forms.Label
        Me.MLSubtractUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label54 = New System.Windows.Forms.Label
        Me.Label51 = New System.Windows.Forms.Label
        Me.NLSubtractUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label52 = New System.Windows.Forms.Label
        Me.Label49 = New System.Windows.Forms.Label
        Me.DLSubtractUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label50 = New System.Windows.Forms.Label
        Me.Label48 = New System.Windows.Forms.Label
        Me.ULSubtractUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label47 = New System.Windows.Forms.Label
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.IgnoreNumericUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label43 = New System.Windows.Forms.Label
        Me.MinSNUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label57 = New System.Windows.Forms.Label
        Me.LengthUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label55 = New System.Windows.Forms.Label
        Me.ResolutionTextBox = New System.Windows.Forms.TextBox
        Me.Label45 = New System.Windows.Forms.Label
        Me.SpeedFactorUpDown = New System.Windows.Forms.NumericUpDown
        Me.Label44 = New System.Windows.Forms.Label
        Me.ShowCurvesCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox9 = New System.Windows.Forms.GroupBox
        Me.StoreCurvesCheckBox = New System.Windows.Forms.CheckBox
        Me.CurvesBrowseButton1 = New System.Windows.Forms.Button
        Me.CurvesFolderTextBox = New System.Windows.Forms.TextBox
        Me.DelayRunButton = New System.Windows.Forms.Button
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CrossCorrPictureBox = New System.Windows.Forms.PictureBox
        Me.SNTextBox = New System.Windows.Forms.TextBox
        Me.Label46 = New System.Windows.Forms.Label
        Me.Label42 = New System.Windows.Forms.Label
        Me.DelayResultTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label60 = New System.Windows.Forms.Label
        Me.PreconditionSignalBrowseButton = New System.Windows.Forms.Button
        Me.PreconditionSignalTextBox = New System.Windows.Forms.TextBox
        Me.Label59 = New System.Windows.Forms.Label
        Me.PreconditionCheckBox = New System.Windows.Forms.CheckBox
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox21 = New System.Windows.Forms.GroupBox
        Me.ReportGroupBox = New System.Windows.Forms.GroupBox
        Me.TabPage9 = New System.Windows.Forms.TabPage
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.GroupBox22 = New System.Windows.Forms.GroupBox
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.MobileOutCalEnterButton1 = New System.Windows.Forms.Button
        Me.EncoderCalEnterButton1 = New System.Windows.Forms.Button
        Me.DecoderCalEnterButton2 = New System.Windows.Forms.Button
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CSCMWRadioButton2 = New System.Windows.Forms.RadioButton
        Me.CMWRadioButton2 = New System.Windows.Forms.RadioButton
        Me.MSRadioButton2 = New System.Windows.Forms.RadioButton
        Me.CSRadioButton2 = New System.Windows.Forms.RadioButton
        Me.AnFiltTextBox2 = New System.Windows.Forms.TextBox
        Me.DownlinkSetupTextBox = New System.Windows.Forms.TextBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.MobileOutCalEnterButton2 = New System.Windows.Forms.Button
        Me.MobileInputCalEnterButton2 = New System.Windows.Forms.Button
        Me.GroupBox17 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.CSCMWRadioButton4 = New System.Windows.Forms.RadioButton
        Me.CMWRadioButton4 = New System.Windows.Forms.RadioButton
        Me.MSRadioButton4 = New System.Windows.Forms.RadioButton
        Me.CSRadioButton4 = New System.Windows.Forms.RadioButton
        Me.AnFiltTextBox1 = New System.Windows.Forms.TextBox
        Me.GenFiltTextBox1 = New System.Windows.Forms.TextBox
        Me.MobileInCalFileTextBox2 = New System.Windows.Forms.TextBox
        Me.NetworkLoopSetupTextBox = New System.Windows.Forms.TextBox
        Me.MobileOutCalFileTextBox2 = New System.Windows.Forms.TextBox
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.EncoderCalEnterButton2 = New System.Windows.Forms.Button
        Me.DecoderCalEnterButton3 = New System.Windows.Forms.Button
        Me.GroupBox18 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.CSCMWRadioButton3 = New System.Windows.Forms.RadioButton
        Me.CMWRadioButton3 = New System.Windows.Forms.RadioButton
        Me.MSRadioButton3 = New System.Windows.Forms.RadioButton
        Me.CSRadioButton3 = New System.Windows.Forms.RadioButton
        Me.MobileLoopSetupTextBox = New System.Windows.Forms.TextBox
        Me.EncoderCalFileTextBox2 = New System.Windows.Forms.TextBox
        Me.DecoderCalFileTextBox3 = New System.Windows.Forms.TextBox
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.VolumeGroupBox = New System.Windows.Forms.GroupBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Label34 = New System.Windows.Forms.Label
        Me.Label33 = New System.Windows.Forms.Label
        Me.Label32 = New System.Windows.Forms.Label
        Me.Label31 = New System.Windows.Forms.Label
        Me.Label30 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label25 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.MonitorStateGroupBox = New System.Windows.Forms.GroupBox
        Me.OutputGroupBox = New System.Windows.Forms.GroupBox
        Me.AnlgAuxOutCheckBox = New System.Windows.Forms.CheckBox
        Me.SourceGroupBox = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.Panel7 = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.PathGroupBox = New System.Windows.Forms.GroupBox
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.GroupBox19 = New System.Windows.Forms.GroupBox
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.MinLevelUpDown = New System.Windows.Forms.NumericUpDown
        Me.MinLevelCheckBox = New System.Windows.Forms.CheckBox
        Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn1 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn4 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn5 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn6 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn7 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn8 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn9 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn10 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn11 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn12 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn13 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn14 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn15 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridBoolColumn2 = New System.Windows.Forms.DataGridBoolColumn
        Me.DataGridTextBoxColumn16 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn18 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn19 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn20 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn22 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn27 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn28 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn17 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn21 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn23 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn24 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn25 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn26 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.DataGridTextBoxColumn29 = New System.Windows.Forms.DataGridTextBoxColumn
        Me.UPVConnectionTimer = New System.Windows.Forms.Timer(Me.components)
        CType(Me.dBFSUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dBFSUpDown2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.NetLevelNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultsDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayResultDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.WeightingGroupBox.SuspendLayout()
        Me.NormalizationGroupBox.SuspendLayout()
        Me.TestRepetitionGroupBox.SuspendLayout()
        CType(Me.IgnoreLowestNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.IgnoreHighestNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.RepetitionNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SignalDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VolumeTrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox6.SuspendLayout()
        CType(Me.RetriesUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayIgnoreLowestUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayIgnoreHighestUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelayRepetitionUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DelaydBFSUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PreconditiondBFSNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.ConnectionGroupBox1.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        Me.GroupBox20.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        CType(Me.MLSubtractUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NLSubtractUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DLSubtractUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ULSubtractUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox12.SuspendLayout()
        CType(Me.IgnoreNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.MinSNUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LengthUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SpeedFactorUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox9.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox21.SuspendLayout()
        Me.ReportGroupBox.SuspendLayout()
        Me.TabPage9.SuspendLayout()
        Me.Panel8.SuspendLayout()
        Me.GroupBox22.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox17.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.GroupBox18.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.VolumeGroupBox.SuspendLayout()
        Me.MonitorStateGroupBox.SuspendLayout()
        Me.OutputGroupBox.SuspendLayout()
        Me.SourceGroupBox.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PathGroupBox.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.GroupBox19.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        CType(Me.MinLevelUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UplinkIOSpeechCalButton
        '
        Me.UplinkIOSpeechCalButton.Location = New System.Drawing.Point(152, 216)
        Me.UplinkIOSpeechCalButton.Name = "UplinkIOSpeechCalButton"
        Me.UplinkIOSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkIOSpeechCalButton.TabIndex = 13
        Me.UplinkIOSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.UplinkIOSpeechCalButton, "Alternative method using the input/output-curve")
        '
        'GenFiltBrowseButton
        '
        Me.GenFiltBrowseButton.Location = New System.Drawing.Point(456, 384)
        Me.GenFiltBrowseButton.Name = "GenFiltBrowseButton"
        Me.GenFiltBrowseButton.Size = New System.Drawing.Size(96, 23)
        Me.GenFiltBrowseButton.TabIndex = 27
        Me.GenFiltBrowseButton.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.GenFiltBrowseButton, "Load equalization filter for artificial mouth")
        '
        'MISpeechCalButton
        '
        Me.MISpeechCalButton.Location = New System.Drawing.Point(16, 136)
        Me.MISpeechCalButton.Name = "MISpeechCalButton"
        Me.MISpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MISpeechCalButton.TabIndex = 10
        Me.MISpeechCalButton.Text = "M. I.  Speech Cal."
        Me.ToolTip1.SetToolTip(Me.MISpeechCalButton, "Measures FS decoder output voltage")
        '
        'WavFileClearButton1
        '
        Me.WavFileClearButton1.Location = New System.Drawing.Point(560, 264)
        Me.WavFileClearButton1.Name = "WavFileClearButton1"
        Me.WavFileClearButton1.Size = New System.Drawing.Size(96, 23)
        Me.WavFileClearButton1.TabIndex = 17
        Me.WavFileClearButton1.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton1, "Clear signal wav file")
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(16, 264)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(128, 23)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "Test Signal wav File"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label14, "FS output voltage of mobile phone")
        '
        'WavFileBrowseButton1
        '
        Me.WavFileBrowseButton1.Location = New System.Drawing.Point(456, 264)
        Me.WavFileBrowseButton1.Name = "WavFileBrowseButton1"
        Me.WavFileBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.WavFileBrowseButton1.TabIndex = 16
        Me.WavFileBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton1, "Load signal wav file")
        '
        'WavFileTextBox1
        '
        Me.WavFileTextBox1.Location = New System.Drawing.Point(152, 264)
        Me.WavFileTextBox1.Name = "WavFileTextBox1"
        Me.WavFileTextBox1.ReadOnly = True
        Me.WavFileTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.WavFileTextBox1.TabIndex = 15
        Me.WavFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox1, "Path name of test signal file")
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(224, 304)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(160, 23)
        Me.Label8.TabIndex = 20
        Me.Label8.Text = "dBFs (pk) of mobile input"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label8, "FS output voltage of mobile phone")
        '
        'dBFSUpDown1
        '
        Me.dBFSUpDown1.DecimalPlaces = 1
        Me.dBFSUpDown1.Location = New System.Drawing.Point(152, 304)
        Me.dBFSUpDown1.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown1.Name = "dBFSUpDown1"
        Me.dBFSUpDown1.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown1.TabIndex = 19
        Me.dBFSUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown1, "FS peak voltage of signal in terms of dBFS at the mobile input")
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 304)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(136, 23)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "Set Fs of wav file to"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label9, "FS output voltage of mobile phone")
        '
        'ShowUplinkInstructionsButton
        '
        Me.ShowUplinkInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowUplinkInstructionsButton.Name = "ShowUplinkInstructionsButton"
        Me.ShowUplinkInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowUplinkInstructionsButton.TabIndex = 1
        Me.ShowUplinkInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowUplinkInstructionsButton, "Instructions for uplink calibration and test")
        '
        'ShowUplinkSchematicButton
        '
        Me.ShowUplinkSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowUplinkSchematicButton.Name = "ShowUplinkSchematicButton"
        Me.ShowUplinkSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowUplinkSchematicButton.TabIndex = 0
        Me.ShowUplinkSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowUplinkSchematicButton, "Schematic for uplink test")
        '
        'UplinkSetupBrowseButton
        '
        Me.UplinkSetupBrowseButton.Location = New System.Drawing.Point(456, 344)
        Me.UplinkSetupBrowseButton.Name = "UplinkSetupBrowseButton"
        Me.UplinkSetupBrowseButton.Size = New System.Drawing.Size(200, 23)
        Me.UplinkSetupBrowseButton.TabIndex = 24
        Me.UplinkSetupBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.UplinkSetupBrowseButton, "Loads setup for uplink and enters calibration values")
        '
        'MobileInCalBrowseButton1
        '
        Me.MobileInCalBrowseButton1.Location = New System.Drawing.Point(560, 136)
        Me.MobileInCalBrowseButton1.Name = "MobileInCalBrowseButton1"
        Me.MobileInCalBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.MobileInCalBrowseButton1.TabIndex = 8
        Me.MobileInCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileInCalBrowseButton1, "Load mobile input calibration from file")
        '
        'DecoderCalButton1
        '
        Me.DecoderCalButton1.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton1.Name = "DecoderCalButton1"
        Me.DecoderCalButton1.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton1.TabIndex = 2
        Me.DecoderCalButton1.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton1, "Measures FS output voltage of system simulator")
        '
        'UplinkIOCalButton
        '
        Me.UplinkIOCalButton.Location = New System.Drawing.Point(16, 216)
        Me.UplinkIOCalButton.Name = "UplinkIOCalButton"
        Me.UplinkIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkIOCalButton.TabIndex = 12
        Me.UplinkIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.UplinkIOCalButton, "Alternative method using the input/output-curve")
        '
        'DecoderCalValueTextBox1
        '
        Me.DecoderCalValueTextBox1.Location = New System.Drawing.Point(664, 56)
        Me.DecoderCalValueTextBox1.Name = "DecoderCalValueTextBox1"
        Me.DecoderCalValueTextBox1.ReadOnly = True
        Me.DecoderCalValueTextBox1.Size = New System.Drawing.Size(112, 21)
        Me.DecoderCalValueTextBox1.TabIndex = 5
        Me.DecoderCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox1, "FS peak decoder output voltage")
        '
        'DecoderCalBrowseButton1
        '
        Me.DecoderCalBrowseButton1.Location = New System.Drawing.Point(560, 56)
        Me.DecoderCalBrowseButton1.Name = "DecoderCalBrowseButton1"
        Me.DecoderCalBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalBrowseButton1.TabIndex = 4
        Me.DecoderCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton1, "Load decoder calibration from file")
        '
        'MobileInCalValueTextBox1
        '
        Me.MobileInCalValueTextBox1.Location = New System.Drawing.Point(664, 136)
        Me.MobileInCalValueTextBox1.Name = "MobileInCalValueTextBox1"
        Me.MobileInCalValueTextBox1.ReadOnly = True
        Me.MobileInCalValueTextBox1.Size = New System.Drawing.Size(112, 21)
        Me.MobileInCalValueTextBox1.TabIndex = 9
        Me.MobileInCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileInCalValueTextBox1, "FS peak mobile input voltage")
        '
        'MobileInCalButton
        '
        Me.MobileInCalButton.Location = New System.Drawing.Point(648, 168)
        Me.MobileInCalButton.Name = "MobileInCalButton"
        Me.MobileInCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileInCalButton.TabIndex = 6
        Me.MobileInCalButton.Text = "Mobile Input Cal."
        Me.ToolTip1.SetToolTip(Me.MobileInCalButton, "Measures FS decoder output voltage")
        Me.MobileInCalButton.Visible = False
        '
        'UplinkSetupLoadButton
        '
        Me.UplinkSetupLoadButton.Location = New System.Drawing.Point(16, 344)
        Me.UplinkSetupLoadButton.Name = "UplinkSetupLoadButton"
        Me.UplinkSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.UplinkSetupLoadButton.TabIndex = 22
        Me.UplinkSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.UplinkSetupLoadButton, "Loads setup for uplink and enters calibration values")
        '
        'NetworkLoopSpeechCalButton
        '
        Me.NetworkLoopSpeechCalButton.Location = New System.Drawing.Point(152, 216)
        Me.NetworkLoopSpeechCalButton.Name = "NetworkLoopSpeechCalButton"
        Me.NetworkLoopSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopSpeechCalButton.TabIndex = 11
        Me.NetworkLoopSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.NetworkLoopSpeechCalButton, "Alternative method using the input/output-curve")
        '
        'AnFiltBrowseButton1
        '
        Me.AnFiltBrowseButton1.Location = New System.Drawing.Point(456, 424)
        Me.AnFiltBrowseButton1.Name = "AnFiltBrowseButton1"
        Me.AnFiltBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.AnFiltBrowseButton1.TabIndex = 28
        Me.AnFiltBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.AnFiltBrowseButton1, "Load equalization filter for artificial ear")
        '
        'GenFiltBrowseButton1
        '
        Me.GenFiltBrowseButton1.Location = New System.Drawing.Point(456, 384)
        Me.GenFiltBrowseButton1.Name = "GenFiltBrowseButton1"
        Me.GenFiltBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.GenFiltBrowseButton1.TabIndex = 25
        Me.GenFiltBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.GenFiltBrowseButton1, "Load equalization filter for artificial mouth")
        '
        'WavFileClearButton3
        '
        Me.WavFileClearButton3.Location = New System.Drawing.Point(560, 264)
        Me.WavFileClearButton3.Name = "WavFileClearButton3"
        Me.WavFileClearButton3.Size = New System.Drawing.Size(96, 23)
        Me.WavFileClearButton3.TabIndex = 15
        Me.WavFileClearButton3.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton3, "Clear signal wav file")
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(16, 264)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(128, 23)
        Me.Label16.TabIndex = 12
        Me.Label16.Text = "Test Signal wav File"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label16, "FS output voltage of mobile phone")
        '
        'WavFileBrowseButton3
        '
        Me.WavFileBrowseButton3.Location = New System.Drawing.Point(456, 264)
        Me.WavFileBrowseButton3.Name = "WavFileBrowseButton3"
        Me.WavFileBrowseButton3.Size = New System.Drawing.Size(96, 23)
        Me.WavFileBrowseButton3.TabIndex = 14
        Me.WavFileBrowseButton3.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton3, "Load signal wav file")
        '
        'WavFileTextBox3
        '
        Me.WavFileTextBox3.Location = New System.Drawing.Point(152, 264)
        Me.WavFileTextBox3.Name = "WavFileTextBox3"
        Me.WavFileTextBox3.ReadOnly = True
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub
#End Region

End Class
