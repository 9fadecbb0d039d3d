Imports System.Threading
Imports System.IO
Imports System.Drawing.Color

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart6()

        '
        'GroupBox11
        '
        Me.GroupBox11.Size = New System.Drawing.Size(784, 48)
        Me.GroupBox11.TabIndex = 4
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = "Report"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.MobileOutCalEnterButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalEnterButton1)
        Me.TabPage2.Controls.Add(Me.DecoderCalEnterButton2)
        Me.TabPage2.Controls.Add(Me.GroupBox16)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.DownlinkIOSpeechCalButton)
        Me.TabPage2.Controls.Add(Me.FSCheckBox2)
        Me.TabPage2.Controls.Add(Me.MobileOutCalButton)
        Me.TabPage2.Controls.Add(Me.AnFiltBrowseButton2)
        Me.TabPage2.Controls.Add(Me.AnFiltTextBox2)
        Me.TabPage2.Controls.Add(Me.AnFiltCheckBox2)
        Me.TabPage2.Controls.Add(Me.WavFileClearButton2)
        Me.TabPage2.Controls.Add(Me.Label15)
        Me.TabPage2.Controls.Add(Me.WavFileBrowseButton2)
        Me.TabPage2.Controls.Add(Me.WavFileTextBox2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.dBFSUpDown2)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.ShowDownlinkInstructionsButton)
        Me.TabPage2.Controls.Add(Me.ShowDownlinkSchematicButton)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupBrowseButton)
        Me.TabPage2.Controls.Add(Me.DecoderCalValueTextBox2)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupTextBox)
        Me.TabPage2.Controls.Add(Me.MobileOutCalFileTextBox1)
        Me.TabPage2.Controls.Add(Me.DownlinkSetupLoadButton)
        Me.TabPage2.Controls.Add(Me.MobileOutCalValueTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalButton32)
        Me.TabPage2.Controls.Add(Me.EncoderCalButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalValueTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalBrowseButton2)
        Me.TabPage2.Controls.Add(Me.DownlinkIOCalButton)
        Me.TabPage2.Controls.Add(Me.MobileOutCalBrowseButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalBrowseButton1)
        Me.TabPage2.Controls.Add(Me.EncoderCalFileTextBox1)
        Me.TabPage2.Controls.Add(Me.DecoderCalFileTextBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(784, 475)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Downlink"
        Me.TabPage2.Visible = False
        '
        'MobileOutCalEnterButton1
        '
        Me.MobileOutCalEnterButton1.Location = New System.Drawing.Point(456, 176)
        Me.MobileOutCalEnterButton1.Name = "MobileOutCalEnterButton1"
        Me.MobileOutCalEnterButton1.Size = New System.Drawing.Size(96, 23)
        Me.MobileOutCalEnterButton1.TabIndex = 34
        Me.MobileOutCalEnterButton1.Text = "Enter Value"
        '
        'EncoderCalEnterButton1
        '
        Me.EncoderCalEnterButton1.Location = New System.Drawing.Point(456, 96)
        Me.EncoderCalEnterButton1.Name = "EncoderCalEnterButton1"
        Me.EncoderCalEnterButton1.Size = New System.Drawing.Size(96, 23)
        Me.EncoderCalEnterButton1.TabIndex = 33
        Me.EncoderCalEnterButton1.Text = "Enter Value"
        '
        'DecoderCalEnterButton2
        '
        Me.DecoderCalEnterButton2.Location = New System.Drawing.Point(456, 56)
        Me.DecoderCalEnterButton2.Name = "DecoderCalEnterButton2"
        Me.DecoderCalEnterButton2.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalEnterButton2.TabIndex = 32
        Me.DecoderCalEnterButton2.Text = "Enter Value"
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.PlayContRadioButton2)
        Me.GroupBox16.Controls.Add(Me.PlaySingleRadioButton2)
        Me.GroupBox16.Location = New System.Drawing.Point(504, 288)
        Me.GroupBox16.Name = "GroupBox16"
        Me.GroupBox16.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox16.TabIndex = 31
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = "Play"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CSCMWRadioButton2)
        Me.GroupBox3.Controls.Add(Me.CMWRadioButton2)
        Me.GroupBox3.Controls.Add(Me.MSRadioButton2)
        Me.GroupBox3.Controls.Add(Me.CSRadioButton2)
        Me.GroupBox3.Location = New System.Drawing.Point(288, 0)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(488, 48)
        Me.GroupBox3.TabIndex = 30
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Connection"
        '
        'CSCMWRadioButton2
        '
        Me.CSCMWRadioButton2.Location = New System.Drawing.Point(112, 16)
        Me.CSCMWRadioButton2.Name = "CSCMWRadioButton2"
        Me.CSCMWRadioButton2.Size = New System.Drawing.Size(88, 24)
        Me.CSCMWRadioButton2.TabIndex = 4
        Me.CSCMWRadioButton2.Text = "CS (CMW)"
        '
        'CMWRadioButton2
        '
        Me.CMWRadioButton2.Location = New System.Drawing.Point(360, 16)
        Me.CMWRadioButton2.Name = "CMWRadioButton2"
        Me.CMWRadioButton2.Size = New System.Drawing.Size(120, 24)
        Me.CMWRadioButton2.TabIndex = 2
        Me.CMWRadioButton2.Text = "VoLTE on CMW"
        '
        'MSRadioButton2
        '
        Me.MSRadioButton2.Location = New System.Drawing.Point(232, 16)
        Me.MSRadioButton2.Name = "MSRadioButton2"
        Me.MSRadioButton2.Size = New System.Drawing.Size(128, 24)
        Me.MSRadioButton2.TabIndex = 1
        Me.MSRadioButton2.Text = "VoLTE w. ext. MS"
        '
        'CSRadioButton2
        '
        Me.CSRadioButton2.Checked = True
        Me.CSRadioButton2.Location = New System.Drawing.Point(8, 16)
        Me.CSRadioButton2.Name = "CSRadioButton2"
        Me.CSRadioButton2.Size = New System.Drawing.Size(88, 24)
        Me.CSRadioButton2.TabIndex = 0
        Me.CSRadioButton2.TabStop = True
        Me.CSRadioButton2.Text = "CS (CMU)"
        '
        'AnFiltTextBox2
        '
        Me.AnFiltTextBox2.Location = New System.Drawing.Point(152, 424)
        Me.AnFiltTextBox2.Name = "AnFiltTextBox2"
        Me.AnFiltTextBox2.ReadOnly = True
        Me.AnFiltTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.AnFiltTextBox2.TabIndex = 28
        Me.AnFiltTextBox2.Text = ""
        '
        'DownlinkSetupTextBox
        '
        Me.DownlinkSetupTextBox.Location = New System.Drawing.Point(152, 344)
        Me.DownlinkSetupTextBox.Name = "DownlinkSetupTextBox"
        Me.DownlinkSetupTextBox.ReadOnly = True
        Me.DownlinkSetupTextBox.Size = New System.Drawing.Size(296, 21)
        Me.DownlinkSetupTextBox.TabIndex = 25
        Me.DownlinkSetupTextBox.Text = ""
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.MobileOutCalEnterButton2)
        Me.TabPage3.Controls.Add(Me.MobileInputCalEnterButton2)
        Me.TabPage3.Controls.Add(Me.GroupBox17)
        Me.TabPage3.Controls.Add(Me.GroupBox5)
        Me.TabPage3.Controls.Add(Me.NetworkLoopSpeechCalButton)
        Me.TabPage3.Controls.Add(Me.FSCheckBox3)
        Me.TabPage3.Controls.Add(Me.AnFiltBrowseButton1)
        Me.TabPage3.Controls.Add(Me.AnFiltTextBox1)
        Me.TabPage3.Controls.Add(Me.AnFiltCheckBox1)
        Me.TabPage3.Controls.Add(Me.GenFiltBrowseButton1)
        Me.TabPage3.Controls.Add(Me.GenFiltTextBox1)
        Me.TabPage3.Controls.Add(Me.GenFiltCheckBox1)
        Me.TabPage3.Controls.Add(Me.WavFileClearButton3)
        Me.TabPage3.Controls.Add(Me.Label16)
        Me.TabPage3.Controls.Add(Me.WavFileBrowseButton3)
        Me.TabPage3.Controls.Add(Me.WavFileTextBox3)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.dBFSUpDown3)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.ShowNetworkLoopInstructionsButton)
        Me.TabPage3.Controls.Add(Me.ShowNetworkLoopSchematicButton)
        Me.TabPage3.Controls.Add(Me.NetworkLoopBrowseButton)
        Me.TabPage3.Controls.Add(Me.MobileInCalFileTextBox2)
        Me.TabPage3.Controls.Add(Me.MobileInCalValueTextBox2)
        Me.TabPage3.Controls.Add(Me.Label2)
        Me.TabPage3.Controls.Add(Me.MobileOutCalValueTextBox2)
        Me.TabPage3.Controls.Add(Me.NetworkLoopSetupTextBox)
        Me.TabPage3.Controls.Add(Me.NetworkLoopSetupLoadButton)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.MobileInCalBrowseButton2)
        Me.TabPage3.Controls.Add(Me.MobileOutCalFileTextBox2)
        Me.TabPage3.Controls.Add(Me.NetworkLoopIOCalButton)
        Me.TabPage3.Controls.Add(Me.MobileOutCalBrowseButton2)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(784, 475)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Loop on Network Side"
        Me.TabPage3.Visible = False
        '
        'MobileOutCalEnterButton2
        '
        Me.MobileOutCalEnterButton2.Location = New System.Drawing.Point(456, 176)
        Me.MobileOutCalEnterButton2.Name = "MobileOutCalEnterButton2"
        Me.MobileOutCalEnterButton2.Size = New System.Drawing.Size(96, 23)
        Me.MobileOutCalEnterButton2.TabIndex = 34
        Me.MobileOutCalEnterButton2.Text = "Enter Value"
        '
        'MobileInputCalEnterButton2
        '
        Me.MobileInputCalEnterButton2.Location = New System.Drawing.Point(456, 136)
        Me.MobileInputCalEnterButton2.Name = "MobileInputCalEnterButton2"
        Me.MobileInputCalEnterButton2.Size = New System.Drawing.Size(96, 23)
        Me.MobileInputCalEnterButton2.TabIndex = 33
        Me.MobileInputCalEnterButton2.Text = "Enter Value"
        '
        'GroupBox17
        '
        Me.GroupBox17.Controls.Add(Me.PlayContRadioButton3)
        Me.GroupBox17.Controls.Add(Me.PlaySingleRadioButton3)
        Me.GroupBox17.Location = New System.Drawing.Point(504, 288)
        Me.GroupBox17.Name = "GroupBox17"
        Me.GroupBox17.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox17.TabIndex = 30
        Me.GroupBox17.TabStop = False
        Me.GroupBox17.Text = "Play"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.CSCMWRadioButton4)
        Me.GroupBox5.Controls.Add(Me.CMWRadioButton4)
        Me.GroupBox5.Controls.Add(Me.MSRadioButton4)
        Me.GroupBox5.Controls.Add(Me.CSRadioButton4)
        Me.GroupBox5.Location = New System.Drawing.Point(288, 0)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(488, 48)
        Me.GroupBox5.TabIndex = 29
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Connection"
        '
        'CSCMWRadioButton4
        '
        Me.CSCMWRadioButton4.Location = New System.Drawing.Point(112, 16)
        Me.CSCMWRadioButton4.Name = "CSCMWRadioButton4"
        Me.CSCMWRadioButton4.Size = New System.Drawing.Size(88, 24)
        Me.CSCMWRadioButton4.TabIndex = 5
        Me.CSCMWRadioButton4.Text = "CS (CMW)"
        '
        'CMWRadioButton4
        '
        Me.CMWRadioButton4.Location = New System.Drawing.Point(360, 16)
        Me.CMWRadioButton4.Name = "CMWRadioButton4"
        Me.CMWRadioButton4.Size = New System.Drawing.Size(120, 24)
        Me.CMWRadioButton4.TabIndex = 2
        Me.CMWRadioButton4.Text = "VoLTE on CMW"
        '
        'MSRadioButton4
        '
        Me.MSRadioButton4.Location = New System.Drawing.Point(224, 16)
        Me.MSRadioButton4.Name = "MSRadioButton4"
        Me.MSRadioButton4.Size = New System.Drawing.Size(128, 24)
        Me.MSRadioButton4.TabIndex = 1
        Me.MSRadioButton4.Text = "VoLTE w. ext. MS"
        '
        'CSRadioButton4
        '
        Me.CSRadioButton4.Checked = True
        Me.CSRadioButton4.Location = New System.Drawing.Point(8, 16)
        Me.CSRadioButton4.Name = "CSRadioButton4"
        Me.CSRadioButton4.Size = New System.Drawing.Size(88, 24)
        Me.CSRadioButton4.TabIndex = 0
        Me.CSRadioButton4.TabStop = True
        Me.CSRadioButton4.Text = "CS (CMU)"
        '
        'AnFiltTextBox1
        '
        Me.AnFiltTextBox1.Location = New System.Drawing.Point(152, 424)
        Me.AnFiltTextBox1.Name = "AnFiltTextBox1"
        Me.AnFiltTextBox1.ReadOnly = True
        Me.AnFiltTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.AnFiltTextBox1.TabIndex = 27
        Me.AnFiltTextBox1.Text = ""
        '
        'GenFiltTextBox1
        '
        Me.GenFiltTextBox1.Location = New System.Drawing.Point(152, 384)
        Me.GenFiltTextBox1.Name = "GenFiltTextBox1"
        Me.GenFiltTextBox1.ReadOnly = True
        Me.GenFiltTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.GenFiltTextBox1.TabIndex = 24
        Me.GenFiltTextBox1.Text = ""
        '
        'MobileInCalFileTextBox2
        '
        Me.MobileInCalFileTextBox2.Location = New System.Drawing.Point(152, 136)
        Me.MobileInCalFileTextBox2.Name = "MobileInCalFileTextBox2"
        Me.MobileInCalFileTextBox2.ReadOnly = True
        Me.MobileInCalFileTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.MobileInCalFileTextBox2.TabIndex = 3
        Me.MobileInCalFileTextBox2.Text = ""
        '
        'NetworkLoopSetupTextBox
        '
        Me.NetworkLoopSetupTextBox.Location = New System.Drawing.Point(152, 344)
        Me.NetworkLoopSetupTextBox.Name = "NetworkLoopSetupTextBox"
        Me.NetworkLoopSetupTextBox.ReadOnly = True
        Me.NetworkLoopSetupTextBox.Size = New System.Drawing.Size(296, 21)
        Me.NetworkLoopSetupTextBox.TabIndex = 21
        Me.NetworkLoopSetupTextBox.Text = ""
        '
        'MobileOutCalFileTextBox2
        '
        Me.MobileOutCalFileTextBox2.Location = New System.Drawing.Point(152, 176)
        Me.MobileOutCalFileTextBox2.Name = "MobileOutCalFileTextBox2"
        Me.MobileOutCalFileTextBox2.ReadOnly = True
        Me.MobileOutCalFileTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.MobileOutCalFileTextBox2.TabIndex = 7
        Me.MobileOutCalFileTextBox2.Text = ""
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.EncoderCalEnterButton2)
        Me.TabPage4.Controls.Add(Me.DecoderCalEnterButton3)
        Me.TabPage4.Controls.Add(Me.GroupBox18)
        Me.TabPage4.Controls.Add(Me.GroupBox4)
        Me.TabPage4.Controls.Add(Me.MobileLoopSpeechCalButton)
        Me.TabPage4.Controls.Add(Me.FSCheckBox4)
        Me.TabPage4.Controls.Add(Me.EncoderCalButton2)
        Me.TabPage4.Controls.Add(Me.DecoderCalButton3)
        Me.TabPage4.Controls.Add(Me.WavFileClearButton4)
        Me.TabPage4.Controls.Add(Me.Label17)
        Me.TabPage4.Controls.Add(Me.WavFileBrowseButton4)
        Me.TabPage4.Controls.Add(Me.WavFileTextBox4)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Controls.Add(Me.dBFSUpDown4)
        Me.TabPage4.Controls.Add(Me.Label13)
        Me.TabPage4.Controls.Add(Me.ShowMobileLoopInstructionsButton)
        Me.TabPage4.Controls.Add(Me.ShowMobileLoopSchematicButton)
        Me.TabPage4.Controls.Add(Me.MobileLoopBrowseButton)
        Me.TabPage4.Controls.Add(Me.EncoderCalValueTextBox2)
        Me.TabPage4.Controls.Add(Me.MobileLoopSetupLoadButton)
        Me.TabPage4.Controls.Add(Me.DecoderCalValueTextBox3)
        Me.TabPage4.Controls.Add(Me.MobileLoopSetupTextBox)
        Me.TabPage4.Controls.Add(Me.MobileLoopIOCalButton)
        Me.TabPage4.Controls.Add(Me.EncoderCalFileTextBox2)
        Me.TabPage4.Controls.Add(Me.EncoderCalBrowseButton2)
        Me.TabPage4.Controls.Add(Me.DecoderCalFileTextBox3)
        Me.TabPage4.Controls.Add(Me.DecoderCalBrowseButton3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 22)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(784, 475)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Loop on Mobile Side"
        Me.TabPage4.Visible = False
        '
        'EncoderCalEnterButton2
        '
        Me.EncoderCalEnterButton2.Location = New System.Drawing.Point(456, 96)
        Me.EncoderCalEnterButton2.Name = "EncoderCalEnterButton2"
        Me.EncoderCalEnterButton2.Size = New System.Drawing.Size(96, 23)
        Me.EncoderCalEnterButton2.TabIndex = 34
        Me.EncoderCalEnterButton2.Text = "Enter Value"
        '
        'DecoderCalEnterButton3
        '
        Me.DecoderCalEnterButton3.Location = New System.Drawing.Point(456, 56)
        Me.DecoderCalEnterButton3.Name = "DecoderCalEnterButton3"
        Me.DecoderCalEnterButton3.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalEnterButton3.TabIndex = 33
        Me.DecoderCalEnterButton3.Text = "Enter Value"
        '
        'GroupBox18
        '
        Me.GroupBox18.Controls.Add(Me.PlayContRadioButton4)
        Me.GroupBox18.Controls.Add(Me.PlaySingleRadioButton4)
        Me.GroupBox18.Location = New System.Drawing.Point(504, 288)
        Me.GroupBox18.Name = "GroupBox18"
        Me.GroupBox18.Size = New System.Drawing.Size(152, 48)
        Me.GroupBox18.TabIndex = 31
        Me.GroupBox18.TabStop = False
        Me.GroupBox18.Text = "Play"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.CSCMWRadioButton3)
        Me.GroupBox4.Controls.Add(Me.CMWRadioButton3)
        Me.GroupBox4.Controls.Add(Me.MSRadioButton3)
        Me.GroupBox4.Controls.Add(Me.CSRadioButton3)
        Me.GroupBox4.Location = New System.Drawing.Point(288, 0)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(488, 48)
        Me.GroupBox4.TabIndex = 29
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Connection"
        '
        'CSCMWRadioButton3
        '
        Me.CSCMWRadioButton3.Location = New System.Drawing.Point(112, 16)
        Me.CSCMWRadioButton3.Name = "CSCMWRadioButton3"
        Me.CSCMWRadioButton3.Size = New System.Drawing.Size(88, 24)
        Me.CSCMWRadioButton3.TabIndex = 5
        Me.CSCMWRadioButton3.Text = "CS (CMW)"
        '
        'CMWRadioButton3
        '
        Me.CMWRadioButton3.Location = New System.Drawing.Point(368, 16)
        Me.CMWRadioButton3.Name = "CMWRadioButton3"
        Me.CMWRadioButton3.Size = New System.Drawing.Size(112, 24)
        Me.CMWRadioButton3.TabIndex = 2
        Me.CMWRadioButton3.Text = "VoLTE on CMW"
        '
        'MSRadioButton3
        '
        Me.MSRadioButton3.Location = New System.Drawing.Point(240, 16)
        Me.MSRadioButton3.Name = "MSRadioButton3"
        Me.MSRadioButton3.Size = New System.Drawing.Size(128, 24)
        Me.MSRadioButton3.TabIndex = 1
        Me.MSRadioButton3.Text = "VoLTE w. ext. MS"
        '
        'CSRadioButton3
        '
        Me.CSRadioButton3.Checked = True
        Me.CSRadioButton3.Location = New System.Drawing.Point(8, 16)
        Me.CSRadioButton3.Name = "CSRadioButton3"
        Me.CSRadioButton3.Size = New System.Drawing.Size(88, 24)
        Me.CSRadioButton3.TabIndex = 0
        Me.CSRadioButton3.TabStop = True
        Me.CSRadioButton3.Text = "CS (CMU)"
        '
        'MobileLoopSetupTextBox
        '
        Me.MobileLoopSetupTextBox.Location = New System.Drawing.Point(152, 344)
        Me.MobileLoopSetupTextBox.Name = "MobileLoopSetupTextBox"
        Me.MobileLoopSetupTextBox.ReadOnly = True
        Me.MobileLoopSetupTextBox.Size = New System.Drawing.Size(296, 21)
        Me.MobileLoopSetupTextBox.TabIndex = 21
        Me.MobileLoopSetupTextBox.Text = ""
        '
        'EncoderCalFileTextBox2
        '
        Me.EncoderCalFileTextBox2.Location = New System.Drawing.Point(152, 96)
        Me.EncoderCalFileTextBox2.Name = "EncoderCalFileTextBox2"
        Me.EncoderCalFileTextBox2.ReadOnly = True
        Me.EncoderCalFileTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.EncoderCalFileTextBox2.TabIndex = 7
        Me.EncoderCalFileTextBox2.Text = ""
        '
        'DecoderCalFileTextBox3
        '
        Me.DecoderCalFileTextBox3.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox3.Name = "DecoderCalFileTextBox3"
        Me.DecoderCalFileTextBox3.ReadOnly = True
        Me.DecoderCalFileTextBox3.Size = New System.Drawing.Size(296, 21)
        Me.DecoderCalFileTextBox3.TabIndex = 3
        Me.DecoderCalFileTextBox3.Text = ""
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.VolumeGroupBox)
        Me.TabPage7.Controls.Add(Me.MonitorStateGroupBox)
        Me.TabPage7.Controls.Add(Me.OutputGroupBox)
        Me.TabPage7.Controls.Add(Me.SourceGroupBox)
        Me.TabPage7.Controls.Add(Me.Label21)
        Me.TabPage7.Location = New System.Drawing.Point(4, 22)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(784, 475)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "Monitor"
        '
        'VolumeGroupBox
        '
        Me.VolumeGroupBox.Controls.Add(Me.Label35)
        Me.VolumeGroupBox.Controls.Add(Me.Label34)
        Me.VolumeGroupBox.Controls.Add(Me.Label33)
        Me.VolumeGroupBox.Controls.Add(Me.Label32)
        Me.VolumeGroupBox.Controls.Add(Me.Label31)
        Me.VolumeGroupBox.Controls.Add(Me.Label30)
        Me.VolumeGroupBox.Controls.Add(Me.Label29)
        Me.VolumeGroupBox.Controls.Add(Me.Label28)
        Me.VolumeGroupBox.Controls.Add(Me.Label27)
        Me.VolumeGroupBox.Controls.Add(Me.Label26)
        Me.VolumeGroupBox.Controls.Add(Me.Label25)
        Me.VolumeGroupBox.Controls.Add(Me.Label24)
        Me.VolumeGroupBox.Controls.Add(Me.Label22)
        Me.VolumeGroupBox.Controls.Add(Me.VolumeTrackBar)
        Me.VolumeGroupBox.Controls.Add(Me.Label23)
        Me.VolumeGroupBox.Location = New System.Drawing.Point(8, 248)
        Me.VolumeGroupBox.Name = "VolumeGroupBox"
        Me.VolumeGroupBox.Size = New System.Drawing.Size(640, 112)
        Me.VolumeGroupBox.TabIndex = 3
        Me.VolumeGroupBox.TabStop = False
        Me.VolumeGroupBox.Text = "Volume"
        '
        'Label35
        '
        Me.Label35.Location = New System.Drawing.Point(58, 88)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(32, 16)
        Me.Label35.TabIndex = 15
        Me.Label35.Text = "-120"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label34
        '
        Me.Label34.Location = New System.Drawing.Point(99, 88)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(32, 16)
        Me.Label34.TabIndex = 14
        Me.Label34.Text = "-110"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label33
        '
        Me.Label33.Location = New System.Drawing.Point(140, 88)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(32, 16)
        Me.Label33.TabIndex = 13
        Me.Label33.Text = "-100"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label32
        '
        Me.Label32.Location = New System.Drawing.Point(184, 88)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(24, 16)
        Me.Label32.TabIndex = 12
        Me.Label32.Text = "-90"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(224, 88)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(24, 16)
        Me.Label31.TabIndex = 11
        Me.Label31.Text = "-80"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(264, 88)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(24, 16)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "-70"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label29
        '
        Me.Label29.Location = New System.Drawing.Point(305, 88)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(24, 16)
        Me.Label29.TabIndex = 9
        Me.Label29.Text = "-60"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label28
        '
        Me.Label28.Location = New System.Drawing.Point(345, 88)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(24, 16)
        Me.Label28.TabIndex = 8
        Me.Label28.Text = "-50"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(385, 88)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(24, 16)
        Me.Label27.TabIndex = 7
        Me.Label27.Text = "-40"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(426, 88)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(24, 16)
        Me.Label26.TabIndex = 6
        Me.Label26.Text = "-30"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(467, 88)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(24, 16)
        Me.Label25.TabIndex = 5
        Me.Label25.Text = "-20"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(508, 88)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(24, 16)
        Me.Label24.TabIndex = 4
        Me.Label24.Text = "-10"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(555, 88)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(16, 16)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = "0"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(8, 24)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(624, 16)
        Me.Label23.TabIndex = 0
        Me.Label23.Text = "If you use headphones, the volume will be initially set to -20 dB."
        '
        'MonitorStateGroupBox
        '
        Me.MonitorStateGroupBox.Controls.Add(Me.KeepMonitorCheckBox)
        Me.MonitorStateGroupBox.Controls.Add(Me.MonitorOffRadioButton)
        Me.MonitorStateGroupBox.Controls.Add(Me.MonitorOnRadioButton)
        Me.MonitorStateGroupBox.Location = New System.Drawing.Point(8, 176)
        Me.MonitorStateGroupBox.Name = "MonitorStateGroupBox"
        Me.MonitorStateGroupBox.Size = New System.Drawing.Size(640, 56)
        Me.MonitorStateGroupBox.TabIndex = 2
        Me.MonitorStateGroupBox.TabStop = False
        Me.MonitorStateGroupBox.Text = "State"
        '
        'OutputGroupBox
        '
        Me.OutputGroupBox.Controls.Add(Me.AnlgAuxOutCheckBox)
        Me.OutputGroupBox.Controls.Add(Me.HeadphonesCheckBox)
        Me.OutputGroupBox.Controls.Add(Me.SpeakerCheckBox)
        Me.OutputGroupBox.Location = New System.Drawing.Point(8, 112)
        Me.OutputGroupBox.Name = "OutputGroupBox"
        Me.OutputGroupBox.Size = New System.Drawing.Size(640, 56)
        Me.OutputGroupBox.TabIndex = 1
        Me.OutputGroupBox.TabStop = False
        Me.OutputGroupBox.Text = "Output"
        '
        'AnlgAuxOutCheckBox
        '
        Me.AnlgAuxOutCheckBox.Location = New System.Drawing.Point(288, 24)
        Me.AnlgAuxOutCheckBox.Name = "AnlgAuxOutCheckBox"
        Me.AnlgAuxOutCheckBox.Size = New System.Drawing.Size(144, 24)
        Me.AnlgAuxOutCheckBox.TabIndex = 2
        Me.AnlgAuxOutCheckBox.Text = "Use ANLG AUX OUT"
        '
        'SourceGroupBox
        '
        Me.SourceGroupBox.Controls.Add(Me.AnalyzerRadioButton)
        Me.SourceGroupBox.Controls.Add(Me.GeneratorRadioButton)
        Me.SourceGroupBox.Location = New System.Drawing.Point(8, 48)
        Me.SourceGroupBox.Name = "SourceGroupBox"
        Me.SourceGroupBox.Size = New System.Drawing.Size(640, 56)
        Me.SourceGroupBox.TabIndex = 0
        Me.SourceGroupBox.TabStop = False
        Me.SourceGroupBox.Text = "Source"
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(8, 8)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(640, 32)
        Me.Label21.TabIndex = 0
        Me.Label21.Text = "Before using this functionality, go to one of the first four tabs, make sure that" & _
        " all necessary calibration values are available, specify a speech signal file an" & _
        "d load a PESQ or POLQA setup."
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel7)
        Me.TabPage5.Controls.Add(Me.Panel6)
        Me.TabPage5.Controls.Add(Me.Panel5)
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(784, 475)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "Test Control"
        Me.TabPage5.Visible = False
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.SignalDataGrid)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(0, 200)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(784, 211)
        Me.Panel7.TabIndex = 16
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.PathGroupBox)
        Me.Panel6.Controls.Add(Me.MarkedButton)
        Me.Panel6.Controls.Add(Me.AllButton)
        Me.Panel6.Controls.Add(Me.SelectedButton)
        Me.Panel6.Controls.Add(Me.DownButton)
        Me.Panel6.Controls.Add(Me.UpButton)
        Me.Panel6.Controls.Add(Me.RemoveButton)
        Me.Panel6.Controls.Add(Me.EditButton)
        Me.Panel6.Controls.Add(Me.AddButton)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel6.Location = New System.Drawing.Point(0, 411)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(784, 64)
        Me.Panel6.TabIndex = 15
        '
        'PathGroupBox
        '
        Me.PathGroupBox.Controls.Add(Me.MobileLoopCheckBox)
        Me.PathGroupBox.Controls.Add(Me.NetLoopCheckBox)
        Me.PathGroupBox.Controls.Add(Me.DownlinkCheckBox)
        Me.PathGroupBox.Controls.Add(Me.UplinkCheckBox)
        Me.PathGroupBox.Location = New System.Drawing.Point(8, 28)
        Me.PathGroupBox.Name = "PathGroupBox"
        Me.PathGroupBox.Size = New System.Drawing.Size(640, 32)
        Me.PathGroupBox.TabIndex = 22
        Me.PathGroupBox.TabStop = False
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.GroupBox19)
        Me.Panel5.Controls.Add(Me.GroupBox14)
        Me.Panel5.Controls.Add(Me.GroupBox2)
        Me.Panel5.Controls.Add(Me.WeightingGroupBox)
        Me.Panel5.Controls.Add(Me.NormalizationGroupBox)
        Me.Panel5.Controls.Add(Me.TestRepetitionGroupBox)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(784, 200)
        Me.Panel5.TabIndex = 14
        '
        'GroupBox19
        '
        Me.GroupBox19.Controls.Add(Me.PlayContRadioButton5)
        Me.GroupBox19.Controls.Add(Me.PlaySingleRadioButton5)
        Me.GroupBox19.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox19.Name = "GroupBox19"
        Me.GroupBox19.Size = New System.Drawing.Size(136, 56)
        Me.GroupBox19.TabIndex = 32
        Me.GroupBox19.TabStop = False
        Me.GroupBox19.Text = "Play"
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.Label19)
        Me.GroupBox14.Controls.Add(Me.MinLevelUpDown)
        Me.GroupBox14.Controls.Add(Me.MinLevelCheckBox)
        Me.GroupBox14.Location = New System.Drawing.Point(416, 72)
        Me.GroupBox14.Name = "GroupBox14"
        Me.GroupBox14.Size = New System.Drawing.Size(232, 56)
        Me.GroupBox14.TabIndex = 8
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = "Minimum Degraded Level"
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(200, 24)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(24, 24)
        Me.Label19.TabIndex = 2
        Me.Label19.Text = "dB"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MinLevelUpDown
        '
        Me.MinLevelUpDown.Location = New System.Drawing.Point(144, 24)
        Me.MinLevelUpDown.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.MinLevelUpDown.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.MinLevelUpDown.Name = "MinLevelUpDown"
        Me.MinLevelUpDown.Size = New System.Drawing.Size(48, 21)
        Me.MinLevelUpDown.TabIndex = 1
        Me.MinLevelUpDown.Value = New Decimal(New Integer() {100, 0, 0, -2147483648})
        '
        'MinLevelCheckBox
        '
        Me.MinLevelCheckBox.Location = New System.Drawing.Point(8, 24)
        Me.MinLevelCheckBox.Name = "MinLevelCheckBox"
        Me.MinLevelCheckBox.Size = New System.Drawing.Size(144, 24)
        Me.MinLevelCheckBox.TabIndex = 0
        Me.MinLevelCheckBox.Text = "Abort if deg. level <"
        '
        'DataGridTextBoxColumn1
        '
        Me.DataGridTextBoxColumn1.Format = ""
        Me.DataGridTextBoxColumn1.FormatInfo = Nothing
        Me.DataGridTextBoxColumn1.HeaderText = "No."
        Me.DataGridTextBoxColumn1.MappingName = "No"
        Me.DataGridTextBoxColumn1.ReadOnly = True
        Me.DataGridTextBoxColumn1.Width = 25
        '
        'DataGridBoolColumn1
        '
        Me.DataGridBoolColumn1.FalseValue = False
        Me.DataGridBoolColumn1.HeaderText = "Sel."
    End Sub

#End Region

End Class
