''' <summary>
''' Accumulates a running cross-correlation between two sample streams fed one pair at a time or in
''' blocks, keeping per-lag sums of products in _CrossCorrelation and per-lag contribution counts in
''' _Divider. Every update writes into the history arrays at _LatestSample1, which only grows until
''' Reset, and then pairs the new sample with earlier ones at each lag. In one-directional mode
''' index i holds lags where Sample1 leads Sample2 by i updates; in bidirectional mode the lags are
''' split around _BorderIndex. Callers construct, feed samples with an update method, then read
''' CorrelationResult, Delay or ProbableDelay; Reset clears the sums for reuse.
''' </summary>
Public Class FastCorrelator

    'This correlator calculates the crosscorrelation function between the 
    'two sequences provided in Update. It also calculates an estimated and
    'an accurate delay value; therefore, it needs to contain an ordering 
    'vector.
    Public Function HilbertTransform(ByVal Real() As Single) As Single()
        ' Direct O(n²) discrete Hilbert transform: each output is (1/π) times the sum over all
        ' other inputs of Real(i)/(j-i), so the input is treated as zero outside its bounds.
        Dim j, i As Integer
        Dim Result(Real.Length - 1) As Single
        For j = 0 To Real.Length - 1
            Result(j) = 0
            For i = 0 To Real.Length - 1
                If (j <> i) Then
                    ' For j=2, i=0 the weight is 1/2; for j=0, i=2 it is -1/2, so the kernel is
                    ' odd around j.
                    Result(j) += Real(i) / (j - i)
                End If
            Next
            ' Math.PI is Double, so the quotient is narrowed back to Single.
            Result(j) = CSng(Result(j) / Math.PI)
        Next
        Return Result
    End Function

#Region "Variables and properties"
    'The result of crosscorrelation
    Private _CrossCorrelation() As Single
    'Sample history for the right-moving sample stream
    Private _Sample1History() As Single
    'Sample history for the left-moving sample stream
    Private _Sample2History() As Single
    'Index pointing at the latest sample stored
    Private _LatestSample1 As Integer = 0
    'Level of buffer filling
    Private _BufferLevel As Integer = 0
    'Desired length of the result
    Private _ResultLength As Integer
    'Dividers for counting all contributions
    Private _Divider() As Integer
    'If the calculation is bidirectional?
    Private _Bidirectional As Boolean = False
    'Index of the borderpoint where the direction switches
    Private _BorderIndex As Integer
    'Length of calculation
    Private _CalculationLength As Integer

#End Region

#Region "Constructor/destructor"
    ''' <summary>
    ''' One-directional only: _Sample2History stays unallocated and _BorderIndex stays 0.
    ''' </summary>
    Public Sub New(ByVal ResultLength As Integer)
        'This constructor using only one parameter
        _ResultLength = ResultLength
        ' A cap of one billion contributions per lag is effectively unreachable, so the capped
        ' update methods behave like Update here.
        _CalculationLength = 1000000000
        ReDim _CrossCorrelation(ResultLength - 1)
        ReDim _Divider(ResultLength - 1)
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _CrossCorrelation(i) = 0
            _Divider(i) = 0
        Next
        ' The write index never wraps, so at most 2*ResultLength samples can be stored before
        ' Reset.
        ReDim _Sample1History(2 * ResultLength - 1)
    End Sub

    ''' <summary>
    ''' ReDim with an upper bound of InputSampleCount gives InputSampleCount+1 slots; the per-lag
    ''' cap equals the sample count.
    ''' </summary>
    Public Sub New(ByVal ResultLength As Integer, ByVal InputSampleCount As Integer)
        'This constructor using two parameters
        _ResultLength = ResultLength
        _CalculationLength = InputSampleCount
        ReDim _CrossCorrelation(ResultLength - 1)
        ReDim _Divider(ResultLength - 1)
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _CrossCorrelation(i) = 0
            _Divider(i) = 0
        Next
        ReDim _Sample1History(InputSampleCount)
    End Sub

    ''' <summary>
    ''' Same as the two-parameter form, but the per-lag cap is set independently of the history
    ''' size.
    ''' </summary>
    Public Sub New(ByVal ResultLength As Integer, ByVal InputSampleCount As Integer, ByVal CalculationLength As Integer)
        'This constructor using three parameters
        _ResultLength = ResultLength
        _CalculationLength = CalculationLength
        ReDim _CrossCorrelation(ResultLength - 1)
        ReDim _Divider(ResultLength - 1)
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _CrossCorrelation(i) = 0
            _Divider(i) = 0
        Next
        ReDim _Sample1History(InputSampleCount)
    End Sub

    ''' <summary>
    ''' With Bidirectional set, both histories are allocated and the lag range is split at
    ''' _BorderIndex.
    ''' </summary>
    Public Sub New(ByVal ResultLength As Integer, ByVal InputSampleCount As Integer, _
                   ByVal Bidirectional As Boolean)
        'This constructor using three parameters
        _ResultLength = ResultLength
        _CalculationLength = InputSampleCount
        _Bidirectional = Bidirectional
        ReDim _CrossCorrelation(ResultLength - 1)
        ReDim _Divider(ResultLength - 1)
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _CrossCorrelation(i) = 0
            _Divider(i) = 0
        Next
        ReDim _Sample1History(InputSampleCount)
        If (Bidirectional) Then
            ReDim _Sample2History(InputSampleCount)
            ' Gives floor(L/2): L=10 gives 4.999, rounded to 5; L=11 gives 5.499, rounded to 5.
            ' Without the offset, Math.Round's round-half-to-even would turn 5.5 into 6 but 4.5
            ' into 4.
            _BorderIndex = CInt(Math.Round(0.5 * _ResultLength - 0.001))
        End If
    End Sub

    Public Sub New(ByVal ResultLength As Integer, ByVal InputSampleCount As Integer, _
                   ByVal Bidirectional As Boolean, ByVal CalculationLength As Integer)
        'This constructor using four parameters
        _ResultLength = ResultLength
        _CalculationLength = CalculationLength
        _Bidirectional = Bidirectional
        ReDim _CrossCorrelation(ResultLength - 1)
        ReDim _Divider(ResultLength - 1)
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _CrossCorrelation(i) = 0
            _Divider(i) = 0
        Next
        ReDim _Sample1History(InputSampleCount)
        If (Bidirectional) Then
            ReDim _Sample2History(InputSampleCount)
            _BorderIndex = CInt(Math.Round(0.5 * _ResultLength - 0.001))
        End If
    End Sub

    ''' <summary>
    ''' Zeroes the write index, fill level, sums and counts; the constructor's sizes, mode and cap
    ''' are kept.
    ''' </summary>
    Public Sub Reset()
        _LatestSample1 = 0
        _BufferLevel = 0
        Dim i As Integer
        For i = 0 To _ResultLength - 1
            _Divider(i) = 0
            _CrossCorrelation(i) = 0
        Next
        ' Clearing is not needed for correct results: every read is at _LatestSample1 - i with i
        ' below _BufferLevel, which is a slot written since Reset, so _Sample2History can be left
        ' as it is.
        For i = 0 To _Sample1History.Length - 1
            _Sample1History(i) = 0
        Next
    End Sub

#End Region

#Region "Compute"

    Public Sub Update(ByVal Sample1 As Single, ByVal Sample2 As Single)
        ' Bidirectional: index _BorderIndex - i pairs Sample1 with the Sample2 taken i updates
        ' earlier, and _BorderIndex + i pairs Sample2 with the Sample1 taken i updates earlier.
        If (_Bidirectional) Then 'Computing left moving wavefront
            _Sample1History(_LatestSample1) = Sample1
            _Sample2History(_LatestSample1) = Sample2
            _BufferLevel += 1
            Dim i As Integer
            ' Example with L=10, B=5 on the third update (level 3): this loop fills indices 5, 4,
            ' 3 and the next one fills 6 and 7.
            For i = 0 To _BorderIndex
                If (_BufferLevel >= i + 1) Then
                    ' At i=0 the product uses Sample2 just stored, so index _BorderIndex holds the
                    ' zero lag.
                    _CrossCorrelation(_BorderIndex - i) += Sample1 * _Sample2History(_LatestSample1 - i)
                    _Divider(_BorderIndex - i) += 1
                End If
            Next
            ' Starts at 1 so the zero lag is counted only once, in the loop above.
            For i = 1 To _ResultLength - 1 - _BorderIndex
                If (_BufferLevel >= i + 1) Then
                    _CrossCorrelation(_BorderIndex + i) += Sample2 * _Sample1History(_LatestSample1 - i)
                    _Divider(_BorderIndex + i) += 1
                End If
            Next
        Else
            Dim BufferMin As Integer
            ' The limit comes from the level before this sample is counted, so the first Update
            ' adds nothing and lag i first contributes on update i+2.
            If (_BufferLevel >= _ResultLength) Then
                BufferMin = _ResultLength
            Else
                BufferMin = _BufferLevel
            End If
            _Sample1History(_LatestSample1) = Sample1
            _BufferLevel += 1
            Dim i As Integer
            For i = 0 To BufferMin - 1
                ' Index i pairs the newest Sample2 with the Sample1 stored i updates earlier.
                _CrossCorrelation(i) += Sample2 * _Sample1History(_LatestSample1 - i)
                _Divider(i) += 1
            Next
        End If
        ' One index serves both histories, and it always equals _BufferLevel between calls.
        _LatestSample1 += 1
    End Sub

    ' Use this function instead of Update in order to speed it up, when initial correlation length is too wide.
    Public Sub LengthUpdate(ByVal Sample1 As Single, ByVal Sample2 As Single)
        ' Identical to Update except that a lag stops accumulating once its _Divider reaches
        ' _CalculationLength, so every lag's average uses at most that many products.
        If (_Bidirectional) Then 'Computing left moving wavefront
            _Sample1History(_LatestSample1) = Sample1
            _Sample2History(_LatestSample1) = Sample2
            _BufferLevel += 1
            Dim i As Integer
            For i = 0 To _BorderIndex
                ' With a cap of 3, lag index 4 takes contributions on three updates and is skipped
                ' afterwards, while the other lags keep filling.
                If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex - i) < _CalculationLength) Then
                    _CrossCorrelation(_BorderIndex - i) += Sample1 * _Sample2History(_LatestSample1 - i)
                    _Divider(_BorderIndex - i) += 1
                End If
            Next
            For i = 1 To _ResultLength - 1 - _BorderIndex
                If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex + i) < _CalculationLength) Then
                    _CrossCorrelation(_BorderIndex + i) += Sample2 * _Sample1History(_LatestSample1 - i)
                    _Divider(_BorderIndex + i) += 1
                End If
            Next
        Else
            Dim BufferMin As Integer
            If (_BufferLevel >= _ResultLength) Then
                BufferMin = _ResultLength
            Else
                BufferMin = _BufferLevel
            End If
            _Sample1History(_LatestSample1) = Sample1
            _BufferLevel += 1
            Dim i As Integer
            For i = 0 To BufferMin - 1
                If (_Divider(i) < _CalculationLength) Then
                    _CrossCorrelation(i) += Sample2 * _Sample1History(_LatestSample1 - i)
                    _Divider(i) += 1
                End If
            Next
        End If
        _LatestSample1 += 1
    End Sub

    Public Sub BlockUpdate(ByVal Sample1() As Single, ByVal Sample2() As Single)
        ' Checked before anything is written, so a mismatched pair leaves the state unchanged.
        If (Sample1.Length <> Sample2.Length) Then
            Throw New Exception("Block lengths in BlockUpdate not matching")
        End If
        Dim i, j As Integer

        ' Each block element is processed exactly as one LengthUpdate call, including the per-lag
        ' cap.
        If (_Bidirectional) Then 'Computing left moving wavefront
            For j = 0 To Sample1.Length - 1
                _Sample1History(_LatestSample1) = Sample1(j)
                _Sample2History(_LatestSample1) = Sample2(j)
                _BufferLevel += 1
                For i = 0 To _BorderIndex
                    If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex - i) < _CalculationLength) Then
                        _CrossCorrelation(_BorderIndex - i) += Sample1(j) * _Sample2History(_LatestSample1 - i)
                        _Divider(_BorderIndex - i) += 1
                    End If
                Next
                For i = 1 To _ResultLength - 1 - _BorderIndex
                    If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex + i) < _CalculationLength) Then
                        _CrossCorrelation(_BorderIndex + i) += Sample2(j) * _Sample1History(_LatestSample1 - i)
                        _Divider(_BorderIndex + i) += 1
                    End If
                Next
                ' Advanced per element, so the block length counts against the history capacity.
                _LatestSample1 += 1
            Next
        Else
            For j = 0 To Sample1.Length - 1
                Dim BufferMin As Integer
                If (_BufferLevel >= _ResultLength) Then
                    BufferMin = _ResultLength
                Else
                    BufferMin = _BufferLevel
                End If
                _Sample1History(_LatestSample1) = Sample1(j)
                _BufferLevel += 1
                For i = 0 To BufferMin - 1
                    If (_Divider(i) < _CalculationLength) Then
                        _CrossCorrelation(i) += Sample2(j) * _Sample1History(_LatestSample1 - i)
                        _Divider(i) += 1
                    End If
                Next
                _LatestSample1 += 1
            Next
        End If
    End Sub

    ' Use this function instead of Update in order to speed it up, when initial correlation length is too wide.
    Public Sub LengthBlockUpdate(ByRef Sample1() As Single, ByRef Sample2() As Single, ByVal SpeedFactor As Integer)
        ' Same error text as BlockUpdate, so the message does not tell the two methods apart.
        If (Sample1.Length <> Sample2.Length) Then
            Throw New Exception("Block lengths in BlockUpdate not matching")
        End If
        Dim i, j As Integer

        If (_Bidirectional) Then 'Computing left moving wavefront
            ' Only every SpeedFactor-th element is used: with SpeedFactor 4 and a block of 10, j
            ' takes 0, 4, 8 and three samples are stored. A lag step then spans SpeedFactor input
            ' samples, and SpeedFactor must be at least 1.
            For j = 0 To Sample1.Length - 1 Step SpeedFactor
                _Sample1History(_LatestSample1) = Sample1(j)
                _Sample2History(_LatestSample1) = Sample2(j)
                _BufferLevel += 1
                For i = 0 To _BorderIndex
                    If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex - i) < _CalculationLength) Then
                        _CrossCorrelation(_BorderIndex - i) += Sample1(j) * _Sample2History(_LatestSample1 - i)
                        _Divider(_BorderIndex - i) += 1
                    End If
                Next
                For i = 1 To _ResultLength - 1 - _BorderIndex
                    If (_BufferLevel >= i + 1) And (_Divider(_BorderIndex + i) < _CalculationLength) Then
                        _CrossCorrelation(_BorderIndex + i) += Sample2(j) * _Sample1History(_LatestSample1 - i)
                        _Divider(_BorderIndex + i) += 1
                    End If
                Next
                _LatestSample1 += 1
            Next
        Else
            ' Same decimation as the bidirectional branch, applied to the one-directional
            ' accumulation.
            For j = 0 To Sample1.Length - 1 Step SpeedFactor
                Dim BufferMin As Integer
                If (_BufferLevel >= _ResultLength) Then
                    BufferMin = _ResultLength
                Else
                    BufferMin = _BufferLevel
                End If
                _Sample1History(_LatestSample1) = Sample1(j)
                _BufferLevel += 1
                For i = 0 To BufferMin - 1
                    If (_Divider(i) < _CalculationLength) Then
                        _CrossCorrelation(i) += Sample2(j) * _Sample1History(_LatestSample1 - i)
                        _Divider(i) += 1
                    End If
                Next
                _LatestSample1 += 1
            Next
        End If
    End Sub

#End Region

#Region "Calculation results"

    Public ReadOnly Property CorrelationResult() As Single()
        Get
            ' The per-lag averages fill ResultArray, whose envelope is returned.
            Dim ResultArray(_ResultLength - 1), Hilbert() As Single
            ReDim Hilbert(_ResultLength - 1)
            Dim i As Integer
            For i = 0 To _ResultLength - 1
                ' Single division: a lag with no contributions gives 0/0 = NaN, and because the
                ' Hilbert sum mixes every lag, that NaN reaches every element of the returned
                ' array.
                ResultArray(i) = _CrossCorrelation(i) / _Divider(i)
            Next
            Hilbert = HilbertTransform(ResultArray)
            For i = 0 To _ResultLength - 1
                ' Magnitude of the analytic signal (average plus j times its Hilbert transform),
                ' so each value is non-negative and traces the envelope of the averaged
                ' correlation.
                ResultArray(i) = CSng(Math.Sqrt(ResultArray(i) * ResultArray(i) _
                                                + Hilbert(i) * Hilbert(i)))
            Next
            Return ResultArray
        End Get
    End Property

    Public ReadOnly Property Delay() As Integer
        Get
            Dim i As Integer
            Dim Max As Single = 0
            Dim pos As Integer
            ' Recomputes the whole envelope on each access, which costs O(L²) through
            ' HilbertTransform.
            Dim Result() As Single = CorrelationResult
            For i = 0 To _ResultLength - 1
                ' A strict comparison keeps the first of equal peaks; if no value exceeds 0 (all
                ' zero or NaN), pos keeps its default 0.
                If Math.Abs(Result(i)) > Max Then
                    Max = Math.Abs(Result(i))
                    pos = i
                End If
            Next
            Return pos
        End Get
    End Property

    ''' <summary>
    ''' Wraps a growable integer array so ProbableDelay can return a list of indices.
    ''' </summary>
    Public Structure IntegerArray
        Dim IntegerValue() As Integer
    End Structure

    Public ReadOnly Property ProbableDelay() As IntegerArray
        Get
            ' An index counts as a peak only if no entry within 20 positions on either side is
            ' larger.
            Dim SearchDepth As Integer = 20
            Dim i, j As Integer
            Dim Maxima As Boolean = True, First As Boolean = True
            Dim ResultArray As IntegerArray
            ReDim ResultArray.IntegerValue(0)

            ' Scans the raw sums, not the averages or the envelope, so lags with more
            ' contributions weigh more.
            For i = 0 To _CrossCorrelation.Length - 1
                Maxima = True
                For j = i - SearchDepth To i + SearchDepth
                    If ((j >= 0) And (j < _CrossCorrelation.Length)) Then
                        ' Strict comparison: every point of a flat top counts, and an all-zero
                        ' array (for example after Reset) reports every index.
                        If (_CrossCorrelation(j) > _CrossCorrelation(i)) Then
                            Maxima = False
                        End If
                    End If
                Next
                If Maxima Then
                    ' The array starts with one slot, filled by the first peak; the global maximum
                    ' always qualifies, so a non-empty array always yields at least one entry.
                    If First Then
                        ResultArray.IntegerValue(0) = i
                        First = False
                    Else
                        ' Grows the array by one slot; peaks at 3 and 40 give {3, 40}.
                        ReDim Preserve ResultArray.IntegerValue(ResultArray.IntegerValue.Length)
                        ResultArray.IntegerValue(ResultArray.IntegerValue.Length - 1) = i
                    End If
                End If
            Next
            Return ResultArray
        End Get
    End Property

#End Region

End Class
