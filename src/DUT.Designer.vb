<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DUT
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

    Friend WithEvents NameLabel As System.Windows.Forms.Label
    Friend WithEvents NameTextBox As System.Windows.Forms.TextBox
    Friend WithEvents TypeLabel As System.Windows.Forms.Label
    Friend WithEvents TypeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ManufacturerLabel As System.Windows.Forms.Label
    Friend WithEvents ManufacturerTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SerialLabel As System.Windows.Forms.Label
    Friend WithEvents SerialTextBox As System.Windows.Forms.TextBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.NameLabel = New System.Windows.Forms.Label
        Me.NameTextBox = New System.Windows.Forms.TextBox
        Me.TypeLabel = New System.Windows.Forms.Label
        Me.TypeTextBox = New System.Windows.Forms.TextBox
        Me.ManufacturerLabel = New System.Windows.Forms.Label
        Me.ManufacturerTextBox = New System.Windows.Forms.TextBox
        Me.SerialLabel = New System.Windows.Forms.Label
        Me.SerialTextBox = New System.Windows.Forms.TextBox
        Me.OK_Button = New System.Windows.Forms.Button
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'NameLabel
        '
        Me.NameLabel.Location = New System.Drawing.Point(8, 8)
        Me.NameLabel.Name = "NameLabel"
        Me.NameLabel.Size = New System.Drawing.Size(88, 20)
        Me.NameLabel.TabIndex = 0
        Me.NameLabel.Text = "Device Name"
        Me.NameLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NameTextBox
        '
        Me.NameTextBox.Location = New System.Drawing.Point(104, 8)
        Me.NameTextBox.Name = "NameTextBox"
        Me.NameTextBox.Size = New System.Drawing.Size(208, 20)
        Me.NameTextBox.TabIndex = 1
        Me.NameTextBox.Text = ""
        '
        'TypeLabel
        '
        Me.TypeLabel.Location = New System.Drawing.Point(8, 36)
        Me.TypeLabel.Name = "TypeLabel"
        Me.TypeLabel.Size = New System.Drawing.Size(88, 20)
        Me.TypeLabel.TabIndex = 2
        Me.TypeLabel.Text = "Type"
        Me.TypeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TypeTextBox
        '
        Me.TypeTextBox.Location = New System.Drawing.Point(104, 36)
        Me.TypeTextBox.Name = "TypeTextBox"
        Me.TypeTextBox.Size = New System.Drawing.Size(208, 20)
        Me.TypeTextBox.TabIndex = 3
        Me.TypeTextBox.Text = ""
        '
        'ManufacturerLabel
        '
        Me.ManufacturerLabel.Location = New System.Drawing.Point(8, 64)
        Me.ManufacturerLabel.Name = "ManufacturerLabel"
        Me.ManufacturerLabel.Size = New System.Drawing.Size(88, 20)
        Me.ManufacturerLabel.TabIndex = 4
        Me.ManufacturerLabel.Text = "Manufacturer"
        Me.ManufacturerLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ManufacturerTextBox
        '
        Me.ManufacturerTextBox.Location = New System.Drawing.Point(104, 64)
        Me.ManufacturerTextBox.Name = "ManufacturerTextBox"
        Me.ManufacturerTextBox.Size = New System.Drawing.Size(208, 20)
        Me.ManufacturerTextBox.TabIndex = 5
        Me.ManufacturerTextBox.Text = ""
        '
        'SerialLabel
        '
        Me.SerialLabel.Location = New System.Drawing.Point(8, 92)
        Me.SerialLabel.Name = "SerialLabel"
        Me.SerialLabel.Size = New System.Drawing.Size(88, 20)
        Me.SerialLabel.TabIndex = 6
        Me.SerialLabel.Text = "Serial No."
        Me.SerialLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SerialTextBox
        '
        Me.SerialTextBox.Location = New System.Drawing.Point(104, 92)
        Me.SerialTextBox.Name = "SerialTextBox"
        Me.SerialTextBox.Size = New System.Drawing.Size(208, 20)
        Me.SerialTextBox.TabIndex = 7
        Me.SerialTextBox.Text = ""
        '
        'OK_Button
        '
        Me.OK_Button.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.OK_Button.Location = New System.Drawing.Point(156, 124)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.TabIndex = 8
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(237, 124)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.TabIndex = 9
        Me.Cancel_Button.Text = "Cancel"
        '
        'DUT
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(320, 157)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.SerialTextBox)
        Me.Controls.Add(Me.SerialLabel)
        Me.Controls.Add(Me.ManufacturerTextBox)
        Me.Controls.Add(Me.ManufacturerLabel)
        Me.Controls.Add(Me.TypeTextBox)
        Me.Controls.Add(Me.TypeLabel)
        Me.Controls.Add(Me.NameTextBox)
        Me.Controls.Add(Me.NameLabel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DUT"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Device Under Test"
        Me.ResumeLayout(False)

    End Sub

End Class
