<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class PictureViewer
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

    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PictureViewer))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.White
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(292, 273)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'PictureViewer
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 273)
        Me.Controls.Add(Me.PictureBox1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PictureViewer"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class RepairFile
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents YesButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(RepairFile))
        Me.Label1 = New System.Windows.Forms.Label
        Me.YesButton = New System.Windows.Forms.Button
        Me.NoButton = New System.Windows.Forms.Button
        Me.ApplyToAllCheckBox = New System.Windows.Forms.CheckBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(272, 104)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'YesButton
        '
        Me.YesButton.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.YesButton.Location = New System.Drawing.Point(208, 152)
        Me.YesButton.Name = "YesButton"
        Me.YesButton.TabIndex = 1
        Me.YesButton.Text = "Yes"
        '
        'NoButton
        '
        Me.NoButton.DialogResult = System.Windows.Forms.DialogResult.No
        Me.NoButton.Location = New System.Drawing.Point(120, 152)
        Me.NoButton.Name = "NoButton"
        Me.NoButton.TabIndex = 3
        Me.NoButton.Text = "No"
        '
        'ApplyToAllCheckBox
        '
        Me.ApplyToAllCheckBox.Location = New System.Drawing.Point(16, 120)
        Me.ApplyToAllCheckBox.Name = "ApplyToAllCheckBox"
        Me.ApplyToAllCheckBox.Size = New System.Drawing.Size(264, 24)
        Me.ApplyToAllCheckBox.TabIndex = 4
        Me.ApplyToAllCheckBox.Text = "Apply this decision to all modified files"
        '
        'RepairFile
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(288, 181)
        Me.ControlBox = False
        Me.Controls.Add(Me.ApplyToAllCheckBox)
        Me.Controls.Add(Me.NoButton)
        Me.Controls.Add(Me.YesButton)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RepairFile"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Modified File"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NoButton As System.Windows.Forms.Button
    Friend WithEvents ApplyToAllCheckBox As System.Windows.Forms.CheckBox

End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ResultDisplay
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

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DirectionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SignalTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MOSTextBox As System.Windows.Forms.TextBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(ResultDisplay))
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.DirectionTextBox = New System.Windows.Forms.TextBox
        Me.SignalTextBox = New System.Windows.Forms.TextBox
        Me.MOSTextBox = New System.Windows.Forms.TextBox
        Me.DegLevelTextBox = New System.Windows.Forms.TextBox
        Me.LevelTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CurvePictureBox = New System.Windows.Forms.PictureBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(56, 23)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Direction"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(56, 23)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Signal"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(56, 23)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "MOS"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DirectionTextBox
        '
        Me.DirectionTextBox.Location = New System.Drawing.Point(72, 8)
        Me.DirectionTextBox.Name = "DirectionTextBox"
        Me.DirectionTextBox.ReadOnly = True
        Me.DirectionTextBox.Size = New System.Drawing.Size(216, 20)
        Me.DirectionTextBox.TabIndex = 3
        Me.DirectionTextBox.Text = ""
        '
        'SignalTextBox
        '
        Me.SignalTextBox.Location = New System.Drawing.Point(72, 32)
        Me.SignalTextBox.Name = "SignalTextBox"
        Me.SignalTextBox.ReadOnly = True
        Me.SignalTextBox.Size = New System.Drawing.Size(216, 20)
        Me.SignalTextBox.TabIndex = 4
        Me.SignalTextBox.Text = ""
        '
        'MOSTextBox
        '
        Me.MOSTextBox.Location = New System.Drawing.Point(72, 56)
        Me.MOSTextBox.Name = "MOSTextBox"
        Me.MOSTextBox.ReadOnly = True
        Me.MOSTextBox.Size = New System.Drawing.Size(216, 20)
        Me.MOSTextBox.TabIndex = 5
        Me.MOSTextBox.Text = ""
        '
        'DegLevelTextBox
        '
        Me.DegLevelTextBox.Location = New System.Drawing.Point(72, 80)
        Me.DegLevelTextBox.Name = "DegLevelTextBox"
        Me.DegLevelTextBox.ReadOnly = True
        Me.DegLevelTextBox.Size = New System.Drawing.Size(216, 20)
        Me.DegLevelTextBox.TabIndex = 7
        Me.DegLevelTextBox.Text = ""
        '
        'LevelTextBox
        '
        Me.LevelTextBox.Location = New System.Drawing.Point(72, 80)
        Me.LevelTextBox.Name = "LevelTextBox"
        Me.LevelTextBox.ReadOnly = True
        Me.LevelTextBox.Size = New System.Drawing.Size(216, 20)
        Me.LevelTextBox.TabIndex = 7
        Me.LevelTextBox.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 23)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Deg. Level"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CurvePictureBox
        '
        Me.CurvePictureBox.Location = New System.Drawing.Point(8, 104)
        Me.CurvePictureBox.Name = "CurvePictureBox"
        Me.CurvePictureBox.Size = New System.Drawing.Size(280, 200)
        Me.CurvePictureBox.TabIndex = 8
        Me.CurvePictureBox.TabStop = False
        '
        'ResultDisplay
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(292, 109)
        Me.ControlBox = False
        Me.Controls.Add(Me.CurvePictureBox)
        Me.Controls.Add(Me.LevelTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.MOSTextBox)
        Me.Controls.Add(Me.SignalTextBox)
        Me.Controls.Add(Me.DirectionTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ResultDisplay"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Last Result"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents DegLevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CurvePictureBox As System.Windows.Forms.PictureBox
End Class
