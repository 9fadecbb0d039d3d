''' <summary>
''' Asks for one number, e.g. a calibration value in mV. OK is taken only when the entry is a
''' number; Value then holds it.
''' </summary>
Public Class ValueEntry
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private _Value As Double

    Public WriteOnly Property HeadingText() As String
        Set(ByVal Value As String)
            Me.HeadingLabel.Text = Value
        End Set
    End Property

    Public ReadOnly Property Value() As Double
        Get
            Return _Value
        End Get
    End Property

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        If Double.TryParse(Me.ValueTextBox.Text, _Value) Then
            Me.DialogResult = DialogResult.OK
        Else
            MessageBox.Show("Please enter a number.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.ValueTextBox.SelectAll()
            Me.ValueTextBox.Focus()
        End If
    End Sub
End Class
