<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Analysis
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
    Friend WithEvents FileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents FunctionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents MOSTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents LevelTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents DelayTextBox As System.Windows.Forms.TextBox
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.FileTextBox = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.FunctionTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.MOSTextBox = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LevelTextBox = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.DelayTextBox = New System.Windows.Forms.TextBox
        Me.CloseButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "File"
        '
        'FileTextBox
        '
        Me.FileTextBox.Location = New System.Drawing.Point(112, 12)
        Me.FileTextBox.Name = "FileTextBox"
        Me.FileTextBox.ReadOnly = True
        Me.FileTextBox.Size = New System.Drawing.Size(360, 20)
        Me.FileTextBox.TabIndex = 1
        Me.FileTextBox.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Function"
        '
        'FunctionTextBox
        '
        Me.FunctionTextBox.Location = New System.Drawing.Point(112, 40)
        Me.FunctionTextBox.Name = "FunctionTextBox"
        Me.FunctionTextBox.ReadOnly = True
        Me.FunctionTextBox.Size = New System.Drawing.Size(100, 20)
        Me.FunctionTextBox.TabIndex = 3
        Me.FunctionTextBox.Text = ""
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "MOS"
        '
        'MOSTextBox
        '
        Me.MOSTextBox.Location = New System.Drawing.Point(112, 68)
        Me.MOSTextBox.Name = "MOSTextBox"
        Me.MOSTextBox.ReadOnly = True
        Me.MOSTextBox.Size = New System.Drawing.Size(100, 20)
        Me.MOSTextBox.TabIndex = 5
        Me.MOSTextBox.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 96)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Deg. Level (dB)"
        '
        'LevelTextBox
        '
        Me.LevelTextBox.Location = New System.Drawing.Point(112, 96)
        Me.LevelTextBox.Name = "LevelTextBox"
        Me.LevelTextBox.ReadOnly = True
        Me.LevelTextBox.Size = New System.Drawing.Size(100, 20)
        Me.LevelTextBox.TabIndex = 7
        Me.LevelTextBox.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 124)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Delay (ms)"
        '
        'DelayTextBox
        '
        Me.DelayTextBox.Location = New System.Drawing.Point(112, 124)
        Me.DelayTextBox.Name = "DelayTextBox"
        Me.DelayTextBox.ReadOnly = True
        Me.DelayTextBox.Size = New System.Drawing.Size(100, 20)
        Me.DelayTextBox.TabIndex = 9
        Me.DelayTextBox.Text = ""
        '
        'CloseButton
        '
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CloseButton.Location = New System.Drawing.Point(397, 152)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 10
        Me.CloseButton.Text = "Close"
        '
        'Analysis
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(480, 184)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.FileTextBox)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.FunctionTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MOSTextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LevelTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.DelayTextBox)
        Me.Controls.Add(Me.Label5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Analysis"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Analysis of Degraded Signal"
        Me.ResumeLayout(False)

    End Sub

End Class
