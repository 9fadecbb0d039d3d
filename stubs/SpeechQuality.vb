' Stand-in for the audio analyzer and its remote-control driver (where the upxlib driver
' and the instrument would be). It is not the real thing: a plain model that the program's UPVRemote
' module talks to here.

''' <summary>
''' The analyzer's speech-quality model (plain, not perceptual), from a reference and a degraded
''' signal in full-scale units at 48 kHz. Frames of 20 ms count as active within 40 dB of the
''' loudest one. The delay is the lag (0 to 2 s) of the largest cross-correlation; each 1 s segment of
''' the reference is then aligned within ±2 ms of it for the minimum and maximum delay. The
''' distortion is the signal-to-error ratio of the degraded signal against the scaled, aligned
''' reference.
''' </summary>
Public Class SpeechQuality

    Private Const Frame As Integer = 960
    Private Const Search As Integer = 96

    ''' <summary>Levels in dB re full scale over the active frames.</summary>
    Public ReadOnly ReferenceLevel, Level As Double
    ''' <summary>Percent of active frames.</summary>
    Public ReadOnly ReferenceSpeechRatio, DegradedSpeechRatio As Double
    ''' <summary>Active over inactive power in dB, 99 without inactive power.</summary>
    Public ReadOnly ReferenceSNR, DegradedSNR As Double
    ''' <summary>Delays in ms.</summary>
    Public ReadOnly Delay, MinimumDelay, MaximumDelay As Double
    ''' <summary>Signal-to-distortion ratio in dB, 0 to 99.</summary>
    Public ReadOnly Distortion As Double

    Public Sub New(ByVal Reference() As Double, ByVal Degraded() As Double)
        Activity(Reference, ReferenceLevel, ReferenceSpeechRatio, ReferenceSNR)
        Activity(Degraded, Level, DegradedSpeechRatio, DegradedSNR)

        Dim Lag As Integer = BestLag(Reference, Degraded)
        Delay = Lag / 48.0
        MinimumDelay = Delay
        MaximumDelay = Delay
        For Start As Integer = 0 To Reference.Length - Frame Step Measurement.SampleRate
            Dim Count As Integer = Math.Min(Measurement.SampleRate, Reference.Length - Start)
            Dim Best As Double = 0
            Dim Found As Integer = Lag
            For Shift As Integer = Math.Max(0, Lag - Search) To Lag + Search
                Dim Sum As Double = 0
                For n As Integer = Start To Math.Min(Start + Count, Degraded.Length - Shift) - 1
                    Sum += Reference(n) * Degraded(n + Shift)
                Next
                If Sum > Best Then Best = Sum : Found = Shift
            Next
            MinimumDelay = Math.Min(MinimumDelay, Found / 48.0)
            MaximumDelay = Math.Max(MaximumDelay, Found / 48.0)
        Next

        Dim Cross, Power As Double
        For n As Integer = 0 To Math.Min(Reference.Length, Degraded.Length - Lag) - 1
            Cross += Reference(n) * Degraded(n + Lag)
            Power += Reference(n) * Reference(n)
        Next
        Dim Alpha As Double = If(Power > 0, Cross / Power, 0)
        Dim Signal, Errors As Double
        For n As Integer = 0 To Reference.Length - 1
            Dim e As Double = If(n + Lag < Degraded.Length, Degraded(n + Lag), 0) - Alpha * Reference(n)
            Signal += (Alpha * Reference(n)) ^ 2
            Errors += e * e
        Next
        Distortion = If(Errors > 0 And Signal > 0, Math.Max(0, Math.Min(99, 10 * Math.Log10(Signal / Errors))), If(Signal > 0, 99, 0))
    End Sub

    Private Shared Sub Activity(ByVal Samples() As Double, ByRef Level As Double, ByRef Ratio As Double, ByRef SNR As Double)
        Dim Count As Integer = Math.Max(1, Samples.Length \ Frame)
        Dim Powers(Count - 1) As Double
        Dim Loudest As Double = 0
        For f As Integer = 0 To Count - 1
            For n As Integer = f * Frame To Math.Min((f + 1) * Frame, Samples.Length) - 1
                Powers(f) += Samples(n) * Samples(n) / Frame
            Next
            Loudest = Math.Max(Loudest, Powers(f))
        Next
        Dim Active, Inactive As Double
        Dim Actives As Integer = 0
        For Each p As Double In Powers
            If p > 0 And p >= Loudest / 10000 Then
                Active += p : Actives += 1
            Else
                Inactive += p
            End If
        Next
        Ratio = 100.0 * Actives / Count
        Level = If(Actives > 0, 10 * Math.Log10(Active / Actives), -200)
        SNR = If(Actives > 0 And Inactive > 0 And Actives < Count, Math.Min(99, 10 * Math.Log10((Active / Actives) / (Inactive / (Count - Actives)))), 99)
    End Sub

    ''' <summary>
    ''' The lag 0 to 2 s at which Σ Reference(n)·Degraded(n + lag) is largest, through the FFT.
    ''' </summary>
    Private Shared Function BestLag(ByVal Reference() As Double, ByVal Degraded() As Double) As Integer
        Dim Size As Integer = 1
        While Size < Reference.Length + Degraded.Length : Size *= 2 : End While
        Dim Re(Size - 1), Im(Size - 1), Re2(Size - 1), Im2(Size - 1) As Double
        Array.Copy(Degraded, Re, Degraded.Length)
        Array.Copy(Reference, Re2, Reference.Length)
        Fft(Re, Im, False)
        Fft(Re2, Im2, False)
        For k As Integer = 0 To Size - 1
            Dim r As Double = Re(k) * Re2(k) + Im(k) * Im2(k)
            Im(k) = Im(k) * Re2(k) - Re(k) * Im2(k)
            Re(k) = r
        Next
        Fft(Re, Im, True)
        Dim Best As Integer = 0
        For Lag As Integer = 1 To Math.Min(2 * Measurement.SampleRate, Degraded.Length - 1)
            If Re(Lag) > Re(Best) Then Best = Lag
        Next
        Return Best
    End Function

    ''' <summary>In-place radix-2 FFT (unscaled); the length must be a power of 2.</summary>
    Private Shared Sub Fft(ByVal Re() As Double, ByVal Im() As Double, ByVal Inverse As Boolean)
        Dim Size As Integer = Re.Length
        Dim j As Integer = 0
        For i As Integer = 1 To Size - 1
            Dim Bit As Integer = Size >> 1
            While (j And Bit) <> 0
                j = j Xor Bit
                Bit >>= 1
            End While
            j = j Xor Bit
            If i < j Then
                Dim t As Double = Re(i) : Re(i) = Re(j) : Re(j) = t
                t = Im(i) : Im(i) = Im(j) : Im(j) = t
            End If
        Next
        Dim Span As Integer = 2
        While Span <= Size
            Dim Angle As Double = If(Inverse, 2, -2) * Math.PI / Span
            Dim Half As Integer = Span \ 2
            For k As Integer = 0 To Half - 1
                Dim wr As Double = Math.Cos(Angle * k), wi As Double = Math.Sin(Angle * k)
                For i As Integer = k To Size - 1 Step Span
                    Dim vr As Double = Re(i + Half) * wr - Im(i + Half) * wi
                    Dim vi As Double = Re(i + Half) * wi + Im(i + Half) * wr
                    Re(i + Half) = Re(i) - vr : Im(i + Half) = Im(i) - vi
                    Re(i) += vr : Im(i) += vi
                Next
            Next
            Span *= 2
        End While
    End Sub

End Class
