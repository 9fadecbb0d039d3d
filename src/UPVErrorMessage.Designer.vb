<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UPVErrorMessage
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
    Friend WithEvents CommandTextBox As System.Windows.Forms.TextBox
    Friend WithEvents MessageTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AbortButton As System.Windows.Forms.Button
    Friend WithEvents ContinueButton As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.CommandTextBox = New System.Windows.Forms.TextBox
        Me.MessageTextBox = New System.Windows.Forms.TextBox
        Me.AbortButton = New System.Windows.Forms.Button
        Me.ContinueButton = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Command"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'CommandTextBox
        '
        Me.CommandTextBox.Location = New System.Drawing.Point(96, 8)
        Me.CommandTextBox.Name = "CommandTextBox"
        Me.CommandTextBox.ReadOnly = True
        Me.CommandTextBox.Size = New System.Drawing.Size(296, 20)
        Me.CommandTextBox.TabIndex = 1
        Me.CommandTextBox.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 36)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 20)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Analyzer error"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MessageTextBox
        '
        Me.MessageTextBox.Location = New System.Drawing.Point(96, 36)
        Me.MessageTextBox.Multiline = True
        Me.MessageTextBox.Name = "MessageTextBox"
        Me.MessageTextBox.ReadOnly = True
        Me.MessageTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.MessageTextBox.Size = New System.Drawing.Size(296, 64)
        Me.MessageTextBox.TabIndex = 3
        Me.MessageTextBox.Text = ""
        '
        'AbortButton
        '
        Me.AbortButton.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.AbortButton.Location = New System.Drawing.Point(232, 112)
        Me.AbortButton.Name = "AbortButton"
        Me.AbortButton.TabIndex = 5
        Me.AbortButton.Text = "Abort"
        '
        'ContinueButton
        '
        Me.ContinueButton.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.ContinueButton.Location = New System.Drawing.Point(317, 112)
        Me.ContinueButton.Name = "ContinueButton"
        Me.ContinueButton.TabIndex = 4
        Me.ContinueButton.Text = "Continue"
        '
        'UPVErrorMessage
        '
        Me.AcceptButton = Me.ContinueButton
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.ContinueButton
        Me.ClientSize = New System.Drawing.Size(400, 145)
        Me.ControlBox = False
        Me.Controls.Add(Me.ContinueButton)
        Me.Controls.Add(Me.AbortButton)
        Me.Controls.Add(Me.MessageTextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.CommandTextBox)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "UPVErrorMessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Analyzer Error"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
