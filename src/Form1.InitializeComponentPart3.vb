Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.DataGridTableStyle2.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn50, Me.DataGridBoolColumn4, Me.DataGridTextBoxColumn51, Me.DataGridTextBoxColumn52, Me.DataGridTextBoxColumn53, Me.DataGridTextBoxColumn54, Me.DataGridTextBoxColumn55, Me.DataGridTextBoxColumn56, Me.DataGridTextBoxColumn57, Me.DataGridTextBoxColumn58, Me.DataGridTextBoxColumn64, Me.DataGridTextBoxColumn65, Me.DataGridTextBoxColumn66})
        Me.DataGridTableStyle2.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle2.MappingName = "Statistics"
        '
        'DataGridTextBoxColumn50
        '
        Me.DataGridTextBoxColumn50.Format = ""
        Me.DataGridTextBoxColumn50.FormatInfo = Nothing
        Me.DataGridTextBoxColumn50.HeaderText = "No."
        Me.DataGridTextBoxColumn50.MappingName = "No"
        Me.DataGridTextBoxColumn50.ReadOnly = True
        Me.DataGridTextBoxColumn50.Width = 20
        '
        'DataGridBoolColumn4
        '
        Me.DataGridBoolColumn4.AllowNull = False
        Me.DataGridBoolColumn4.FalseValue = False
        Me.DataGridBoolColumn4.HeaderText = "Sel."
        Me.DataGridBoolColumn4.MappingName = "Select"
        Me.DataGridBoolColumn4.NullValue = "False"
        Me.DataGridBoolColumn4.TrueValue = True
        Me.DataGridBoolColumn4.Width = 15
        '
        'DataGridTextBoxColumn51
        '
        Me.DataGridTextBoxColumn51.Format = ""
        Me.DataGridTextBoxColumn51.FormatInfo = Nothing
        Me.DataGridTextBoxColumn51.HeaderText = "Measurement"
        Me.DataGridTextBoxColumn51.MappingName = "Measurement"
        Me.DataGridTextBoxColumn51.ReadOnly = True
        Me.DataGridTextBoxColumn51.Width = 50
        '
        'DataGridTextBoxColumn52
        '
        Me.DataGridTextBoxColumn52.Format = ""
        Me.DataGridTextBoxColumn52.FormatInfo = Nothing
        Me.DataGridTextBoxColumn52.HeaderText = "BW"
        Me.DataGridTextBoxColumn52.MappingName = "Band"
        Me.DataGridTextBoxColumn52.ReadOnly = True
        Me.DataGridTextBoxColumn52.Width = 35
        '
        'DataGridTextBoxColumn53
        '
        Me.DataGridTextBoxColumn53.Format = ""
        Me.DataGridTextBoxColumn53.FormatInfo = Nothing
        Me.DataGridTextBoxColumn53.HeaderText = "Direction"
        Me.DataGridTextBoxColumn53.MappingName = "Direction"
        Me.DataGridTextBoxColumn53.ReadOnly = True
        Me.DataGridTextBoxColumn53.Width = 60
        '
        'DataGridTextBoxColumn54
        '
        Me.DataGridTextBoxColumn54.Format = ""
        Me.DataGridTextBoxColumn54.FormatInfo = Nothing
        Me.DataGridTextBoxColumn54.HeaderText = "Signal"
        Me.DataGridTextBoxColumn54.MappingName = "Signal"
        Me.DataGridTextBoxColumn54.ReadOnly = True
        Me.DataGridTextBoxColumn54.Width = 125
        '
        'DataGridTextBoxColumn55
        '
        Me.DataGridTextBoxColumn55.Format = "0.000"
        Me.DataGridTextBoxColumn55.FormatInfo = Nothing
        Me.DataGridTextBoxColumn55.HeaderText = "Length (s)"
        Me.DataGridTextBoxColumn55.MappingName = "Length"
        Me.DataGridTextBoxColumn55.ReadOnly = True
        Me.DataGridTextBoxColumn55.Width = 45
        '
        'DataGridTextBoxColumn56
        '
        Me.DataGridTextBoxColumn56.Format = "0.00"
        Me.DataGridTextBoxColumn56.FormatInfo = Nothing
        Me.DataGridTextBoxColumn56.HeaderText = "MOS"
        Me.DataGridTextBoxColumn56.MappingName = "MosAverage"
        Me.DataGridTextBoxColumn56.ReadOnly = True
        Me.DataGridTextBoxColumn56.Width = 40
        '
        'DataGridTextBoxColumn57
        '
        Me.DataGridTextBoxColumn57.Format = "0.00"
        Me.DataGridTextBoxColumn57.FormatInfo = Nothing
        Me.DataGridTextBoxColumn57.HeaderText = "max. MOS"
        Me.DataGridTextBoxColumn57.MappingName = "MosMax"
        Me.DataGridTextBoxColumn57.ReadOnly = True
        Me.DataGridTextBoxColumn57.Width = 40
        '
        'DataGridTextBoxColumn58
        '
        Me.DataGridTextBoxColumn58.Format = "0.00"
        Me.DataGridTextBoxColumn58.FormatInfo = Nothing
        Me.DataGridTextBoxColumn58.HeaderText = "min. MOS"
        Me.DataGridTextBoxColumn58.MappingName = "MOSMin"
        Me.DataGridTextBoxColumn58.ReadOnly = True
        Me.DataGridTextBoxColumn58.Width = 40
        '
        'DataGridTextBoxColumn64
        '
        Me.DataGridTextBoxColumn64.Format = "0"
        Me.DataGridTextBoxColumn64.FormatInfo = Nothing
        Me.DataGridTextBoxColumn64.HeaderText = "Delay (ms)"
        Me.DataGridTextBoxColumn64.MappingName = "DelayAverage"
        Me.DataGridTextBoxColumn64.ReadOnly = True
        Me.DataGridTextBoxColumn64.Width = 75
        '
        'DataGridTextBoxColumn65
        '
        Me.DataGridTextBoxColumn65.Format = "0"
        Me.DataGridTextBoxColumn65.FormatInfo = Nothing
        Me.DataGridTextBoxColumn65.HeaderText = "max. Delay (ms)"
        Me.DataGridTextBoxColumn65.MappingName = "DelayMax"
        Me.DataGridTextBoxColumn65.ReadOnly = True
        Me.DataGridTextBoxColumn65.Width = 40
        '
        'DataGridTextBoxColumn66
        '
        Me.DataGridTextBoxColumn66.Format = "0"
        Me.DataGridTextBoxColumn66.FormatInfo = Nothing
        Me.DataGridTextBoxColumn66.HeaderText = "min. Delay (ms)"
        Me.DataGridTextBoxColumn66.MappingName = "DelayMin"
        Me.DataGridTextBoxColumn66.ReadOnly = True
        Me.DataGridTextBoxColumn66.Width = 40
        '
        'DataGridTableStyle5
        '
        Me.DataGridTableStyle5.DataGrid = Me.ResultsDataGrid
        Me.DataGridTableStyle5.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn67, Me.DataGridTextBoxColumn68, Me.DataGridTextBoxColumn69, Me.DataGridTextBoxColumn70, Me.DataGridTextBoxColumn71, Me.DataGridBoolColumn7, Me.DataGridTextBoxColumn72, Me.DataGridTextBoxColumn73, Me.DataGridTextBoxColumn74, Me.DataGridTextBoxColumn75, Me.DataGridTextBoxColumn76, Me.DataGridTextBoxColumn77, Me.DataGridTextBoxColumn78, Me.DataGridTextBoxColumn79, Me.DataGridTextBoxColumn80, Me.DataGridTextBoxColumn81, Me.DataGridTextBoxColumn82, Me.DataGridTextBoxColumn83, Me.DataGridTextBoxColumn84, Me.DataGridTextBoxColumn85})
        Me.DataGridTableStyle5.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle5.MappingName = "Result"
        Me.DataGridTableStyle5.ReadOnly = True
        '
        'DataGridTextBoxColumn67
        '
        Me.DataGridTextBoxColumn67.Format = ""
        Me.DataGridTextBoxColumn67.FormatInfo = Nothing
        Me.DataGridTextBoxColumn67.HeaderText = "No."
        Me.DataGridTextBoxColumn67.MappingName = "No"
        Me.DataGridTextBoxColumn67.ReadOnly = True
        Me.DataGridTextBoxColumn67.Width = 20
        '
        'DataGridTextBoxColumn68
        '
        Me.DataGridTextBoxColumn68.Format = ""
        Me.DataGridTextBoxColumn68.FormatInfo = Nothing
        Me.DataGridTextBoxColumn68.HeaderText = "Measurement"
        Me.DataGridTextBoxColumn68.MappingName = "Measurement"
        Me.DataGridTextBoxColumn68.ReadOnly = True
        Me.DataGridTextBoxColumn68.Width = 50
        '
        'DataGridTextBoxColumn69
        '
        Me.DataGridTextBoxColumn69.Format = ""
        Me.DataGridTextBoxColumn69.FormatInfo = Nothing
        Me.DataGridTextBoxColumn69.HeaderText = "BW"
        Me.DataGridTextBoxColumn69.MappingName = "Band"
        Me.DataGridTextBoxColumn69.ReadOnly = True
        Me.DataGridTextBoxColumn69.Width = 35
        '
        'DataGridTextBoxColumn70
        '
        Me.DataGridTextBoxColumn70.Format = ""
        Me.DataGridTextBoxColumn70.FormatInfo = Nothing
        Me.DataGridTextBoxColumn70.HeaderText = "Direction"
        Me.DataGridTextBoxColumn70.MappingName = "Direction"
        Me.DataGridTextBoxColumn70.ReadOnly = True
        Me.DataGridTextBoxColumn70.Width = 60
        '
        'DataGridTextBoxColumn71
        '
        Me.DataGridTextBoxColumn71.Format = ""
        Me.DataGridTextBoxColumn71.FormatInfo = Nothing
        Me.DataGridTextBoxColumn71.HeaderText = "Signal"
        Me.DataGridTextBoxColumn71.MappingName = "Signal"
        Me.DataGridTextBoxColumn71.ReadOnly = True
        Me.DataGridTextBoxColumn71.Width = 125
        '
        'DataGridBoolColumn7
        '
        Me.DataGridBoolColumn7.AllowNull = False
        Me.DataGridBoolColumn7.FalseValue = False
        Me.DataGridBoolColumn7.HeaderText = "Norm."
        Me.DataGridBoolColumn7.MappingName = "Normalize"
        Me.DataGridBoolColumn7.NullValue = "False"
        Me.DataGridBoolColumn7.ReadOnly = True
        Me.DataGridBoolColumn7.TrueValue = True
        Me.DataGridBoolColumn7.Width = 20
        '
        'DataGridTextBoxColumn72
        '
        Me.DataGridTextBoxColumn72.Format = "0.00"
        Me.DataGridTextBoxColumn72.FormatInfo = Nothing
        Me.DataGridTextBoxColumn72.HeaderText = "MOS"
        Me.DataGridTextBoxColumn72.MappingName = "MOS"
        Me.DataGridTextBoxColumn72.ReadOnly = True
        Me.DataGridTextBoxColumn72.Width = 40
        '
        'DataGridTextBoxColumn73
        '
        Me.DataGridTextBoxColumn73.Format = "0.00"
        Me.DataGridTextBoxColumn73.FormatInfo = Nothing
        Me.DataGridTextBoxColumn73.HeaderText = "Gain (dB)"
        Me.DataGridTextBoxColumn73.MappingName = "Gain"
        Me.DataGridTextBoxColumn73.ReadOnly = True
        Me.DataGridTextBoxColumn73.Width = 40
        '
        'DataGridTextBoxColumn74
        '
        Me.DataGridTextBoxColumn74.Format = "0.000"
        Me.DataGridTextBoxColumn74.FormatInfo = Nothing
        Me.DataGridTextBoxColumn74.HeaderText = "Length (s)"
        Me.DataGridTextBoxColumn74.MappingName = "Length"
        Me.DataGridTextBoxColumn74.ReadOnly = True
        Me.DataGridTextBoxColumn74.Width = 40
        '
        'DataGridTextBoxColumn75
        '
        Me.DataGridTextBoxColumn75.Format = "0.00"
        Me.DataGridTextBoxColumn75.FormatInfo = Nothing
        Me.DataGridTextBoxColumn75.HeaderText = "Ref. L (dB)"
        Me.DataGridTextBoxColumn75.MappingName = "RefLevel"
        Me.DataGridTextBoxColumn75.ReadOnly = True
        Me.DataGridTextBoxColumn75.Width = 40
        '
        'DataGridTextBoxColumn76
        '
        Me.DataGridTextBoxColumn76.Format = "0.00"
        Me.DataGridTextBoxColumn76.FormatInfo = Nothing
        Me.DataGridTextBoxColumn76.HeaderText = "Deg. L (dB)"
        Me.DataGridTextBoxColumn76.MappingName = "DegLevel"
        Me.DataGridTextBoxColumn76.ReadOnly = True
        Me.DataGridTextBoxColumn76.Width = 40
        '
        'DataGridTextBoxColumn77
        '
        Me.DataGridTextBoxColumn77.Format = "0.00"
        Me.DataGridTextBoxColumn77.FormatInfo = Nothing
        Me.DataGridTextBoxColumn77.HeaderText = "Att. (dB)"
        Me.DataGridTextBoxColumn77.MappingName = "Attenuation"
        Me.DataGridTextBoxColumn77.ReadOnly = True
        Me.DataGridTextBoxColumn77.Width = 40
        '
        'DataGridTextBoxColumn78
        '
        Me.DataGridTextBoxColumn78.Format = "0"
        Me.DataGridTextBoxColumn78.FormatInfo = Nothing
        Me.DataGridTextBoxColumn78.HeaderText = "Delay (ms)"
        Me.DataGridTextBoxColumn78.MappingName = "AvgDelay"
        Me.DataGridTextBoxColumn78.ReadOnly = True
        Me.DataGridTextBoxColumn78.Width = 40
        '
        'DataGridTextBoxColumn79
        '
        Me.DataGridTextBoxColumn79.Format = "0.00"
        Me.DataGridTextBoxColumn79.FormatInfo = Nothing
        Me.DataGridTextBoxColumn79.HeaderText = "S/N Ref. (dB)"
        Me.DataGridTextBoxColumn79.MappingName = "SNRRef"
        Me.DataGridTextBoxColumn79.ReadOnly = True
        Me.DataGridTextBoxColumn79.Width = 40
        '
        'DataGridTextBoxColumn80
        '
        Me.DataGridTextBoxColumn80.Format = "0.00"
        Me.DataGridTextBoxColumn80.FormatInfo = Nothing
        Me.DataGridTextBoxColumn80.HeaderText = "S/N Deg. (dB)"
        Me.DataGridTextBoxColumn80.MappingName = "SNRDeg"
        Me.DataGridTextBoxColumn80.ReadOnly = True
        Me.DataGridTextBoxColumn80.Width = 40
        '
        'DataGridTextBoxColumn81
        '
        Me.DataGridTextBoxColumn81.Format = "0.000"
        Me.DataGridTextBoxColumn81.FormatInfo = Nothing
        Me.DataGridTextBoxColumn81.HeaderText = "Act. Sp. Ratio Ref."
        Me.DataGridTextBoxColumn81.MappingName = "RefSpRatio"
        Me.DataGridTextBoxColumn81.ReadOnly = True
        Me.DataGridTextBoxColumn81.Width = 40
        '
        'DataGridTextBoxColumn82
        '
        Me.DataGridTextBoxColumn82.Format = "0.000"
        Me.DataGridTextBoxColumn82.FormatInfo = Nothing
        Me.DataGridTextBoxColumn82.HeaderText = "Act. Sp. Ratio Deg."
        Me.DataGridTextBoxColumn82.MappingName = "DegSpRatio"
        Me.DataGridTextBoxColumn82.ReadOnly = True
        Me.DataGridTextBoxColumn82.Width = 40
        '
        'DataGridTextBoxColumn83
        '
        Me.DataGridTextBoxColumn83.Format = "0"
        Me.DataGridTextBoxColumn83.FormatInfo = Nothing
        Me.DataGridTextBoxColumn83.HeaderText = "min. Delay (ms)"
        Me.DataGridTextBoxColumn83.MappingName = "MinDelay"
        Me.DataGridTextBoxColumn83.ReadOnly = True
        Me.DataGridTextBoxColumn83.Width = 40
        '
        'DataGridTextBoxColumn84
        '
        Me.DataGridTextBoxColumn84.Format = "0"
        Me.DataGridTextBoxColumn84.FormatInfo = Nothing
        Me.DataGridTextBoxColumn84.HeaderText = "max. Delay (ms)"
        Me.DataGridTextBoxColumn84.MappingName = "MaxDelay"
        Me.DataGridTextBoxColumn84.ReadOnly = True
        Me.DataGridTextBoxColumn84.Width = 40
        '
        'DataGridTextBoxColumn85
        '
        Me.DataGridTextBoxColumn85.Format = ""
        Me.DataGridTextBoxColumn85.FormatInfo = Nothing
        Me.DataGridTextBoxColumn85.HeaderText = "Degraded File"
        Me.DataGridTextBoxColumn85.MappingName = "DegradedFile"
        Me.DataGridTextBoxColumn85.ReadOnly = True
        Me.DataGridTextBoxColumn85.Width = 350
        '
        'DelayResultDataGrid
        '
        Me.DelayResultDataGrid.CaptionText = "Results"
        Me.DelayResultDataGrid.ContextMenu = Me.DelayResultsContextMenu
        Me.DelayResultDataGrid.DataMember = ""
        Me.DelayResultDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DelayResultDataGrid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DelayResultDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DelayResultDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.DelayResultDataGrid.Name = "DelayResultDataGrid"
        Me.DelayResultDataGrid.Size = New System.Drawing.Size(784, 347)
        Me.DelayResultDataGrid.TabIndex = 2
        ' Mono refuses two table styles with the same (still empty) mapping name, so the names
        ' are set before the styles are added.
        Me.DataGridTableStyle4.MappingName = "DelayStatistics"
        Me.DataGridTableStyle1.MappingName = "DelayResult"
        Me.DelayResultDataGrid.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle4, Me.DataGridTableStyle1})
        Me.ToolTip1.SetToolTip(Me.DelayResultDataGrid, "List of delay results")
        '
        'DelayResultsContextMenu
        '
        Me.DelayResultsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem28, Me.MenuItem29, Me.MenuItem30, Me.MenuItem31, Me.MenuItem32, Me.MenuItem42, Me.MenuItem43, Me.MenuItem44, Me.MenuItem33, Me.MenuItem34, Me.MenuItem35, Me.MenuItem36, Me.MenuItem37, Me.MenuItem38})
        '
        'MenuItem28
        '
        Me.MenuItem28.Index = 0
        Me.MenuItem28.Text = "Select All"
        '
        'MenuItem29
        '
        Me.MenuItem29.Index = 1
        Me.MenuItem29.Text = "Deselect All"
        '
        'MenuItem30
        '
        Me.MenuItem30.Index = 2
        Me.MenuItem30.Text = "Export Results"
        '
        'MenuItem31
        '
        Me.MenuItem31.Index = 3
        Me.MenuItem31.Text = "Report Selected Results"
        '
        'MenuItem32
        '
        Me.MenuItem32.Index = 4
        Me.MenuItem32.Text = "Report All Results"
        '
        'MenuItem42
        '
        Me.MenuItem42.Index = 5
        Me.MenuItem42.Text = "Limit Check on Marked Result"
        '
        'MenuItem43
        '
        Me.MenuItem43.Index = 6
        Me.MenuItem43.Text = "Limit Check on Selected Results"
        '
        'MenuItem44
        '
        Me.MenuItem44.Index = 7
        Me.MenuItem44.Text = "Limit Check on All Results"
        '
        'MenuItem33
        '
        Me.MenuItem33.Index = 8
        Me.MenuItem33.Text = "Clear Marked Result"
        '
        'MenuItem34
        '
        Me.MenuItem34.Index = 9
        Me.MenuItem34.Text = "Clear Selected Results"
        '
        'MenuItem35
        '
        Me.MenuItem35.Index = 10
        Me.MenuItem35.Text = "Clear All Results"
        '
        'MenuItem36
        '
        Me.MenuItem36.Index = 11
        Me.MenuItem36.Text = "Save Results"
        '
        'MenuItem37
        '
        Me.MenuItem37.Index = 12
        Me.MenuItem37.Text = "Load Results"
        '
        'MenuItem38
        '
        Me.MenuItem38.Index = 13
        Me.MenuItem38.Text = "Append Results"
        '
        'DataGridTableStyle4
        '
        Me.DataGridTableStyle4.DataGrid = Me.DelayResultDataGrid
        Me.DataGridTableStyle4.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn30, Me.DataGridBoolColumn3, Me.DataGridTextBoxColumn31, Me.DataGridTextBoxColumn32, Me.DataGridTextBoxColumn88, Me.DataGridTextBoxColumn35, Me.DataGridTextBoxColumn36, Me.DataGridTextBoxColumn37, Me.DataGridTextBoxColumn38, Me.DataGridTextBoxColumn39, Me.DataGridTextBoxColumn40, Me.DataGridTextBoxColumn41, Me.DataGridTextBoxColumn42, Me.DataGridTextBoxColumn43})
        Me.DataGridTableStyle4.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle4.MappingName = "DelayStatistics"
        '
        'DataGridTextBoxColumn30
        '
        Me.DataGridTextBoxColumn30.Format = ""
        Me.DataGridTextBoxColumn30.FormatInfo = Nothing
        Me.DataGridTextBoxColumn30.HeaderText = "No."
        Me.DataGridTextBoxColumn30.MappingName = "No"
        Me.DataGridTextBoxColumn30.ReadOnly = True
        Me.DataGridTextBoxColumn30.Width = 20
        '
        'DataGridBoolColumn3
        '
        Me.DataGridBoolColumn3.AllowNull = False
        Me.DataGridBoolColumn3.FalseValue = False
        Me.DataGridBoolColumn3.HeaderText = "Sel."
        Me.DataGridBoolColumn3.MappingName = "Select"
        Me.DataGridBoolColumn3.NullValue = resources.GetObject("DataGridBoolColumn3.NullValue")
        Me.DataGridBoolColumn3.TrueValue = True
        Me.DataGridBoolColumn3.Width = 15
        '
        'DataGridTextBoxColumn31
        '
        Me.DataGridTextBoxColumn31.Format = ""
        Me.DataGridTextBoxColumn31.FormatInfo = Nothing
        Me.DataGridTextBoxColumn31.HeaderText = "Direction"
        Me.DataGridTextBoxColumn31.MappingName = "Direction"
        Me.DataGridTextBoxColumn31.ReadOnly = True
        Me.DataGridTextBoxColumn31.Width = 60
        '
        'DataGridTextBoxColumn32
        '
        Me.DataGridTextBoxColumn32.Format = ""
        Me.DataGridTextBoxColumn32.FormatInfo = Nothing
        Me.DataGridTextBoxColumn32.HeaderText = "Signal"
        Me.DataGridTextBoxColumn32.MappingName = "Signal"
        Me.DataGridTextBoxColumn32.ReadOnly = True
        Me.DataGridTextBoxColumn32.Width = 60
        '
        'DataGridTextBoxColumn88
        '
        Me.DataGridTextBoxColumn88.Format = ""
        Me.DataGridTextBoxColumn88.FormatInfo = Nothing
        Me.DataGridTextBoxColumn88.HeaderText = "Length"
        Me.DataGridTextBoxColumn88.MappingName = "Length"
        Me.DataGridTextBoxColumn88.ReadOnly = True
        Me.DataGridTextBoxColumn88.Width = 50
        '
        'DataGridTextBoxColumn35
        '
        Me.DataGridTextBoxColumn35.Format = ""
        Me.DataGridTextBoxColumn35.FormatInfo = Nothing
        Me.DataGridTextBoxColumn35.HeaderText = "Sp. F."
        Me.DataGridTextBoxColumn35.MappingName = "SpeedFactor"
        Me.DataGridTextBoxColumn35.ReadOnly = True
        Me.DataGridTextBoxColumn35.Width = 20
        '
        'DataGridTextBoxColumn36
        '
        Me.DataGridTextBoxColumn36.Format = ""
        Me.DataGridTextBoxColumn36.FormatInfo = Nothing
        Me.DataGridTextBoxColumn36.HeaderText = "Subtr. Sys. Del."
        Me.DataGridTextBoxColumn36.MappingName = "SubtractDelay"
        Me.DataGridTextBoxColumn36.ReadOnly = True
        Me.DataGridTextBoxColumn36.Width = 60
        '
        'DataGridTextBoxColumn37
        '
        Me.DataGridTextBoxColumn37.Format = "HH:mm:ss"
        Me.DataGridTextBoxColumn37.FormatInfo = Nothing
        Me.DataGridTextBoxColumn37.HeaderText = "First Test @"
        Me.DataGridTextBoxColumn37.MappingName = "StartTime"
        Me.DataGridTextBoxColumn37.ReadOnly = True
        Me.DataGridTextBoxColumn37.Width = 75
        '
        'DataGridTextBoxColumn38
        '
        Me.DataGridTextBoxColumn38.Format = "HH:mm:ss"
        Me.DataGridTextBoxColumn38.FormatInfo = Nothing
        Me.DataGridTextBoxColumn38.HeaderText = "Last Test @"
        Me.DataGridTextBoxColumn38.MappingName = "EndTime"
        Me.DataGridTextBoxColumn38.ReadOnly = True
        Me.DataGridTextBoxColumn38.Width = 75
        '
        'DataGridTextBoxColumn39
        '
        Me.DataGridTextBoxColumn39.Format = "0.000"
        Me.DataGridTextBoxColumn39.FormatInfo = Nothing
        Me.DataGridTextBoxColumn39.HeaderText = "Avg. Delay (ms)"
        Me.DataGridTextBoxColumn39.MappingName = "DelayAverage"
        Me.DataGridTextBoxColumn39.ReadOnly = True
        Me.DataGridTextBoxColumn39.Width = 60
        '
        'DataGridTextBoxColumn40
        '
        Me.DataGridTextBoxColumn40.Format = "0.000"
        Me.DataGridTextBoxColumn40.FormatInfo = Nothing
        Me.DataGridTextBoxColumn40.HeaderText = "Max. Delay (ms)"
        Me.DataGridTextBoxColumn40.MappingName = "DelayMax"
        Me.DataGridTextBoxColumn40.ReadOnly = True
        Me.DataGridTextBoxColumn40.Width = 60
        '
        'DataGridTextBoxColumn41
        '
        Me.DataGridTextBoxColumn41.Format = "0.000"
        Me.DataGridTextBoxColumn41.FormatInfo = Nothing
        Me.DataGridTextBoxColumn41.HeaderText = "Min. Delay (ms)"
        Me.DataGridTextBoxColumn41.MappingName = "DelayMin"
        Me.DataGridTextBoxColumn41.ReadOnly = True
        Me.DataGridTextBoxColumn41.Width = 60
        '
        'DataGridTextBoxColumn42
        '
        Me.DataGridTextBoxColumn42.Format = "0.000"
        Me.DataGridTextBoxColumn42.FormatInfo = Nothing
        Me.DataGridTextBoxColumn42.HeaderText = "Max. SN"
        Me.DataGridTextBoxColumn42.MappingName = "SNMax"
        Me.DataGridTextBoxColumn42.ReadOnly = True
        Me.DataGridTextBoxColumn42.Width = 50
        '
        'DataGridTextBoxColumn43
        '
        Me.DataGridTextBoxColumn43.Format = "0.000"
        Me.DataGridTextBoxColumn43.FormatInfo = Nothing
        Me.DataGridTextBoxColumn43.HeaderText = "Min. SN"
        Me.DataGridTextBoxColumn43.MappingName = "SNMin"
        Me.DataGridTextBoxColumn43.ReadOnly = True
        Me.DataGridTextBoxColumn43.Width = 50
        '
        'DataGridTableStyle1
        '
        Me.DataGridTableStyle1.DataGrid = Me.DelayResultDataGrid
        Me.DataGridTableStyle1.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.DataGridTextBoxColumn33, Me.DataGridTextBoxColumn34, Me.DataGridTextBoxColumn44, Me.DataGridTextBoxColumn86, Me.DataGridTextBoxColumn45, Me.DataGridTextBoxColumn46, Me.DataGridTextBoxColumn47, Me.DataGridTextBoxColumn48, Me.DataGridTextBoxColumn49, Me.DataGridTextBoxColumn87})
        Me.DataGridTableStyle1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGridTableStyle1.MappingName = "DelayResult"
        Me.DataGridTableStyle1.ReadOnly = True
        '
        'DataGridTextBoxColumn33
        '
        Me.DataGridTextBoxColumn33.Format = ""
        Me.DataGridTextBoxColumn33.FormatInfo = Nothing
        Me.DataGridTextBoxColumn33.HeaderText = "No."
        Me.DataGridTextBoxColumn33.MappingName = "No"
        Me.DataGridTextBoxColumn33.Width = 20
        '
        'DataGridTextBoxColumn34
        '
        Me.DataGridTextBoxColumn34.Format = ""
        Me.DataGridTextBoxColumn34.FormatInfo = Nothing
        Me.DataGridTextBoxColumn34.HeaderText = "Direction"
        Me.DataGridTextBoxColumn34.MappingName = "Direction"
        Me.DataGridTextBoxColumn34.Width = 60
        '
        'DataGridTextBoxColumn44
        '
        Me.DataGridTextBoxColumn44.Format = ""
        Me.DataGridTextBoxColumn44.FormatInfo = Nothing
        Me.DataGridTextBoxColumn44.HeaderText = "Signal"
        Me.DataGridTextBoxColumn44.MappingName = "Signal"
        Me.DataGridTextBoxColumn44.Width = 60
        '
        'DataGridTextBoxColumn86
        '
        Me.DataGridTextBoxColumn86.Format = ""
        Me.DataGridTextBoxColumn86.FormatInfo = Nothing
        Me.DataGridTextBoxColumn86.HeaderText = "Length"
        Me.DataGridTextBoxColumn86.MappingName = "Length"
        Me.DataGridTextBoxColumn86.ReadOnly = True
        Me.DataGridTextBoxColumn86.Width = 50
        '
        'DataGridTextBoxColumn45
        '
        Me.DataGridTextBoxColumn45.Format = ""
        Me.DataGridTextBoxColumn45.FormatInfo = Nothing
        Me.DataGridTextBoxColumn45.HeaderText = "Sp. F."
        Me.DataGridTextBoxColumn45.MappingName = "SpeedFactor"
        Me.DataGridTextBoxColumn45.Width = 20
        '
        'DataGridTextBoxColumn46
        '
        Me.DataGridTextBoxColumn46.Format = "HH:mm:ss"
        Me.DataGridTextBoxColumn46.FormatInfo = Nothing
        Me.DataGridTextBoxColumn46.HeaderText = "Test Time"
        Me.DataGridTextBoxColumn46.MappingName = "Time"
        Me.DataGridTextBoxColumn46.Width = 75
        '
        'DataGridTextBoxColumn47
        '
        Me.DataGridTextBoxColumn47.Format = "0.000"
        Me.DataGridTextBoxColumn47.FormatInfo = Nothing
        Me.DataGridTextBoxColumn47.HeaderText = "Delay (ms)"
        Me.DataGridTextBoxColumn47.MappingName = "Delay"
        Me.DataGridTextBoxColumn47.Width = 60
        '
        'DataGridTextBoxColumn48
        '
        Me.DataGridTextBoxColumn48.Format = "0.000"
        Me.DataGridTextBoxColumn48.FormatInfo = Nothing
        Me.DataGridTextBoxColumn48.HeaderText = "SN"
        Me.DataGridTextBoxColumn48.MappingName = "SignalToNoise"
        Me.DataGridTextBoxColumn48.Width = 50
        '
        'DataGridTextBoxColumn49
        '
        Me.DataGridTextBoxColumn49.Format = ""
        Me.DataGridTextBoxColumn49.FormatInfo = Nothing
        Me.DataGridTextBoxColumn49.HeaderText = "Curve File Name"
        Me.DataGridTextBoxColumn49.MappingName = "CrossCorrelationFile"
        Me.DataGridTextBoxColumn49.Width = 300
        '
        'DataGridTextBoxColumn87
        '
        Me.DataGridTextBoxColumn87.Format = "0.0"
        Me.DataGridTextBoxColumn87.FormatInfo = Nothing
        Me.DataGridTextBoxColumn87.HeaderText = "Time"
        Me.DataGridTextBoxColumn87.MappingName = "ElapsedTime"
        Me.DataGridTextBoxColumn87.ReadOnly = True
        Me.DataGridTextBoxColumn87.Width = 75
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(144, 8)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.Size = New System.Drawing.Size(120, 23)
        Me.ExportButton.TabIndex = 0
        Me.ExportButton.Text = "Export All"
        Me.ToolTip1.SetToolTip(Me.ExportButton, "Save results table to ASCII file")
        '
        'IncludeOperatorCheckBox
        '
        Me.IncludeOperatorCheckBox.Location = New System.Drawing.Point(152, 16)
        Me.IncludeOperatorCheckBox.Name = "IncludeOperatorCheckBox"
        Me.IncludeOperatorCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.IncludeOperatorCheckBox.TabIndex = 2
        Me.IncludeOperatorCheckBox.Text = "Operator"
        Me.ToolTip1.SetToolTip(Me.IncludeOperatorCheckBox, "Print operator name in report")
        '
        'EditOperatorButton
        '
        Me.EditOperatorButton.Location = New System.Drawing.Point(224, 16)
        Me.EditOperatorButton.Name = "EditOperatorButton"
        Me.EditOperatorButton.Size = New System.Drawing.Size(64, 23)
        Me.EditOperatorButton.TabIndex = 3
        Me.EditOperatorButton.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.EditOperatorButton, "Edit operator name")
        '
        'PreviewCheckBox
        '
        Me.PreviewCheckBox.Location = New System.Drawing.Point(448, 16)
        Me.PreviewCheckBox.Name = "PreviewCheckBox"
        Me.PreviewCheckBox.Size = New System.Drawing.Size(72, 24)
        Me.PreviewCheckBox.TabIndex = 6
        Me.PreviewCheckBox.Text = "Preview"
        Me.ToolTip1.SetToolTip(Me.PreviewCheckBox, "Show preview of report")
        '
        'IncludeCommentCheckBox
        '
        Me.IncludeCommentCheckBox.Location = New System.Drawing.Point(80, 16)
        Me.IncludeCommentCheckBox.Name = "IncludeCommentCheckBox"
        Me.IncludeCommentCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.IncludeCommentCheckBox.TabIndex = 1
        Me.IncludeCommentCheckBox.Text = "Commt."
        Me.ToolTip1.SetToolTip(Me.IncludeCommentCheckBox, "Print comment in report")
        '
        'ReportAllButton
        '
        Me.ReportAllButton.Location = New System.Drawing.Point(656, 16)
        Me.ReportAllButton.Name = "ReportAllButton"
        Me.ReportAllButton.Size = New System.Drawing.Size(120, 23)
        Me.ReportAllButton.TabIndex = 8
        Me.ReportAllButton.Text = "Report All"
        Me.ToolTip1.SetToolTip(Me.ReportAllButton, "Start preview or print of report for all results")
        '
        'IncludeDetailsCheckBox
        '
        Me.IncludeDetailsCheckBox.Location = New System.Drawing.Point(11, 16)
        Me.IncludeDetailsCheckBox.Name = "IncludeDetailsCheckBox"
        Me.IncludeDetailsCheckBox.Size = New System.Drawing.Size(69, 24)
        Me.IncludeDetailsCheckBox.TabIndex = 0
        Me.IncludeDetailsCheckBox.Text = "Details"
        Me.ToolTip1.SetToolTip(Me.IncludeDetailsCheckBox, "Print all detailed results in report")
        '
        'EditDUTButton
        '
        Me.EditDUTButton.Location = New System.Drawing.Point(376, 16)
        Me.EditDUTButton.Name = "EditDUTButton"
        Me.EditDUTButton.Size = New System.Drawing.Size(64, 23)
        Me.EditDUTButton.TabIndex = 5
        Me.EditDUTButton.Text = "Edit"
        Me.ToolTip1.SetToolTip(Me.EditDUTButton, "Edit information about device under test")
        '
        'IncludeDUTCheckBox
        '
        Me.IncludeDUTCheckBox.Location = New System.Drawing.Point(296, 16)
        Me.IncludeDUTCheckBox.Name = "IncludeDUTCheckBox"
        Me.IncludeDUTCheckBox.Size = New System.Drawing.Size(80, 24)
        Me.IncludeDUTCheckBox.TabIndex = 4
        Me.IncludeDUTCheckBox.Text = "DUT Info"
        Me.ToolTip1.SetToolTip(Me.IncludeDUTCheckBox, "Print information about device under test in report")
        '
        'ReportSelectedButton
        '
        Me.ReportSelectedButton.Location = New System.Drawing.Point(520, 16)
        Me.ReportSelectedButton.Name = "ReportSelectedButton"
        Me.ReportSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.ReportSelectedButton.TabIndex = 7
        Me.ReportSelectedButton.Text = "Report Selected"
        Me.ToolTip1.SetToolTip(Me.ReportSelectedButton, "Start preview or print of report for selected results")
        '
        'ClearAllButton
        '
        Me.ClearAllButton.Location = New System.Drawing.Point(656, 8)
        Me.ClearAllButton.Name = "ClearAllButton"
        Me.ClearAllButton.Size = New System.Drawing.Size(120, 23)
        Me.ClearAllButton.TabIndex = 3
        Me.ClearAllButton.Text = "Clear All Results"
        Me.ToolTip1.SetToolTip(Me.ClearAllButton, "Delete all results")
        '
        'ClearSelectedButton
        '
        Me.ClearSelectedButton.Location = New System.Drawing.Point(520, 8)
        Me.ClearSelectedButton.Name = "ClearSelectedButton"
        Me.ClearSelectedButton.Size = New System.Drawing.Size(120, 23)
        Me.ClearSelectedButton.TabIndex = 2
        Me.ClearSelectedButton.Text = "Clear Selected "
        Me.ToolTip1.SetToolTip(Me.ClearSelectedButton, "Remove selected results from table")
        '
        'ClearMarkedButton
        '
        Me.ClearMarkedButton.Location = New System.Drawing.Point(384, 8)
        Me.ClearMarkedButton.Name = "ClearMarkedButton"
        Me.ClearMarkedButton.Size = New System.Drawing.Size(120, 23)
        Me.ClearMarkedButton.TabIndex = 1
        Me.ClearMarkedButton.Text = "Clear Marked"
        Me.ToolTip1.SetToolTip(Me.ClearMarkedButton, "Remove highlighted result from table")
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.StoreCheckBox)
        Me.GroupBox2.Controls.Add(Me.DegradedBrowseButton)
        Me.GroupBox2.Controls.Add(Me.DegradedFolderTextBox)
        Me.GroupBox2.Location = New System.Drawing.Point(200, 136)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(448, 56)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Store Degraded Signals"
        Me.ToolTip1.SetToolTip(Me.GroupBox2, "Folder for storing degraded signal files")
        '
        'StoreCheckBox
        '
        Me.StoreCheckBox.Location = New System.Drawing.Point(8, 24)
        Me.StoreCheckBox.Name = "StoreCheckBox"
        Me.StoreCheckBox.Size = New System.Drawing.Size(72, 24)
        Me.StoreCheckBox.TabIndex = 0
        Me.StoreCheckBox.Text = "Store to"
        '
        'DegradedBrowseButton
        '
        Me.DegradedBrowseButton.Location = New System.Drawing.Point(360, 24)
        Me.DegradedBrowseButton.Name = "DegradedBrowseButton"
        Me.DegradedBrowseButton.TabIndex = 2
        Me.DegradedBrowseButton.Text = "Browse"
        '
        'DegradedFolderTextBox
        '
        Me.DegradedFolderTextBox.Location = New System.Drawing.Point(88, 24)
        Me.DegradedFolderTextBox.Name = "DegradedFolderTextBox"
        Me.DegradedFolderTextBox.Size = New System.Drawing.Size(264, 21)
        Me.DegradedFolderTextBox.TabIndex = 1
        Me.DegradedFolderTextBox.Text = LocalRoot("D:\UPV\Degraded")
        '
        'WeightingGroupBox
        '
        Me.WeightingGroupBox.Controls.Add(Me.EqualWeightRadioButton)
        Me.WeightingGroupBox.Controls.Add(Me.LengthWeightRadioButton)
        Me.WeightingGroupBox.Location = New System.Drawing.Point(8, 136)
        Me.WeightingGroupBox.Name = "WeightingGroupBox"
        Me.WeightingGroupBox.Size = New System.Drawing.Size(184, 56)
        Me.WeightingGroupBox.TabIndex = 6
        Me.WeightingGroupBox.TabStop = False
        Me.WeightingGroupBox.Text = "Test Signal MOS Weighting"
        Me.ToolTip1.SetToolTip(Me.WeightingGroupBox, "Weighting for averaging between different signals")
        '
        'EqualWeightRadioButton
        '
        Me.EqualWeightRadioButton.Checked = True
        Me.EqualWeightRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.EqualWeightRadioButton.Name = "EqualWeightRadioButton"
        Me.EqualWeightRadioButton.Size = New System.Drawing.Size(56, 24)
        Me.EqualWeightRadioButton.TabIndex = 0
        Me.EqualWeightRadioButton.TabStop = True
        Me.EqualWeightRadioButton.Text = "Equal"
        '
        'LengthWeightRadioButton
        '
        Me.LengthWeightRadioButton.Location = New System.Drawing.Point(72, 24)
        Me.LengthWeightRadioButton.Name = "LengthWeightRadioButton"
        Me.LengthWeightRadioButton.TabIndex = 1
        Me.LengthWeightRadioButton.Text = "Acc. to length"
        '
        'NormalizationGroupBox
        '
        Me.NormalizationGroupBox.Controls.Add(Me.AutoGainRadioButton)
        Me.NormalizationGroupBox.Controls.Add(Me.NormalizeEachRadioButton)
        Me.NormalizationGroupBox.Controls.Add(Me.NormalizeOnceRadioButton)
        Me.NormalizationGroupBox.Location = New System.Drawing.Point(8, 72)
        Me.NormalizationGroupBox.Name = "NormalizationGroupBox"
        Me.NormalizationGroupBox.Size = New System.Drawing.Size(400, 56)
        Me.NormalizationGroupBox.TabIndex = 5
        Me.NormalizationGroupBox.TabStop = False
        Me.NormalizationGroupBox.Text = "Normalization (POLQA only, PESQ is always normalized)"
        Me.ToolTip1.SetToolTip(Me.NormalizationGroupBox, "Method for amplitude normalization of degraded signal")
        '
        'AutoGainRadioButton
        '
        Me.AutoGainRadioButton.Checked = True
        Me.AutoGainRadioButton.Location = New System.Drawing.Point(288, 24)
        Me.AutoGainRadioButton.Name = "AutoGainRadioButton"
        Me.AutoGainRadioButton.TabIndex = 3
        Me.AutoGainRadioButton.TabStop = True
        Me.AutoGainRadioButton.Text = "use Auto Gain"
        '
        'NormalizeEachRadioButton
        '
        Me.NormalizeEachRadioButton.Location = New System.Drawing.Point(152, 24)
        Me.NormalizeEachRadioButton.Name = "NormalizeEachRadioButton"
        Me.NormalizeEachRadioButton.Size = New System.Drawing.Size(120, 24)
        Me.NormalizeEachRadioButton.TabIndex = 2
        Me.NormalizeEachRadioButton.Text = "for each test run"
        '
        'NormalizeOnceRadioButton
        '
        Me.NormalizeOnceRadioButton.Location = New System.Drawing.Point(8, 24)
        Me.NormalizeOnceRadioButton.Name = "NormalizeOnceRadioButton"
        Me.NormalizeOnceRadioButton.Size = New System.Drawing.Size(136, 24)
        Me.NormalizeOnceRadioButton.TabIndex = 1
        Me.NormalizeOnceRadioButton.Text = "once per test signal"
        '
        'TestRepetitionGroupBox
        '
        Me.TestRepetitionGroupBox.Controls.Add(Me.IgnoreLowestNumericUpDown)
        Me.TestRepetitionGroupBox.Controls.Add(Me.Label5)
        Me.TestRepetitionGroupBox.Controls.Add(Me.IgnoreHighestNumericUpDown)
        Me.TestRepetitionGroupBox.Controls.Add(Me.Label4)
        Me.TestRepetitionGroupBox.Controls.Add(Me.RepetitionNumericUpDown)
        Me.TestRepetitionGroupBox.Controls.Add(Me.Label1)
        Me.TestRepetitionGroupBox.Controls.Add(Me.Label18)
        Me.TestRepetitionGroupBox.Location = New System.Drawing.Point(152, 8)
        Me.TestRepetitionGroupBox.Name = "TestRepetitionGroupBox"
        Me.TestRepetitionGroupBox.Size = New System.Drawing.Size(496, 56)
        Me.TestRepetitionGroupBox.TabIndex = 4
        Me.TestRepetitionGroupBox.TabStop = False
        Me.TestRepetitionGroupBox.Text = "Test Repetitions"
        Me.ToolTip1.SetToolTip(Me.TestRepetitionGroupBox, "Number of tests for each signal")
        '
        'IgnoreLowestNumericUpDown
        '
        Me.IgnoreLowestNumericUpDown.Location = New System.Drawing.Point(352, 24)
        Me.IgnoreLowestNumericUpDown.Name = "IgnoreLowestNumericUpDown"
        Me.IgnoreLowestNumericUpDown.Size = New System.Drawing.Size(48, 21)
        Me.IgnoreLowestNumericUpDown.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(280, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(72, 23)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "highest and"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'IgnoreHighestNumericUpDown
        '
        Me.IgnoreHighestNumericUpDown.Location = New System.Drawing.Point(232, 24)
        Me.IgnoreHighestNumericUpDown.Name = "IgnoreHighestNumericUpDown"
        Me.IgnoreHighestNumericUpDown.Size = New System.Drawing.Size(48, 21)
        Me.IgnoreHighestNumericUpDown.TabIndex = 3
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(184, 24)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 23)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Ignore"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'RepetitionNumericUpDown
        '
        Me.RepetitionNumericUpDown.Location = New System.Drawing.Point(120, 24)
        Me.RepetitionNumericUpDown.Name = "RepetitionNumericUpDown"
        Me.RepetitionNumericUpDown.Size = New System.Drawing.Size(48, 21)
        Me.RepetitionNumericUpDown.TabIndex = 1
        Me.RepetitionNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Repet. per signal:"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(400, 24)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(88, 23)
        Me.Label18.TabIndex = 6
        Me.Label18.Text = "lowest scores"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MobileLoopCheckBox
        '
        Me.MobileLoopCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.MobileLoopCheckBox.Location = New System.Drawing.Point(440, 8)
        Me.MobileLoopCheckBox.Name = "MobileLoopCheckBox"
        Me.MobileLoopCheckBox.Size = New System.Drawing.Size(192, 24)
        Me.MobileLoopCheckBox.TabIndex = 3
        Me.MobileLoopCheckBox.Text = "Loopback on Mobile Side"
        Me.ToolTip1.SetToolTip(Me.MobileLoopCheckBox, "Run specified tests for loopback in the mobile")
        '
        'NetLoopCheckBox
        '
        Me.NetLoopCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.NetLoopCheckBox.Location = New System.Drawing.Point(232, 8)
        Me.NetLoopCheckBox.Name = "NetLoopCheckBox"
        Me.NetLoopCheckBox.Size = New System.Drawing.Size(176, 24)
        Me.NetLoopCheckBox.TabIndex = 2
        Me.NetLoopCheckBox.Text = "Loopback on Network Side"
        Me.ToolTip1.SetToolTip(Me.NetLoopCheckBox, "Run specified tests for loopback in the network simulator")
        '
        'DownlinkCheckBox
        '
        Me.DownlinkCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.DownlinkCheckBox.Location = New System.Drawing.Point(120, 8)
        Me.DownlinkCheckBox.Name = "DownlinkCheckBox"
        Me.DownlinkCheckBox.TabIndex = 1
        Me.DownlinkCheckBox.Text = "Downlink"
        Me.ToolTip1.SetToolTip(Me.DownlinkCheckBox, "Run specified tests for downlink")
        '
        'UplinkCheckBox
        '
        Me.UplinkCheckBox.BackColor = System.Drawing.Color.Transparent
        Me.UplinkCheckBox.Location = New System.Drawing.Point(8, 8)
        Me.UplinkCheckBox.Name = "UplinkCheckBox"
        Me.UplinkCheckBox.TabIndex = 0
        Me.UplinkCheckBox.Text = "Uplink"
        Me.ToolTip1.SetToolTip(Me.UplinkCheckBox, "Run specified tests for uplink")
        '
        'MarkedButton
        '
        Me.MarkedButton.Location = New System.Drawing.Point(368, 4)
        Me.MarkedButton.Name = "MarkedButton"
        Me.MarkedButton.Size = New System.Drawing.Size(88, 23)
        Me.MarkedButton.TabIndex = 19
        Me.MarkedButton.Text = "Run Marked"
        Me.ToolTip1.SetToolTip(Me.MarkedButton, "Run specified number of tests with highlighted signal")
        '
        'AllButton
        '
        Me.AllButton.Location = New System.Drawing.Point(560, 4)
        Me.AllButton.Name = "AllButton"
        Me.AllButton.Size = New System.Drawing.Size(80, 23)
        Me.AllButton.TabIndex = 21
        Me.AllButton.Text = "Run All"
        '
    End Sub

#End Region

End Class
