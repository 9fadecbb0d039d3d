' Stand-in for the audio analyzer and its remote-control driver (where the upxlib driver
' and the instrument would be). It is not the real thing: a plain model that the program's UPVRemote
' module talks to here.

''' <summary>
''' One sweep of the analyzer, computed from its settings with a plain model:
''' generator (sine or wav playback at SOURce:VOLTage on OUTPut:CHANnel, silent when OUTPut is off)
''' -> one path per output/input pair (gain, peak limiter, delay, noise) -> analyzer inputs
''' (optional low-pass UFILter, readings in V or dBV, overload against the input range, the two
''' traces of TRACe:WAVeform, the speech-quality model of SpeechQuality).
''' </summary>
Public Class Measurement

    Public Const SampleRate As Integer = 48000
    ' The set-up the analyzer is wired to: full-scale peak volts of the decoder output (at input 2),
    ' the encoder input (fed from output 2), the mobile input (fed from output 1) and the mobile
    ' output (at input 1). Each path saturates above -20 dBV of generator peak, where the in/out
    ' speech calibration's sweep expects it.
    Public Const DecoderFullScale As Double = 0.5
    Public Const EncoderFullScale As Double = 0.2
    Public Const MobileInFullScale As Double = 0.25
    Public Const MobileOutFullScale As Double = 1.0
    ' Path delays in samples: uplink (output 1 to input 2), downlink (2 to 1), network loop (1 to 1),
    ' mobile loop (2 to 2).
    Public Const UplinkDelay As Integer = 4800
    Public Const DownlinkDelay As Integer = 6000
    Public Const NetworkLoopDelay As Integer = 10800
    Public Const MobileLoopDelay As Integer = 9600
    ' Noise at each analyzer input, volts rms (the same seeded noise in every sweep).
    Public Const NoiseFloor As Double = 0.000001
    ' Recorded after the end of a wav playback, so that a delayed signal is received whole.
    Public Const Tail As Integer = 24000
    ' Best scores of the speech-quality model: POLQA super-wideband, POLQA narrowband and PESQ raw,
    ' PESQ mapped.
    Public Const PolqaBest As Double = 4.75
    Public Const NarrowBest As Double = 4.5
    Public Const PesqBest As Double = 4.64

    Private ReadOnly Owner As Analyzer
    Private ReadOnly Inputs(2)() As Double
    Private ReadOnly InputChannel As Integer
    Private ReadOnly Digital() As Double
    Private ReadOnly Frequency As Double
    Private _Quality As SpeechQuality

    ''' <summary>Overload bits: 12 for input 1, 48 for input 2, when its peak exceeds √2 · range.</summary>
    Public ReadOnly Overload As Integer
    Public ReadOnly TraceA() As Single
    Public ReadOnly TraceB() As Single

    ''' <summary>
    ''' (gain, peak limit in volts, delay in samples) of the path from Output to Input.
    ''' </summary>
    Public Shared Function Path(ByVal Output As Integer, ByVal Input As Integer) As Double()
        Select Case Output * 10 + Input
            Case 12 : Return New Double() {DecoderFullScale / MobileInFullScale, DecoderFullScale, UplinkDelay}
            Case 21 : Return New Double() {MobileOutFullScale / EncoderFullScale, MobileOutFullScale, DownlinkDelay}
            Case 11 : Return New Double() {MobileOutFullScale / MobileInFullScale, MobileOutFullScale, NetworkLoopDelay}
            Case Else : Return New Double() {DecoderFullScale / EncoderFullScale, DecoderFullScale, MobileLoopDelay}
        End Select
    End Function

    Friend Sub New(ByVal Owner As Analyzer)
        Me.Owner = Owner
        Frequency = Owner.Num("SOUR:FREQ")
        Dim Output As Integer = CInt(Val(Owner.Text("OUTP:CHAN").Substring(2)))
        InputChannel = CInt(Val(Owner.Text("INP:CHAN").Substring(2, 1)))
        Dim Play As Boolean = Owner.Text("SOUR:FUNC") = "PLAY"
        Dim Level As Double = If(Owner.Bool("OUTP"), Owner.Num("SOUR:VOLT"), 0)
        Dim Traced As Integer = CInt(Math.Round(Owner.Num("SENS:TRIG:TRCL") * SampleRate))
        Dim Length As Integer = If(Play, Owner.Arb.Length + Tail, SampleRate \ 10)
        Length = Math.Max(Length, Traced)

        ' The digital waveform: the wav (scaled to a peak of 1 with SCALepktofs ON) or a sine of
        ' peak 1. Its volts: the wav at SOURce:VOLTage peak, the sine at SOURce:VOLTage rms.
        Dim Scale As Double = 1
        If Play Then
            Digital = Array.ConvertAll(Owner.Arb, Function(x) CDbl(x))
            If Owner.Bool("SOUR:PLAY:SCAL") And Digital.Length > 0 Then Scale = 1 / Math.Max(Digital.Max(), -Digital.Min())
            Digital = Array.ConvertAll(Digital, Function(x) x * Scale)
        Else
            ReDim Digital(Length - 1)
            Level *= Math.Sqrt(2)
            For n As Integer = 0 To Length - 1
                Digital(n) = Generator(n, False)
            Next
        End If
        For Input As Integer = 1 To 2
            Dim Link() As Double = Path(Output, Input)
            Dim x(Length - 1) As Double
            For n As Integer = 0 To Length - 1
                x(n) = Level * Link(0) * Generator(n - CInt(Link(2)), Play)
            Next
            ' The ideal peak limiter scales the whole recording down when its peak exceeds the
            ' limit, so level readings saturate flat.
            Dim Peak As Double = MaxAbs(x)
            If Peak > Link(1) Then x = Array.ConvertAll(x, Function(v) v * Link(1) / Peak)
            Dim Noise As New Random(Input)
            For n As Integer = 0 To Length - 1
                x(n) += NoiseFloor * Math.Sqrt(12) * (Noise.NextDouble() - 0.5)
            Next
            Inputs(Input) = x
        Next

        Dim A(Traced - 1) As Double
        For n As Integer = 0 To Traced - 1
            A(n) = Level * Generator(n, Play)
        Next
        Dim Filter As String = Owner.Text("INP:FILT")
        If Filter <> "OFF" AndAlso Owner.Text("SENS:" & Filter) = "LOWPASS" Then
            Dim Pass As Double = Owner.Num("SENS:" & Filter & ":PASS")
            A = LowPass(A, Pass)
            Inputs(1) = LowPass(Inputs(1), Pass)
            Inputs(2) = LowPass(Inputs(2), Pass)
        End If
        TraceA = Array.ConvertAll(A, Function(x) CSng(x))
        TraceB = Array.ConvertAll(Inputs(InputChannel), Function(x) CSng(x))
        ReDim Preserve TraceB(Traced - 1)

        For Input As Integer = 1 To 2
            If MaxAbs(Inputs(Input)) > Math.Sqrt(2) * Owner.Num("SENS:VOLT:RANG" & Input & ":VAL") Then
                Overload = Overload Or If(Input = 1, 12, 48)
            End If
        Next
    End Sub

    ''' <summary>
    ''' The digital waveform at sample n after the start: the sine runs on; the wav starts at 0 and
    ''' stops at its end (TOSingle) or repeats (TOCont).
    ''' </summary>
    Private Function Generator(ByVal n As Integer, ByVal Play As Boolean) As Double
        If Not Play Then Return Math.Sin(2 * Math.PI * Frequency * n / SampleRate)
        If n < 0 Or Digital.Length = 0 Then Return 0
        If n < Digital.Length Then Return Digital(n)
        If Owner.Text("SOUR:PLAY:MODE") = "TOCONT" Then Return Digital(n Mod Digital.Length)
        Return 0
    End Function

    ''' <summary>
    ''' Zero-phase 63-tap Hann-windowed sinc low-pass at Pass Hz; 24 kHz and above pass unchanged.
    ''' </summary>
    Private Shared Function LowPass(ByVal Samples() As Double, ByVal Pass As Double) As Double()
        If Pass >= SampleRate / 2 Then Return Samples
        Dim Taps(62) As Double
        Dim Sum As Double = 0
        For k As Integer = 0 To 62
            Dim t As Double = k - 31
            Taps(k) = If(t = 0, 1, Math.Sin(2 * Math.PI * Pass / SampleRate * t) / (2 * Math.PI * Pass / SampleRate * t)) _
                      * (0.5 - 0.5 * Math.Cos(2 * Math.PI * (k + 1) / 64))
            Sum += Taps(k)
        Next
        Dim Result(Samples.Length - 1) As Double
        For n As Integer = 0 To Samples.Length - 1
            Dim y As Double = 0
            For k As Integer = Math.Max(0, 31 - n) To Math.Min(62, Samples.Length - 1 - n + 31)
                y += Taps(k) * Samples(n + k - 31)
            Next
            Result(n) = y / Sum
        Next
        Return Result
    End Function

    Private Shared Function MaxAbs(ByVal Samples() As Double) As Double
        Return Math.Max(Samples.Max(), -Samples.Min())
    End Function

    ''' <summary>
    ''' DATA&lt;Channel&gt;: RMS (over the aperture, or 0.1 s for a sine and the whole recording for
    ''' a wav) or PEAK (over the interval, or the whole recording) in SENSe:UNIT V or DBV; the score
    ''' for POLQA and PESQ; 9.91E37 (not a number) with the function OFF.
    ''' </summary>
    Public Function Reading(ByVal Channel As Integer) As Double
        Dim x() As Double = Inputs(Channel)
        Dim Value As Double
        Select Case Owner.Text("SENS:FUNC")
            Case "RMS"
                Dim Count As Integer = x.Length
                If Owner.Text("SENS:FUNC:APER:MODE") = "VALUE" Then
                    Count = CInt(Owner.Num("SENS:VOLT:APER") * SampleRate)
                ElseIf Owner.Text("SOUR:FUNC") = "SINE" Then
                    Count = SampleRate \ 10
                End If
                Count = Math.Min(Count, x.Length)
                For n As Integer = 0 To Count - 1
                    Value += x(n) * x(n)
                Next
                Value = Math.Sqrt(Value / Count)
            Case "PEAK"
                Dim Count As Integer = x.Length
                If Owner.Text("SENS:VOLT:INTV:MODE") = "VALUE" Then Count = Math.Min(Count, CInt(Owner.Num("SENS:VOLT:INTV") * SampleRate))
                For n As Integer = 0 To Count - 1
                    Value = Math.Max(Value, Math.Abs(x(n)))
                Next
            Case "POLQA", "PESQ"
                Return Score()
            Case Else
                Return 9.91E+37
        End Select
        If Owner.Text("SENS:UNIT" & Channel) = "DBV" Then Return 20 * Math.Log10(Value)
        Return Value
    End Function

    ''' <summary>
    ''' The speech-quality evaluation of this recording: the digital waveform as reference, the
    ''' measured input in analyzer full scale (√2 · range, clipped at ±1) as degraded signal.
    ''' </summary>
    Public ReadOnly Property Quality() As SpeechQuality
        Get
            If _Quality Is Nothing Then _Quality = New SpeechQuality(Digital, Degraded())
            Return _Quality
        End Get
    End Property

    Private Function Degraded() As Double()
        Dim FullScale As Double = Math.Sqrt(2) * Owner.Num("SENS:VOLT:RANG" & InputChannel & ":VAL")
        Return Array.ConvertAll(Inputs(InputChannel), Function(x) Math.Max(-1, Math.Min(1, x / FullScale)))
    End Function

    ''' <summary>
    ''' POLQA's gain on the degraded signal in dB: SENSe:FUNCtion:POLQa:GAIN, or with AUTO the gain
    ''' that brings its level to -26 dB. PESQ applies none.
    ''' </summary>
    Public Function Gain() As Double
        If Owner.Text("SENS:FUNC") <> "POLQA" Then Return 0
        If Owner.Bool("SENS:FUNC:POLQ:AUTO") Then Return -26 - Quality.Level
        Return Owner.Num("SENS:FUNC:POLQ:GAIN")
    End Function

    ''' <summary>
    ''' 1 + (best - 1) · min(SDR, 40) / 40, best by function, band and PESQ mode.
    ''' </summary>
    Private Function Score() As Double
        Dim Best As Double = PolqaBest
        If Owner.Text("SENS:FUNC") = "PESQ" Then
            Best = If(Owner.Text("SENS:FUNC:PESQ:ACC").StartsWith("PP"), NarrowBest, PesqBest)
        ElseIf Owner.Text("SENS:FUNC:POLQ:BAND") = "NARROWBAND" Then
            Best = NarrowBest
        End If
        Return 1 + (Best - 1) * Math.Min(Quality.Distortion, 40) / 40
    End Function

    ''' <summary>Writes the degraded signal as a 48 kHz wav file, making its folder.</summary>
    Friend Sub Store(ByVal FileName As String)
        Dim Folder As String = IO.Path.GetDirectoryName(FileName)
        If Folder <> "" Then Directory.CreateDirectory(Folder)
        WaveFile.Write(FileName, Degraded())
    End Sub

End Class
