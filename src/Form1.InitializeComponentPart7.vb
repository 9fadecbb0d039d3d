Option Strict Off
Option Explicit On 
Imports System.IO

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart7()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.DataGridBoolColumn1.MappingName = "Select"
        Me.DataGridBoolColumn1.NullValue = resources.GetObject("DataGridBoolColumn1.NullValue")
        Me.DataGridBoolColumn1.TrueValue = True
        Me.DataGridBoolColumn1.Width = 15
        Me.DataGridTextBoxColumn2.Format = ""
        Me.DataGridTextBoxColumn2.FormatInfo = Nothing
        Me.DataGridTextBoxColumn2.HeaderText = "Meas."
        Me.DataGridTextBoxColumn2.MappingName = "Measurement"
        Me.DataGridTextBoxColumn2.ReadOnly = True
        Me.DataGridTextBoxColumn2.Width = 40
        Me.DataGridTextBoxColumn3.Format = ""
        Me.DataGridTextBoxColumn3.FormatInfo = Nothing
        Me.DataGridTextBoxColumn3.HeaderText = "Direct."
        Me.DataGridTextBoxColumn3.MappingName = "Direction"
        Me.DataGridTextBoxColumn3.ReadOnly = True
        Me.DataGridTextBoxColumn3.Width = 60
        Me.DataGridTextBoxColumn4.Format = ""
        Me.DataGridTextBoxColumn4.FormatInfo = Nothing
        Me.DataGridTextBoxColumn4.HeaderText = "Signal"
        Me.DataGridTextBoxColumn4.MappingName = "Signal"
        Me.DataGridTextBoxColumn4.ReadOnly = True
        Me.DataGridTextBoxColumn4.Width = 125
        Me.DataGridTextBoxColumn5.Format = "0.000"
        Me.DataGridTextBoxColumn5.FormatInfo = Nothing
        Me.DataGridTextBoxColumn5.HeaderText = "Length (s)"
        Me.DataGridTextBoxColumn5.MappingName = "Length"
        Me.DataGridTextBoxColumn5.ReadOnly = True
        Me.DataGridTextBoxColumn5.Width = 50
        Me.DataGridTextBoxColumn6.Format = "0.00"
        Me.DataGridTextBoxColumn6.FormatInfo = Nothing
        Me.DataGridTextBoxColumn6.HeaderText = "MOS"
        Me.DataGridTextBoxColumn6.MappingName = "MOSAverage"
        Me.DataGridTextBoxColumn6.ReadOnly = True
        Me.DataGridTextBoxColumn6.Width = 40
        Me.DataGridTextBoxColumn7.Format = ""
        Me.DataGridTextBoxColumn7.FormatInfo = Nothing
        Me.DataGridTextBoxColumn7.HeaderText = "Max. MOS"
        Me.DataGridTextBoxColumn7.MappingName = "MOSMax"
        Me.DataGridTextBoxColumn7.ReadOnly = True
        Me.DataGridTextBoxColumn7.Width = 40
        Me.DataGridTextBoxColumn8.Format = "0.00"
        Me.DataGridTextBoxColumn8.FormatInfo = Nothing
        Me.DataGridTextBoxColumn8.HeaderText = "Min. MOS"
        Me.DataGridTextBoxColumn8.MappingName = "MOSMin"
        Me.DataGridTextBoxColumn8.ReadOnly = True
        Me.DataGridTextBoxColumn8.Width = 40
        Me.DataGridTextBoxColumn9.Format = "0"
        Me.DataGridTextBoxColumn9.FormatInfo = Nothing
        Me.DataGridTextBoxColumn9.HeaderText = "Del. (ms)"
        Me.DataGridTextBoxColumn9.MappingName = "DelayAverage"
        Me.DataGridTextBoxColumn9.ReadOnly = True
        Me.DataGridTextBoxColumn9.Width = 45
        Me.DataGridTextBoxColumn10.Format = "0"
        Me.DataGridTextBoxColumn10.FormatInfo = Nothing
        Me.DataGridTextBoxColumn10.HeaderText = "Max. Del. (ms)"
        Me.DataGridTextBoxColumn10.MappingName = "DelayMax"
        Me.DataGridTextBoxColumn10.ReadOnly = True
        Me.DataGridTextBoxColumn10.Width = 45
        Me.DataGridTextBoxColumn11.Format = "0"
        Me.DataGridTextBoxColumn11.FormatInfo = Nothing
        Me.DataGridTextBoxColumn11.HeaderText = "Min. Del. (ms)"
        Me.DataGridTextBoxColumn11.MappingName = "DelayMin"
        Me.DataGridTextBoxColumn11.ReadOnly = True
        Me.DataGridTextBoxColumn11.Width = 45
        Me.DataGridTextBoxColumn12.Format = ""
        Me.DataGridTextBoxColumn12.FormatInfo = Nothing
        Me.DataGridTextBoxColumn12.HeaderText = "No."
        Me.DataGridTextBoxColumn12.MappingName = "No"
        Me.DataGridTextBoxColumn12.ReadOnly = True
        Me.DataGridTextBoxColumn12.Width = 25
        Me.DataGridTextBoxColumn13.Format = ""
        Me.DataGridTextBoxColumn13.FormatInfo = Nothing
        Me.DataGridTextBoxColumn13.HeaderText = "Meas."
        Me.DataGridTextBoxColumn13.MappingName = "Measurement"
        Me.DataGridTextBoxColumn13.ReadOnly = True
        Me.DataGridTextBoxColumn13.Width = 40
        Me.DataGridTextBoxColumn14.Format = ""
        Me.DataGridTextBoxColumn14.FormatInfo = Nothing
        Me.DataGridTextBoxColumn14.HeaderText = "Direction"
        Me.DataGridTextBoxColumn14.MappingName = "Direction"
        Me.DataGridTextBoxColumn14.ReadOnly = True
        Me.DataGridTextBoxColumn14.Width = 60
        Me.DataGridTextBoxColumn15.Format = ""
        Me.DataGridTextBoxColumn15.FormatInfo = Nothing
        Me.DataGridTextBoxColumn15.HeaderText = "Signal"
        Me.DataGridTextBoxColumn15.MappingName = "Signal"
        Me.DataGridTextBoxColumn15.ReadOnly = True
        Me.DataGridTextBoxColumn15.Width = 125
        Me.DataGridBoolColumn2.AllowNull = False
        Me.DataGridBoolColumn2.FalseValue = False
        Me.DataGridBoolColumn2.HeaderText = "Normalize"
        Me.DataGridBoolColumn2.MappingName = "Normalize"
        Me.DataGridBoolColumn2.NullValue = resources.GetObject("DataGridBoolColumn2.NullValue")
        Me.DataGridBoolColumn2.ReadOnly = True
        Me.DataGridBoolColumn2.TrueValue = True
        Me.DataGridBoolColumn2.Width = 15
        Me.DataGridTextBoxColumn16.Format = "0.00"
        Me.DataGridTextBoxColumn16.FormatInfo = Nothing
        Me.DataGridTextBoxColumn16.HeaderText = "MOS"
        Me.DataGridTextBoxColumn16.MappingName = "MOS"
        Me.DataGridTextBoxColumn16.ReadOnly = True
        Me.DataGridTextBoxColumn16.Width = 40
        Me.DataGridTextBoxColumn18.Format = "0.000"
        Me.DataGridTextBoxColumn18.FormatInfo = Nothing
        Me.DataGridTextBoxColumn18.HeaderText = "Length (s)"
        Me.DataGridTextBoxColumn18.MappingName = "Length"
        Me.DataGridTextBoxColumn18.ReadOnly = True
        Me.DataGridTextBoxColumn18.Width = 50
        Me.DataGridTextBoxColumn19.Format = "0.00"
        Me.DataGridTextBoxColumn19.FormatInfo = Nothing
        Me.DataGridTextBoxColumn19.HeaderText = "Ref. L (dB)"
        Me.DataGridTextBoxColumn19.MappingName = "RefLevel"
        Me.DataGridTextBoxColumn19.ReadOnly = True
        Me.DataGridTextBoxColumn19.Width = 45
        Me.DataGridTextBoxColumn20.Format = "0.00"
        Me.DataGridTextBoxColumn20.FormatInfo = Nothing
        Me.DataGridTextBoxColumn20.HeaderText = "Deg. L (dB)"
        Me.DataGridTextBoxColumn20.MappingName = "DegLevel"
        Me.DataGridTextBoxColumn20.ReadOnly = True
        Me.DataGridTextBoxColumn20.Width = 45
        Me.DataGridTextBoxColumn22.Format = "0"
        Me.DataGridTextBoxColumn22.FormatInfo = Nothing
        Me.DataGridTextBoxColumn22.HeaderText = "Del. (ms)"
        Me.DataGridTextBoxColumn22.MappingName = "AvgDelay"
        Me.DataGridTextBoxColumn22.ReadOnly = True
        Me.DataGridTextBoxColumn22.Width = 50
        Me.DataGridTextBoxColumn27.Format = "0"
        Me.DataGridTextBoxColumn27.FormatInfo = Nothing
        Me.DataGridTextBoxColumn27.HeaderText = "Min. Del. (ms)"
        Me.DataGridTextBoxColumn27.MappingName = "MinDelay"
        Me.DataGridTextBoxColumn27.ReadOnly = True
        Me.DataGridTextBoxColumn27.Width = 50
        Me.DataGridTextBoxColumn28.Format = "0"
        Me.DataGridTextBoxColumn28.FormatInfo = Nothing
        Me.DataGridTextBoxColumn28.HeaderText = "Max. Del. (ms)"
        Me.DataGridTextBoxColumn28.MappingName = "MaxDelay"
        Me.DataGridTextBoxColumn28.ReadOnly = True
        Me.DataGridTextBoxColumn28.Width = 50
        Me.DataGridTextBoxColumn17.Format = "0.00"
        Me.DataGridTextBoxColumn17.FormatInfo = Nothing
        Me.DataGridTextBoxColumn17.HeaderText = "Gain (dB)"
        Me.DataGridTextBoxColumn17.MappingName = "Gain"
        Me.DataGridTextBoxColumn17.ReadOnly = True
        Me.DataGridTextBoxColumn17.Width = 45
        Me.DataGridTextBoxColumn21.Format = "0.00"
        Me.DataGridTextBoxColumn21.FormatInfo = Nothing
        Me.DataGridTextBoxColumn21.HeaderText = "Att. (dB)"
        Me.DataGridTextBoxColumn21.MappingName = "Attenuation"
        Me.DataGridTextBoxColumn21.Width = 45
        Me.DataGridTextBoxColumn23.Format = "0.00"
        Me.DataGridTextBoxColumn23.FormatInfo = Nothing
        Me.DataGridTextBoxColumn23.HeaderText = "SNR Ref. (dB)"
        Me.DataGridTextBoxColumn23.MappingName = "SNRRef"
        Me.DataGridTextBoxColumn23.Width = 40
        Me.DataGridTextBoxColumn24.Format = "0.00"
        Me.DataGridTextBoxColumn24.FormatInfo = Nothing
        Me.DataGridTextBoxColumn24.HeaderText = "SNR Deg. (dB)"
        Me.DataGridTextBoxColumn24.MappingName = "SNRDeg"
        Me.DataGridTextBoxColumn24.ReadOnly = True
        Me.DataGridTextBoxColumn24.Width = 40
        Me.DataGridTextBoxColumn25.Format = "0.000"
        Me.DataGridTextBoxColumn25.FormatInfo = Nothing
        Me.DataGridTextBoxColumn25.HeaderText = "Act. Sp. Ratio (Ref.)"
        Me.DataGridTextBoxColumn25.MappingName = "RefSpRatio"
        Me.DataGridTextBoxColumn25.ReadOnly = True
        Me.DataGridTextBoxColumn25.Width = 50
        Me.DataGridTextBoxColumn26.Format = "0.000"
        Me.DataGridTextBoxColumn26.FormatInfo = Nothing
        Me.DataGridTextBoxColumn26.HeaderText = "Act. Sp. Ratio (Degf.)"
        Me.DataGridTextBoxColumn26.MappingName = "DegSpRatio"
        Me.DataGridTextBoxColumn26.ReadOnly = True
        Me.DataGridTextBoxColumn26.Width = 50
        Me.DataGridTextBoxColumn29.Format = ""
        Me.DataGridTextBoxColumn29.FormatInfo = Nothing
        Me.DataGridTextBoxColumn29.HeaderText = "Degraded File"
        Me.DataGridTextBoxColumn29.MappingName = "DegradedFile"
        Me.DataGridTextBoxColumn29.ReadOnly = True
        Me.DataGridTextBoxColumn29.Width = 250
        Me.UPVConnectionTimer.Interval = 1000
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "POLQA and Delay Test Tool"
        CType(Me.dBFSUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dBFSUpDown2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.NetLevelNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultsDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayResultDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.WeightingGroupBox.ResumeLayout(False)
        Me.NormalizationGroupBox.ResumeLayout(False)
        Me.TestRepetitionGroupBox.ResumeLayout(False)
        CType(Me.IgnoreLowestNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.IgnoreHighestNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.RepetitionNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SignalDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VolumeTrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox6.ResumeLayout(False)
        CType(Me.RetriesUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayIgnoreLowestUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayIgnoreHighestUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelayRepetitionUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DelaydBFSUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PreconditiondBFSNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)

        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox15.ResumeLayout(False)
        Me.ConnectionGroupBox1.ResumeLayout(False)
        Me.TabPage8.ResumeLayout(False)
        Me.GroupBox20.ResumeLayout(False)
        Me.GroupBox13.ResumeLayout(False)
        CType(Me.MLSubtractUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NLSubtractUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DLSubtractUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ULSubtractUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox12.ResumeLayout(False)
        CType(Me.IgnoreNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MinSNUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LengthUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SpeedFactorUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox9.ResumeLayout(False)
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox7.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox21.ResumeLayout(False)
        Me.ReportGroupBox.ResumeLayout(False)
        Me.TabPage9.ResumeLayout(False)
        Me.Panel8.ResumeLayout(False)
        Me.GroupBox22.ResumeLayout(False)
        Me.GroupBox11.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox17.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.GroupBox18.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.VolumeGroupBox.ResumeLayout(False)
        Me.MonitorStateGroupBox.ResumeLayout(False)
        Me.OutputGroupBox.ResumeLayout(False)
        Me.SourceGroupBox.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PathGroupBox.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.GroupBox19.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        CType(Me.MinLevelUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
