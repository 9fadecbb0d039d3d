' Progress window shown while a measurement runs. Setting InfoText shows InfoLabel alone. Setting
' MeasurementText, SignalText or IterationText hides InfoLabel and shows that label when its text
' is not empty. MeasurementDuration must be set before StartProgressBar, because each timer tick
' scales the elapsed time by it. The Break button only raises BreakMeasurement for the owner to
' handle.
Partial Public Class Measuring
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

#Region " Variable Definition "

    Private _SequenceControl As Boolean = False

#End Region

#Region " Access to Form Members "

    Public Property InfoText() As String
        Get
            Return InfoLabel.Text
        End Get
        Set(ByVal Value As String)
            InfoLabel.Text = Value
            ' The three measurement labels are hidden, so info and measurement texts never show
            ' together; an empty string hides InfoLabel as well.
            MeasurementLabel.Visible = False
            SignalLabel.Visible = False
            IterationLabel.Visible = False
            InfoLabel.Visible = (Value <> String.Empty)
        End Set
    End Property

    Public Property MeasurementText() As String
        Get
            Return MeasurementLabel.Text
        End Get
        Set(ByVal Value As String)
            MeasurementLabel.Text = Value
            InfoLabel.Visible = False
            ' Only this label's visibility changes, so the measurement, signal and iteration texts
            ' can be set one after another and all stay shown.
            MeasurementLabel.Visible = (Value <> String.Empty)
        End Set
    End Property

    Public Property SignalText() As String
        Get
            Return SignalLabel.Text
        End Get
        Set(ByVal Value As String)
            SignalLabel.Text = Value
            InfoLabel.Visible = False
            SignalLabel.Visible = (Value <> String.Empty)
        End Set
    End Property

    Public Property IterationText() As String
        Get
            Return IterationLabel.Text
        End Get
        Set(ByVal Value As String)
            IterationLabel.Text = Value
            InfoLabel.Visible = False
            IterationLabel.Visible = (Value <> String.Empty)
        End Set
    End Property

    Private _MeasurementDuration As Double
    Public Property MeasurementDuration() As Double
        Get
            Return _MeasurementDuration
        End Get
        Set(ByVal Value As Double)
            _MeasurementDuration = Value
        End Set
    End Property

    Private StartTickCount As Long
    ''' <summary>
    ''' The Windows Forms timer ticks on the message loop, so no tick can read StartTickCount before
    ''' it is set below.
    ''' </summary>
    Public Sub StartProgressBar()
        Timer1.Start()
        StartTickCount = Environment.TickCount
        ProgressBar1.Value = 0
        ProgressBar1.Visible = True
    End Sub

#End Region


#Region " Events"

    ''' <summary>
    ''' Raised by the Break button; stopping the measurement is left to whoever handles it.
    ''' </summary>
    Public Event BreakMeasurement()
    Private Sub BreakButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakButton.Click
        RaiseEvent BreakMeasurement()
    End Sub

#End Region

    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If Me.Visible Then
            ' Percent done is elapsed milliseconds divided by 10 × MeasurementDuration, which
            ' reaches 100 after MeasurementDuration seconds. For example, with a duration of 30,
            ' 15000 ms gives 15000 / 300 = 50.
            Dim nextValue As Integer = (Environment.TickCount - StartTickCount) / (10 * _MeasurementDuration)
            If nextValue < 100 Then
                ProgressBar1.Value = nextValue
                ' DoEvents lets pending messages, such as a Break button click, be handled between
                ' ticks.
                Application.DoEvents()
            Else
                ' At 100 or more the bar is reset and hidden and the timer stops, whether or not
                ' the measurement has ended.
                ProgressBar1.Value = 0
                ProgressBar1.Visible = False
                Timer1.Stop()
            End If
        Else
            Timer1.Stop()
        End If
    End Sub
End Class
