<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DelayLimitCheck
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
    Friend WithEvents LimitFileTextBox As System.Windows.Forms.TextBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents CheckDataGrid As System.Windows.Forms.DataGrid
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents ReportButton As System.Windows.Forms.Button
    Friend WithEvents CloseButton As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.LimitFileTextBox = New System.Windows.Forms.TextBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.CheckDataGrid = New System.Windows.Forms.DataGrid
        Me.ExportButton = New System.Windows.Forms.Button
        Me.ReportButton = New System.Windows.Forms.Button
        Me.CloseButton = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        CType(Me.CheckDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Limit File"
        '
        'LimitFileTextBox
        '
        Me.LimitFileTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LimitFileTextBox.Location = New System.Drawing.Point(72, 8)
        Me.LimitFileTextBox.Name = "LimitFileTextBox"
        Me.LimitFileTextBox.ReadOnly = True
        Me.LimitFileTextBox.Size = New System.Drawing.Size(600, 20)
        Me.LimitFileTextBox.TabIndex = 1
        Me.LimitFileTextBox.Text = ""
        '
        'BrowseButton
        '
        Me.BrowseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BrowseButton.Location = New System.Drawing.Point(680, 7)
        Me.BrowseButton.Name = "BrowseButton"
        Me.BrowseButton.TabIndex = 2
        Me.BrowseButton.Text = "Browse..."
        '
        'CheckDataGrid
        '
        Me.CheckDataGrid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CheckDataGrid.CaptionText = "Delay Limit Check"
        Me.CheckDataGrid.DataMember = ""
        Me.CheckDataGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDataGrid.Location = New System.Drawing.Point(8, 40)
        Me.CheckDataGrid.Name = "CheckDataGrid"
        Me.CheckDataGrid.ReadOnly = True
        Me.CheckDataGrid.Size = New System.Drawing.Size(747, 320)
        Me.CheckDataGrid.TabIndex = 3
        '
        'ExportButton
        '
        Me.ExportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ExportButton.Location = New System.Drawing.Point(8, 372)
        Me.ExportButton.Name = "ExportButton"
        Me.ExportButton.TabIndex = 4
        Me.ExportButton.Text = "Export..."
        '
        'ReportButton
        '
        Me.ReportButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ReportButton.Location = New System.Drawing.Point(96, 372)
        Me.ReportButton.Name = "ReportButton"
        Me.ReportButton.TabIndex = 5
        Me.ReportButton.Text = "Report"
        '
        'CloseButton
        '
        Me.CloseButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CloseButton.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.CloseButton.Location = New System.Drawing.Point(680, 372)
        Me.CloseButton.Name = "CloseButton"
        Me.CloseButton.TabIndex = 6
        Me.CloseButton.Text = "Close"
        '
        'DelayLimitCheck
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.CloseButton
        Me.ClientSize = New System.Drawing.Size(763, 405)
        Me.Controls.Add(Me.CloseButton)
        Me.Controls.Add(Me.ReportButton)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.CheckDataGrid)
        Me.Controls.Add(Me.BrowseButton)
        Me.Controls.Add(Me.LimitFileTextBox)
        Me.Controls.Add(Me.Label1)
        Me.MinimizeBox = False
        Me.Name = "DelayLimitCheck"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Delay Limit Check"
        CType(Me.CheckDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
