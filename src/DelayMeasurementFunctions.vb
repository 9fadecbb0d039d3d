' Measures signal delay by sending command strings through UPVRemote, reading back two recorded
' traces, cross-correlating them with FastCorrelator and taking the strongest correlation peak
' beyond a minimum delay. LoadSetup or LoadSetupPrecondition prepares the device first.
' RunMultiple or LengthRunMultiple then repeats DelayMeasurement or LengthDelayMeasurement,
' retrying failed attempts, writing each result into a DelayResultDataTable row and optionally
' showing and saving a thinned correlation curve. Statistics condenses those rows into one summary
' row. Every device call goes through UPVCommand or UPVQuery, which may set the shared
' _BreakMeasurement flag; each caller checks that flag after the call and unwinds through
' EndMeasuring.
Imports System.IO
Imports SELDANOR.DRAROTIA.GA62_WithDelay.TableCollection

Public Class DelayMeasurementFunctions

#Region " Declarations "

  ''' <summary>
  ''' WithEvents lets MeasureBox_BreakMeasurement at the end of the class receive this window's
  ''' break event. Every measurement routine and ProcessErrorMessage shows and hides this same
  ''' window.
  ''' </summary>
  Private WithEvents MeasureBox As New Measuring
  ''' <summary>
  ''' Sentinel meaning no delay was found. DelayMeasurement and LengthDelayMeasurement preset
  ''' DelayResult to it, and Average returns it for an invalid range. The run loops treat a delay as
  ''' valid only when it is strictly below this value.
  ''' </summary>
  Private Const NaN = 3.402823466385E+38
  Private ResultBox As New ResultDisplay
  ''' <summary>
  ''' Shared abort flag. UPVCommand and UPVQuery set it on a device error, as do BreakMeasurement
  ''' and the MeasureBox event. It is polled after each device step and cleared by EndMeasuring and
  ''' at the start of each run.
  ''' </summary>
  Private _BreakMeasurement As Boolean = False
  ''' <summary>
  ''' When True, UPVCommand, UPVQuery and ProcessErrorMessage store the error text instead of
  ''' opening a dialog.
  ''' </summary>
  Private _RemoteControlled As Boolean = False
  Private _ErrorMessage As String
  ''' <summary>
  ''' ProcessErrorMessage sets this to ErrorOccurred in remote mode.
  ''' </summary>
  Private _Success As CompletionCode = CompletionCode.Idle
  Private _TestDateTime As DateTime
  ''' <summary>
  ''' Holds first the trace point count reported by the device, then the length of the correlation
  ''' result; both uses stay within one measurement call.
  ''' </summary>
  Private PointCount As Integer
  ''' <summary>
  ''' Decimation step. The measurement loops feed every SpeedFactor-th sample to the correlator,
  ''' divide the correlation length by it and scale x positions by it. RunMultiple and
  ''' LengthRunMultiple overwrite it with their argument.
  ''' </summary>
  Private _SpeedFactor As Byte = 2
  ''' <summary>
  ''' Start of the analysed window. It is multiplied by 48 to get the first sample index, so the
  ''' default 49 starts at sample 2352.
  ''' </summary>
  Private _StartDelay As Double = 49
  Private _XField() As Double
  Private _YField() As Double
  ''' <summary>
  ''' Number of retries allowed after the first failed attempt in the run loops; with 3, an
  ''' iteration gives up after its fourth failure.
  ''' </summary>
  Private _MaxRetry As Integer = 3
  ''' <summary>
  ''' When True, the run loops render the correlation curve on the device and show it in ResultBox.
  ''' This adds several device round trips and clipboard polling to every iteration.
  ''' </summary>
  Private _ShowCurve As Boolean = False

#End Region

#Region " Properties "

  Public Enum CompletionCode As Integer
    Idle = 0
    Running = 1
    ErrorOccurred = 2
    Completed = 3
    Aborted = 4
    Timeout = 5
  End Enum

  Public Property SpeedFactor() As Byte
    Get
      Return _SpeedFactor
    End Get
    Set(ByVal Value As Byte)
      _SpeedFactor = Value
    End Set
  End Property

  Public Property StartDelay() As Double
    Get
      Return _StartDelay
    End Get
    Set(ByVal Value As Double)
      _StartDelay = Value
    End Set
  End Property

  Public Property MaxRetry() As Integer
    Get
      Return _MaxRetry
    End Get
    Set(ByVal Value As Integer)
      _MaxRetry = Value
    End Set
  End Property

  Public Property ShowCurve() As Boolean
    Get
      Return _ShowCurve
    End Get
    Set(ByVal Value As Boolean)
      _ShowCurve = Value
    End Set
  End Property

  Public ReadOnly Property CrossCorrXValues() As Double()
    Get
      Return _XField
    End Get
  End Property

  Public ReadOnly Property CrossCorrYValues() As Double()
    Get
      Return _YField
    End Get
  End Property

  ''' <summary>
  ''' Holds the most recent error text: a device error in remote mode, the S/N message, "Aborted"
  ''' from EndMeasuring, or "Inappropriate Setup".
  ''' </summary>
  Public ReadOnly Property ErrorMessage() As String
    Get
      Return _ErrorMessage
    End Get
  End Property

#End Region

#Region " Structures "

  ''' <summary>
  ''' Parallel arrays in which XArray(i) and YArray(i) describe the same point; AbsoluteMaxima and
  ''' Compress return this type.
  ''' </summary>
  Public Structure Curve
    Dim XArray() As Double
    Dim YArray() As Double
  End Structure

#End Region

#Region " Private Functions "

  ''' <summary>
  ''' Busy-waits while pumping window messages until more than DelayTime milliseconds have passed.
  ''' The difference is masked to 32 bits so a TickCount wrap still gives the true elapsed time:
  ''' starting at 2147483600 and reading -2147483646 gives -4294967246, which masks to 50.
  ''' </summary>
  Private Sub Delay(ByVal DelayTime As Long)
    Dim StartTicks As Long
    StartTicks = Environment.TickCount

    Do
      Application.DoEvents()
    Loop While ((Environment.TickCount - StartTicks) And &HFFFFFFFFL) <= DelayTime
  End Sub

  ''' <summary>
  ''' Like Delay, but sleeps 50 ms between message pumps, so the wait ends on the first 50 ms step
  ''' past DelayTime; Sleep(200) returns after about 250 ms.
  ''' </summary>
  Private Sub Sleep(ByVal DelayTime As Long)
    Dim StartTicks As Long
    StartTicks = Environment.TickCount

    Do
      System.Threading.Thread.Sleep(50)
      Application.DoEvents()
    Loop While ((Environment.TickCount - StartTicks) And &HFFFFFFFFL) <= DelayTime
  End Sub

  ''' <summary>
  ''' Returns the Length highest local maxima, sorted by Y descending, each with its X. Unused slots
  ''' keep Y = -1.0E+20 and X = 0, so callers must not assume every slot is a real peak. Indices 0
  ''' and the last are never tested, and i - LastMaximum &gt; 1 rejects a peak right after the
  ''' previous one; because LastMaximum starts at 0, index 1 is never taken.
  ''' </summary>
  Private Function AbsoluteMaxima(ByVal XArray() As Single, ByVal YArray() As Single, ByVal Interval As Integer, ByVal Length As Integer) As Curve
    ' This function returns an array of values of local maxima
    ' a local maximum is found if the value at index i is greater than the values at indices
    ' i - Interval .. i - 1
    ' and not less than the values at the indices
    ' i + 1 .. i + Interval

    Dim NewCurve As New Curve
    Dim i As Integer
    Dim j As Integer
    Dim IndexStart As Integer
    Dim IndexEnd As Integer
    Dim IsMaximum As Boolean
    Dim LastMaximum As Integer

    ' With Length 0 or less, the result is a single zero point.
    ReDim NewCurve.XArray(0)
    ReDim NewCurve.YArray(0)

    If Length > 0 Then
      ReDim NewCurve.XArray(Length - 1)
      ReDim NewCurve.YArray(Length - 1)

      ' Fills with a value below any real sample so the first peaks found always sort in.
      For i = 0 To Length - 1
        NewCurve.YArray(i) = -1.0E+20
      Next

      For i = 1 To YArray.Length - 2

        If i - Interval >= 0 Then
          IndexStart = i - Interval
        Else
          IndexStart = 0
        End If

        If i + Interval <= YArray.Length - 1 Then
          IndexEnd = i + Interval
        Else
          IndexEnd = YArray.Length - 1
        End If

        IsMaximum = (i - LastMaximum) > 1

        If IndexStart < i Then
          For j = IndexStart To i - 1
            IsMaximum = IsMaximum And (YArray(i) > YArray(j))
          Next
        End If

        If IndexEnd > i Then
          For j = i + 1 To IndexEnd
            IsMaximum = IsMaximum And (YArray(i) >= YArray(j))
          Next
        End If

        If IsMaximum Then
          LastMaximum = i

          ' Insertion into the descending list: find the first slot holding a smaller value, shift
          ' it and all later entries down one (the last entry drops off), and put the new peak
          ' there. Example with Length 2: peaks 0.9, 0.5 and 0.95 in that order give [0.9], then
          ' [0.9, 0.5], then [0.95, 0.9]. A peak equal to a stored one goes after it, because the
          ' test is strict.
          For j = 0 To NewCurve.YArray.Length - 1
            If (YArray(i) > NewCurve.YArray(j)) Then
              If j < NewCurve.YArray.Length - 1 Then
                For k As Integer = NewCurve.YArray.Length - 2 To j Step -1
                  NewCurve.YArray(k + 1) = NewCurve.YArray(k)
                  NewCurve.XArray(k + 1) = NewCurve.XArray(k)
                Next
              End If
              NewCurve.XArray(j) = XArray(i)
              NewCurve.YArray(j) = YArray(i)
              Exit For
            End If
          Next
        End If

      Next
    End If

    Return NewCurve
  End Function

  ''' <summary>
  ''' Returns the largest magnitude, starting from 0, so an empty array gives 0; Normalize divides
  ''' by this value.
  ''' </summary>
  Private Function AbsoluteMax(ByVal Array() As Single) As Single
    Dim MaxValue As Single = 0
    Dim AbsoluteValue As Single

    For i As Integer = 0 To Array.Length - 1
      AbsoluteValue = Math.Abs(Array(i))
      If AbsoluteValue > MaxValue Then
        MaxValue = AbsoluteValue
      End If
    Next

    Return MaxValue
  End Function

  ''' <summary>
  ''' Returns the largest value, or -1.0E+20 for an empty array.
  ''' </summary>
  Private Function CurveMax(ByVal Array() As Double) As Double
    Dim MaxValue As Double = -1.0E+20
    For i As Integer = 0 To Array.Length - 1
      If Array(i) > MaxValue Then
        MaxValue = Array(i)
      End If
    Next
    Return MaxValue
  End Function

  ''' <summary>
  ''' Moving average taken on linear amplitudes: each value v becomes 10^(v/20), the window mean is
  ''' taken, and 20*log10 of that mean is returned. The window is symmetric and shrinks near either
  ''' end to stay centred: with Interval 5, index 2 averages indices 0..4 and index 0 uses only
  ''' itself. Example: a window holding 0 and 20 averages 1 and 10 to 5.5, giving about 14.81.
  ''' </summary>
  Private Function Smooth(ByVal Values() As Single, ByVal Interval As Byte) As Single()
    Dim i As Integer
    Dim j As Integer
    Dim SmoothedValues(Values.Length - 1) As Single
    Dim n As Single
    Dim Sum As Single
    Dim IndexStart As Short
    Dim IndexEnd As Integer

    For i = 0 To Values.Length - 1
      IndexStart = -Interval
      IndexEnd = Interval
      If i + IndexStart < 0 Then
        IndexStart = -i
        IndexEnd = -IndexStart
      End If
      If i + IndexEnd > Values.Length - 1 Then
        IndexEnd = Values.Length - 1 - i
        IndexStart = -IndexEnd
      End If
      Sum = 0
      n = 0
      For j = IndexStart To IndexEnd
        Sum += 10 ^ (Values(i + j) / 20)
        n += 1
      Next
      SmoothedValues(i) = 20 * Math.Log10(Sum / n)
    Next
    Return SmoothedValues
  End Function

  ''' <summary>
  ''' Scales the array so its largest magnitude becomes 1 while keeping signs; for example, [-4, 2]
  ''' becomes [-1, 0.5]. Both traces pass through here so they enter the correlator on the same
  ''' scale.
  ''' </summary>
  Private Function Normalize(ByVal Array() As Single) As Single()
    Dim Normalized(Array.Length - 1) As Single
    Dim MaxValue As Single

    MaxValue = AbsoluteMax(Array)

    For i As Integer = 0 To Array.Length - 1
      Normalized(i) = Array(i) / MaxValue
    Next

    Return Normalized
  End Function

  ''' <summary>
  ''' In remote mode, only MessageText1 is kept and _Success is set to ErrorOccurred. Otherwise
  ''' MeasureBox is hidden before a modal message box that joins both texts on separate lines under
  ''' Caption.
  ''' </summary>
  Private Sub ProcessErrorMessage(ByVal Caption As String, ByVal MessageText1 As String, ByVal MessageText2 As String)
    If _RemoteControlled Then
      _ErrorMessage = MessageText1
      _Success = CompletionCode.ErrorOccurred
    Else
      MeasureBox.Hide()
      MessageBox.Show(MessageText1 & vbCrLf & MessageText2, Caption, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
    End If
  End Sub

  ''' <summary>
  ''' In-place bubble sort; after pass i, the i largest values sit at the end. Statistics uses it
  ''' for delays, S/N values and times.
  ''' </summary>
  Private Sub SortAscending(ByRef Values() As Double)
    For i As Integer = 1 To Values.Length - 1
      For j As Integer = 1 To Values.Length - i
        If Values(j) < Values(j - 1) Then
          Dim Temp As Double = Values(j)
          Values(j) = Values(j - 1)
          Values(j - 1) = Temp
        End If
      Next
    Next
  End Sub

  Private Sub SortAscending(ByRef Values() As Date)
    For i As Integer = 1 To Values.Length - 1
      For j As Integer = 1 To Values.Length - i
        If Values(j) < Values(j - 1) Then
          Dim Temp As Date = Values(j)
          Values(j) = Values(j - 1)
          Values(j - 1) = Temp
        End If
      Next
    Next
  End Sub

  ''' <summary>
  ''' Mean of Values(MinIndex) through Values(MaxIndex) inclusive. It returns the NaN sentinel when
  ''' the range is reversed or out of bounds. Example: [1, 2, 3, 4, 5] with MinIndex 1 and MaxIndex
  ''' 3 gives (2+3+4)/3 = 3.
  ''' </summary>
  Private Function Average(ByVal Values() As Double, ByVal MinIndex As Integer, ByVal MaxIndex As Integer) As Double
    Dim Result As Double = NaN
    If (MaxIndex >= MinIndex) And (Values.Length > MaxIndex) And (MinIndex >= 0) Then
      Result = 0
      For i As Integer = MinIndex To MaxIndex
        Result += Values(i)
      Next
      Result = Result / (MaxIndex - MinIndex + 1)
    End If
    Return Result
  End Function

  ''' <summary>
  ''' Sends one command through UPVRemote, then pumps messages so the break button stays responsive.
  ''' On a device error it either records the text (remote mode) or shows UPVErrorMessage. The only
  ''' way to stop is _BreakMeasurement, which the caller must check right after this call; any
  ''' dialog result other than Abort carries on with the next step.
  ''' </summary>
  Private Sub UPVCommand(ByVal Command As String)
    UPVRemote.UPVCommand2(Command)
    Application.DoEvents()
    If UPVRemote.UPVError Then
      If _RemoteControlled = True Then
        _ErrorMessage = UPVRemote.UPVErrorString
        _BreakMeasurement = True
      Else
        Dim ErrorBox As New UPVErrorMessage
        ErrorBox.CommandText = Command
        ErrorBox.MessageText = UPVRemote.UPVErrorString
        If ErrorBox.ShowDialog() = DialogResult.Abort Then
          _BreakMeasurement = True
        End If
        ErrorBox.Dispose()
        ErrorBox = Nothing
      End If
    End If
  End Sub

  ''' <summary>
  ''' Uses the same error handling as UPVCommand. The reply is returned even after an error, so
  ''' callers check _BreakMeasurement before using it.
  ''' </summary>
  Private Function UPVQuery(ByVal Command As String) As String
    Dim Result As String
    Result = UPVRemote.UPVQuery2(Command)
    Application.DoEvents()
    If UPVRemote.UPVError Then
      If _RemoteControlled = True Then
        _ErrorMessage = UPVRemote.UPVErrorString
        _BreakMeasurement = True
      Else
        Dim ErrorBox As New UPVErrorMessage
        ErrorBox.CommandText = Command
        ErrorBox.MessageText = UPVRemote.UPVErrorString
        If ErrorBox.ShowDialog() = DialogResult.Abort Then
          _BreakMeasurement = True
        End If
        ErrorBox.Dispose()
        ErrorBox = Nothing
      End If
    End If
    Return Result
  End Function

  ''' <summary>
  ''' Common unwind step after a break. The "Aborted" text is what RunMultiple and LengthRunMultiple
  ''' test to stop instead of retrying. Clearing the flag lets the next run start without a stale
  ''' break.
  ''' </summary>
  Private Sub EndMeasuring()
    UPVRemote.EndSweep()
    MeasureBox.Hide()
    _ErrorMessage = "Aborted"
    _BreakMeasurement = False
  End Sub

  ''' <summary>
  ''' Thins a curve by CompressionFactor, keeping the highest Y of each group. Group i takes the
  ''' largest of YValues(f*i .. f*i+f-1) and its X from index f*i + Round(f/2); the last point takes
  ''' the final X and the largest remaining Y. Example: 10 points with factor 3 give Round(3.33 +
  ''' 0.5) = 4 points; groups start at 0, 3 and 6 with X from indices 2, 5 and 8 (Round(1.5) is 2),
  ''' and the last point covers index 9 alone.
  ''' </summary>
  Private Function Compress(ByVal XValues() As Double, ByVal YValues() As Double, ByVal CompressionFactor As Byte) As Curve
    Dim CompressedValues As Curve
    Dim i As Integer
    Dim NewArrayLength As Integer
    Dim j As Integer
    Dim k As Integer

    NewArrayLength = CInt(Math.Round((XValues.Length / CompressionFactor) + 0.5))
    ReDim CompressedValues.XArray(NewArrayLength - 1)
    ReDim CompressedValues.YArray(NewArrayLength - 1)

    For i = 0 To NewArrayLength - 2
      CompressedValues.XArray(i) = XValues(CInt(CompressionFactor * i + Math.Round(CompressionFactor / 2)))
      CompressedValues.YArray(i) = YValues(CompressionFactor * i)
      For j = 1 To CompressionFactor - 1
        If YValues((CompressionFactor * i) + j) > CompressedValues.YArray(i) Then
          CompressedValues.YArray(i) = YValues((CompressionFactor * i) + j)
        End If
      Next
    Next
    CompressedValues.XArray(NewArrayLength - 1) = XValues(XValues.Length - 1)
    CompressedValues.YArray(NewArrayLength - 1) = YValues((NewArrayLength - 1) * CompressionFactor)

    If YValues.Length - 1 > (NewArrayLength - 1) * CompressionFactor Then
      For k = (NewArrayLength - 1) * CompressionFactor + 1 To YValues.Length - 1
        If YValues(k) > CompressedValues.YArray(NewArrayLength - 1) Then
          CompressedValues.YArray(NewArrayLength - 1) = YValues(k)
        End If
      Next
    End If

    Return CompressedValues
  End Function

  ''' <summary>
  ''' Joins the values into one comma-separated string for a trace command. The first value uses
  ''' default ToString and the rest use "0.0######", so with a period as decimal separator [1, 2.5,
  ''' 0.12345678] gives "1,2.5,0.1234568". An empty array throws on ValueArray(0) and yields
  ''' String.Empty.
  ''' </summary>
  Private Function Assemble(ByVal ValueArray() As Double) As String
    Dim New_Value As String = String.Empty

    Dim i As Integer
    Dim n As Integer

    n = ValueArray.Length - 1

    Try
      New_Value = ValueArray(0).ToString
      For i = 1 To n
        If i < ValueArray.Length Then
          New_Value = New_Value & "," & ValueArray(i).ToString("0.0######")
        End If
      Next
      Return New_Value
    Catch ex As Exception
      Return String.Empty
    End Try
  End Function

  ''' <summary>
  ''' Returns the largest value, starting from -1.0E+10; CurveDiagram uses it for the top of the Y
  ''' scale.
  ''' </summary>
  Private Function Maximum(ByVal Array() As Double) As Double
    Dim ArrayMaximum As Double = -10000000000
    For j As Integer = 0 To Array.Length - 1
      If Array(j) > ArrayMaximum Then
        ArrayMaximum = Array(j)
      End If
    Next
    Return ArrayMaximum
  End Function

#End Region

#Region " Public Functions "

  ''' <summary>
  ''' Prepares the device for a delay run in this order: load the setup state, optionally load the
  ''' signal file, then set output reference, total level, input range, optional generator and
  ''' analyser filter files and peak-to-full-scale scaling, and finally turn the output on. Each
  ''' command is followed by a break check that unwinds through EndMeasuring and returns False. A
  ''' missing setup file or any exception is reported and gives False; a missing signal file is
  ''' reported, but the remaining steps still run.
  ''' </summary>
  Public Function LoadSetup(ByVal Input As Byte, _
                            ByVal OutCal As Double, _
                            ByVal InCal As Double, _
                            ByVal SetupFile As String, _
                            ByVal SignalFile As String, _
                            ByVal Gain As Double, _
                            ByVal GenFiltFile As String, _
                            ByVal AnFiltFile As String, _
                            ByVal ScaleToFS As Boolean) As Boolean

    Dim Result As Boolean = False

    Try
      If File.Exists(SetupFile) Then
        UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' An empty SignalFile skips loading a signal file.
        If SignalFile <> "" Then
          If File.Exists(SignalFile) Then
            UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
            If _BreakMeasurement Then
              EndMeasuring()
              Return False
            End If
            If _BreakMeasurement Then
              EndMeasuring()
              Return False
            End If
            MeasureBox.MeasurementText = "Delay"
            MeasureBox.SignalText = SignalFile
          Else
            Me.ProcessErrorMessage("Load Setup", "Wave file" & vbCrLf & "'" & SignalFile & "'" & vbCrLf & "does not exist.", "Open existing wave file and re-try!")
          End If
        End If

        ' Sends the reference voltage with six decimals; for example, OutCal 1.5 gives
        ' "SOURce:VOLTage:REFerence 1.500000 V".
        UPVCommand("SOURce:VOLTage:REFerence " & OutCal.ToString("0.000000") & " V")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Sends the gain with up to three decimals in DBR; for example, -6.5 gives "-6.5 DBR".
        UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.###") & " DBR")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Sets the input range to 0.71 times InCal on the channel numbered by Input; for example,
        ' Input 1 and InCal 2 give "SENSe:VOLTage:RANGe1:VALue 1.42".
        Me.UPVCommand("SENSe:VOLTage:RANGe" & Input.ToString & ":VALue " & (0.71 * InCal).ToString)
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' The generator filter file is bound to user filter 9, which is selected on the source
        ' side; the analyser filter below uses user filter 8 on the input side.
        If GenFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter9 FILE")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SENSe:UFILter9:FNAMe '" & GenFiltFile & "'")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SOURce:FILTer UFIL9")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

        End If

        If AnFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter8 FILE")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SENSe:UFILter8:FNAMe '" & AnFiltFile & "'")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("INPut:FILTer UFIL8")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

        End If


        If ScaleToFS Then
          UPVCommand("SOURce:PLAY:SCALepktofs ON")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
        Else
          UPVCommand("SOURce:PLAY:SCALepktofs OFF")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
        End If

        ' *WAI holds later commands until the preceding ones have finished, so the output is on
        ' before the caller starts measuring.
        UPVCommand("OUTPUT ON; *WAI")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        Result = True

      Else
        Me.ProcessErrorMessage("Load Setup", "Setup file" & vbCrLf & "'" & SetupFile & "'" & vbCrLf & "does not exist.", "Open existing setup file and re-try!")
        Result = False
      End If
    Catch ex As Exception
      ProcessErrorMessage("Load Setup", "Error while loading setup.", String.Empty)
      Result = False
    End Try

    Return Result
  End Function

  ''' <summary>
  ''' Performs the same preparation as LoadSetup, but first plays a preconditioning signal at
  ''' PreconditionGain. Its play time is queried and used as the RMS aperture, and UPVStartRestart
  ''' runs with that signal in place. Then the level is set to 0 V, the measuring function is
  ''' switched off, the delay signal is loaded and Gain is applied, leaving the device ready for
  ''' DelayMeasurement.
  ''' </summary>
  Public Function LoadSetupPrecondition(ByVal Input As Byte, _
                                        ByVal OutCal As Double, _
                                        ByVal InCal As Double, _
                                        ByVal SetupFile As String, _
                                        ByVal SignalFile As String, _
                                        ByVal Gain As Double, _
                                        ByVal GenFiltFile As String, _
                                        ByVal AnFiltFile As String, _
                                        ByVal ScaleToFS As Boolean, _
                                        ByVal PreconditionSignalFile As String, _
                                        ByVal PreconditionGain As Double) As Boolean

    Dim Preconditioning As Double
    Dim ResultString As String

    Dim Result As Boolean = False

    Try
      If File.Exists(SetupFile) Then
        UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Sends SOUR:PLAY:REST OFF before preconditioning, as DelayMeasurement does before its own
        ' start.
        UPVCommand("SOUR:PLAY:REST OFF")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        If PreconditionSignalFile <> "" Then
          If File.Exists(PreconditionSignalFile) Then
            UPVCommand("MMEMory:LOAD:ARBitrary '" & PreconditionSignalFile & "'")
            If _BreakMeasurement Then
              EndMeasuring()
              Return False
            End If
            ' Val reads the leading number of the reply, so "2.730667" gives 2.730667. If the
            ' precondition file is empty or missing, this query is skipped and Preconditioning
            ' stays 0, so the aperture is sent as 0.00000 S.
            ResultString = UPVQuery("SOUR:PLAY:TIME?")
            If _BreakMeasurement Then
              EndMeasuring()
              Return False
            End If
            Preconditioning = Val(ResultString)
            MeasureBox.MeasurementText = "Preconditioning"
            MeasureBox.SignalText = PreconditionSignalFile
          Else
            Me.ProcessErrorMessage("Load Setup", "Wave file" & vbCrLf & "'" & PreconditionSignalFile & "'" & vbCrLf & "does not exist.", "Open existing wave file and re-try!")
          End If
        End If

        UPVCommand("SOURce:VOLTage:REFerence " & OutCal.ToString("0.000000") & " V")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("SOURce:VOLTage:TOTal " & PreconditionGain.ToString("0.###") & " DBR")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        Me.UPVCommand("SENSe:VOLTage:RANGe" & Input.ToString & ":VALue " & (0.71 * InCal).ToString)
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        If GenFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter9 FILE")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SENSe:UFILter9:FNAMe '" & GenFiltFile & "'")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SOURce:FILTer UFIL9")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

        End If

        If AnFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter8 FILE")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("SENSe:UFILter8:FNAMe '" & AnFiltFile & "'")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

          UPVCommand("INPut:FILTer UFIL8")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If

        End If


        If ScaleToFS Then
          UPVCommand("SOURce:PLAY:SCALepktofs ON")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
        Else
          UPVCommand("SOURce:PLAY:SCALepktofs OFF")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
        End If

        UPVCommand("SENSe:FUNCtion RMS")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("SENSe:FUNCtion:APERture:MODE VALue")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Sets the aperture to the play time so one RMS reading spans the whole preconditioning
        ' signal; for example, 2.730667 is sent as "2.73067 S".
        UPVCommand("SENSe:VOLTage:APERture " & Preconditioning.ToString("0.00000") & " S")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("OUTPUT ON; *WAI")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Runs with the preconditioning signal and aperture in place; only afterwards are the
        ' level zeroed, the function switched off and the delay signal loaded.
        UPVRemote.UPVStartRestart()

        UPVCommand("SOURce:VOLTage:TOTal 0V")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("SENSe:FUNCtion OFF")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' File.Exists alone decides here, so an empty or missing SignalFile is reported and the
        ' gain step still runs.
        If File.Exists(SignalFile) Then
          UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
          If _BreakMeasurement Then
            EndMeasuring()
            Return False
          End If
          MeasureBox.MeasurementText = "Delay"
          MeasureBox.SignalText = SignalFile
        Else
          Me.ProcessErrorMessage("Load Setup", "Wave file" & vbCrLf & "'" & SignalFile & "'" & vbCrLf & "does not exist.", "Open existing wave file and re-try!")
        End If

        UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.###") & " DBR")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        Result = True

      Else
        Me.ProcessErrorMessage("Load Setup", "Setup file" & vbCrLf & "'" & SetupFile & "'" & vbCrLf & "does not exist.", "Open existing setup file and re-try!")
        Result = False
      End If
    Catch ex As Exception
      ProcessErrorMessage("Load Setup", "Error while loading setup.", String.Empty)
      Result = False
    End Try

    Return Result
  End Function

  ''' <summary>
  ''' Configures the sweep display for a correlation plot (Y label 'Cross Correlation', X label
  ''' 'Time' in ms, manual scaling) and routes Width x Height graphics hardcopies to the clipboard.
  ''' CurveDiagram depends on these settings; LengthRunMultiple calls this once before its
  ''' iterations. No break checks follow these commands, so errors surface only through UPVCommand's
  ''' dialog or flag.
  ''' </summary>
  Public Sub SetScreenshot(ByVal WorkingDirectory As String, ByVal Width As Integer, ByVal Height As Integer)

    UPVCommand("DISPlay:SWEep:B:YSOurce OFF")
    UPVCommand("DISPlay:SWEep:X:SOURce MANual")
    UPVCommand("DISPlay:SWEep:A:UNIT:AUTO OFF")
    UPVCommand("DISPlay:SWEep:A:UNIT:USER ''")
    UPVCommand("DISPlay:SWEep:A:LABel:AUTO OFF")
    UPVCommand("DISPlay:SWEep:A:LABel:USER 'Cross Correlation'")
    UPVCommand("DISPlay:SWEep:X:UNIT:AUTO OFF")
    UPVCommand("DISPlay:SWEep:X:UNIT:USER 'ms'")
    UPVCommand("DISPlay:SWEep:X:LABel:AUTO OFF")
    UPVCommand("DISPlay:SWEep:X:LABel:USER 'Time'")
    UPVCommand("DISPlay:SWEep:X:SCALing MANual")
    UPVCommand("HCOPy:SOURce GRAPhics")
    UPVCommand("HCOPy:DESTination CLIPboard")
    UPVCommand("HCOPy:GSIZe '" & Width.ToString & " x " & Height.ToString & "'")
    ' The profile path is joined with '/' whatever the local separator is; for example, "C:\work"
    ' gives "C:\work/SmallHardcopy.gpf".
    UPVCommand("SYSTem:PROFile:CLIPboard '" & WorkingDirectory & "/SmallHardcopy.gpf'")
  End Sub

  ''' <summary>
  ''' Draws a curve on the device and returns its hardcopy as an Image, or Nothing when none could
  ''' be read. The arrays are stored as trace A; the Y top is set to the largest Y and the X right
  ''' edge to the second-to-last X, so XValues needs at least two elements.
  ''' </summary>
  Public Function CurveDiagram(ByVal XValues() As Double, ByVal YValues() As Double) As Image
    Dim CurveImage As Image = Nothing
    Dim ImageData As IDataObject
    Dim ImageFormat() As String
    Dim n As Integer
    Dim Command As String
    Dim XMax As Double

    Dim YMax As Double = Maximum(YValues)
    XMax = XValues(XValues.Length - 2)
    n = 0

    UPVCommand("DISPlay:SWEep:A:TOP " & YMax.ToString("0.0####") & " V")
    UPVCommand("DISPlay:SWEep:X:RIGHt " & XMax.ToString("0.0####") & " Hz")

    Command = Assemble(XValues)
    UPVCommand("TRAC:SWEep:STORE:AX " & Command)

    Command = Assemble(YValues)
    UPVCommand("TRAC:SWEep:STORE:AY " & Command)

    UPVCommand("SYSTem:DISPlay:SCPiupdate ON")
    UPVCommand("DISPlay:SWEep:SHOW OFF;*WAI")
    UPVCommand("DISPlay:SWEep:SHOW ON;*WAI")

    ' Clearing the clipboard first means an image found by the loop below comes from this
    ' hardcopy, not an earlier one.
    Clipboard.SetDataObject(String.Empty)
    UPVCommand("HCOP:IMM")

    ' Polls up to five times, each after Sleep(200) of about 250 ms, so the wait is at most about
    ' 1.25 s. Each pass tries the Bitmap format and then an "image/bmp" stream; any exception is
    ' swallowed and the next pass tries again.
    Do
      n += 1
      Sleep(200)

      Try
        ImageData = Clipboard.GetDataObject()
        ImageFormat = ImageData.GetFormats()

        CurveImage = CType(ImageData.GetData(DataFormats.Bitmap), Image)

        If CurveImage Is Nothing Then
          CurveImage = Image.FromStream(CType(ImageData.GetData("image/bmp"), Stream))
        End If

      Catch ex As Exception
      End Try

    Loop While (CurveImage Is Nothing) And (n < 5)

    ' Remote display updates are switched back off whether or not an image was obtained.
    UPVCommand("SYSTem:DISPlay:SCPiupdate OFF")

    Return CurveImage
  End Function

  ''' <summary>
  ''' Runs one measurement and returns True when its steps completed; DelayResult holds the x
  ''' position of the chosen correlation peak, or the NaN sentinel when S/N was too low. The device
  ''' plays and records, traces A and B are read and normalised, a sample window is fed to
  ''' FastCorrelator, and the result is smoothed. Its two highest peaks are found, and a thinned
  ''' copy goes back in XValues and YValues for display. False means a break or an exception.
  ''' </summary>
  Public Function DelayMeasurement(ByVal MinDelay As Double, ByVal CorrLength As Integer, ByVal AnaLength As Integer, ByVal MinSN As Double, _
                                   ByVal Bidirectional As Boolean, _
                                   ByRef XValues() As Double, ByRef YValues() As Double, _
                                   ByRef DelayResult As Double, ByRef SN As Double) As Boolean


    Dim A() As Single
    Dim B() As Single
    Dim i As Integer
    Dim j As Integer
    Dim BinSize As Integer
    Dim MaximumCurve As Curve
    Dim n() As Single
    Dim BrokenXArray() As Single
    Dim SavedPointCount As String
    Dim DelayOffset As Double
    Dim X As Double
    Dim Y As Double
    Dim StartPass As Integer
    Dim EndPass As Integer
    Dim MeasureBoxWasHidden As Boolean = True
    ' Reduces CorrLength by _SpeedFactor because only every _SpeedFactor-th sample is fed;
    ' CorrLength 32768 with factor 2 passes 16384. The second argument, AnaLength*48, is the
    ' window length in samples.
    Dim CrossCorrelator As New FastCorrelator(CInt(CorrLength / _SpeedFactor), _
                                              Convert.ToInt32(AnaLength * 48), Bidirectional)

    Try
      MeasureBoxWasHidden = Not MeasureBox.Visible
      If MeasureBoxWasHidden Then
        MeasureBox.InfoText = "Delay"
        MeasureBox.Show()
      End If

      ' Presetting means any later early return leaves the sentinel instead of a delay from the
      ' caller's previous attempt.
      DelayResult = NaN

      ' With decimation, the input passes through user filter 1 with a pass band of
      ' 22000/_SpeedFactor Hz: "11000 HZ" for factor 2 and "7333.33 HZ" for factor 3.
      If _SpeedFactor > 1 Then
        UPVCommand("SENSe:UFILter:PASSb " & (22000.0 / _SpeedFactor).ToString("0.##") & " HZ")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("INPut:FILTer UFIL1")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If
      End If

      UPVCommand("SOUR:PLAY:REST OFF")
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' The traces read next are queried only after this call returns.
      UPVRemote.UPVStartRestart()

      SavedPointCount = UPVQuery("TRAC:WAV:LOAD:COUNt:AY?")
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' Val takes the leading number of the reply; the same count is used to read both traces.
      PointCount = CInt(Val(SavedPointCount))

      A = UPVRemote.UPVRealQuery("TRAC:WAV:LOAD:AY?", PointCount)

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If
      B = UPVRemote.UPVRealQuery("TRAC:WAV:LOAD:BY?", PointCount)

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      A = Normalize(A)
      B = Normalize(B)

      ' Computes the window start and end in samples. The default StartDelay 49 gives 2352, and
      ' AnaLength 725 adds 34800 for 37152, which is clipped to the last index of A (32767 for
      ' 32768 points). Convert.ToInt32 rounds halves to even.
      StartPass = Convert.ToInt32(_StartDelay * 48)
      EndPass = StartPass + Convert.ToInt32(AnaLength * 48)

      If EndPass > A.Length - 1 Then
        EndPass = A.Length - 1
      End If

      ' Feeds A and B pairwise with a step of _SpeedFactor, so factor 2 uses samples 2352, 2354
      ' and so on; if StartPass exceeds EndPass, nothing is fed.
      For i = StartPass To EndPass Step _SpeedFactor
        CrossCorrelator.Update(A(i), B(i))
      Next

      n = CrossCorrelator.CorrelationResult
      PointCount = n.Length

      ' Interval 5 averages up to 11 neighbouring values as Smooth describes; the x axis below is
      ' built for the same length.
      n = Smooth(n, 5)
      ReDim BrokenXArray(PointCount - 1)

      ' In bidirectional mode, the x axis is shifted so that index DelayOffset maps to zero.
      ' Subtracting 0.001 before rounding sends odd halves down: CorrLength 32767 gives 16383, not
      ' 16384, while 32768 gives 16384.
      If Bidirectional Then
        DelayOffset = CInt(Math.Round(0.5 * CorrLength - 0.001))
      End If

      ' Computes x = index * _SpeedFactor / 48, so index 100 with factor 2 gives 200/48 ≈ 4.167.
      ' Bidirectional mode first subtracts DelayOffset from index * _SpeedFactor.
      For i = 0 To PointCount - 1
        If Bidirectional Then
          BrokenXArray(i) = ((i * _SpeedFactor) - DelayOffset) / 48
        Else
          BrokenXArray(i) = (i * _SpeedFactor) / 48
        End If
      Next

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' Takes peaks on the signed smoothed values with a 20-point neighbourhood and keeps only the
      ' two highest; entry 0 is the highest and entry 1 is the comparison for S/N. The display
      ' arrays below use magnitudes instead.
      MaximumCurve = AbsoluteMaxima(BrokenXArray, n, 20, 2)
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' Bin size that thins the correlation to roughly 300 display points. For example, 16384
      ' points give Round(54.61 - 0.5) = 54. With 300 points or fewer this is 0; the next division
      ' then throws, and the method returns False.
      BinSize = CInt(Math.Round((BrokenXArray.Length / 300) - 0.5))

      ' Whole bins only, so no bin reads past the end of n. For example, 16384 \ 54 gives 303
      ' elements.
      ReDim YValues(PointCount \ BinSize - 1)
      ReDim XValues(YValues.Length - 1)

      ' Each display bin keeps its largest magnitude and that point's x. The inner loop starts at
      ' j = 1, so with BinSize 54, bin 0 scans indices 1..53 and bin 1 scans 55..107. The last
      ' slot is filled separately below.
      For i = 0 To YValues.Length - 2
        YValues(i) = -1.0E+20
        For j = 1 To BinSize - 1
          Y = Math.Abs(n(BinSize * i + j))
          X = BrokenXArray((BinSize * i) + j)
          If Y > YValues(i) Then
            YValues(i) = Y
            XValues(i) = X
          End If
        Next
      Next

      ' The last display point covers everything from index BinSize*(L-1) to the end and sits at
      ' the bin centre BinSize*(L-0.5)*_SpeedFactor/48. With 16384 points, BinSize 54 and L 303,
      ' it spans 16308..16383 at x = 680.625.
      If n.Length > BinSize * (YValues.Length - 2) + BinSize Then
        XValues(YValues.Length - 1) = BinSize * (YValues.Length - 0.5) * _SpeedFactor / 48
        YValues(YValues.Length - 1) = Math.Abs(n(BinSize * (YValues.Length - 1)))
        For j = BinSize * (YValues.Length - 1) + 1 To n.Length - 1
          Y = Math.Abs(n(j))
          If Y > YValues(YValues.Length - 1) Then
            YValues(YValues.Length - 1) = Y
          End If
        Next
      End If

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' Walks the peak list, highest first, to the first peak whose x exceeds MinDelay, stopping
      ' at the last entry if none does. Example: peaks at x 5 (0.8) and x 12 (0.2) with MinDelay 1
      ' stop at i = 0.
      i = -1
      Do
        i += 1
      Loop Until (MaximumCurve.XArray(i) > MinDelay) Or (i = MaximumCurve.XArray.Length - 1)

      ' S/N is the chosen peak over the next entry, so 0.8/0.2 gives 4. When the chosen peak is
      ' the last entry, there is nothing to compare and S/N is 1.0, which fails any MinSN above 1.
      If i < MaximumCurve.XArray.Length - 1 Then
        SN = MaximumCurve.YArray(i) / MaximumCurve.YArray(i + 1)
      Else
        SN = 1.0
      End If

      If MeasureBoxWasHidden Then
        MeasureBox.Hide()
      End If

      ' Below MinSN the call still returns True, but DelayResult keeps the sentinel. The run loops
      ' see a delay not below NaN, count a retry, and report this message if the retries run out.
      If SN < MinSN Then
        _ErrorMessage = "S/N in delay measurement below specified minimum."
        Return True
      End If

      DelayResult = MaximumCurve.XArray(i)
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      Return True

    Catch ex As Exception

    End Try
    ' Reached only through the Catch; DelayResult holds the sentinel if the exception came after
    ' it was preset.
    Return False

  End Function

  ''' <summary>
  ''' Performs the same measurement as DelayMeasurement, with CalcLength passed to FastCorrelator
  ''' and samples fed through LengthUpdate. It differs in how the last display point is thinned and
  ''' in how S/N is chosen among the peaks. Return values and the sentinel behave as in
  ''' DelayMeasurement.
  ''' </summary>
  Public Function LengthDelayMeasurement(ByVal MinDelay As Double, ByVal CorrLength As Integer, ByVal AnaLength As Integer, ByVal CalcLength As Integer, ByVal MinSN As Double, _
                                   ByVal Bidirectional As Boolean, _
                                   ByRef XValues() As Double, ByRef YValues() As Double, _
                                   ByRef DelayResult As Double, ByRef SN As Double) As Boolean


    Dim A() As Single
    Dim B() As Single
    Dim i As Integer
    Dim j As Integer
    Dim BinSize As Integer
    Dim MaximumCurve As Curve
    Dim n() As Single
    Dim BrokenXArray() As Single
    Dim SavedPointCount As String
    Dim DelayOffset As Double
    Dim X As Double
    Dim Y As Double
    Dim StartPass As Integer
    Dim EndPass As Integer
    Dim MeasureBoxWasHidden As Boolean = True
    Dim CrossCorrelator As New FastCorrelator(CorrLength / _SpeedFactor, _
                                              Convert.ToInt32(AnaLength * 48), Bidirectional, CalcLength)
    Try
      MeasureBoxWasHidden = Not MeasureBox.Visible
      If MeasureBoxWasHidden Then
        MeasureBox.InfoText = "Delay"
        MeasureBox.Show()
      End If

      DelayResult = NaN

      If _SpeedFactor > 1 Then
        UPVCommand("SENSe:UFILter:PASSb " & (22000.0 / _SpeedFactor).ToString("0.##") & " HZ")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        UPVCommand("INPut:FILTer UFIL1")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If
      End If

      UPVCommand("SOUR:PLAY:REST OFF")
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      UPVRemote.UPVStartRestart()

      SavedPointCount = UPVQuery("TRAC:WAV:LOAD:COUNt:AY?")
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      PointCount = CInt(Val(SavedPointCount))

      A = UPVRemote.UPVRealQuery("TRAC:WAV:LOAD:AY?", PointCount)

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If
      B = UPVRemote.UPVRealQuery("TRAC:WAV:LOAD:BY?", PointCount)

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      A = Normalize(A)
      B = Normalize(B)

      StartPass = Convert.ToInt32(_StartDelay * 48)
      EndPass = StartPass + Convert.ToInt32(AnaLength * 48)

      If EndPass > A.Length - 1 Then
        EndPass = A.Length - 1
      End If

      For i = StartPass To EndPass Step _SpeedFactor
        CrossCorrelator.LengthUpdate(A(i), B(i))
      Next

      n = CrossCorrelator.CorrelationResult
      PointCount = n.Length

      n = Smooth(n, 5)
      ReDim BrokenXArray(PointCount - 1)

      If Bidirectional Then
        DelayOffset = CInt(Math.Round(0.5 * CorrLength - 0.001))
      End If

      For i = 0 To PointCount - 1
        If Bidirectional Then
          BrokenXArray(i) = ((i * _SpeedFactor) - DelayOffset) / 48
        Else
          BrokenXArray(i) = (i * _SpeedFactor) / 48
        End If
      Next

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      MaximumCurve = AbsoluteMaxima(BrokenXArray, n, 20, 2)
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      ' Uses the same bin-size rule as DelayMeasurement: about 300 display points, and 0 for 300
      ' points or fewer, which makes the next division throw and the method return False.
      BinSize = CInt(Math.Round((BrokenXArray.Length / 300) - 0.5))

      ' Whole bins only: a rounded-up count would read past the end of n in the last bin.
      ReDim YValues(PointCount \ BinSize - 1)
      ReDim XValues(YValues.Length - 1)

      ' Here the bin scan fills every slot, the last one included, again starting at j = 1 within
      ' each bin.
      For i = 0 To YValues.Length - 1
        YValues(i) = -1.0E+20
        For j = 1 To BinSize - 1
          Y = Math.Abs(n(BinSize * i + j))
          X = BrokenXArray((BinSize * i) + j)
          If Y > YValues(i) Then
            YValues(i) = Y
            XValues(i) = X
          End If
        Next
      Next

      ' The last point is then recomputed from index BinSize*(L-2) to the end, so it takes the
      ' largest magnitude over the final two bins; its x is the centre of the last bin. With 16384
      ' points, BinSize 54 and L 303, that is indices 16254..16383 at x = 680.625.
      If n.Length > BinSize * (YValues.Length - 2) + BinSize Then
        XValues(YValues.Length - 1) = BinSize * (YValues.Length - 0.5) * _SpeedFactor / 48
        YValues(YValues.Length - 1) = Math.Abs(n(BinSize * (YValues.Length - 2)))
        For j = BinSize * (YValues.Length - 2) + 1 To n.Length - 1
          Y = Math.Abs(n(j))
          If Y > YValues(YValues.Length - 1) Then
            YValues(YValues.Length - 1) = Y
          End If
        Next
      End If

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      i = -1
      Do
        i += 1
      Loop Until (MaximumCurve.XArray(i) > MinDelay) Or (i = MaximumCurve.XArray.Length - 1)

      ' S/N starts at 10.0 and is replaced by the chosen peak over each later entry whose x
      ' exceeds MinDelay, so the last such entry sets it. With peaks (x 5, 0.8) and (x 12, 0.2)
      ' and MinDelay 1 the result is 4; if the second peak lay at x 0.5, S/N would stay 10.0. When
      ' i ends on the last entry, S/N is 1.0.
      If i < MaximumCurve.XArray.Length - 1 Then
        SN = 10.0
        For j = i + 1 To MaximumCurve.XArray.Length - 1
          If MaximumCurve.XArray(j) > MinDelay Then
            SN = MaximumCurve.YArray(i) / MaximumCurve.YArray(j)
          End If
        Next
      Else

        SN = 1.0
      End If

      If MeasureBoxWasHidden Then
        MeasureBox.Hide()
      End If

      If SN < MinSN Then
        _ErrorMessage = "S/N in delay measurement below specified minimum."
        Return True
      End If

      DelayResult = MaximumCurve.XArray(i)

      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      Return True

    Catch ex As Exception

    End Try
    Return False

  End Function

  ''' <summary>
  ''' Repeats DelayMeasurement Count times for one Direction, retrying each iteration up to
  ''' _MaxRetry extra times. Each successful iteration adds one DelayResultDataTable row, also
  ''' returned through NewRows for Statistics. Only a source function reporting PLAY is measured.
  ''' Returns False on a break, on running out of retries, on an unsuitable setup or on an
  ''' exception, hiding both windows in each case.
  ''' </summary>
  Public Function RunMultiple(ByVal Direction As String, _
                              ByVal SpeedFactor As Byte, _
                              ByVal MinSN As Double, _
                              ByVal MinDelay As Double, _
                              ByVal Subtract As Double, _
                              ByVal Count As Integer, _
                              ByVal CurveDirectory As String, _
                              ByVal Identifier As String, _
                              ByRef Result As DelayResultDataTable, _
                              ByRef NewRows() As DataRow, _
                              ByRef Break As Boolean) As Boolean

    ' Defaults used when the loaded signal file is not one of the names matched below.
    Dim ArrayLength As Integer = &H8000
    Dim AnalysisLength As Integer = 725
    Dim AnalysisSamples As Integer
    Dim CrossCorrFile As String
    Dim Delay As Double
    Dim Delay_Corr As Double
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim SignalType As String
    Dim SN As Double
    Dim XValues() As Double
    Dim YValues() As Double

    Dim Signal As String
    Dim SignalPath As String

    Dim NewRow As DelayResultRow

    Try

      ' Clears any break left from before so the first check does not stop the run at once.
      _BreakMeasurement = False

      ' Stored in the field because DelayMeasurement reads _SpeedFactor, not this argument.
      _SpeedFactor = SpeedFactor

      MeasureBox.MeasurementText = "Delay " & Direction
      MeasureBox.IterationText = String.Empty
      MeasureBox.Show()

      ResultBox.ResultType = "Delay"

      Application.DoEvents()

      SignalType = UPVQuery("SOUR:FUNC?")
      If _BreakMeasurement Then
        EndMeasuring()
        Return False
      End If

      If SignalType = "PLAY" Then
        SignalPath = UPVQuery("MMEM:LOAD:ARB?")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        ' Takes the file name after the last directory separator and drops a trailing quote. If
        ' that left the length unchanged, the '/' separator is tried instead; for example,
        ' "D:/sig/CSS_32k_48kHz.wav" on a backslash system gives "CSS_32k_48kHz.wav".
        Signal = SignalPath.Substring(SignalPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1).TrimEnd("'"c)

        If Signal.Length = SignalPath.Length Then
          Signal = SignalPath.Substring(SignalPath.LastIndexOf("/"c) + 1).TrimEnd("'"c)
        End If

        ' The signal name picks the correlation length and analysis length; the 64k signal doubles
        ' both relative to the 32k defaults.
        Select Case Signal

          Case "CSS_32k_48kHz.wav"
            ArrayLength = &H8000 ' 32k
            AnalysisLength = 725

          Case "CSS_64k_48kHz.wav"
            ArrayLength = &H10000 ' 64k
            AnalysisLength = 1450

        End Select

        AnalysisSamples = CInt(Math.Round(48 * AnalysisLength / 250))

        ' One slot per iteration; a slot stays Nothing if the run returns before that iteration
        ' succeeds.
        ReDim NewRows(Count - 1)
        'Repeat

        For i = 1 To Count

          ' k counts failed attempts for this iteration only.
          k = 0
          MeasureBox.IterationText = "Iteration " & i.ToString
          Application.DoEvents()
          If _BreakMeasurement Then
            MeasureBox.Hide()
            Return False
          End If

          NewRow = Result.NewDelayResultRow
          ' Time is taken before the attempts, so retries do not move it.
          NewRow("Time") = DateTime.Now

          ' Attempt loop: a True return with a delay below the sentinel is a success. Otherwise an
          ' "Aborted" message ends the whole run, and anything else counts as one failure. With
          ' _MaxRetry 3, the loop stops after the fourth failure.
          Do

            If DelayMeasurement(MinDelay, _
                                ArrayLength, _
                                AnalysisLength, _
                                MinSN, _
                                False, _
                                XValues, _
                                YValues, _
                                Delay, _
                                SN) Then

              If Delay < NaN Then

                ' Subtract removes a fixed offset; for example, a delay of 12.5 with Subtract 2.3
                ' is stored as 10.2.
                Delay_Corr = Delay - Subtract

                NewRow("No") = i
                NewRow("Direction") = Direction
                NewRow("Signal") = Signal
                NewRow("SpeedFactor") = SpeedFactor
                NewRow("SubtractDelay") = Subtract
                NewRow("Delay") = Delay_Corr
                NewRow("SignalToNoise") = SN

                ResultBox.Direction = Direction
                ResultBox.Signal = Signal
                ResultBox.MainResult = Delay_Corr.ToString("0.000 ms")
                ResultBox.SecondaryResult = SN.ToString("0.000")
                If _ShowCurve Then
                  ResultBox.CurvePicture = CurveDiagram(XValues, YValues)
                End If
                ResultBox.Location = New Point(MeasureBox.Location.X + 46, MeasureBox.Location.Y + MeasureBox.Height + 10)
                ResultBox.Show()

                If CurveDirectory <> String.Empty Then
                  If Not System.IO.Directory.Exists(CurveDirectory) Then
                    System.IO.Directory.CreateDirectory(CurveDirectory)
                  End If
                  ' The name has millisecond resolution on the 24-hour clock, so every curve keeps
                  ' a file of its own.
                  CrossCorrFile = CurveDirectory & IO.Path.DirectorySeparatorChar & DateTime.Now.ToString("yyMMdd-HHmmss-fff") & ".txt"

                  NewRow("CrossCorrelationFile") = CrossCorrFile
                  If System.IO.File.Exists(CrossCorrFile) Then
                    System.IO.File.Delete(CrossCorrFile)
                  End If
                  ' Opens file number 1 for output and writes one line per display point, x and y
                  ' with six decimals separated by a tab. The Catch closes all files in case
                  ' writing fails midway.
                  FileOpen(1, CrossCorrFile, OpenMode.Output)
                  For j = 0 To XValues.Length - 1
                    PrintLine(1, _
                              XValues(j).ToString("0.000000") _
                              & vbTab & YValues(j).ToString("0.000000"))
                  Next
                  FileClose(1)
                End If

                ' The row is added to the table and kept in NewRows so Statistics reads exactly
                ' this run's rows.
                Result.Rows.Add(NewRow)
                NewRows(i - 1) = NewRow

              Else

                If _ErrorMessage = "Aborted" Then
                  MeasureBox.Hide()
                  ResultBox.Hide()
                  Return False
                End If
                k += 1

              End If
            Else

              If _ErrorMessage = "Aborted" Then
                MeasureBox.Hide()
                ResultBox.Hide()
                Return False
              End If
              k += 1

            End If

          Loop Until (Delay < NaN) Or (k > _MaxRetry)

          ' Out of retries: reports the current ErrorMessage, such as the S/N message, and
          ' abandons the remaining iterations.
          If k > _MaxRetry Then
            ProcessErrorMessage(String.Empty, ErrorMessage, String.Empty)
            MeasureBox.Hide()
            ResultBox.Hide()
            Return False
          End If

        Next

      Else
        ' The caller can read this text through ErrorMessage; no dialog is shown for this case.
        _ErrorMessage = "Inappropriate Setup"
        MeasureBox.Hide()
        ResultBox.Hide()
        Return False
      End If

      MeasureBox.Hide()
      ResultBox.Hide()
      Return True

    Catch ex As Exception
      MeasureBox.Hide()

      ' Closes every open file number, so a failure while writing a curve file does not leave file
      ' 1 open.
      FileClose()

      ProcessErrorMessage(String.Empty, "Error in DelayMeasurementFunctions.RunMultiple", String.Empty)

      Return False
    End Try

  End Function
 
  ''' <summary>
  ''' Follows the same flow as RunMultiple, but calls LengthDelayMeasurement with CalcLength,
  ''' records CalcLength in the Length column and recognises one more signal name. It sets up
  ''' hardcopy once through SetScreenshot at 280 x 200 before measuring. On a break between
  ''' iterations, it sets Break for the caller and clears the flag instead of going through
  ''' EndMeasuring.
  ''' </summary>
  Public Function LengthRunMultiple(ByVal Direction As String, _
                              ByVal SpeedFactor As Byte, _
                              ByVal CalcLength As Integer, _
                              ByVal MinSN As Double, _
                              ByVal MinDelay As Double, _
                              ByVal Subtract As Double, _
                              ByVal Count As Integer, _
                              ByVal CurveDirectory As String, _
                              ByVal WorkingDirectory As String, _
                              ByVal Identifier As String, _
                              ByRef Result As DelayResultDataTable, _
                              ByRef NewRows() As DataRow, _
                              ByRef Break As Boolean) As Boolean

    Dim ArrayLength As Integer = &H8000
    Dim AnalysisLength As Integer = 725
    Dim AnalysisSamples As Integer
    Dim CrossCorrFile As String
    Dim Delay As Double
    Dim Delay_Corr As Double
    Dim i As Integer
    Dim j As Integer
    Dim k As Integer
    Dim SignalType As String
    Dim SN As Double
    Dim XValues() As Double
    Dim YValues() As Double
    Dim CurveImage As Image

    Dim Signal As String
    Dim SignalPath As String

    Dim NewRow As DelayResultRow

    Try

      _BreakMeasurement = False

      _SpeedFactor = SpeedFactor

      MeasureBox.MeasurementText = "Delay " & Direction
      MeasureBox.IterationText = String.Empty
      MeasureBox.Show()

      ResultBox.ResultType = "Delay"

      Application.DoEvents()

      ' The hardcopy settings must be in place before CurveDiagram is used in the loop.
      SetScreenshot(WorkingDirectory, 280, 200)

      SignalType = UPVQuery("SOUR:FUNC?")
      ' This first check hides the windows directly rather than calling EndMeasuring, so the message
      ' stays as it is; Break tells the caller to end the run, and the flag is cleared for the next.
      If _BreakMeasurement Then
        Break = True
        _BreakMeasurement = False
        MeasureBox.Hide()
        ResultBox.Hide()
        Return False
      End If

      If SignalType = "PLAY" Then
        SignalPath = UPVQuery("MMEM:LOAD:ARB?")
        If _BreakMeasurement Then
          EndMeasuring()
          Return False
        End If

        Signal = SignalPath.Substring(SignalPath.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1).TrimEnd("'"c)

        If Signal.Length = SignalPath.Length Then
          Signal = SignalPath.Substring(SignalPath.LastIndexOf("/"c) + 1).TrimEnd("'"c)
        End If

        Select Case Signal

          Case "CSS_32k_48kHz.wav"
            ArrayLength = &H8000 ' 32k
            AnalysisLength = 725

          Case "CSS_64k_48kHz.wav"
            ArrayLength = &H10000 ' 64k
            AnalysisLength = 1450
          Case "ef1_2nd_SWB.wav"
            ArrayLength = &H10000 ' 64k
            AnalysisLength = 1450

        End Select

        AnalysisSamples = CInt(Math.Round(48 * AnalysisLength / 250))

        ReDim NewRows(Count - 1)
        'Repeat

        For i = 1 To Count

          k = 0
          MeasureBox.IterationText = "Iteration " & i.ToString
          Application.DoEvents()
          ' The break is handed to the caller through Break and cleared here; _ErrorMessage is
          ' left as it is.
          If _BreakMeasurement Then
            Break = True
            _BreakMeasurement = False
            MeasureBox.Hide()
            ResultBox.Hide()
            Return False
          End If

          NewRow = Result.NewDelayResultRow
          NewRow("Time") = DateTime.Now

          Do

            If LengthDelayMeasurement(MinDelay, _
                                ArrayLength, _
                                AnalysisLength, _
                                CalcLength, _
                                MinSN, _
                                False, _
                                XValues, _
                                YValues, _
                                Delay, _
                                SN) Then

              If Delay < NaN Then

                Delay_Corr = Delay - Subtract

                NewRow("No") = i
                NewRow("Direction") = Direction
                NewRow("Signal") = Signal
                NewRow("SpeedFactor") = SpeedFactor
                NewRow("SubtractDelay") = Subtract
                NewRow("Length") = CalcLength
                NewRow("Delay") = Delay_Corr
                NewRow("SignalToNoise") = SN

                ResultBox.Direction = Direction
                ResultBox.Signal = Signal
                ResultBox.MainResult = Delay_Corr.ToString("0.000 ms")
                ResultBox.SecondaryResult = SN.ToString("0.000")
                ' Only a non-empty image replaces the picture, so after a failed hardcopy
                ' ResultBox keeps its previous curve. While a curve is shown, ResultBox sits
                ' beside MeasureBox instead of below it.
                If _ShowCurve Then
                  CurveImage = CurveDiagram(XValues, YValues)
                  If Not CurveImage Is Nothing Then
                    ResultBox.CurvePicture = CurveImage
                  End If
                  ResultBox.Location = New Point(MeasureBox.Location.X + 210, MeasureBox.Location.Y - 75)
                Else
                  ResultBox.Location = New Point(MeasureBox.Location.X + 46, MeasureBox.Location.Y + MeasureBox.Height + 10)
                End If
                ResultBox.Show()

                If CurveDirectory <> String.Empty Then
                  If Not System.IO.Directory.Exists(CurveDirectory) Then
                    System.IO.Directory.CreateDirectory(CurveDirectory)
                  End If
                  ' Uses the same file name rule and tab-separated format as RunMultiple.
                  CrossCorrFile = CurveDirectory & IO.Path.DirectorySeparatorChar & DateTime.Now.ToString("yyMMdd-HHmmss-fff") & ".txt"

                  NewRow("CrossCorrelationFile") = CrossCorrFile
                  If System.IO.File.Exists(CrossCorrFile) Then
                    System.IO.File.Delete(CrossCorrFile)
                  End If
                  FileOpen(1, CrossCorrFile, OpenMode.Output)
                  For j = 0 To XValues.Length - 1
                    PrintLine(1, _
                              XValues(j).ToString("0.000000") _
                              & vbTab & YValues(j).ToString("0.000000"))
                  Next
                  FileClose(1)
                End If

                Result.Rows.Add(NewRow)
                NewRows(i - 1) = NewRow

              Else

                If _ErrorMessage = "Aborted" Then
                  MeasureBox.Hide()
                  ResultBox.Hide()
                  Return False
                End If
                k += 1

              End If
            Else

              If _ErrorMessage = "Aborted" Then
                MeasureBox.Hide()
                ResultBox.Hide()
                Return False
              End If
              k += 1

            End If

          Loop Until (Delay < NaN) Or (k > _MaxRetry)

          If k > _MaxRetry Then
            ProcessErrorMessage(String.Empty, ErrorMessage, String.Empty)
            MeasureBox.Hide()
            ResultBox.Hide()
            Return False
          End If

        Next

      Else
        _ErrorMessage = "Inappropriate Setup"
        MeasureBox.Hide()
        ResultBox.Hide()
        Return False
      End If

      MeasureBox.Hide()
      ResultBox.Hide()
      Return True

    Catch ex As Exception
      MeasureBox.Hide()

      FileClose()

      ProcessErrorMessage(String.Empty, "Error in DelayMeasurementFunctions.RunMultiple", String.Empty)

      Return False
    End Try

  End Function

  ''' <summary>
  ''' Builds one DelayStatisticsDataTable row from this run's rows in NewRows. It averages the
  ''' delays after dropping the IgnoreLowest smallest and IgnoreHighest largest, and records the
  ''' minimum and maximum of delay and S/N and the earliest and latest times. Signal, Length,
  ''' SpeedFactor and SubtractDelay are copied from the first row, then every result row is tagged
  ''' with Identifier. Returns Nothing when NewRows is empty.
  ''' </summary>
  Public Function Statistics(ByVal Direction As String, _
                             ByVal IgnoreHighest As Integer, _
                             ByVal IgnoreLowest As Integer, _
                             ByVal Identifier As String, _
                             ByRef ResultsTable As DelayResultDataTable, _
                             ByRef StatisticsTable As DelayStatisticsDataTable, _
                             ByRef NewRows() As DataRow) As DataRow

    Dim Number As Integer
    Dim i As Integer
    Dim SortedDelayArray() As Double
    Dim SortedSN() As Double
    Dim Time() As Date
    Dim NewRow As DelayStatisticsRow

    Try

      Number = NewRows.Length

      If Number > 0 Then

        ReDim SortedSN(Number - 1)
        ReDim SortedDelayArray(Number - 1)
        ReDim Time(Number - 1)

        ' Every entry in NewRows must be a filled row; a Nothing slot throws and ends in the
        ' Catch, which reports an error and returns whatever NewRow holds.
        For i = 0 To Number - 1
          SortedDelayArray(i) = NewRows(i)("Delay")
          SortedSN(i) = NewRows(i)("SignalToNoise")
          Time(i) = NewRows(i)("Time")
        Next

        ' The three arrays are sorted independently, so index k of one does not belong with index
        ' k of another; only their ends and the trimmed delay range are used.
        SortAscending(SortedDelayArray)
        SortAscending(SortedSN)
        SortAscending(Time)

        NewRow = StatisticsTable.NewRow
        ' No continues from the rows already in the table; 3 existing rows give 4.
        NewRow("No") = StatisticsTable.Rows.Count + 1
        NewRow("Select") = True
        NewRow("Direction") = Direction
        NewRow("Signal") = NewRows(0)("Signal")
        NewRow("Length") = NewRows(0)("Length")
        NewRow("SpeedFactor") = NewRows(0)("SpeedFactor")
        NewRow("SubtractDelay") = NewRows(0)("SubtractDelay")
        NewRow("StartTime") = Time(0)
        NewRow("EndTime") = Time(Time.Length - 1)
        ' Trimmed mean: with five delays, IgnoreLowest 1 and IgnoreHighest 1 average indices 1..3.
        ' If the two counts together reach the number of rows, the range is empty and the NaN
        ' sentinel is stored.
        NewRow("DelayAverage") = Average(SortedDelayArray, IgnoreLowest, SortedDelayArray.Length - IgnoreHighest - 1)
        NewRow("DelayMax") = SortedDelayArray(SortedDelayArray.Length - 1)
        NewRow("DelayMin") = SortedDelayArray(0)
        NewRow("SNMax") = SortedSN(SortedSN.Length - 1)
        NewRow("SNMin") = SortedSN(0)
        NewRow("AverageIdentifier") = Identifier
        StatisticsTable.Rows.Add(NewRow)

        For i = 0 To Number - 1
          NewRows(i)("AverageIdentifier") = Identifier
        Next

      End If
      Return NewRow

    Catch ex As Exception
      ProcessErrorMessage(String.Empty, "Error in DelayMeasurementFunctions.RunMultiple", String.Empty)
      Return NewRow
    End Try

  End Function

  ''' <summary>
  ''' Requests a stop; the running measurement acts on it at its next flag check.
  ''' </summary>
  Public Sub BreakMeasurement()
    _BreakMeasurement = True
  End Sub

#End Region

#Region " Event Handling "

  ''' <summary>
  ''' Sets the shared flag and ends the device sweep at once, so the next flag check after the
  ''' current device call unwinds the measurement.
  ''' </summary>
  Private Sub MeasureBox_BreakMeasurement() Handles MeasureBox.BreakMeasurement
    _BreakMeasurement = True
    UPVRemote.EndSweep()
  End Sub

#End Region

End Class
