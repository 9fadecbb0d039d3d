''' <summary>
''' Edits the description of the device under test that the reports print.
''' </summary>
Public Class DUT
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property DeviceName() As String
        Get
            Return Me.NameTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.NameTextBox.Text = Value
        End Set
    End Property

    Public Property Type() As String
        Get
            Return Me.TypeTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.TypeTextBox.Text = Value
        End Set
    End Property

    Public Property Manufacturer() As String
        Get
            Return Me.ManufacturerTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.ManufacturerTextBox.Text = Value
        End Set
    End Property

    Public Property Serial() As String
        Get
            Return Me.SerialTextBox.Text
        End Get
        Set(ByVal Value As String)
            Me.SerialTextBox.Text = Value
        End Set
    End Property
End Class
