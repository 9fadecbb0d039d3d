Option Strict On

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Friend exposes each control to any code in this assembly. WithEvents lets methods bind with
    ''' Handles clauses. Assigning a new instance to one of these fields moves those handlers to the
    ''' new instance and detaches them from the old one. Setting a field to Nothing leaves its
    ''' Handles methods unbound.
    ''' </summary>
    Friend WithEvents MISpeechCalButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Assigning Checked from code raises CheckedChanged exactly as a click does, so any Handles
    ''' method on this box also runs when other code sets it. A handler that itself sets another
    ''' box's Checked can chain into that box's handler in turn.
    ''' </summary>
    Friend WithEvents GenFiltCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WavFileClearButton1 As System.Windows.Forms.Button
    ''' <summary>
    ''' A TextBox holds whatever text was typed or assigned, and nothing in the control ties that
    ''' text to a file on disk. Code that reads Text as a path cannot assume the file exists, and
    ''' assigning Text raises TextChanged just as typing does.
    ''' </summary>
    Friend WithEvents GenFiltTextBox As System.Windows.Forms.TextBox
    ''' <summary>
    ''' A Panel is a container: setting its Enabled to False makes each child report Enabled as
    ''' False and stop taking input. Each child keeps its own setting, and that setting returns once
    ''' the panel is enabled again.
    ''' </summary>
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Button.PerformClick raises Click only when the button can be selected. On a disabled or
    ''' hidden button it does nothing, so no Handles method for Click runs.
    ''' </summary>
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents ReportSelectedButton As System.Windows.Forms.Button
    Friend WithEvents ClearAllButton As System.Windows.Forms.Button
    Friend WithEvents ClearSelectedButton As System.Windows.Forms.Button
    Friend WithEvents ClearMarkedButton As System.Windows.Forms.Button
    Friend WithEvents ToResultsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DecoderCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents EncoderCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents EncoderCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents DownlinkIOCalButton As System.Windows.Forms.Button
    Friend WithEvents DecoderCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalValueTextBox1 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' With UseMnemonic at its default of True, an ampersand in a Label's Text marks the next
    ''' character as an access key and is not drawn, so A&amp;B shows as AB with the B underlined.
    ''' Text holding a literal ampersand, such as a file name, shows correctly only if each &amp; is
    ''' doubled to &amp;&amp;.
    ''' </summary>
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents GenFiltBrowseButton As System.Windows.Forms.Button
    Friend WithEvents UplinkIOSpeechCalButton As System.Windows.Forms.Button
    ''' <summary>
    ''' RadioButtons with AutoCheck on exclude each other only when they share the same parent
    ''' container. Which buttons form a group therefore follows from which GroupBox or Panel holds
    ''' them, not from their names or numbers. Moving a button to another container moves it to
    ''' another group.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents EncoderCalButton1 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalButton32 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DownlinkSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DownlinkSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents DownlinkSetupBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ShowDownlinkSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowDownlinkInstructionsButton As System.Windows.Forms.Button
    ''' <summary>
    ''' NumericUpDown.Value is a Decimal, and under Option Strict On it must be converted
    ''' explicitly. CInt rounds halves to even: CInt(2.5D) is 2 and CInt(3.5D) is 4. Setting Value
    ''' outside Minimum to Maximum throws ArgumentOutOfRangeException rather than clamping.
    ''' </summary>
    Friend WithEvents dBFSUpDown2 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents WavFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents WavFileBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents WavFileClearButton2 As System.Windows.Forms.Button
    Friend WithEvents AnFiltCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents AnFiltTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents AnFiltBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalButton As System.Windows.Forms.Button
    Friend WithEvents FSCheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents DownlinkIOSpeechCalButton As System.Windows.Forms.Button
    ''' <summary>
    ''' A TabPage removed from TabControl.TabPages keeps its controls and can be added back later.
    ''' Removing or inserting a page shifts the TabPages index of every later page, and
    ''' SelectedIndex values shift with it.
    ''' </summary>
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents DecoderCalBrowseButton3 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalFileTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents EncoderCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileLoopIOCalButton As System.Windows.Forms.Button
    Friend WithEvents MobileLoopSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents MobileLoopSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents EncoderCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileLoopBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ShowMobileLoopSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowMobileLoopInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents Label13 As System.Windows.Forms.Label
    ''' <summary>
    ''' Changing Minimum or Maximum pulls Value into the new range instead of throwing. With Value
    ''' at 5, setting Minimum to 10 makes Value 10 and raises ValueChanged. Only assigning Value
    ''' itself outside the range throws.
    ''' </summary>
    Friend WithEvents dBFSUpDown4 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents WavFileTextBox4 As System.Windows.Forms.TextBox
    Friend WithEvents WavFileBrowseButton4 As System.Windows.Forms.Button
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents WavFileClearButton4 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalButton3 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalButton2 As System.Windows.Forms.Button
    Friend WithEvents FSCheckBox4 As System.Windows.Forms.CheckBox
    Friend WithEvents MobileLoopSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents MobileOutCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopIOCalButton As System.Windows.Forms.Button
    Friend WithEvents FSCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents WavFileBrowseButton1 As System.Windows.Forms.Button
    ''' <summary>
    ''' Controls on a TabPage that is not selected report Visible as False even if their own setting
    ''' is True, because Visible also reflects their parents. The TabControl's Selecting and
    ''' Deselecting events carry the page involved and can cancel the switch. SelectedIndexChanged
    ''' comes only once the switch has happened.
    ''' </summary>
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents MobileOutCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalBrowseButton2 As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents NetworkLoopSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MobileOutCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalValueTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalFileTextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents NetworkLoopBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ShowNetworkLoopSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowNetworkLoopInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents dBFSUpDown3 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents WavFileTextBox3 As System.Windows.Forms.TextBox
    Friend WithEvents WavFileBrowseButton3 As System.Windows.Forms.Button
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents WavFileClearButton3 As System.Windows.Forms.Button
    Friend WithEvents GenFiltCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents GenFiltTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GenFiltBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents AnFiltCheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents AnFiltTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents AnFiltBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents FSCheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents NetworkLoopSpeechCalButton As System.Windows.Forms.Button
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents UplinkSetupLoadButton As System.Windows.Forms.Button
    Friend WithEvents MobileInCalButton As System.Windows.Forms.Button
    Friend WithEvents MobileInCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents UplinkSetupTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents DecoderCalValueTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MobileInCalFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents UplinkIOCalButton As System.Windows.Forms.Button
    Friend WithEvents DecoderCalButton1 As System.Windows.Forms.Button
    Friend WithEvents MobileInCalBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents UplinkSetupBrowseButton As System.Windows.Forms.Button
    Friend WithEvents ShowUplinkSchematicButton As System.Windows.Forms.Button
    Friend WithEvents ShowUplinkInstructionsButton As System.Windows.Forms.Button
    Friend WithEvents Label9 As System.Windows.Forms.Label
    ''' <summary>
    ''' One ToolTip component keeps the tip text for many controls, set per control with SetToolTip
    ''' and read back with GetToolTip. The text is stored in this component, not in the control, and
    ''' setting a control's text to an empty string removes its tip.
    ''' </summary>
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' SelectedPath stays as left by the previous ShowDialog call unless a caller sets it first.
    ''' </summary>
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    ''' <summary>
    ''' DecimalPlaces only shapes the text shown, and a Value assigned from code keeps its full
    ''' precision. With DecimalPlaces at 1, a Value of 1.25 is shown as 1.3, while Value still
    ''' returns 1.25 until the user edits the number.
    ''' </summary>
    Friend WithEvents dBFSUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents ToControlCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents ClearButton As System.Windows.Forms.Button
    ''' <summary>
    ''' Checked is True for both CheckState.Checked and CheckState.Indeterminate, so code that must
    ''' tell the middle state apart has to read CheckState. A click can reach Indeterminate only
    ''' when ThreeState is True, but code can set that state either way.
    ''' </summary>
    Friend WithEvents StartCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MinimizeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WavFileTextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents ExportSelectedButton As System.Windows.Forms.Button
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents PreconditiondBFSNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PreconditionSignalBrowseButton As System.Windows.Forms.Button
    Friend WithEvents PreconditionSignalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label59 As System.Windows.Forms.Label
    Friend WithEvents PreconditionCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' A MenuItem whose Text is a single hyphen is drawn as a separator line and gives the user
    ''' nothing to click. For other items, Click runs this item's Handles methods when the item is
    ''' chosen or when PerformClick is called on it.
    ''' </summary>
    Friend WithEvents MenuItem45 As System.Windows.Forms.MenuItem
    Friend WithEvents Label58 As System.Windows.Forms.Label
    Friend WithEvents IgnoreNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label43 As System.Windows.Forms.Label
    ''' <summary>
    ''' A DataGridTextBoxColumn shows data only when its MappingName equals the name of a column in
    ''' the bound table. A column style whose MappingName matches no column is not drawn and raises
    ''' no error, so a renamed data column drops out of the grid without notice.
    ''' </summary>
    Friend WithEvents DataGridTextBoxColumn88 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn87 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn86 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DelayCheckAllButtonButton As System.Windows.Forms.Button
    Friend WithEvents DelayCheckSelectedButton As System.Windows.Forms.Button
    Friend WithEvents DelayCheckMarkedButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox22 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem44 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem43 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem42 As System.Windows.Forms.MenuItem
    Friend WithEvents MOSCheckMarkedButton As System.Windows.Forms.Button
    Friend WithEvents MOSCheckSelectedButton As System.Windows.Forms.Button
    Friend WithEvents MOSCheckAllButton As System.Windows.Forms.Button
    Friend WithEvents GroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem41 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem40 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem39 As System.Windows.Forms.MenuItem
    Friend WithEvents MinSNUpDown As System.Windows.Forms.NumericUpDown
    ''' <summary>
    ''' Assigning a new Image to a PictureBox does not dispose the image it replaces. If code draws
    ''' a fresh Bitmap into this box each time, it has to dispose the previous one itself; otherwise
    ''' each bitmap's memory and GDI handle stay held until the garbage collector runs.
    ''' </summary>
    Friend WithEvents CrossCorrPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox20 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents EncoderCalEnterButton2 As System.Windows.Forms.Button
    ''' <summary>
    ''' AllowNull defaults to True on a DataGridBoolColumn, so a click can move a cell through
    ''' checked, unchecked and null, and the underlying value can be DBNull.Value. Under Option
    ''' Strict On, CBool of a cell holding DBNull throws InvalidCastException, so code reading these
    ''' cells has to test for DBNull first.
    ''' </summary>
    Friend WithEvents DataGridBoolColumn5 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DecoderCalEnterButton3 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalEnterButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileInputCalEnterButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileOutCalEnterButton1 As System.Windows.Forms.Button
    Friend WithEvents EncoderCalEnterButton1 As System.Windows.Forms.Button
    Friend WithEvents DecoderCalEnterButton2 As System.Windows.Forms.Button
    Friend WithEvents MobileInCalEnterButton1 As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    ''' <summary>
    ''' If a Click handler closes the form with Close, FormClosing runs first and can cancel the
    ''' close. A form shown without ShowDialog is disposed once it closes, so its controls' values
    ''' cannot be read afterwards. A form shown with ShowDialog is only hidden.
    ''' </summary>
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents DecoderCalEnterButton1 As System.Windows.Forms.Button
    ''' <summary>
    ''' This one dialog instance is reused by every caller. FileName, Filter and InitialDirectory
    ''' keep their last values between ShowDialog calls, so each caller has to set the ones it
    ''' depends on.
    ''' </summary>
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents DataGridTextBoxColumn60 As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' When the user moves the selection within one group, CheckedChanged fires twice: once on the
    ''' button losing its check and once on the button gaining it. A handler shared by several
    ''' buttons that does not test the sender's Checked does its work twice per switch.
    ''' </summary>
    Friend WithEvents CSCMWRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents CSCMWRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents CSCMWRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CSCMWRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents ShowCurvesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label55 As System.Windows.Forms.Label
    ''' <summary>
    ''' ValueChanged fires for changes made by code as well as by the user, including the clamping
    ''' done when Minimum or Maximum changes. Assigning the value Value already has raises nothing,
    ''' so a handler that writes back into this control stops only once the value it writes matches.
    ''' </summary>
    Friend WithEvents LengthUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents RetriesUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PlaySingleRadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents PlayContRadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox19 As System.Windows.Forms.GroupBox
    Friend WithEvents PlaySingleRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents PlayContRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox18 As System.Windows.Forms.GroupBox
    Friend WithEvents PlaySingleRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents PlayContRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents PlaySingleRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PlayContRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents PlayContRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PlaySingleRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents MinLevelUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents DataGridTextBoxColumn2 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents MinLevelCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridTextBoxColumn1 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Like the open dialog, this instance keeps FileName, Filter and InitialDirectory from its
    ''' previous use.
    ''' </summary>
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    ''' <summary>
    ''' Format takes a .NET format string applied to the cell value. With "0.00", a value of 3.14159
    ''' shows as 3.14 while the stored value keeps full precision. A DBNull cell shows NullText,
    ''' which is "(null)" unless it is set.
    ''' </summary>
    Friend WithEvents DataGridTextBoxColumn85 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn84 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn83 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents IncludeDUTCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridTextBoxColumn82 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents EditDUTButton As System.Windows.Forms.Button
    Friend WithEvents DataGridTextBoxColumn81 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents IncludeDetailsCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents DataGridTextBoxColumn80 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn61 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ReportAllButton As System.Windows.Forms.Button
    Friend WithEvents DataGridTextBoxColumn79 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn78 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn77 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn76 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn75 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents ReportGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridTextBoxColumn74 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn73 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn72 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridBoolColumn3 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridBoolColumn7 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridTextBoxColumn62 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn71 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn70 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn69 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn68 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn67 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn10 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn66 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn63 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn9 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn65 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn8 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn64 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridBoolColumn1 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridTextBoxColumn58 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn7 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn57 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn6 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn56 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn5 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn55 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn4 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn54 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn3 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn53 As System.Windows.Forms.DataGridTextBoxColumn
    ''' <summary>
    ''' A DataGrid applies a DataGridTableStyle only when its MappingName equals the name of the
    ''' list being shown, which for a DataTable is its TableName. With no match, the grid falls back
    ''' to a default layout that shows every column, and the GridColumnStyles of this style are
    ''' ignored.
    ''' </summary>
    Friend WithEvents DataGridTableStyle1 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTextBoxColumn52 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn51 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridBoolColumn4 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents DataGridTextBoxColumn50 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTableStyle5 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DataGridTableStyle2 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents DelayMobileloopCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' If this Text is joined with a file name, the method of joining matters. Path.Combine adds a
    ''' separator when the folder lacks one, but plain &amp; does not. "out" &amp; "a.txt" gives
    ''' outa.txt, while Path.Combine("out", "a.txt") gives out\a.txt on Windows.
    ''' </summary>
    Friend WithEvents CurvesFolderTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents CurvesBrowseButton1 As System.Windows.Forms.Button
    Friend WithEvents StoreCurvesCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label54 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents MLSubtractUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label53 As System.Windows.Forms.Label
    Friend WithEvents Label52 As System.Windows.Forms.Label
    Friend WithEvents NLSubtractUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label51 As System.Windows.Forms.Label
    Friend WithEvents Label50 As System.Windows.Forms.Label
    Friend WithEvents DLSubtractUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label49 As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents ULSubtractUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem38 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem37 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem36 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem35 As System.Windows.Forms.MenuItem
    Friend WithEvents DataGridBoolColumn6 As System.Windows.Forms.DataGridBoolColumn
    Friend WithEvents MenuItem34 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A ContextMenu can be attached to several controls. During its Popup event and its items'
    ''' Click events, SourceControl tells which control opened it. Popup runs just before the menu
    ''' appears, so items can be enabled, disabled or checked there to match the current state.
    ''' </summary>
    Friend WithEvents ResultsContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem33 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem32 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem31 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem30 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem29 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem28 As System.Windows.Forms.MenuItem
    Friend WithEvents DelayResultsContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents DataGridTextBoxColumn49 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn48 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn47 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn46 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn45 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn44 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn34 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn33 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn43 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn42 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn41 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn40 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn39 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn38 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn37 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn36 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn35 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn32 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn31 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTextBoxColumn30 As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents DataGridTableStyle4 As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents Label46 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text is a String, and Option Strict On forbids using it as a number without an explicit
    ''' conversion. Double.Parse follows the current culture, so the text 1,5 reads as 1.5 under a
    ''' culture with a decimal comma and as 15 under one that uses the comma for thousands. TryParse
    ''' returns False instead of throwing on text it cannot read.
    ''' </summary>
    Friend WithEvents SNTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ResolutionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label45 As System.Windows.Forms.Label
    ''' <summary>
    ''' The arrows and arrow keys step Value by Increment, but typed input is not snapped to it.
    ''' With Increment 5, a user can still type 7, so code cannot rely on Value being a multiple of
    ''' Increment.
    ''' </summary>
    Friend WithEvents SpeedFactorUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents DelayFSCheckBox As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' The current row, given by CurrentRowIndex, and the selected rows, tested with IsSelected,
    ''' are separate. A row can be current without being selected, and several rows can be selected
    ''' at once. Code acting on selected rows has to test each index rather than read the current
    ''' one.
    ''' </summary>
    Friend WithEvents DelayResultDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents DelayClearMarkedButton8 As System.Windows.Forms.Button
    Friend WithEvents DelayClearSelectedButton As System.Windows.Forms.Button
    Friend WithEvents DelayClearAllButton As System.Windows.Forms.Button
    Friend WithEvents DelayReportSelectedButton As System.Windows.Forms.Button
    Friend WithEvents AnlgAuxOutCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OutputGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SourceGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents TabPage7 As System.Windows.Forms.TabPage
    Friend WithEvents CSRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents MSRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents CMWRadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents CSRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents MSRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents CMWRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents CSRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents MSRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents CMWRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CMWRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents MSRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents CSRadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents ConnectionGroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' With AllowSorting at its default of True, clicking a column header re-sorts the rows shown.
    ''' A row index taken before such a click can point to a different record afterwards, so a
    ''' position has to be resolved to its row, for example through the bound view, at the moment it
    ''' is used.
    ''' </summary>
    Friend WithEvents ResultsDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A new NumericUpDown has Minimum 0 and Maximum 100. A negative level such as -20 can be held
    ''' only once Minimum has been lowered; until then, assigning it throws as described on
    ''' dBFSUpDown2.
    ''' </summary>
    Friend WithEvents NetLevelNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem4 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem7 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem26 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' A MenuItem has only one parent menu at a time, and adding an item that is already in another
    ''' menu takes it out of that menu. An entry needed both here and in another menu needs its own
    ''' item, for example one made with CloneMenu.
    ''' </summary>
    Friend WithEvents SignalContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem25 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem18 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    ''' <summary>
    ''' MenuItem.Index is the item's position among its parent's MenuItems, so inserting or removing
    ''' an item shifts the Index of every item after it. Code that picks items by Index rather than
    ''' through these fields must change whenever the menu's order does.
    ''' </summary>
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem

    ''' <summary>
    ''' A Const is substituted into every use in this assembly at compile time, so changing it takes
    ''' a rebuild and it cannot be set from configuration.
    ''' </summary>
    Const Version As String = "1.3.5"

    ''' <summary>
    ''' Positions in a DataView follow its Sort and RowFilter, not the row order of the underlying
    ''' table. An index taken from the view must not be used to index the table directly.
    ''' </summary>
    Dim SignalDataView As System.Data.DataView
    ''' <summary>
    ''' Starts as Nothing, so any comparison with it has to allow for that until a first page is
    ''' stored.
    ''' </summary>
    Dim PreviousTabPage As System.Windows.Forms.TabPage

    ''' <summary>
    ''' A String field starts as Nothing. The &amp; operator treats Nothing as empty, so "By: "
    ''' &amp; OperatorName gives "By: " before a name is set. Calling a member such as Length or
    ''' Trim on it at that point throws NullReferenceException.
    ''' </summary>
    Private OperatorName As String
    ''' <summary>
    ''' Whether this starts as Nothing or as a zeroed value depends on whether ObjectDescription is
    ''' a class or a Structure. If it is a class, its members can be read only after an instance has
    ''' been assigned here.
    ''' </summary>
    Private TestObject As ObjectDescription

    ''' <summary>
    ''' While this field is Nothing, Len(CommentText) returns 0 but CommentText.Length throws
    ''' NullReferenceException, so the two calls cannot be swapped freely.
    ''' </summary>
    Private CommentText As String
    ''' <summary>
    ''' An enum field starts at the value 0, whichever member has it, or at an unnamed 0 if no
    ''' member does.
    ''' </summary>
    Dim ChosenMode As ReportMode
    ''' <summary>
    ''' Dim at class level declares a Private field, the same access as the Private fields around
    ''' it.
    ''' </summary>
    Dim ReportDataSource As SourceMode
    ''' <summary>
    ''' An Integer field starts at 0, which is also a valid first-row index, so a 0 here cannot tell
    ''' an unset index from the first row. If a value stored here comes from a grid bound to a
    ''' DataView, it is a position in that view, not in the table.
    ''' </summary>
    Dim CurrentRowIndex As Integer
    ''' <summary>
    ''' A Boolean field starts as False until code assigns it.
    ''' </summary>
    Dim Details As Boolean
    ''' <summary>
    ''' Both names are Integer and start at 0.
    ''' </summary>
    Dim DetailsCount As Integer

    ''' <summary>
    ''' Like the other String fields, this starts as Nothing. String.IsNullOrEmpty returns True for
    ''' both Nothing and an empty string, so one test covers both a value never stored and one
    ''' stored empty.
    ''' </summary>
    Private OldClipboardProfile As String

    ''' <summary>
    ''' Components added to this container are disposed when it is disposed. It stays Nothing until
    ''' assigned, so disposal code has to check it first.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

End Class
