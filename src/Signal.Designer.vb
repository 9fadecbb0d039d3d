<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Signal
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents FileLabel As System.Windows.Forms.Label
    Friend WithEvents FileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents LevelLabel As System.Windows.Forms.Label
    Friend WithEvents LevelUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents PeakToFSCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.FileLabel = New System.Windows.Forms.Label
        Me.FileTextBox = New System.Windows.Forms.TextBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.LevelLabel = New System.Windows.Forms.Label
        Me.LevelUpDown = New System.Windows.Forms.NumericUpDown
        Me.PeakToFSCheckBox = New System.Windows.Forms.CheckBox
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        CType(Me.LevelUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FileLabel
        '
        Me.FileLabel.Location = New System.Drawing.Point(8, 8)
        Me.FileLabel.Name = "FileLabel"
        Me.FileLabel.Size = New System.Drawing.Size(88, 20)
        Me.FileLabel.TabIndex = 0
        Me.FileLabel.Text = "Signal File"
        Me.FileLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FileTextBox
        '
        Me.FileTextBox.Location = New System.Drawing.Point(8, 32)
        Me.FileTextBox.Name = "FileTextBox"
        Me.FileTextBox.ReadOnly = True
        Me.FileTextBox.Size = New System.Drawing.Size(320, 20)
        Me.FileTextBox.TabIndex = 1
        Me.FileTextBox.Text = ""
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(336, 31)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse..."
        '
        'LevelLabel
        '
        Me.LevelLabel.Location = New System.Drawing.Point(8, 64)
        Me.LevelLabel.Name = "LevelLabel"
        Me.LevelLabel.Size = New System.Drawing.Size(88, 20)
        Me.LevelLabel.TabIndex = 3
        Me.LevelLabel.Text = "Level (dB)"
        Me.LevelLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LevelUpDown
        '
        Me.LevelUpDown.DecimalPlaces = 1
        Me.LevelUpDown.Location = New System.Drawing.Point(104, 64)
        Me.LevelUpDown.Minimum = New Decimal(New Integer() {100, 0, 0, -2147483648})
        Me.LevelUpDown.Name = "LevelUpDown"
        Me.LevelUpDown.Size = New System.Drawing.Size(64, 20)
        Me.LevelUpDown.TabIndex = 4
        Me.LevelUpDown.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'PeakToFSCheckBox
        '
        Me.PeakToFSCheckBox.Location = New System.Drawing.Point(192, 64)
        Me.PeakToFSCheckBox.Name = "PeakToFSCheckBox"
        Me.PeakToFSCheckBox.Size = New System.Drawing.Size(136, 20)
        Me.PeakToFSCheckBox.TabIndex = 5
        Me.PeakToFSCheckBox.Text = "Peak to FS"
        Me.PeakToFSCheckBox.ThreeState = True
        '
        'OK_Button
        '
        Me.OK_Button.Enabled = False
        Me.OK_Button.Location = New System.Drawing.Point(255, 100)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.TabIndex = 6
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(336, 100)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabIndex = 7
        Me.Cancel_Button.Text = "Cancel"
        '
        'Signal
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(419, 133)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.PeakToFSCheckBox)
        Me.Controls.Add(Me.LevelUpDown)
        Me.Controls.Add(Me.LevelLabel)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.FileTextBox)
        Me.Controls.Add(Me.FileLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Signal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Test Signal"
        CType(Me.LevelUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
