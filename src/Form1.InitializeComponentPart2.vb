Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer added "

#Region "   designer -generated "

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        '
        'WavFileTextBox3
        '
        Me.WavFileTextBox3.Size = New System.Drawing.Size(296, 21)
        Me.WavFileTextBox3.TabIndex = 13
        Me.WavFileTextBox3.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox3, "Path name of test signal file")
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(224, 304)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 23)
        Me.Label10.TabIndex = 18
        Me.Label10.Text = "dBFs (pk) of mobile input"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label10, "FS output voltage of mobile phone")
        '
        'dBFSUpDown3
        '
        Me.dBFSUpDown3.DecimalPlaces = 1
        Me.dBFSUpDown3.Location = New System.Drawing.Point(152, 304)
        Me.dBFSUpDown3.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown3.Name = "dBFSUpDown3"
        Me.dBFSUpDown3.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown3.TabIndex = 17
        Me.dBFSUpDown3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown3, "FS peak voltage of signal in terms of dBFS at the mobile input")
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(16, 304)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(128, 23)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "Set Fs of wav file to"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label11, "FS output voltage of mobile phone")
        '
        'ShowNetworkLoopInstructionsButton
        '
        Me.ShowNetworkLoopInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowNetworkLoopInstructionsButton.Name = "ShowNetworkLoopInstructionsButton"
        Me.ShowNetworkLoopInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowNetworkLoopInstructionsButton.TabIndex = 1
        Me.ShowNetworkLoopInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowNetworkLoopInstructionsButton, "Instructions for measurement with loopback on the network side")
        '
        'ShowNetworkLoopSchematicButton
        '
        Me.ShowNetworkLoopSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowNetworkLoopSchematicButton.Name = "ShowNetworkLoopSchematicButton"
        Me.ShowNetworkLoopSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowNetworkLoopSchematicButton.TabIndex = 0
        Me.ShowNetworkLoopSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowNetworkLoopSchematicButton, "Measures FS output voltage of system simulator")
        '
        'NetworkLoopBrowseButton
        '
        Me.NetworkLoopBrowseButton.Location = New System.Drawing.Point(456, 344)
        Me.NetworkLoopBrowseButton.Name = "NetworkLoopBrowseButton"
        Me.NetworkLoopBrowseButton.Size = New System.Drawing.Size(200, 23)
        Me.NetworkLoopBrowseButton.TabIndex = 22
        Me.NetworkLoopBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.NetworkLoopBrowseButton, "Loads setup for network loopback and enters calibration values")
        '
        'MobileInCalValueTextBox2
        '
        Me.MobileInCalValueTextBox2.Location = New System.Drawing.Point(664, 136)
        Me.MobileInCalValueTextBox2.Name = "MobileInCalValueTextBox2"
        Me.MobileInCalValueTextBox2.ReadOnly = True
        Me.MobileInCalValueTextBox2.Size = New System.Drawing.Size(112, 21)
        Me.MobileInCalValueTextBox2.TabIndex = 5
        Me.MobileInCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileInCalValueTextBox2, "FS peak mobile input voltage")
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(16, 136)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 23)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Mobile Input Cal."
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label2, "FS input voltage of mobile phone")
        '
        'MobileOutCalValueTextBox2
        '
        Me.MobileOutCalValueTextBox2.Location = New System.Drawing.Point(664, 176)
        Me.MobileOutCalValueTextBox2.Name = "MobileOutCalValueTextBox2"
        Me.MobileOutCalValueTextBox2.ReadOnly = True
        Me.MobileOutCalValueTextBox2.Size = New System.Drawing.Size(112, 21)
        Me.MobileOutCalValueTextBox2.TabIndex = 9
        Me.MobileOutCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalValueTextBox2, "FS peak mobile output voltage")
        '
        'NetworkLoopSetupLoadButton
        '
        Me.NetworkLoopSetupLoadButton.Location = New System.Drawing.Point(16, 344)
        Me.NetworkLoopSetupLoadButton.Name = "NetworkLoopSetupLoadButton"
        Me.NetworkLoopSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopSetupLoadButton.TabIndex = 20
        Me.NetworkLoopSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.NetworkLoopSetupLoadButton, "Loads setup for network loopback and enters calibration values")
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(16, 176)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 23)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "Mobile Output Cal."
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label3, "FS output voltage of mobile phone")
        '
        'MobileInCalBrowseButton2
        '
        Me.MobileInCalBrowseButton2.Location = New System.Drawing.Point(560, 136)
        Me.MobileInCalBrowseButton2.Name = "MobileInCalBrowseButton2"
        Me.MobileInCalBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.MobileInCalBrowseButton2.TabIndex = 4
        Me.MobileInCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileInCalBrowseButton2, "Load mobile input calibration from file")
        '
        'NetworkLoopIOCalButton
        '
        Me.NetworkLoopIOCalButton.Location = New System.Drawing.Point(16, 216)
        Me.NetworkLoopIOCalButton.Name = "NetworkLoopIOCalButton"
        Me.NetworkLoopIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.NetworkLoopIOCalButton.TabIndex = 10
        Me.NetworkLoopIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.NetworkLoopIOCalButton, "Alternative method using the input/output-curve")
        '
        'MobileOutCalBrowseButton2
        '
        Me.MobileOutCalBrowseButton2.Location = New System.Drawing.Point(560, 176)
        Me.MobileOutCalBrowseButton2.Name = "MobileOutCalBrowseButton2"
        Me.MobileOutCalBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.MobileOutCalBrowseButton2.TabIndex = 8
        Me.MobileOutCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileOutCalBrowseButton2, "Load mobile output calibration from file")
        '
        'MobileLoopSpeechCalButton
        '
        Me.MobileLoopSpeechCalButton.Location = New System.Drawing.Point(152, 216)
        Me.MobileLoopSpeechCalButton.Name = "MobileLoopSpeechCalButton"
        Me.MobileLoopSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopSpeechCalButton.TabIndex = 11
        Me.MobileLoopSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.MobileLoopSpeechCalButton, "Alternative method using the input/output-curve")
        '
        'EncoderCalButton2
        '
        Me.EncoderCalButton2.Location = New System.Drawing.Point(16, 96)
        Me.EncoderCalButton2.Name = "EncoderCalButton2"
        Me.EncoderCalButton2.Size = New System.Drawing.Size(128, 23)
        Me.EncoderCalButton2.TabIndex = 6
        Me.EncoderCalButton2.Text = "Encoder Cal."
        Me.ToolTip1.SetToolTip(Me.EncoderCalButton2, "Determines FS input voltage of system simulator and mobile output voltage")
        '
        'DecoderCalButton3
        '
        Me.DecoderCalButton3.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton3.Name = "DecoderCalButton3"
        Me.DecoderCalButton3.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton3.TabIndex = 2
        Me.DecoderCalButton3.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton3, "Measures FS output voltage of system simulator")
        '
        'WavFileClearButton4
        '
        Me.WavFileClearButton4.Location = New System.Drawing.Point(560, 264)
        Me.WavFileClearButton4.Name = "WavFileClearButton4"
        Me.WavFileClearButton4.Size = New System.Drawing.Size(96, 23)
        Me.WavFileClearButton4.TabIndex = 15
        Me.WavFileClearButton4.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton4, "Clear signal wav file")
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(16, 264)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(128, 23)
        Me.Label17.TabIndex = 12
        Me.Label17.Text = "Test Signal wav File"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label17, "FS output voltage of mobile phone")
        '
        'WavFileBrowseButton4
        '
        Me.WavFileBrowseButton4.Location = New System.Drawing.Point(456, 264)
        Me.WavFileBrowseButton4.Name = "WavFileBrowseButton4"
        Me.WavFileBrowseButton4.Size = New System.Drawing.Size(96, 23)
        Me.WavFileBrowseButton4.TabIndex = 14
        Me.WavFileBrowseButton4.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton4, "Load signal wav file")
        '
        'WavFileTextBox4
        '
        Me.WavFileTextBox4.Location = New System.Drawing.Point(152, 264)
        Me.WavFileTextBox4.Name = "WavFileTextBox4"
        Me.WavFileTextBox4.ReadOnly = True
        Me.WavFileTextBox4.Size = New System.Drawing.Size(296, 21)
        Me.WavFileTextBox4.TabIndex = 13
        Me.WavFileTextBox4.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox4, "Path name of test signal file")
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(224, 304)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(160, 23)
        Me.Label12.TabIndex = 18
        Me.Label12.Text = "dBFs (pk) of encoder input"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label12, "FS output voltage of mobile phone")
        '
        'dBFSUpDown4
        '
        Me.dBFSUpDown4.DecimalPlaces = 1
        Me.dBFSUpDown4.Location = New System.Drawing.Point(152, 304)
        Me.dBFSUpDown4.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown4.Name = "dBFSUpDown4"
        Me.dBFSUpDown4.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown4.TabIndex = 17
        Me.dBFSUpDown4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown4, "FS peak voltage of signal in terms of dBFS at the encoder input")
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(16, 304)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(136, 23)
        Me.Label13.TabIndex = 16
        Me.Label13.Text = "Set Fs of wav file to"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label13, "FS output voltage of mobile phone")
        '
        'ShowMobileLoopInstructionsButton
        '
        Me.ShowMobileLoopInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowMobileLoopInstructionsButton.Name = "ShowMobileLoopInstructionsButton"
        Me.ShowMobileLoopInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowMobileLoopInstructionsButton.TabIndex = 1
        Me.ShowMobileLoopInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowMobileLoopInstructionsButton, "Instructions for measurement with loopback on the mobile side")
        '
        'ShowMobileLoopSchematicButton
        '
        Me.ShowMobileLoopSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowMobileLoopSchematicButton.Name = "ShowMobileLoopSchematicButton"
        Me.ShowMobileLoopSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowMobileLoopSchematicButton.TabIndex = 0
        Me.ShowMobileLoopSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowMobileLoopSchematicButton, "Schematic for loopback on the mobile side")
        '
        'MobileLoopBrowseButton
        '
        Me.MobileLoopBrowseButton.Location = New System.Drawing.Point(456, 344)
        Me.MobileLoopBrowseButton.Name = "MobileLoopBrowseButton"
        Me.MobileLoopBrowseButton.Size = New System.Drawing.Size(200, 23)
        Me.MobileLoopBrowseButton.TabIndex = 22
        Me.MobileLoopBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.MobileLoopBrowseButton, "Loads setup for mobile loopback and enters calibration values")
        '
        'EncoderCalValueTextBox2
        '
        Me.EncoderCalValueTextBox2.Location = New System.Drawing.Point(664, 96)
        Me.EncoderCalValueTextBox2.Name = "EncoderCalValueTextBox2"
        Me.EncoderCalValueTextBox2.ReadOnly = True
        Me.EncoderCalValueTextBox2.Size = New System.Drawing.Size(112, 21)
        Me.EncoderCalValueTextBox2.TabIndex = 9
        Me.EncoderCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalValueTextBox2, "FS peak encoder input voltage")
        '
        'MobileLoopSetupLoadButton
        '
        Me.MobileLoopSetupLoadButton.Location = New System.Drawing.Point(16, 344)
        Me.MobileLoopSetupLoadButton.Name = "MobileLoopSetupLoadButton"
        Me.MobileLoopSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopSetupLoadButton.TabIndex = 20
        Me.MobileLoopSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.MobileLoopSetupLoadButton, "Loads setup for mobile loopback and enters calibration values")
        '
        'DecoderCalValueTextBox3
        '
        Me.DecoderCalValueTextBox3.Location = New System.Drawing.Point(664, 56)
        Me.DecoderCalValueTextBox3.Name = "DecoderCalValueTextBox3"
        Me.DecoderCalValueTextBox3.ReadOnly = True
        Me.DecoderCalValueTextBox3.Size = New System.Drawing.Size(112, 21)
        Me.DecoderCalValueTextBox3.TabIndex = 5
        Me.DecoderCalValueTextBox3.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox3, "FS peak decoder output voltage")
        '
        'MobileLoopIOCalButton
        '
        Me.MobileLoopIOCalButton.Location = New System.Drawing.Point(16, 216)
        Me.MobileLoopIOCalButton.Name = "MobileLoopIOCalButton"
        Me.MobileLoopIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileLoopIOCalButton.TabIndex = 10
        Me.MobileLoopIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.MobileLoopIOCalButton, "Alternative method using the input/output-curve")
        '
        'EncoderCalBrowseButton2
        '
        Me.EncoderCalBrowseButton2.Location = New System.Drawing.Point(560, 56)
        Me.EncoderCalBrowseButton2.Name = "EncoderCalBrowseButton2"
        Me.EncoderCalBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.EncoderCalBrowseButton2.TabIndex = 4
        Me.EncoderCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.EncoderCalBrowseButton2, "Load encoder calibration")
        '
        'DecoderCalBrowseButton3
        '
        Me.DecoderCalBrowseButton3.Location = New System.Drawing.Point(560, 96)
        Me.DecoderCalBrowseButton3.Name = "DecoderCalBrowseButton3"
        Me.DecoderCalBrowseButton3.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalBrowseButton3.TabIndex = 8
        Me.DecoderCalBrowseButton3.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton3, "Load decoder calibration")
        '
        'DownlinkIOSpeechCalButton
        '
        Me.DownlinkIOSpeechCalButton.Location = New System.Drawing.Point(152, 216)
        Me.DownlinkIOSpeechCalButton.Name = "DownlinkIOSpeechCalButton"
        Me.DownlinkIOSpeechCalButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkIOSpeechCalButton.TabIndex = 15
        Me.DownlinkIOSpeechCalButton.Text = "In/Out Speech Cal."
        Me.ToolTip1.SetToolTip(Me.DownlinkIOSpeechCalButton, "Alternative method using the input/output-curve")
        '
        'MobileOutCalButton
        '
        Me.MobileOutCalButton.Location = New System.Drawing.Point(16, 176)
        Me.MobileOutCalButton.Name = "MobileOutCalButton"
        Me.MobileOutCalButton.Size = New System.Drawing.Size(128, 23)
        Me.MobileOutCalButton.TabIndex = 10
        Me.MobileOutCalButton.Text = "Mobile Outp. Cal."
        Me.ToolTip1.SetToolTip(Me.MobileOutCalButton, "Determines FS input voltage of system simulator and mobile output voltage")
        '
        'AnFiltBrowseButton2
        '
        Me.AnFiltBrowseButton2.Location = New System.Drawing.Point(456, 424)
        Me.AnFiltBrowseButton2.Name = "AnFiltBrowseButton2"
        Me.AnFiltBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.AnFiltBrowseButton2.TabIndex = 29
        Me.AnFiltBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.AnFiltBrowseButton2, "Load equalization filter for artificial ear")
        '
        'WavFileClearButton2
        '
        Me.WavFileClearButton2.Location = New System.Drawing.Point(560, 264)
        Me.WavFileClearButton2.Name = "WavFileClearButton2"
        Me.WavFileClearButton2.Size = New System.Drawing.Size(96, 23)
        Me.WavFileClearButton2.TabIndex = 19
        Me.WavFileClearButton2.Text = "Clear"
        Me.ToolTip1.SetToolTip(Me.WavFileClearButton2, "Clear signal wav file")
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(16, 264)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(128, 23)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "Test Signal wav File"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label15, "FS output voltage of mobile phone")
        '
        'WavFileBrowseButton2
        '
        Me.WavFileBrowseButton2.Location = New System.Drawing.Point(456, 264)
        Me.WavFileBrowseButton2.Name = "WavFileBrowseButton2"
        Me.WavFileBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.WavFileBrowseButton2.TabIndex = 18
        Me.WavFileBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.WavFileBrowseButton2, "Load signal wav file")
        '
        'WavFileTextBox2
        '
        Me.WavFileTextBox2.Location = New System.Drawing.Point(152, 264)
        Me.WavFileTextBox2.Name = "WavFileTextBox2"
        Me.WavFileTextBox2.ReadOnly = True
        Me.WavFileTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.WavFileTextBox2.TabIndex = 17
        Me.WavFileTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.WavFileTextBox2, "Path name of test signal file")
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(224, 304)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(160, 23)
        Me.Label7.TabIndex = 22
        Me.Label7.Text = "dBFs (pk) of encoder input"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label7, "FS output voltage of mobile phone")
        '
        'dBFSUpDown2
        '
        Me.dBFSUpDown2.DecimalPlaces = 1
        Me.dBFSUpDown2.Location = New System.Drawing.Point(152, 304)
        Me.dBFSUpDown2.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.dBFSUpDown2.Name = "dBFSUpDown2"
        Me.dBFSUpDown2.Size = New System.Drawing.Size(64, 21)
        Me.dBFSUpDown2.TabIndex = 21
        Me.dBFSUpDown2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ToolTip1.SetToolTip(Me.dBFSUpDown2, "FS peak voltage of signal in terms of dBFS at the encoder input")
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 304)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(128, 23)
        Me.Label6.TabIndex = 20
        Me.Label6.Text = "Set Fs of wav file to"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ToolTip1.SetToolTip(Me.Label6, "FS output voltage of mobile phone")
        '
        'ShowDownlinkInstructionsButton
        '
        Me.ShowDownlinkInstructionsButton.Location = New System.Drawing.Point(152, 16)
        Me.ShowDownlinkInstructionsButton.Name = "ShowDownlinkInstructionsButton"
        Me.ShowDownlinkInstructionsButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowDownlinkInstructionsButton.TabIndex = 1
        Me.ShowDownlinkInstructionsButton.Text = "Show Instructions"
        Me.ToolTip1.SetToolTip(Me.ShowDownlinkInstructionsButton, "Instructions for downlink calibration and test")
        '
        'ShowDownlinkSchematicButton
        '
        Me.ShowDownlinkSchematicButton.Location = New System.Drawing.Point(16, 16)
        Me.ShowDownlinkSchematicButton.Name = "ShowDownlinkSchematicButton"
        Me.ShowDownlinkSchematicButton.Size = New System.Drawing.Size(128, 23)
        Me.ShowDownlinkSchematicButton.TabIndex = 0
        Me.ShowDownlinkSchematicButton.Text = "Show Schematic"
        Me.ToolTip1.SetToolTip(Me.ShowDownlinkSchematicButton, "Schematic for downlink")
        '
        'DownlinkSetupBrowseButton
        '
        Me.DownlinkSetupBrowseButton.Location = New System.Drawing.Point(456, 344)
        Me.DownlinkSetupBrowseButton.Name = "DownlinkSetupBrowseButton"
        Me.DownlinkSetupBrowseButton.Size = New System.Drawing.Size(200, 23)
        Me.DownlinkSetupBrowseButton.TabIndex = 26
        Me.DownlinkSetupBrowseButton.Text = "Browse and Load Setup"
        Me.ToolTip1.SetToolTip(Me.DownlinkSetupBrowseButton, "Loads setup for downlink and enters calibration values")
        '
        'DecoderCalValueTextBox2
        '
        Me.DecoderCalValueTextBox2.Location = New System.Drawing.Point(664, 56)
        Me.DecoderCalValueTextBox2.Name = "DecoderCalValueTextBox2"
        Me.DecoderCalValueTextBox2.ReadOnly = True
        Me.DecoderCalValueTextBox2.Size = New System.Drawing.Size(112, 21)
        Me.DecoderCalValueTextBox2.TabIndex = 5
        Me.DecoderCalValueTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalValueTextBox2, "FS peak decoder output voltage")
        '
        'MobileOutCalFileTextBox1
        '
        Me.MobileOutCalFileTextBox1.Location = New System.Drawing.Point(152, 176)
        Me.MobileOutCalFileTextBox1.Name = "MobileOutCalFileTextBox1"
        Me.MobileOutCalFileTextBox1.ReadOnly = True
        Me.MobileOutCalFileTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.MobileOutCalFileTextBox1.TabIndex = 11
        Me.MobileOutCalFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalFileTextBox1, "Path name for mobile output calibration file")
        '
        'DownlinkSetupLoadButton
        '
        Me.DownlinkSetupLoadButton.Location = New System.Drawing.Point(16, 344)
        Me.DownlinkSetupLoadButton.Name = "DownlinkSetupLoadButton"
        Me.DownlinkSetupLoadButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkSetupLoadButton.TabIndex = 24
        Me.DownlinkSetupLoadButton.Text = "Load Setup"
        Me.ToolTip1.SetToolTip(Me.DownlinkSetupLoadButton, "Loads setup for downlink and enters calibration values")
        '
        'MobileOutCalValueTextBox1
        '
        Me.MobileOutCalValueTextBox1.Location = New System.Drawing.Point(664, 176)
        Me.MobileOutCalValueTextBox1.Name = "MobileOutCalValueTextBox1"
        Me.MobileOutCalValueTextBox1.ReadOnly = True
        Me.MobileOutCalValueTextBox1.Size = New System.Drawing.Size(112, 21)
        Me.MobileOutCalValueTextBox1.TabIndex = 13
        Me.MobileOutCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.MobileOutCalValueTextBox1, "FS peak mobile output voltage")
        '
        'DecoderCalButton32
        '
        Me.DecoderCalButton32.Location = New System.Drawing.Point(16, 56)
        Me.DecoderCalButton32.Name = "DecoderCalButton32"
        Me.DecoderCalButton32.Size = New System.Drawing.Size(128, 23)
        Me.DecoderCalButton32.TabIndex = 2
        Me.DecoderCalButton32.Text = "Decoder Cal."
        Me.ToolTip1.SetToolTip(Me.DecoderCalButton32, "Measures FS output voltage of system simulator")
        '
        'EncoderCalButton1
        '
        Me.EncoderCalButton1.Location = New System.Drawing.Point(16, 96)
        Me.EncoderCalButton1.Name = "EncoderCalButton1"
        Me.EncoderCalButton1.Size = New System.Drawing.Size(128, 23)
        Me.EncoderCalButton1.TabIndex = 6
        Me.EncoderCalButton1.Text = "Encoder Cal."
        Me.ToolTip1.SetToolTip(Me.EncoderCalButton1, "Determines FS input voltage of system simulator and mobile output voltage")
        '
        'EncoderCalValueTextBox1
        '
        Me.EncoderCalValueTextBox1.Location = New System.Drawing.Point(664, 96)
        Me.EncoderCalValueTextBox1.Name = "EncoderCalValueTextBox1"
        Me.EncoderCalValueTextBox1.ReadOnly = True
        Me.EncoderCalValueTextBox1.Size = New System.Drawing.Size(112, 21)
        Me.EncoderCalValueTextBox1.TabIndex = 9
        Me.EncoderCalValueTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalValueTextBox1, "FS peak encoder input voltage")
        '
        'DecoderCalBrowseButton2
        '
        Me.DecoderCalBrowseButton2.Location = New System.Drawing.Point(560, 56)
        Me.DecoderCalBrowseButton2.Name = "DecoderCalBrowseButton2"
        Me.DecoderCalBrowseButton2.Size = New System.Drawing.Size(96, 23)
        Me.DecoderCalBrowseButton2.TabIndex = 4
        Me.DecoderCalBrowseButton2.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.DecoderCalBrowseButton2, "Load decoder calibration from file")
        '
        'DownlinkIOCalButton
        '
        Me.DownlinkIOCalButton.Location = New System.Drawing.Point(16, 216)
        Me.DownlinkIOCalButton.Name = "DownlinkIOCalButton"
        Me.DownlinkIOCalButton.Size = New System.Drawing.Size(128, 23)
        Me.DownlinkIOCalButton.TabIndex = 14
        Me.DownlinkIOCalButton.Text = "In/Out Cal."
        Me.ToolTip1.SetToolTip(Me.DownlinkIOCalButton, "Alternative method using the input/output-curve")
        '
        'MobileOutCalBrowseButton1
        '
        Me.MobileOutCalBrowseButton1.Location = New System.Drawing.Point(560, 176)
        Me.MobileOutCalBrowseButton1.Name = "MobileOutCalBrowseButton1"
        Me.MobileOutCalBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.MobileOutCalBrowseButton1.TabIndex = 12
        Me.MobileOutCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.MobileOutCalBrowseButton1, "Load mobile output calibration from file")
        '
        'EncoderCalBrowseButton1
        '
        Me.EncoderCalBrowseButton1.Location = New System.Drawing.Point(560, 96)
        Me.EncoderCalBrowseButton1.Name = "EncoderCalBrowseButton1"
        Me.EncoderCalBrowseButton1.Size = New System.Drawing.Size(96, 23)
        Me.EncoderCalBrowseButton1.TabIndex = 8
        Me.EncoderCalBrowseButton1.Text = "Browse"
        Me.ToolTip1.SetToolTip(Me.EncoderCalBrowseButton1, "Load encoder calibration from file")
        '
        'EncoderCalFileTextBox1
        '
        Me.EncoderCalFileTextBox1.Location = New System.Drawing.Point(152, 96)
        Me.EncoderCalFileTextBox1.Name = "EncoderCalFileTextBox1"
        Me.EncoderCalFileTextBox1.ReadOnly = True
        Me.EncoderCalFileTextBox1.Size = New System.Drawing.Size(296, 21)
        Me.EncoderCalFileTextBox1.TabIndex = 7
        Me.EncoderCalFileTextBox1.Text = ""
        Me.ToolTip1.SetToolTip(Me.EncoderCalFileTextBox1, "Path name for encoder calibration file")
        '
        'DecoderCalFileTextBox2
        '
        Me.DecoderCalFileTextBox2.Location = New System.Drawing.Point(152, 56)
        Me.DecoderCalFileTextBox2.Name = "DecoderCalFileTextBox2"
        Me.DecoderCalFileTextBox2.ReadOnly = True
        Me.DecoderCalFileTextBox2.Size = New System.Drawing.Size(296, 21)
        Me.DecoderCalFileTextBox2.TabIndex = 3
        Me.DecoderCalFileTextBox2.Text = ""
        Me.ToolTip1.SetToolTip(Me.DecoderCalFileTextBox2, "Path name for decoder calibration file")
        '
        'ToResultsCheckBox
        '
        Me.ToResultsCheckBox.Checked = True
        Me.ToResultsCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToResultsCheckBox.Location = New System.Drawing.Point(288, 40)
        Me.ToResultsCheckBox.Name = "ToResultsCheckBox"
        Me.ToResultsCheckBox.Size = New System.Drawing.Size(192, 24)
        Me.ToResultsCheckBox.TabIndex = 3
        Me.ToResultsCheckBox.Text = "Change to Results for Test"
        Me.ToolTip1.SetToolTip(Me.ToResultsCheckBox, "Changes to ""Results"" tab when test sequence is started")
        '
        'ToControlCheckBox
        '
        Me.ToControlCheckBox.CheckAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToControlCheckBox.Checked = True
        Me.ToControlCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToControlCheckBox.Location = New System.Drawing.Point(288, 8)
        Me.ToControlCheckBox.Name = "ToControlCheckBox"
        Me.ToControlCheckBox.Size = New System.Drawing.Size(160, 40)
        Me.ToControlCheckBox.TabIndex = 1
        Me.ToControlCheckBox.Text = "Change to Test Control  After Loading Setup"
        Me.ToControlCheckBox.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.ToolTip1.SetToolTip(Me.ToControlCheckBox, "Changes to ""Test Control"" tab after setup is loaded")
        '
        'StartCheckBox
        '
        Me.StartCheckBox.Location = New System.Drawing.Point(24, 40)
        Me.StartCheckBox.Name = "StartCheckBox"
        Me.StartCheckBox.Size = New System.Drawing.Size(256, 24)
        Me.StartCheckBox.TabIndex = 2
        Me.StartCheckBox.Text = "Start Measurement After Loading Setup"
        Me.ToolTip1.SetToolTip(Me.StartCheckBox, "Starts single measurement after setup is loaded")
        '
        'MinimizeCheckBox
        '
        Me.MinimizeCheckBox.Location = New System.Drawing.Point(24, 8)
        Me.MinimizeCheckBox.Name = "MinimizeCheckBox"
        Me.MinimizeCheckBox.Size = New System.Drawing.Size(192, 24)
        Me.MinimizeCheckBox.TabIndex = 0
        Me.MinimizeCheckBox.Text = "Minimize After Loading Setup"
        Me.ToolTip1.SetToolTip(Me.MinimizeCheckBox, "Minimizes this window after setup is loaded")
        '
        'FSCheckBox1
        '
        Me.FSCheckBox1.Location = New System.Drawing.Point(392, 304)
        Me.FSCheckBox1.Name = "FSCheckBox1"
        Me.FSCheckBox1.Size = New System.Drawing.Size(112, 24)
        Me.FSCheckBox1.TabIndex = 21
        Me.FSCheckBox1.Text = "Scale Pk to FS"
        Me.ToolTip1.SetToolTip(Me.FSCheckBox1, "Adjusts peak of signal to full-scale")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.NetLevelNumericUpDown)
        Me.GroupBox1.Location = New System.Drawing.Point(16, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(128, 48)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Calibration Level"
        Me.ToolTip1.SetToolTip(Me.GroupBox1, "Select target level of calibration signal")
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(72, 16)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(40, 23)
        Me.Label20.TabIndex = 3
        Me.Label20.Text = "dBm0"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NetLevelNumericUpDown
        '
        Me.NetLevelNumericUpDown.DecimalPlaces = 1
        Me.NetLevelNumericUpDown.Location = New System.Drawing.Point(8, 16)
        Me.NetLevelNumericUpDown.Maximum = New Decimal(New Integer() {0, 0, 0, 0})
        Me.NetLevelNumericUpDown.Minimum = New Decimal(New Integer() {50, 0, 0, -2147483648})
        Me.NetLevelNumericUpDown.Name = "NetLevelNumericUpDown"
        Me.NetLevelNumericUpDown.Size = New System.Drawing.Size(56, 21)
        Me.NetLevelNumericUpDown.TabIndex = 2
        Me.NetLevelNumericUpDown.Value = New Decimal(New Integer() {16, 0, 0, -2147483648})
        '
        'GenFiltCheckBox
        '
        Me.GenFiltCheckBox.Location = New System.Drawing.Point(16, 384)
        Me.GenFiltCheckBox.Name = "GenFiltCheckBox"
        Me.GenFiltCheckBox.Size = New System.Drawing.Size(144, 24)
        Me.GenFiltCheckBox.TabIndex = 25
        Me.GenFiltCheckBox.Text = "Use Generator Filter"
        Me.ToolTip1.SetToolTip(Me.GenFiltCheckBox, "Use equalization filter for artificial mouth")
        '
        'FSCheckBox2
        '
        Me.FSCheckBox2.Location = New System.Drawing.Point(392, 304)
        Me.FSCheckBox2.Name = "FSCheckBox2"
        Me.FSCheckBox2.Size = New System.Drawing.Size(112, 24)
        Me.FSCheckBox2.TabIndex = 23
        Me.FSCheckBox2.Text = "Scale Pk to FS"
        Me.ToolTip1.SetToolTip(Me.FSCheckBox2, "Adjusts peak of signal to full-scale")
        '
        'AnFiltCheckBox2
        '
        Me.AnFiltCheckBox2.Location = New System.Drawing.Point(16, 424)
        Me.AnFiltCheckBox2.Name = "AnFiltCheckBox2"
        Me.AnFiltCheckBox2.Size = New System.Drawing.Size(144, 24)
        Me.AnFiltCheckBox2.TabIndex = 27
        Me.AnFiltCheckBox2.Text = "Use Analyzer Filter"
        Me.ToolTip1.SetToolTip(Me.AnFiltCheckBox2, "Use equalization filter for artificial ear")
        '
        'FSCheckBox3
        '
        Me.FSCheckBox3.Location = New System.Drawing.Point(392, 304)
        Me.FSCheckBox3.Name = "FSCheckBox3"
        Me.FSCheckBox3.Size = New System.Drawing.Size(112, 24)
        Me.FSCheckBox3.TabIndex = 19
        Me.FSCheckBox3.Text = "Scale Pk to FS"
        Me.ToolTip1.SetToolTip(Me.FSCheckBox3, "Adjusts peak of signal to full-scale")
        '
        'AnFiltCheckBox1
        '
        Me.AnFiltCheckBox1.Location = New System.Drawing.Point(16, 424)
        Me.AnFiltCheckBox1.Name = "AnFiltCheckBox1"
        Me.AnFiltCheckBox1.Size = New System.Drawing.Size(144, 24)
        Me.AnFiltCheckBox1.TabIndex = 26
        Me.AnFiltCheckBox1.Text = "Use Analyzer Filter"
        Me.ToolTip1.SetToolTip(Me.AnFiltCheckBox1, "Use equalization filter for artificial ear")
        '
        'GenFiltCheckBox1
        '
        Me.GenFiltCheckBox1.Location = New System.Drawing.Point(16, 384)
        Me.GenFiltCheckBox1.Name = "GenFiltCheckBox1"
        Me.GenFiltCheckBox1.Size = New System.Drawing.Size(144, 24)
        Me.GenFiltCheckBox1.TabIndex = 23
        Me.GenFiltCheckBox1.Text = "Use Generator Filter"
        Me.ToolTip1.SetToolTip(Me.GenFiltCheckBox1, "Use equalization filter for artificial mouth")
        '
        'FSCheckBox4
        '
        Me.FSCheckBox4.Location = New System.Drawing.Point(392, 304)
        Me.FSCheckBox4.Name = "FSCheckBox4"
        Me.FSCheckBox4.Size = New System.Drawing.Size(112, 24)
        Me.FSCheckBox4.TabIndex = 19
        Me.FSCheckBox4.Text = "Scale Pk to FS"
        Me.ToolTip1.SetToolTip(Me.FSCheckBox4, "Adjusts peak of signal to full-scale")
        '
        'ResultsDataGrid
        '
        Me.ResultsDataGrid.CaptionText = "Results"
        Me.ResultsDataGrid.ContextMenu = Me.ResultsContextMenu
        Me.ResultsDataGrid.DataMember = ""
        Me.ResultsDataGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultsDataGrid.Font = New System.Drawing.Font("Verdana", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ResultsDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.ResultsDataGrid.Location = New System.Drawing.Point(0, 0)
        Me.ResultsDataGrid.Name = "ResultsDataGrid"
        Me.ResultsDataGrid.Size = New System.Drawing.Size(784, 347)
        Me.ResultsDataGrid.TabIndex = 0
        ' Mono refuses two table styles with the same (still empty) mapping name, so the names
        ' are set before the styles are added.
        Me.DataGridTableStyle2.MappingName = "Statistics"
        Me.DataGridTableStyle5.MappingName = "Result"
        Me.ResultsDataGrid.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.DataGridTableStyle2, Me.DataGridTableStyle5})
        Me.ToolTip1.SetToolTip(Me.ResultsDataGrid, "List of results")
        '
        'ResultsContextMenu
        '
        Me.ResultsContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem3, Me.MenuItem4, Me.MenuItem5, Me.MenuItem41, Me.MenuItem39, Me.MenuItem40, Me.MenuItem6, Me.MenuItem7, Me.MenuItem8, Me.MenuItem24, Me.MenuItem25, Me.MenuItem26, Me.MenuItem27, Me.MenuItem45})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.Text = "Select All"
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.Text = "Deselect All"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 2
        Me.MenuItem3.Text = "Export Results"
        '
        'MenuItem4
        '
        Me.MenuItem4.Index = 3
        Me.MenuItem4.Text = "Report Selected Results"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 4
        Me.MenuItem5.Text = "Report All Results"
        '
        'MenuItem41
        '
        Me.MenuItem41.Index = 5
        Me.MenuItem41.Text = "Limit Check on Marked Result"
        '
        'MenuItem39
        '
        Me.MenuItem39.Index = 6
        Me.MenuItem39.Text = "Limit Check on Selected Results"
        '
        'MenuItem40
        '
        Me.MenuItem40.Index = 7
        Me.MenuItem40.Text = "Limit Check on All Results"
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 8
        Me.MenuItem6.Text = "Clear Marked Result"
        '
        'MenuItem7
        '
        Me.MenuItem7.Index = 9
        Me.MenuItem7.Text = "Clear Selected Results"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 10
        Me.MenuItem8.Text = "Clear All Results"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 11
        Me.MenuItem24.Text = "Save Results ..."
        '
        'MenuItem25
        '
        Me.MenuItem25.Index = 12
        Me.MenuItem25.Text = "Load Results ..."
        '
        'MenuItem26
        '
        Me.MenuItem26.Index = 13
        Me.MenuItem26.Text = "Append Results"
        Me.MenuItem26.Visible = False
        '
        'MenuItem27
        '
        Me.MenuItem27.Enabled = False
        Me.MenuItem27.Index = 14
        Me.MenuItem27.Text = "Play Degraded Signal of Marked Result"
        '
        'MenuItem45
        '
        Me.MenuItem45.Enabled = False
        Me.MenuItem45.Index = 15
        Me.MenuItem45.Text = "Analyze Degraded Signal of Marked Result"
        '
        'DataGridTableStyle2
        '
        Me.DataGridTableStyle2.DataGrid = Me.ResultsDataGrid
        '
    End Sub
#End Region

#End Region

End Class
