''' <summary>
''' Asks for one line of text, e.g. the operator name; the caller sets the caption through Text.
''' </summary>
Public Class TextEntry
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property Textstring() As String
        Get
            Return Me.EntryTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.EntryTextBox.Text = Value
        End Set
    End Property
End Class
