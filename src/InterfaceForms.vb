Public Class PictureViewer
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub New(ByVal CaptionText As String, ByVal PictureFile As String)
        MyBase.New()
        Me.InitializeComponent()
        Me.Text = CaptionText
        Me._PictureFile = PictureFile
    End Sub

    Private _PictureFile As String

    Private Sub PictureViewer_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Any exception from the existence check, loading or sizing is swallowed, so an unreadable
        ' image leaves the form open without a picture.
        Try
            ' Only the two-argument constructor sets the path; after the parameterless one it is
            ' Nothing, File.Exists returns False, and the form shows the message and closes
            ' itself.
            If Not System.IO.File.Exists(Me._PictureFile) Then
                MessageBox.Show("Image file not found.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
            Else
                Dim PictureImage As Image = Image.FromFile(Me._PictureFile)
                ' The form is sized to the image plus 30 by 40 pixels of border, so a 640 by 480
                ' image gives a 670 by 520 form.
                Me.Width = PictureImage.Width + 30
                Me.Height = PictureImage.Height + 40
                Me.PictureBox1.Image = PictureImage
            End If

        Catch ex As Exception
            'Ignore exceptions. We don't really need the image.
        End Try

    End Sub
End Class

Public Class RepairFile
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public WriteOnly Property FileName() As String
        Set(ByVal Value As String)
            ' Puts the quoted file name on its own line between the two parts of the prompt; the
            ' name is not stored anywhere else.
            Me.Label1.Text = "The file" + vbCrLf + "'" + Value + "'" + vbCrLf + _
                "has been modified in the working directory. Do you want to restore the original content?"
        End Set
    End Property

    Public Property ApplyToAll() As Boolean
        Get
            ' The value is read and written straight through the check box, so the user's tick is
            ' what callers see after the dialog closes.
            Return Me.ApplyToAllCheckBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            Me.ApplyToAllCheckBox.Checked = Value
        End Set
    End Property
End Class

Public Class ResultDisplay
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Property Direction() As String
        Get
            Return Me.DirectionTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.DirectionTextBox.Text = Value
        End Set
    End Property
    Public Property Signal() As String
        Get
            Return Me.SignalTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.SignalTextBox.Text = Value
        End Set
    End Property

    Public Property MainResult() As String
        Get
            ' MainResult and SecondaryResult always use the same two text boxes; only their
            ' captions change with ResultType.
            Return Me.MOSTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.MOSTextBox.Text = Value
        End Set
    End Property
    Public Property SecondaryResult() As String
        Get
            Return Me.LevelTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.LevelTextBox.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' The field starts as "MOS", but the captions are only set in the setter, so they keep their
    ''' designer text until ResultType is assigned.
    ''' </summary>
    Private _ResultType As String = "MOS"
    Public Property ResultType() As String
        Get
            Return _ResultType
        End Get
        Set(ByVal Value As String)
            Me._ResultType = Value
            Select Case Me._ResultType
                Case "MOS"
                    Me.Label3.Text = "MOS"
                    Me.Label4.Text = "Deg. Level"
                Case "Delay"
                    Me.Label3.Text = "Delay"
                    Me.Label4.Text = "S/N Factor"
                Case Else
                    ' Any other value is still stored in the field, but the form is hidden instead
                    ' of relabelled.
                    Me.Visible = False
            End Select
        End Set
    End Property

    Public Property CurvePicture() As Image
        Get
            Return Me.CurvePictureBox.Image
        End Get
        Set(ByVal Value As Image)
            Me.CurvePictureBox.Image = Value
            ' Assigning a picture keeps the width and sets the height to 336, which PictureVisible
            ' then reports as True.
            Me.Size = New Size(Me.Width, 336)
        End Set
    End Property

    Public Property PictureVisible() As Boolean
        Get
            ' Visibility is inferred only from the height, so any height other than exactly 336,
            ' including a user resize, reads as False.
            Return Me.Height = 336
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.Height = 336
            Else
                Me.Height = 136
            End If
        End Set
    End Property
End Class
