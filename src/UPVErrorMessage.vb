''' <summary>
''' Shows a command the analyzer rejected and its error text. Abort answers DialogResult.Abort;
''' Continue answers DialogResult.Ignore.
''' </summary>
Public Class UPVErrorMessage

    ''' <summary>
    ''' The error the operator last chose to continue after. UPVRemote keeps UPVErrorString (the
    ''' same string) until the next job resets it, and the wrappers in CMUCalFunctions and
    ''' DelayMeasurementFunctions ask again after every later call; that same error is answered
    ''' Ignore without showing the dialog. A new error is a new string and is shown.
    ''' </summary>
    Private Shared Continued As String

    Private _MessageText As String

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property CommandText() As String
        Get
            Return CommandTextBox.Text
        End Get
        Set(ByVal Value As String)
            CommandTextBox.Text = Value
        End Set
    End Property

    Public Property MessageText() As String
        Get
            Return _MessageText
        End Get
        Set(ByVal Value As String)
            _MessageText = Value
            MessageTextBox.Text = Value
        End Set
    End Property

    Public Shadows Function ShowDialog() As DialogResult
        If _MessageText IsNot Nothing AndAlso _MessageText Is Continued Then Return DialogResult.Ignore
        ShowDialog = MyBase.ShowDialog()
        If ShowDialog <> DialogResult.Abort Then Continued = _MessageText
    End Function

End Class
