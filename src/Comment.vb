''' <summary>
''' Edits the report comment, which may run over several lines.
''' </summary>
Public Class Comment
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property CommentText() As String
        Get
            Return Me.CommentTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.CommentTextBox.Text = Value
        End Set
    End Property
End Class
