Imports System.Windows.Forms
Imports System.String

Imports System.IO
Imports System.Threading

''' <summary>
''' One instance keeps the progress and result forms, the break flag and the last error text that
''' its operations share; callers read ErrorMessage, Success and the IO curve properties after an
''' operation returns.
''' </summary>
Public Class CMUCalFunctions

#Region "--- public types ---"

  ''' <summary>
  ''' Outcome values exposed through Success; the field starts at Idle, and ProcessErrorMessage sets
  ''' ErrorOccurred when RemoteControlled is on.
  ''' </summary>
  Enum CompletionCode
    Idle
    Running
    ErrorOccurred
    Completed
    Aborted
    Timeout
  End Enum

  ''' <summary>
  ''' Two-number result of InOutCal, InOutSpeechCal and InOutSpeechCal2; both members hold the NaN
  ''' constant when the calibration fails or hits an instrument error.
  ''' </summary>
  Structure ValuePair
    Dim AValue As Double
    Dim BValue As Double
  End Structure

#End Region

#Region "--- private constants ---"

  ''' <summary>
  ''' Marks "no result": Single.MaxValue widened to Double, about 3.4E+38. Because it is an ordinary
  ''' large number and not Double.NaN, callers can test with = NaN (RunMultipleOnSingle) or &lt; NaN
  ''' (RunSingleTest); a genuine not-a-number produced by arithmetic would fail both of those
  ''' comparisons.
  ''' </summary>
  Private Const NaN As Double = Single.MaxValue

#End Region

#Region "--- private variables ---"
  ''' <summary>
  ''' Progress form shown during operations; declared WithEvents so its BreakMeasurement event
  ''' reaches MeasureBox_BreakMeasurement, and its location and height are used to place ResultBox
  ''' directly beneath it.
  ''' </summary>
  Private WithEvents MeasureBox As New Measuring
  ''' <summary>
  ''' Form that GetResults and GetPESQResults fill with signal, direction, main and secondary result
  ''' before showing it; EndMeasuring, ProcessErrorMessage and the run methods hide it again.
  ''' </summary>
  Private ResultBox As New ResultDisplay

  ''' <summary>
  ''' Level sweep of the last in/out calibration: X holds generator levels in dBV in ascending order
  ''' and Y the matching readings. The properties hand out these same array instances, and both stay
  ''' Nothing until one in/out calibration has completed its sweep.
  ''' </summary>
  Private _IOCurveXValues, _IOCurveYValues As Double()

  ''' <summary>
  ''' Table whose NewResultRow creates the rows GetResults fills; it must be set through ResultTable
  ''' before any measurement run, or GetResults fails on its first line.
  ''' </summary>
  Private _ResultTable As TableCollection.ResultDataTable

  ''' <summary>
  ''' Cancellation flag polled after instrument calls. Set by BreakMeasurement, by the MeasureBox
  ''' event, and by UPVCommand/UPVQuery on an instrument error (always in remote mode, locally only
  ''' when the error dialog returns Abort); cleared by EndMeasuring and when most operations start.
  ''' </summary>
  Private _BreakMeasurement As Boolean = False
  ''' <summary>
  ''' Selects error handling: True records the error text and sets the break flag with no dialog;
  ''' False shows modal dialogs and lets the user decide whether to go on.
  ''' </summary>
  Private _RemoteControlled As Boolean = False

  ''' <summary>
  ''' Holds an instrument error string, a RunSingle failure text ("level instable", "no signal"),
  ''' "Aborted" after EndMeasuring, or the first message text from ProcessErrorMessage in remote
  ''' mode. Operations clear it when they start, so it describes only the latest call.
  ''' </summary>
  Private _ErrorMessage As String

  Private _Success As CompletionCode = CompletionCode.Idle

  Private _TestDateTime As Date
  ''' <summary>
  ''' Lower bound for the degraded level read in RunMultipleOnSingle; a row with a DegLevel below it
  ''' ends the run with an error. The default of -200 lets almost any reading pass.
  ''' </summary>
  Private _MinimumDegradedLevel As Double = -200

#End Region

#Region "--- helper functions ---"

  ''' <summary>
  ''' Waits DelayTime milliseconds while pumping the message loop, so the forms keep repainting and
  ''' a break click is still delivered during the wait.
  ''' </summary>
  Private Sub Delay(ByVal DelayTime As Long)

    Dim StartTick As Long

    ' The elapsed time is masked to 32 bits so a wrap of Environment.TickCount still gives the
    ' true interval: StartTick 2147483600 and a later tick of -2147483596 differ by -4294967196,
    ' which masks to 100 ms.
    StartTick = Environment.TickCount

    Do
      Application.DoEvents()
    Loop Until ((Environment.TickCount - StartTick) And &HFFFFFFFFL) > DelayTime

  End Sub

  ''' <summary>
  ''' Arithmetic mean of every element. An empty array divides 0 by 0 and yields Double.NaN, not the
  ''' class's NaN constant; a Nothing array throws.
  ''' </summary>
  Private Function Average(ByVal Array() As Double) As Double

    Dim i As Integer

    Average = 0

    For i = 0 To Array.Length - 1
      Average = Average + Array(i)
    Next i

    Average /= Array.Length

  End Function

  ''' <summary>
  ''' Least-squares line through paired points, returning slope, intercept and the mean squared
  ''' residual. Example: X = {0, 1, 2}, Y = {1, 3, 5} gives means 1 and 3, Sum3 = 13 - 9 = 4, Sum2 =
  ''' 5 - 3 = 2, so Slope 2, Intercept 1 and Deviation 0. The arrays must be the same length; the
  ''' in/out calibrations pass matching SubArray windows.
  ''' </summary>
  Private Sub Regression(ByVal XArray() As Double, ByVal YArray() As Double, ByRef Slope As Double, ByRef Intercept As Double, ByRef Deviation As Double)

    Dim i As Integer
    Dim n As Integer
    Dim Sum1 As Double
    Dim Sum2 As Double
    Dim Sum3 As Double
    Dim AveX As Double
    Dim AveY As Double

    n = XArray.Length
    Sum1 = 0
    Sum2 = 0
    AveX = Average(XArray)
    AveY = Average(YArray)

    ' If YArray is shorter than XArray, indexing throws in the first loop; the exception is
    ' swallowed before Slope is assigned, so all three ByRef outputs keep the values the caller
    ' passed in.
    Try

      Sum3 = 0

      For i = 0 To n - 1
        Sum3 += XArray(i) * YArray(i)
        Sum2 += XArray(i) * XArray(i)
      Next i

      ' Turns the raw sums into centred ones: Sum3 = Σxy − n·x̄·ȳ and Sum2 = Σx² − n·x̄².
      Sum3 -= n * AveX * AveY
      Sum2 -= n * AveX * AveX

      ' When all X values are equal Sum2 is 0; the Double division then yields infinity or
      ' not-a-number instead of raising, so the Catch does not see that case.
      Slope = Sum3 / Sum2
      Intercept = AveY - Slope * AveX

      For i = 0 To n - 1
        ' Expanded form of (dy − Slope·dx)², with dx and dy the distances from the means; since
        ' the fitted line passes through (x̄, ȳ), each term is the squared vertical distance of a
        ' point from the line.
        Sum1 += Slope * Slope * (XArray(i) - AveX) * (XArray(i) - AveX) - 2 * Slope * (XArray(i) - AveX) * (YArray(i) - AveY) + (YArray(i) - AveY) * (YArray(i) - AveY)
      Next i

      ' Divides by n, not n − 1. The calibrations treat the window with the smallest value as the
      ' straightest part of the curve.
      Deviation = Sum1 / n

    Catch ex As Exception

    End Try

  End Sub

  ''' <summary>
  ''' Copies the first Length elements into a new array. An empty source, or a Length larger than
  ''' the source, leaves the result Nothing; Length 0 gives an empty array. And evaluates both
  ''' operands, so a Nothing source throws.
  ''' </summary>
  Private Function SubArray(ByVal OriginalArray() As Double, ByVal Length As Integer) As Double()

    Dim i As Integer

    If OriginalArray.Length > 0 And Length <= OriginalArray.Length Then
      ReDim SubArray(Length - 1)
      For i = 0 To Length - 1
        SubArray.SetValue(OriginalArray(i), i)
      Next i
    End If

  End Function

  ''' <summary>
  ''' Copies Length elements starting at StartIndex. Example: StartIndex 31 and Length 10 on a
  ''' 41-element array passes the check (41 ≤ 41) and copies indices 31 to 40; a window running past
  ''' the end returns Nothing instead of throwing.
  ''' </summary>
  Private Function SubArray(ByVal OriginalArray() As Double, ByVal StartIndex As Integer, ByVal Length As Integer) As Double()

    Dim i As Integer

    If OriginalArray.Length > 0 And StartIndex + Length <= OriginalArray.Length Then
      ReDim SubArray(Length - 1)
      For i = 0 To Length - 1
        SubArray.SetValue(OriginalArray(StartIndex + i), i)
      Next i
    End If

  End Function

  ''' <summary>
  ''' Cuts the path at the last platform directory separator: "C:\data\deg\a.wav" gives
  ''' "C:\data\deg". A path with no such separator makes LastIndexOf return -1, and Remove then
  ''' throws ArgumentOutOfRangeException.
  ''' </summary>
  Private Function FolderPath(ByVal FilePath As String) As String

    Dim SepPos As Integer

    SepPos = FilePath.LastIndexOf(IO.Path.DirectorySeparatorChar)
    FolderPath = FilePath.Remove(SepPos, FilePath.Length - SepPos)

  End Function

#End Region

#Region "--- run single degradation ---"

  ''' <summary>
  ''' Runs one measurement on the setup already loaded and returns the analyzer reading for the
  ''' input channel, or the NaN constant after a break or failed normalization. Gain is read and
  ''' written only during POLQA normalization, so callers can carry it from run to run. When
  ''' DegradedFile is not empty, a copy of the degraded wave is left at that path.
  ''' </summary>
  Private Function RunSingle(ByVal Normalize As Boolean, ByVal DegradedFile As String, ByRef Gain As Double) As Double
    ' Primary results:
    '   Function return: MOS2
    '
    ' Secondary results:
    '   Gain: Adjusted gain from internal DEGradation level calibration

    Dim Channel As Byte
    Dim Value, SigType As String
    Dim DegLevel As Double
    Dim Path As String
    Dim DegLevel2 As String
    Dim DegradedLevelInstable, LevelAbort, AttFixed As Boolean

    Dim PeakDegLevel As Double
    ' Per-channel value that is written to the positive transition register and compared with the
    ' event register after each sweep; it is indexed by the input channel number, so a channel
    ' above 2 raises an index exception.
    Dim SweepStart() As Byte = {0, 12, &H30}

    ' Every early Exit Function before the final reading returns this value; the later break
    ' checks return the NaN constant explicitly, because by then the return value holds the
    ' reading.
    RunSingle = NaN
    AttFixed = False
    LevelAbort = False

    Value = UPVQuery("INPut:CHANnel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ' Skips the first two characters of the channel reply and converts the rest with Val, so a
    ' reply of CH2 gives channel 2.
    Channel = CByte(Val(Value.Substring(2)))
    ' Get signal type
    SigType = UPVQuery("SENSe:FUNCtion?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function

    ' activate and clear send event register
    Value = UPVQuery("STAT:XQUE:EVEN?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ' set negative transition register to 0
    UPVCommand("STAT:XQUE:NTR 0")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ' set positive transition register
    UPVCommand("STAT:XQUE:PTR " & SweepStart(Channel).ToString)
    If _BreakMeasurement Then EndMeasuring() : Exit Function

    UPVCommand("Output ON")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ' After each sweep, an event register equal to the channel's SweepStart value is taken as an
    ' unstable level. The input range is then raised to 1.5 times its current value (range 2
    ' becomes "3"), and the sweep repeats. The loop has no pass limit. LevelAbort records that
    ' this happened, which later blocks range lowering and the instrument-side wave store.
    Do
      ' Do single sweep
      UPVRemote.UPVStartRestart()

      Value = UPVQuery("STAT:XQUE:EVEN?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      DegradedLevelInstable = Val(Value) = SweepStart(Channel)
      If DegradedLevelInstable Then
        Value = UPVQuery("SENSe:VOLTage:RANGe" & Channel.ToString & ":VALue?")
        If _BreakMeasurement Then EndMeasuring() : Exit Function
        PeakDegLevel = Val(Value)
        If _BreakMeasurement Then EndMeasuring() : Exit Function
        UPVCommand("SENSe:VOLTage:RANGe" & Channel.ToString & ":VALue " & (1.5 * PeakDegLevel).ToString("0.##"))
        If _BreakMeasurement Then EndMeasuring() : Exit Function
        LevelAbort = True
      End If
    Loop While DegradedLevelInstable
    ' POLQA normalization: the POLQA gain is stepped until the degraded level reported by the
    ' instrument lies within 1 dB of -26.
    If SigType = "POLQA" And Normalize Then
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      DegLevel2 = UPVQuery("SENSe:FUNCtion:POLQa:DEGLevel?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      DegLevel = Val(DegLevel2)

      ' Each pass moves Gain by the distance from -26: DegLevel -20 lowers Gain by 6, and DegLevel
      ' -30 raises it by 4. The loop ends when the level is within ±1 dB or when AttFixed is set
      ' by one of the failure branches.
      While Math.Abs(DegLevel + 26) > 1 And Not (AttFixed)
        Gain -= DegLevel + 26
        ' A gain above 30 is never sent. Instead the range is lowered, as long as that is allowed;
        ' otherwise the run is abandoned.
        If Gain > 30 Then
          Value = UPVQuery("SENSe:VOLTage:RANGe" & Channel.ToString & ":VALue?")
          If _BreakMeasurement Then EndMeasuring() : Exit Function

          ' Lowering is allowed only when no instability was seen earlier and the current range
          ' exceeds 0.06; the range is divided by 2.1 (1 becomes about 0.476), and one new sweep
          ' checks the event register again.
          If Not LevelAbort And Val(Value) > 0.06 Then
            UPVCommand("SENSe:VOLTage:RANGe" & Channel.ToString & ":VALue " & (Val(Value) / 2.1).ToString)
            If _BreakMeasurement Then EndMeasuring() : Exit Function
            UPVRemote.UPVStartRestart()
            If _BreakMeasurement Then EndMeasuring() : Exit Function

            Value = UPVQuery("STAT:XQUE:EVEN?")
            If _BreakMeasurement Then EndMeasuring() : Exit Function
            AttFixed = Val(Value) = SweepStart(Channel)
            ' When the lowered range does not trigger the channel's event bits, normalization
            ' continues from the level read at that range, with the gain step that was not applied
            ' taken back. Otherwise the run ends with "level instable".
            If Not AttFixed Then
              Gain += DegLevel + 26
              DegLevel2 = UPVQuery("SENSe:FUNCtion:POLQa:DEGLevel?")
              If _BreakMeasurement Then EndMeasuring() : Exit Function
              DegLevel = Val(DegLevel2)
              Continue While
            End If

            ' Reached when the lowered range also shows the instability value; AttFixed is already
            ' True, so the function returns the NaN constant after the loop.
            _ErrorMessage = "level instable"
          Else
            AttFixed = True
            ' Either an instability was already seen earlier or the range is at 0.06 or below;
            ' AttFixed is set only so that the run ends with the NaN constant.
            _ErrorMessage = "no signal"
          End If
          Exit While
        End If

        ' The gain is sent with two decimals ("-6.00 DB"); *WAI makes the instrument finish this
        ' command before the degraded level is queried again.
        UPVCommand("SENSe:FUNCtion:POLQa:GAIN " & Gain.ToString("0.00") & " DB;*WAI")
        If _BreakMeasurement Then EndMeasuring() : Exit Function

        DegLevel2 = UPVQuery("SENSe:FUNCtion:POLQa:DEGLevel?")
        If _BreakMeasurement Then EndMeasuring() : Exit Function
        DegLevel = Val(DegLevel2)

      End While

      ' Both failure branches set AttFixed, so this returns the NaN constant; the message is
      ' already in _ErrorMessage.
      If AttFixed Then Exit Function

    End If


    ' Only reached after a stable sweep and, for POLQA with normalization, a converged or
    ' never-needed gain loop; this reading becomes the return value.
    Value = UPVQuery("SENS:DATA" & Channel.ToString & "?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function

    RunSingle = Val(Value)

    ' Switched to DUT mode only after the reading has been taken.
    UPVCommand("SENSe:FUNCtion:MMODe DUT")
    If _BreakMeasurement Then EndMeasuring() : Return NaN

    If DegradedFile <> String.Empty Then
      ' The instrument stores the degraded wave itself unless this is POLQA with normalization or
      ' an earlier range change; when the store is skipped, the copy below takes whatever wave
      ' file already sits at the fixed path.
      If Not (SigType = "POLQA" And (Normalize Or LevelAbort)) Then
        UPVCommand("MMEMory:STORe:PWAVeform 'D:/UPV/User/degraded.wav'")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
      End If

      Path = FolderPath(DegradedFile)
      ' Creates the target folder when missing and deletes any older file of the same name,
      ' because File.Copy without overwrite throws if the target exists.
      If Not Directory.Exists(Path) Then Directory.CreateDirectory(Path)
      If File.Exists(DegradedFile) Then File.Delete(DegradedFile)
      File.Copy("D:/UPV/User/degraded.wav", DegradedFile)
    End If

  End Function

  ''' <summary>
  ''' Creates a new row from _ResultTable and fills it from instrument queries, writing signal,
  ''' direction and results to ResultBox as it goes, then shows ResultBox. Returns True when
  ''' complete; on a break it leaves through EndMeasuring and returns the Boolean default False,
  ''' with the row partly filled.
  ''' </summary>
  Private Function GetResults(ByRef ResultsRow As TableCollection.ResultRow) As Boolean

    Dim Value As String
    Dim HFCtrl As Byte
    Dim Channel As Byte
    Dim SigType As String
    Dim Location As Point

    ' The row is only created here and is not added to any table; the callers add it or return it.
    ResultsRow = _ResultTable.NewResultRow

    Value = UPVQuery("OUTPut:CHANnel?")
    ' Takes the single character after the first two of the output-channel reply; the same pattern
    ' is used for the input channel below, so "CH1A" gives 1.
    HFCtrl = CByte(Val(Value.Substring(2, 1)))

    Value = UPVQuery("MMEMory:LOAD:ARBitrary?")
    ' Drops the first and last characters of the reply, which removes the quotes around the loaded
    ' wave file name.
    ResultsRow("Signal") = Value.Substring(1, Value.Length - 2)
    ResultBox.Signal = CType(ResultsRow("Signal"), String)

    Value = UPVQuery("INPut:CHANnel?")
    Channel = CByte(Val(Value.Substring(2, 1)))

    ' Direction comes from the output and input channels together: output 1 with input 1 is
    ' Network Loop, output 1 with another input is Uplink, another output with input 1 is
    ' Downlink, and anything else is Mobile Loop.
    If HFCtrl = 1 Then
      If Channel = 1 Then
        ResultsRow("Direction") = "Network Loop"
      Else
        ResultsRow("Direction") = "Uplink"
      End If
    Else
      If Channel = 1 Then
        ResultsRow("Direction") = "Downlink"
      Else
        ResultsRow("Direction") = "Mobile Loop"
      End If
    End If
    ResultBox.Direction = CType(ResultsRow("Direction"), String)

    ' The main MOS result is read from the data register of the input channel and is shown with
    ' two decimals.
    Value = UPVQuery("SENSe:DATA" & Channel.ToString & "?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function

    ResultsRow("MOS") = Val(Value)

    ResultBox.MainResult = Val(Value).ToString("0.00")

    SigType = UPVQuery("SENSe:FUNCtion?")
    ResultsRow("Measurement") = SigType
    ' POLQA adds gain, attenuation, SNR, speech ratio and delay range columns; for PESQ these
    ' columns stay unset.
    If SigType = "POLQA" Then
      Value = UPVQuery("SENSe:FUNCtion:POLQa:GAIN?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("Gain") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:ATTEnuation?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("Attenuation") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:SNRRef?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("SNRRef") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:SNRDeg?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("SNRDeg") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:REFSpratio?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("RefSpRatio") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:DEGSpratio?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("DegSpRatio") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:MINDelay?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("MinDelay") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:MAXDelay?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ResultsRow("MaxDelay") = Val(Value)

      Value = UPVQuery("SENSe:FUNCtion:POLQa:BAND?")
      If _BreakMeasurement Then EndMeasuring() : Exit Function
      ' A band reply starting with NARR is recorded as NB; any other reply is recorded as SWB.
      If Value.StartsWith("NARR") Then
          ResultsRow("Band") = "NB"
      Else
          ResultsRow("Band") = "SWB"
      End If


    Else
      ' Known PESQ mode replies map to NB or WB labels with raw, silence or speech variants; a
      ' reply matching none of the cases leaves Band unset.
      Value = UPVQuery("SENSe:FUNCtion:PESQ:ACCording?")
      Select Case Value
      Case "PP862"
          ResultsRow("Band") = "NB raw"
      Case "PPSI862"
          ResultsRow("Band") = "NB raw sil."
      Case "PPSP862"
          ResultsRow("Band") = "NB raw sp."
      Case "MP8621"
          ResultsRow("Band") = "NB"
      Case "MPSI8621"
          ResultsRow("Band") = "NB sil."
      Case "MPSP8621"
          ResultsRow("Band") = "NB sp."
      Case "MP8622"
          ResultsRow("Band") = "WB"
      Case "MPSI8622"
          ResultsRow("Band") = "WB sil."
      Case "MPSP8622"
          ResultsRow("Band") = "WB sp."
      End Select
    End If
    Value = UPVQuery("SENSe:FUNCtion:RECOrd:LENGth?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("Length") = Val(Value)

    ' The function name read above is inserted into the command path, so these three queries take
    ' the POLQA or PESQ subtree according to the active function.
    Value = UPVQuery("SENSe:FUNCtion:" & SigType & ":REFLevel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("RefLevel") = Val(Value)

    Value = UPVQuery("SENSe:FUNCtion:" & SigType & ":DEGLevel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("DegLevel") = Val(Value)

    ResultBox.SecondaryResult = Val(Value).ToString("0.00 dB")

    Value = UPVQuery("SENSe:FUNCtion:" & SigType & ":AVGDelay?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("AvgDelay") = Val(Value)

    Value = UPVQuery("MMEMory:STORe:PWAVeform?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    Value = Value.Substring(1, Value.Length - 2)
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ' The instrument's wave path is stored only if a file of that name exists on the local file
    ' system.
    If File.Exists(Value) Then ResultsRow("DegradedFile") = Value

    Location = MeasureBox.Location
    ' Places ResultBox 46 pixels left of MeasureBox and 10 pixels below its bottom edge.
    ResultBox.Location = New Point(Location.X - 46, Location.Y + MeasureBox.Height + 10)
    ResultBox.Show()
    Application.DoEvents()

    ' Reached only when no break occurred; the early exits above return the Boolean default False.
    Return True

  End Function

  ''' <summary>
  ''' Fills a row supplied by the caller with PESQ results; unlike GetResults it creates no row, so
  ''' ResultsRow must already refer to a row. It always queries the PESQ subtree, whatever function
  ''' is active.
  ''' </summary>
  Private Function GetPESQResults(ByRef ResultsRow As TableCollection.ResultRow) As Boolean

    Dim Value As String
    Dim HFCtrl As Byte
    Dim Channel As Byte
    Dim Location As Point

    Value = UPVQuery("OUTPut:CHANnel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    HFCtrl = CByte(Val(Value.Substring(2, 1)))

    Value = UPVQuery("MMEMory:LOAD:ARBitrary?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("Signal") = Value.Substring(1, Value.Length - 2)
    ResultBox.Signal = CType(ResultsRow("Signal"), String)

    Value = UPVQuery("INPut:CHANnel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    Channel = CByte(Val(Value.Substring(2, 1)))

    If HFCtrl = 1 Then
      If Channel = 1 Then
        ResultsRow("Direction") = "Network Loop"
      Else
        ResultsRow("Direction") = "Uplink"
      End If
    Else
      If Channel = 1 Then
        ResultsRow("Direction") = "Downlink"
      Else
        ResultsRow("Direction") = "Mobile Loop"
      End If
    End If
    ResultBox.Direction = CType(ResultsRow("Direction"), String)

    Value = UPVQuery("MMEMory:LOAD:ARBitrary?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("Signal") = Value.Substring(1, Value.Length - 2)

    Value = UPVQuery("INPut:CHANnel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function

    Value = UPVQuery("SENSe:DATA" & Channel.ToString & "?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("MOS") = Val(Value)

    Value = UPVQuery("SENSe:FUNCtion:RECOrd:LENGth?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("Length") = Val(Value)

    Value = UPVQuery("SENSe:FUNCtion:PESQ:REFLevel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("RefLevel") = Val(Value)

    Value = UPVQuery("SENSe:FUNCtion:PESQ:DEGLevel?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("DegLevel") = Val(Value)

    ResultBox.SecondaryResult = Val(Value).ToString("0.00 dB")

    Value = UPVQuery("SENSe:FUNCtion:PESQ:AVGDelay?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    ResultsRow("AvgDelay") = Val(Value)

    Value = UPVQuery("MMEMory:STORe:PWAVeform?")
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    Value = Value.Substring(1, Value.Length - 2)
    If _BreakMeasurement Then EndMeasuring() : Exit Function
    If File.Exists(Value) Then ResultsRow("DegradedFile") = Value

    ' MainResult is taken back out of the row, formatted with two decimals, once all queries have
    ' passed without a break.
    ResultBox.MainResult = CDbl(ResultsRow("MOS")).ToString("0.00")

    Location = MeasureBox.Location
    ResultBox.Location = New Point(Location.X - 46, Location.Y + MeasureBox.Height + 10)
    ResultBox.Show()
    Application.DoEvents()

    Return True

  End Function

  ''' <summary>
  ''' Loads SignalFile as the generator wave when it is not empty, then always sets the total level
  ''' in dBr. A missing local file is only reported through ProcessErrorMessage; the level is still
  ''' set and the result is True.
  ''' </summary>
  Private Function SetGeneratorSignal(ByVal SignalFile As String, ByVal Gain As Double) As Boolean

    If Not SignalFile = "" Then
      If File.Exists(SignalFile) Then
        UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
      Else
        ProcessErrorMessage("Load Setup", _
                            "Specified wave file does not exist.", _
                            "Open existing wave file and re-try!")
      End If
    End If

    ' The level keeps at least one decimal: -3 becomes "-3.0", 1.23456 becomes "1.235".
    UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.0##") & " DBR")

    Return True

  End Function

  ''' <summary>
  ''' Same as the two-argument overload, and also switches peak-to-full-scale wave scaling; a break
  ''' after any command goes through EndMeasuring and returns False.
  ''' </summary>
  Private Function SetGeneratorSignal(ByVal SignalFile As String, ByVal Gain As Double, ByVal ScalePkToFS As Boolean) As Boolean

    If Not SignalFile = "" Then
      If File.Exists(SignalFile) Then
        UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return False
      Else
        ProcessErrorMessage("Load Setup", _
                            "Specified wave file does not exist.", _
                            "Open existing wave file and re-try!")
      End If
    End If

    UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.0##") & " DBR")
    If _BreakMeasurement Then EndMeasuring() : Return False

    ' ON scales the wave so that its peak reaches full scale; OFF plays it unscaled.
    If ScalePkToFS Then
      UPVCommand("SOURce:PLAY:SCALepktofs ON")
      If _BreakMeasurement Then EndMeasuring() : Return False
    Else
      UPVCommand("SOURce:PLAY:SCALepktofs OFF")
      If _BreakMeasurement Then EndMeasuring() : Return False
    End If

    Return True

  End Function

  ''' <summary>
  ''' This bubble sort leaves the values in ascending order: {3, 1, 2} becomes {1,
  ''' 2, 3}. SingleSignalStatistics relies on that order, reading the minimum at index 0 and the
  ''' maximum at the last index.
  ''' </summary>
  Private Sub SortAscending(ByRef Values() As Double)

    Dim i, j As Integer
    Dim zw As Double

    ' After pass i the i largest values sit at the end, so each inner pass stops at Length - i; an
    ' array of fewer than two elements skips both loops.
    For i = 1 To Values.Length - 1
      For j = 1 To Values.Length - i
        ' If values are in wrong order
        If Values(j) < Values(j - 1) Then
          ' then change order!
          zw = Values(j)
          Values(j) = Values(j - 1)
          Values(j - 1) = zw
        End If
      Next j
    Next i

  End Sub

  ''' <summary>
  ''' Mean of Values(MinIndex) to Values(MaxIndex) inclusive, or the NaN constant if the range is
  ''' reversed or out of bounds. Example: sorted {3.1, 3.5, 3.9, 4.0, 4.2} with MinIndex 1 and
  ''' MaxIndex 3 gives 11.4 / 3 = 3.8. And evaluates every test, so a Nothing array throws.
  ''' </summary>
  Private Function Average(ByVal Values() As Double, ByVal MinIndex As Integer, ByVal MaxIndex As Integer) As Double

    Dim i As Integer

    Average = NaN

    If MaxIndex >= MinIndex And Values.Length > MaxIndex And MinIndex >= 0 Then
      Average = 0
      For i = MinIndex To MaxIndex
        Average += Values(i)
      Next

      Average /= MaxIndex - MinIndex + 1
    End If

  End Function

  ''' <summary>
  ''' Reads the firmware version from the instrument's *IDN? reply and packs it as major·1000000 +
  ''' minor·1000 + patch; any exception, for example from too few fields, gives 0.
  ''' </summary>
  Private Function GetFWVersion() As Integer

    Dim Value As String
    Dim StrArr() As String

    Try

      Value = UPVQuery("*IDN?")
      StrArr = Value.Split(","c)
      Value = StrArr(3)
      ' disregard equivalent firmware version after "-"
      If StrArr.Length = 4 Then
        ' Reached only when the reply has exactly four comma fields; the part after the first dash
        ' is kept ("A-3.4.2" becomes "3.4.2"), and a field without a dash throws, which yields 0.
        StrArr = Value.Split("-"c)
        Value = StrArr(1)
      End If
      StrArr = Value.Split("."c)
      ' "3.3.1" gives 3003001 and "3.4.2" gives 3004002; Val turns a non-numeric part into 0, and
      ' fewer than three dot parts throw, which yields 0.
      Return CInt(1000000.0 * Val(StrArr(0)) _
                      + 1000.0 * Val(StrArr(1)) _
                      + Val(StrArr(2)))

    Catch ex As Exception

      Return 0

    End Try

  End Function

  ' Error message that differs between remote / not remote
  ' and displays message box in local version
  ' aborts test in remote version
  Private Sub ProcessErrorMessage(ByVal Caption As String, _
                                  ByVal MessageText1 As String, _
                                  ByVal MessageText2 As String)

    ' Remote mode only records the text and status and sets no break flag; local mode leaves
    ' _ErrorMessage untouched. In both modes the caller continues after the call, so callers
    ' return themselves when the error ends the operation.
    If _RemoteControlled Then
      _ErrorMessage = MessageText1
      _Success = CompletionCode.ErrorOccurred
    Else
      MeasureBox.Hide()
      MessageBox.Show(MessageText1 & vbCrLf & MessageText2, Caption, MessageBoxButtons.OK, MessageBoxIcon.Warning)
      ResultBox.Hide()
    End If

  End Sub

#End Region

#Region "--- UPV command / query functions ---"

  ''' <summary>
  ''' Sends one command without waiting for a reply, pumps the message loop, and checks the
  ''' instrument's error state. Callers test _BreakMeasurement right after, because this is the only
  ''' way an error is passed back.
  ''' </summary>
  Private Sub UPVCommand(ByVal Command As String)

    UPVRemote.UPVCommand2(Command)
    Application.DoEvents()

    ' In remote mode every instrument error cancels the operation; locally the error dialog shows
    ' the failing command, and only an Abort result cancels while any other result lets the
    ' operation go on.
    If UPVRemote.UPVError Then
      If _RemoteControlled Then
        _ErrorMessage = UPVRemote.UPVErrorString
        _BreakMeasurement = True
      Else
        Dim ErrorBox As New UPVErrorMessage
        ErrorBox.CommandText = Command
        ErrorBox.MessageText = UPVRemote.UPVErrorString
        ' The dialog is modal, so the operation waits until the user answers.
        If ErrorBox.ShowDialog() = DialogResult.Abort Then _BreakMeasurement = True
        ErrorBox.Dispose()
        ErrorBox = Nothing
      End If
    End If

  End Sub

  ''' <summary>
  ''' Same error handling as UPVCommand, but returns the reply; the reply is returned even after an
  ''' error, so callers check the flag before they use it.
  ''' </summary>
  Private Function UPVQuery(ByVal Command As String) As String

    UPVQuery = UPVRemote.UPVQuery2(Command)

    Application.DoEvents()

    If UPVRemote.UPVError Then
      If _RemoteControlled Then
        _ErrorMessage = UPVRemote.UPVErrorString
        _BreakMeasurement = True
      Else
        Dim ErrorBox As New UPVErrorMessage
        ErrorBox.CommandText = Command
        ErrorBox.MessageText = UPVRemote.UPVErrorString
        If ErrorBox.ShowDialog() = DialogResult.Abort Then _BreakMeasurement = True
        ErrorBox.Dispose()
        ErrorBox = Nothing
      End If
    End If

  End Function

#End Region

#Region "--- private subs ---"

  ''' <summary>
  ''' Common exit after a break: it ends the running sweep, hides both forms and replaces any
  ''' earlier error text with "Aborted", which RunMultipleOnSingle uses to tell a break from a
  ''' failed measurement.
  ''' </summary>
  Private Sub EndMeasuring()

    UPVRemote.EndSweep()
    MeasureBox.Hide()
    ResultBox.Hide()
    _ErrorMessage = "Aborted"
    ' Clearing the flag here means the next operation is not cancelled by a break that was already
    ' handled.
    _BreakMeasurement = False

  End Sub

#End Region

#Region "--- public functions ---"

  ''' <summary>
  ''' Switches the output on and turns continuous measurement off, so that a sweep only runs when
  ''' one is started; returns False after a break.
  ''' </summary>
  Function StartSingleMeasurement() As Boolean

    UPVCommand("Output On")
    If _BreakMeasurement Then EndMeasuring() : Return False
    UPVCommand("INIT:CONT OFF")
    If _BreakMeasurement Then EndMeasuring() : Return False

    Return True

  End Function

  ''' <summary>
  ''' Measures the decoder output voltage and returns 10^((3 + mean)/20) from ten settled readings,
  ''' or the NaN constant when the readings do not settle within about 10 seconds, on a break, or on
  ''' an exception. The setup file is loaded by the instrument, so the path must be valid there.
  ''' </summary>
  Function DecoderCal(ByVal SetupFile As String) As Double

    Dim Value As String
    Dim Cdcv As Double
    Dim i, j As Integer
    Dim DecVolt(0 To 9) As Double
    Dim DecVoltAv As Double
    Dim MaxDecVolt, MinDecVolt As Double
    Dim DecVoltStable As Boolean = False
    Dim startTickCount As Integer
    Dim DecVoltInstabe As Boolean = False

    DecoderCal = NaN

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      DecoderCal = NaN

      MeasureBox.InfoText = "decoder output voltage"
      MeasureBox.Show()
      Application.DoEvents()

      ' *CLS clears the instrument's status and error queue, so errors left over from earlier
      ' commands are not taken for errors of this calibration.
      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      ' The 10-second limit starts before the first ten readings, so the time they take counts
      ' against it.
      startTickCount = Environment.TickCount

      UPVCommand("Output ON")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      ' Fills a ten-reading window from single sweeps before the stability test starts.
      For i = 0 To 9
        UPVRemote.UPVStartSingle()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("SENS:DATA2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        DecVolt(i) = Val(Value)
      Next

      ' The window is used as a ring: after the For loop i is 10, so the first replacement goes to
      ' index 1 (10 + 1 − 10), then 2 up to 9, then 0, always replacing the oldest reading.
      Do
        i += 1
        If i > 9 Then i -= 10

        UPVRemote.UPVStartSingle()
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        Value = UPVQuery("SENS:DATA2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        DecVolt(i) = Val(Value)
        MaxDecVolt = -1000
        MinDecVolt = 1000
        DecVoltAv = 0
        For j = 0 To 9
          If DecVolt(j) > MaxDecVolt Then MaxDecVolt = DecVolt(j)
          If DecVolt(j) < MinDecVolt Then MinDecVolt = DecVolt(j)
          DecVoltAv += DecVolt(j)
        Next j
        DecVoltAv /= 10

        ' This flag is True when the ten readings have settled.
        DecVoltStable = MaxDecVolt - MinDecVolt < 0.2

      Loop Until (((CLng(Environment.TickCount) - startTickCount) And &HFFFFFFFFL) > 10000) Or DecVoltStable

      ' The readings count as settled when all ten lie within 0.2 of each other; a pending
      ' instrument error from the last call also makes the result the NaN constant.
      If DecVoltStable And Not UPVRemote.UPVError Then

        ' Set value for decoder output calibration
        Cdcv = (3 + DecVoltAv) / 20
        ' With the line above this gives 10^((3 + mean)/20): a mean of -3 gives 1, a mean of 17
        ' gives 10.
        Cdcv = 10 ^ Cdcv
        DecoderCal = Cdcv

      Else

        DecoderCal = NaN
        ProcessErrorMessage("Decoder Calibration", _
                            "Decoder output voltage instable.", _
                            "Check connections and re-try!")
      End If

    Catch ex As Exception

      ' Any exception switches the generator off and returns the NaN constant straight away.
      UPVCommand("Output Off")
      Return NaN
    End Try

    ' always hide the measure box before returning from function
    MeasureBox.Hide()
    ' make sure form is closed before returning to calling function
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Adjusts the generator level in dBV until the averaged DATA2 reading matches
  ''' 20·log10(DecoderCalValue) − 13, then returns 10^((level + 13)/20). Returns the NaN constant,
  ''' with no message, when the first DATA2 reading is 2 or more, and with a message when there is
  ''' no signal or the readings do not settle.
  ''' </summary>
  Function EncoderCal(ByVal SetupFile As String, ByVal DecoderCalValue As Double) As Double

    Dim Value As String
    Dim Cenc As Double
    Dim i, jHelpChannelHW As Integer
    Dim SignPow, SignPowDelta, SignPowAv As Double
    Dim MaxEncVolt, MinEncVolt As Double
    Dim EncVoltStable As Boolean = False
    Dim IntendedEncoderOutCalValue, DesiredEncoderOutCalValue As Double
    Dim CompleteEncVolt(0 To 9) As Double
    Dim CompleteSignPow(0 To 9) As Double
    Dim jHelpChannelHWRepeat As Boolean
    Dim InstableSignalGenHWChannel As Boolean = False
    Dim startTickCount As Integer

    SignPowAv = 1000000000
    Cenc = NaN
    ' Starting level in dBV for the adjustment; it is also the first value sent to the generator.
    IntendedEncoderOutCalValue = -40
    jHelpChannelHWRepeat = True

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      Cenc = NaN

      MeasureBox.InfoText = "encoder input sensitivity"
      MeasureBox.Show()
      Application.DoEvents()

      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' The input channel is fixed here after the setup is loaded, overriding whatever the setup
      ' selected.
      UPVCommand("INPut:CHANnel CH1A")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("Output ON;*WAI")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVRemote.UPVStartSingle()
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      Value = UPVQuery("SENS:DATA2?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' This first pair of readings only decides, at the test below, whether the adjustment runs;
      ' the DATA2 value is overwritten once the ten-reading window is filled.
      CompleteSignPow(1) = Val(Value)

      Value = UPVQuery("SENS:DATA?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      CompleteEncVolt(1) = Val(Value)

      If CompleteSignPow(1) < 2 Then

        UPVCommand("SOUR:VOLT " & IntendedEncoderOutCalValue.ToString & " DBV") ' Start with roughly calibrated decoderoutvolatge
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        ' A 200 ms pause that keeps the message loop running lets the new level settle before the
        ' check reading.
        Call Delay(200)

        UPVRemote.UPVStartSingle()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("SENS:DATA2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        If Val(Value) > -80 Then
          ' displayed level on mobile loop above -80 dBm
          Do

            UPVCommand("SOUR:VOLT " & IntendedEncoderOutCalValue.ToString & " DBV")
            If _BreakMeasurement Then EndMeasuring() : Return NaN

            ' The window is refilled with ten fresh readings at the start of every outer pass, and
            ' the 10-second limit is restarted, so each level is judged only on readings taken at
            ' that level.
            jHelpChannelHWRepeat = True
            startTickCount = Environment.TickCount
            Do

              If jHelpChannelHWRepeat Then
                ' jHelpChannelHWRepeat need to call only once per one EncoderCal call
                For jHelpChannelHW = 0 To 9 ' I must fill 10 value of SignPow in SignPow()
                  UPVRemote.UPVStartSingle()
                  If _BreakMeasurement Then EndMeasuring() : Return NaN
                  Value = UPVQuery("SENS:DATA2?")
                  If _BreakMeasurement Then EndMeasuring() : Return NaN
                  ' CompleteSignPow(0) is almost immediately
                  ' overloaded by jHelpChannelHW = 1 value
                  CompleteSignPow(jHelpChannelHW) = Val(Value)
                  Value = UPVQuery("SENS:DATA?")
                  If _BreakMeasurement Then EndMeasuring() : Return NaN
                  CompleteEncVolt(jHelpChannelHW) = Val(Value)

                Next jHelpChannelHW
                jHelpChannelHWRepeat = False
              End If

              ' Same ring indexing as DecoderCal: after the fill the index is 10, so replacement
              ' starts at 1 and wraps to 0 after 9.
              jHelpChannelHW += 1

              If jHelpChannelHW > 9 Then jHelpChannelHW -= 10

              UPVRemote.UPVStartSingle()
              If _BreakMeasurement Then EndMeasuring() : Return NaN
              Value = UPVQuery("SENS:DATA2?")
              CompleteSignPow(jHelpChannelHW) = Val(Value)

              MaxEncVolt = -1000
              MinEncVolt = 1000
              SignPowAv = 0
              For i = 0 To 9
                ' i should stay at 9
                If CompleteSignPow(i) > MaxEncVolt Then MaxEncVolt = CompleteSignPow(i)
                If CompleteSignPow(i) < MinEncVolt Then MinEncVolt = CompleteSignPow(i)
                SignPowAv += CompleteSignPow(i)
              Next i
              SignPowAv /= 10

              ' Despite the names, the minimum and maximum are taken over the DATA2 readings; the
              ' window counts as stable when all ten lie within 0.2.
              EncVoltStable = MaxEncVolt - MinEncVolt < 0.2

            Loop Until (((CLng(Environment.TickCount) - startTickCount) And &HFFFFFFFFL) > 10000) Or EncVoltStable

            ' Example: DecoderCalValue 1 sets the target to -13; a mean of -15 gives a correction
            ' of +2, so the next pass sends -38 instead of -40. The outer loop has no pass limit;
            ' it ends when the correction falls below 0.2 or a pass ends unstable.
            SignPowDelta = 20 * Math.Log10(DecoderCalValue) - 13 - SignPowAv
            IntendedEncoderOutCalValue += SignPowDelta

          Loop Until (Math.Abs(SignPowDelta) < 0.2) Or Not EncVoltStable

          If EncVoltStable Then
            ' The level already includes the last correction: ending at -37.9 gives 10^((-37.9 +
            ' 13)/20) ≈ 0.0569.
            Cenc = (IntendedEncoderOutCalValue + 13) / 20
            Cenc = 10 ^ Cenc

          Else
            ' if EncVoltStable = False then nothing is set to Cenc
            Cenc = NaN
            ProcessErrorMessage("Encoder Calibration", _
                                "Encoder loopback voltage instable.", _
                                "Check connections and re-try!")
          End If

        Else
          Cenc = NaN
          ProcessErrorMessage("Encoder Calibration", _
                              "No signal.", _
                              "Check connections and re-try!")
        End If

      Else
        ' A first DATA2 reading of 2 or more skips the adjustment entirely and yields the NaN
        ' constant without a message.
        Cenc = NaN
      End If

      ' The generator is switched off on every path that reaches this point.
      UPVCommand("Output Off")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

    Catch ex As Exception

      Cenc = NaN
      UPVCommand("Output Off")
      Return NaN
    End Try

    ' always hide the measure box before returning from function
    EncoderCal = Cenc
    MeasureBox.Hide()
    ' make sure form is closed before returning to calling function
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Same level adjustment and result formula as EncoderCal, but the input channel is kept as the
  ''' setup has it, only DATA2 is read, and the output is switched on without *WAI.
  ''' </summary>
  Function EncoderCalOnly(ByVal SetupFile As String, ByVal DecoderCalValue As Double) As Double

    Dim Value As String
    Dim Cenc As Double
    Dim i, jHelpChannelHW As Integer
    Dim SignPow, SignPowDelta, SignPowAv As Double
    Dim MaxEncVolt, MinEncVolt As Double
    Dim EncVoltStable As Boolean = False
    Dim IntendedEncoderOutCalValue, DesiredEncoderOutCalValue As Double
    Dim CompleteSignPow(0 To 9) As Double
    Dim jHelpChannelHWRepeat As Boolean
    Dim InstableSignalGenHWChannel As Boolean = False
    Dim startTickCount As Integer

    SignPowAv = 1000000000
    Cenc = NaN
    IntendedEncoderOutCalValue = -40
    jHelpChannelHWRepeat = True

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      Cenc = NaN

      MeasureBox.InfoText = "encoder input sensitivity"
      MeasureBox.Show()
      Application.DoEvents()

      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("Output On")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVRemote.UPVStartSingle()
      Value = UPVQuery("SENS:DATA2?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      CompleteSignPow(1) = Val(Value)

      ' As in EncoderCal, a first reading of 2 or more returns the NaN constant without a message.
      If CompleteSignPow(1) < 2 Then

        UPVCommand("SOUR:VOLT " & IntendedEncoderOutCalValue.ToString & " DBV") ' Start with roughly calibrated decoderoutvolatge
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        Call Delay(200)

        UPVRemote.UPVStartSingle()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("SENS:DATA2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        If Val(Value) > -80 Then
          ' displayed level on mobile loop above -80 dBm
          Do

            UPVCommand("SOUR:VOLT " & IntendedEncoderOutCalValue.ToString & " DBV")
            If _BreakMeasurement Then EndMeasuring() : Return NaN

            jHelpChannelHWRepeat = True
            startTickCount = Environment.TickCount
            Do

              If jHelpChannelHWRepeat Then
                ' jHelpChannelHWRepeat need to call only once per one EncoderCal call
                For jHelpChannelHW = 0 To 9 ' I must fill 10 value of SignPow in SignPow()
                  UPVRemote.UPVStartSingle()
                  If _BreakMeasurement Then EndMeasuring() : Return NaN
                  Value = UPVQuery("SENS:DATA2?")
                  If _BreakMeasurement Then EndMeasuring() : Return NaN
                  ' CompleteSignPow(0) is almost immediately
                  ' overloaded by jHelpChannelHW = 1 value

                  CompleteSignPow(jHelpChannelHW) = Val(Value)

                Next jHelpChannelHW
                jHelpChannelHWRepeat = False
              End If

              jHelpChannelHW += 1

              If jHelpChannelHW > 9 Then jHelpChannelHW -= 10
              UPVRemote.UPVStartSingle()
              If _BreakMeasurement Then EndMeasuring() : Return NaN
              Value = UPVQuery("SENS:DATA2?")
              If _BreakMeasurement Then EndMeasuring() : Return NaN
              CompleteSignPow(jHelpChannelHW) = Val(Value)

              MaxEncVolt = -1000
              MinEncVolt = 1000
              SignPowAv = 0
              For i = 0 To 9
                ' i should stay at 9
                If CompleteSignPow(i) > MaxEncVolt Then MaxEncVolt = CompleteSignPow(i)
                If CompleteSignPow(i) < MinEncVolt Then MinEncVolt = CompleteSignPow(i)
                SignPowAv += CompleteSignPow(i)
              Next i
              SignPowAv /= 10
              EncVoltStable = MaxEncVolt - MinEncVolt < 0.2

            Loop Until (((CLng(Environment.TickCount) - startTickCount) And &HFFFFFFFFL) > 10000) Or EncVoltStable

            SignPowDelta = 20 * Math.Log10(DecoderCalValue) - 13 - SignPowAv
            IntendedEncoderOutCalValue += SignPowDelta

          Loop Until (Math.Abs(SignPowDelta) < 0.2) Or Not EncVoltStable

          If EncVoltStable Then
            Cenc = (IntendedEncoderOutCalValue + 13) / 20
            Cenc = 10 ^ Cenc

          Else
            ' if EncVoltStable = False then nothing is set to Cenc

            Cenc = NaN
            ProcessErrorMessage("Encoder Calibration", _
                                "Encoder loopback voltage instable.", _
                                "Check connections and re-try!")
          End If

        Else
          Cenc = NaN
          ProcessErrorMessage("Encoder Calibration", _
                              "No signal.", _
                              "Check connections and re-try!")
        End If

      Else
        Cenc = NaN
      End If

      UPVCommand("Output Off")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

    Catch ex As Exception

      Cenc = NaN
      UPVCommand("Output Off")
      Return NaN

    End Try

    ' always hide the measure box before returning from function
    EncoderCalOnly = Cenc
    MeasureBox.Hide()
    ' make sure form is closed before returning to calling function
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Plays the generator wave scaled to full scale at a level derived from EncoderCalValue and
  ''' returns the peak reading taken over an 8.3-second interval on channel 1, or the NaN constant
  ''' on a break or exception.
  ''' </summary>
  Function MobileOutputCal(ByVal SetupFile As String, ByVal EncoderCalValue As Double) As Double

    Dim Value As String
    Dim Cmod As Double

    Dim AvLevel As Double

    MobileOutputCal = NaN

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      MeasureBox.InfoText = "mobile peak output voltage"
      MeasureBox.Show()

      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("INPut:CHANnel CH1")
      UPVCommand("SENSe:FUNCtion PEAK")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SENSe:FUNCtion:MMODe PABSolute")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("SENSe:VOLTage:INTVtime:MODE VALue")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SENSe:VOLTage:INTVtime 8.3 S")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("SOURce:PLAY:SCALepktofs ON")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      ' Example: EncoderCalValue 0.05 gives 20·log10(0.05) + 3 ≈ -23.021 dBV. The "#.###" format
      ' drops a leading zero, so 0.5 would be sent as ".5".
      AvLevel = 20 * Math.Log10(EncoderCalValue) + 3
      UPVCommand("SOURce:VOLTage:TOTal " & AvLevel.ToString("#.###") & " DBV")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("Output On")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' The reset start and *WAI make the query below wait until the whole measurement interval
      ' has run.
      UPVCommand("INIT:CONT RST;*WAI")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      Value = UPVQuery("SENS:DATA?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      MobileOutputCal = Val(Value)

    Catch ex As Exception

      UPVCommand("Output Off")
      Return NaN

    End Try

    ' always hide the measure box before returning from function
    MeasureBox.Hide()
    ' make sure form is closed before returning to calling function
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Steps the generator level in dBV until the averaged uplink reading meets a reference level
  ''' derived from DecoderCalValue and NetworkLevel, then returns 10^((6.14 + level −
  ''' NetworkLevel)/20). Up to ten correction passes are made; the function fails with a message
  ''' when the level cannot be reached, and silently after a break.
  ''' </summary>
  Function MobileInputCal(ByVal SetupFile As String, _
                          ByVal DecoderCalValue As Double, ByVal FilterFile As String, _
                          ByVal NetworkLevel As Double) As Double

    Dim Attenuation As Double = -60
    Dim Number As Integer
    Dim Average As Double
    Dim AttenuationStep As Double
    Dim NumOfCorrStep As Byte = 0
    Dim Value As String

    MobileInputCal = NaN

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      ' Example: DecoderCalValue 1 and NetworkLevel 0 give a reference of -6.14 dBV for the
      ' averaged reading.
      Dim refSignaldBV As Double = 20 * Math.Log10(DecoderCalValue) + NetworkLevel - 6.14
      ' negative attenuation step will be calculate
      MobileInputCal = NaN
      MeasureBox.InfoText = "mobile input sensitivity"
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      'if input Filter is set
      If FilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter9 FILE")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SENSe:UFILter9:FNAMe '" & FilterFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SOURce:FILTer UFIL9")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        ' With an input filter the search starts 20 dB higher, at -40 instead of -60 dBV.
        Attenuation = -40
      End If

      UPVCommand("Output On")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      Do
        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " DBV")
        If _BreakMeasurement Then EndMeasuring() : Return NaN

        Average = 0
        ' Each of the ten samples runs two single sweeps and reads only after the second; the mean
        ' of the ten readings is compared with the reference.
        For Number = 1 To 10
          UPVRemote.UPVStartSingle()
          If _BreakMeasurement Then EndMeasuring() : Return NaN

          ' If not acces on PESQ correlator is got, wait for second measurement
          UPVRemote.UPVStartSingle()
          If _BreakMeasurement Then EndMeasuring() : Return NaN

          Value = UPVQuery("SENS:DATA2?")
          If _BreakMeasurement Then EndMeasuring() : Return NaN

          Average = Average + Val(Value)
        Next Number

        Average = Average / 10
        AttenuationStep = Average - refSignaldBV

        ' Corrections smaller than 20 dB, and all positive ones, are applied in full; a reading 20
        ' dB or more below the reference raises the level by a capped 20 dB. Example with a path
        ' that reads 13.86 dB above the sent level: -60 gives -46.14 (step -40, level to -40), -40
        ' gives -26.14 (step -20, level to -20), and -20 gives -6.14 (step 0, done).
        If Math.Abs(AttenuationStep) < 20 Or AttenuationStep > 0 Then

          Attenuation = Attenuation - AttenuationStep

        Else
          Attenuation = Attenuation + 20
        End If

        NumOfCorrStep = CType(NumOfCorrStep + 1, Byte)
        System.Windows.Forms.Application.DoEvents()
      Loop Until Math.Abs(AttenuationStep) < 1 Or NumOfCorrStep = 10 _
                        Or Attenuation > 20 Or _BreakMeasurement

      ' Function has to go through this line from do-while loop if uplink
      ' input signal level (attenuation) can be adjusted to needed level
      If Math.Abs(AttenuationStep) < 1 Then

        ' The level used already includes the last correction; in the example, -20 dBV gives
        ' 10^((6.14 − 20)/20) ≈ 0.2028.
        MobileInputCal = 10 ^ ((6.14 + Attenuation - NetworkLevel) / 20)

      Else

        ' No error message in case of aborted calibration
        If Not _BreakMeasurement Then
          MobileInputCal = NaN
          ProcessErrorMessage("Mobile Input Calibration", _
                              "Uplink input level not adjustable.", _
                              "Check connections and re-try!")
        End If

      End If

    Catch ex As Exception

      UPVCommand("Output Off")
      Return NaN

    End Try

    UPVCommand("Output Off")
    ' make sure form is closed before returning to calling function
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Finds the generator voltage in volts that brings the RMS reading of a speech wave within ±10 %
  ''' of a reference voltage derived from DecoderCalValue, in three stages: 20 dB coarse steps, two
  ''' probes 5 dB on either side of the estimate, and up to eleven fine correction passes. The
  ''' voltage is then scaled into the result. ReducedLevel lowers the reference by 7 dB and raises
  ''' the result by 10^0.5.
  ''' </summary>
  Function MobileInputSpeechCal(ByVal SetupFile As String, _
                                ByVal DecoderCalValue As Double, ByVal FilterFile As String, _
                                ByVal ReducedLevel As Boolean) As Double

    Dim Attenuation As Double = 0.01 ' 0.01 V or -40 dBrms
    Dim Attenuation2 As Double
    Dim Value As String
    Dim NumOfCorrStep As Byte = 0
    Dim AVoltage, SignalLevel1, SignalLevel2, SignalLevel As Double
    Dim TargetSignalLevel As Double
    ' 10^1.107 · 10^0.1915 ≈ 19.89, so DecoderCalValue 1 gives a reference of about 0.0503 V
    ' (about -25.97 dBV); with ReducedLevel the divisor becomes about 44.5, giving about 0.0225 V.
    Dim RefSignalVoltage As Double = DecoderCalValue / (10 ^ 1.107 * 10 ^ 0.1915)
    Dim AttenuationStep As Double = 20 * Math.Log10(Attenuation)

    MobileInputSpeechCal = NaN

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      If ReducedLevel Then
        RefSignalVoltage = DecoderCalValue / (10 ^ 1.457 * 10 ^ 0.1915)
      End If
      TargetSignalLevel = 20 * Math.Log10(RefSignalVoltage)

      MeasureBox.InfoText = "signal rms"
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      If FilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter9 FILE")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SENSe:UFILter9:FNAMe '" & FilterFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SOURce:FILTer UFIL9")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        ' With an input filter the starting voltage is 0.1 V instead of 0.01 V.
        Attenuation = 0.1 ' 0.1 V
      End If

      ' Range 2 is set to DecoderCalValue in its default string form.
      UPVCommand("SENSe:VOLTage:RANGe2:VALue " & DecoderCalValue)
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("SENSe:FUNCtion RMS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' if uplink settings for mobile output level witch activated TOS
      UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("SOURce:PLAY:MODE TOS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SOURce:PLAY:RESTart OFF")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("Output On")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' if uplink settings for mobile output level witch activated TOS
      UPVRemote.UPVStartRestart()
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      Value = UPVQuery("Sens:Data2?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      SignalLevel1 = Val(Value)

      SignalLevel = 20 * Math.Log10(SignalLevel1)
      ' While the reading is more than 10 dB from the target, the voltage is multiplied by 10 (+20
      ' dB) each pass. AttenuationStep holds the dB value of the last voltage set here; before any
      ' pass it is the -40 dB of the 0.01 V start value.
      Do While Math.Abs(TargetSignalLevel - SignalLevel) > 10 And Not _BreakMeasurement

        SignalLevel2 = SignalLevel
        Attenuation = 10 * Attenuation
        Attenuation2 = 20 * Math.Log10(Attenuation)

        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)

        SignalLevel = 20 * Math.Log10(SignalLevel1)

        ' Check that mobile input level can be changed. If not, function must by ended.
        ' It can by happen if for example cable is disconected.
        If Math.Abs(SignalLevel - SignalLevel2) < 2 Then

          ' A change below 2 dB after a 20 dB step ends the calibration here with the NaN
          ' constant; this path restores auto restart and switches off the output itself before
          ' reporting.
          MobileInputSpeechCal = NaN
          UPVCommand("SOURce:PLAY:RESTart Auto")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          UPVCommand("Output Off")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          MeasureBox.Hide()
          Application.DoEvents()

          ProcessErrorMessage("Mobile Input Speech Calibration", _
                              "No reaction to change of input voltage.", _
                              "Check connections and re-try!")

          Return MobileInputSpeechCal

        End If

        AttenuationStep = Attenuation2
        Application.DoEvents()
      Loop

      ' No measurement function if breakMeasurement
      If _BreakMeasurement Then MeasureBox.Hide() : Exit Function

      ' The probe voltages are the estimated setting plus and minus 5 dB; a probe of 10 V or more
      ' is not sent, and the last reading is kept instead.
      Dim first As Double = AttenuationStep + TargetSignalLevel - SignalLevel + 5
      Dim second As Double = AttenuationStep + TargetSignalLevel - SignalLevel - 5

      Attenuation = 10 ^ (first / 20)
      If (Attenuation < 10) Then
        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)
      End If

      Dim StepUp As Double = 20 * Math.Log10(SignalLevel1)

      Attenuation = 10 ^ (second / 20)
      If (Attenuation < 10) Then
        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)
      End If
      Dim StepDown As Double = 20 * Math.Log10(SignalLevel1)

      ' Estimate in dB of the needed voltage: last voltage plus the remaining distance to the
      ' target. Example: 0.1 V (-20 dB) reading -30 dB against a -25.97 dB target gives -15.97 dB,
      ' about 0.159 V.
      AttenuationStep = AttenuationStep + TargetSignalLevel - SignalLevel
      Dim AttStep As Double = AttenuationStep

      ' Each pass sends 10^(AttenuationStep/20) volts unless that is 10 V or more, then corrects
      ' the step by the remaining dB error. The loop ends once the reading is within 0.9 to 1.1 of
      ' the reference after at least two passes, after eleven passes, at 10 V or more, or on a
      ' break.
      Do
        NumOfCorrStep = CType(NumOfCorrStep + 1, Byte)

        Attenuation = 10 ^ (AttenuationStep / 20)
        If (Attenuation < 10) Then
          UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          UPVRemote.UPVStartRestart()
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          Value = UPVQuery("Sens:Data2?")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          SignalLevel1 = Val(Value)
        End If

        SignalLevel = 20 * Math.Log10(SignalLevel1)
        AttenuationStep = AttStep + TargetSignalLevel - SignalLevel
        AttStep = AttenuationStep

        Application.DoEvents()
      Loop Until SignalLevel1 / RefSignalVoltage > 0.9 And SignalLevel1 / RefSignalVoltage < 1.1 And NumOfCorrStep > 1 _
                        Or NumOfCorrStep > 10 Or Attenuation >= 10 Or _BreakMeasurement

      ' The checks run in this order, so more than five passes is reported as not adjustable even
      ' if the voltage also reached 10 V.
      If NumOfCorrStep > 5 Then
        MeasureBox.Hide()
        ProcessErrorMessage("Mobile Input Speech Calibration", _
                            "Mobile input voltage not adjustable.", _
                            "Check connections, disable AGC and re-try!")
        ' There is no error message if capture box is closing without breaking GUI
      ElseIf _BreakMeasurement Then
        MeasureBox.Hide()
        Exit Function
      ElseIf Attenuation >= 10 Then
        MeasureBox.Hide()
        ProcessErrorMessage("Mobile Input Speech Calibration", _
                            "Mobile input sensitivity too low.", _
                            "Check connections and re-try!")
      Else
        ' Example: 0.159 V gives 0.159 · 10^0.957 · 10^0.1915 · 0.0301 ≈ 0.0674; with ReducedLevel
        ' the result is multiplied by about 3.162.
        MobileInputSpeechCal = Attenuation * (10 ^ 0.9570000000000001) * (10 ^ 0.1915) * 0.0301
        If ReducedLevel Then
          MobileInputSpeechCal *= 10 ^ 0.5
        End If
      End If

    Catch ex As Exception

      MobileInputSpeechCal = NaN

    End Try

    ' Cleanup on the normal path: auto restart and generator off; a break during these two
    ' commands goes through EndMeasuring and returns the NaN constant.
    UPVCommand("SOURce:PLAY:RESTart Auto")
    If _BreakMeasurement Then EndMeasuring() : Return NaN
    UPVCommand("Output Off")
    If _BreakMeasurement Then EndMeasuring() : Return NaN
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Same three-stage search as the ReducedLevel overload, but the reference voltage and the final
  ''' scale depend on NetworkLevel; a Boolean fourth argument selects the other overload and a
  ''' Double selects this one.
  ''' </summary>
  Function MobileInputSpeechCal(ByVal SetupFile As String, _
                                ByVal DecoderCalValue As Double, ByVal FilterFile As String, _
                                ByVal NetworkLevel As Double) As Double

    Dim Attenuation As Double = 0.01 ' 0.01 V or -40 dBrms
    Dim Attenuation2 As Double
    Dim Value As String
    Dim NumOfCorrStep As Byte = 0
    Dim AVoltage, SignalLevel, SignalLevel2, SignalLevel1 As Double
    Dim TargetSignalLevel As Double
    Dim refSignalVoltage As Double
    Dim AttenuationStep As Double = 20 * Math.Log10(Attenuation)

    MobileInputSpeechCal = NaN
    ' Example: NetworkLevel 6.14 reduces the divisor to 10^0.1915 ≈ 1.554, so DecoderCalValue 1
    ' gives a reference of about 0.643 V; each extra dB of NetworkLevel raises the reference by 1
    ' dB.
    refSignalVoltage = DecoderCalValue / (10 ^ ((6.14 - NetworkLevel) / 20) * 10 ^ 0.1915)

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      TargetSignalLevel = 20 * Math.Log10(refSignalVoltage)
      MeasureBox.InfoText = "signal rms"
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      If FilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter9 FILE")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SENSe:UFILter9:FNAMe '" & FilterFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVCommand("SOURce:FILTer UFIL9")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Attenuation = 0.1 ' 0.1 V
      End If

      UPVCommand("SENSe:VOLTage:RANGe2:VALue " & DecoderCalValue)
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SENSe:FUNCtion RMS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      ' if uplink settings for mobile output level witch activated TOS
      UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("SOURce:PLAY:MODE TOS")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SOURce:PLAY:RESTart OFF")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      UPVCommand("Output On")
      If _BreakMeasurement Then EndMeasuring() : Return NaN

      ' if uplink settings for mobile output level witch activated TOS
      UPVRemote.UPVStartRestart()
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      Value = UPVQuery("Sens:Data2?")
      If _BreakMeasurement Then EndMeasuring() : Return NaN
      SignalLevel1 = Val(Value)

      SignalLevel = 20 * Math.Log10(SignalLevel1)
      ' Same 20 dB coarse stepping and 2 dB reaction check as the other overload.
      Do While Math.Abs(TargetSignalLevel - SignalLevel) > 10 And Not _BreakMeasurement
        SignalLevel2 = SignalLevel

        Attenuation = 10 * Attenuation
        Attenuation2 = 20 * Math.Log10(Attenuation)

        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)

        SignalLevel = 20 * Math.Log10(SignalLevel1)

        ' Check that mobile input level can be changed. If not, function must by ended.
        ' It can by happen if for example cable is disconected.
        If Math.Abs(SignalLevel - SignalLevel2) < 2 Then

          MobileInputSpeechCal = NaN
          UPVCommand("SOURce:PLAY:RESTart Auto")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          UPVCommand("Output Off")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          MeasureBox.Hide()
          Application.DoEvents()

          ProcessErrorMessage("Mobile Input Speech Calibration", _
                              "No reaction to change of input voltage.", _
                              "Check connections and re-try!")
          Return MobileInputSpeechCal
        End If
        AttenuationStep = Attenuation2
        Application.DoEvents()
      Loop
      ' No measurement function if breakMeasurement
      If _BreakMeasurement Then MeasureBox.Hide() : Exit Function

      Dim first As Double = AttenuationStep + TargetSignalLevel - SignalLevel + 5
      Dim second As Double = AttenuationStep + TargetSignalLevel - SignalLevel - 5

      Attenuation = 10 ^ (first / 20)
      If (Attenuation < 10) Then
        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)
      End If

      Dim StepUp As Double = 20 * Math.Log10(SignalLevel1)

      Attenuation = 10 ^ (second / 20)
      If (Attenuation < 10) Then
        UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        UPVRemote.UPVStartRestart()
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        Value = UPVQuery("Sens:Data2?")
        If _BreakMeasurement Then EndMeasuring() : Return NaN
        SignalLevel1 = Val(Value)
      End If

      Dim StepDown As Double = 20 * Math.Log10(SignalLevel1)

      AttenuationStep = AttenuationStep + TargetSignalLevel - SignalLevel
      Dim AttStep As Double = AttenuationStep

      Do
        NumOfCorrStep = CType(NumOfCorrStep + 1, Byte)

        Attenuation = 10 ^ (AttenuationStep / 20)
        If (Attenuation < 10) Then
          UPVCommand("SOURce:VOLTage " & Attenuation.ToString() & " V")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          UPVRemote.UPVStartRestart()
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          Value = UPVQuery("Sens:Data2?")
          If _BreakMeasurement Then EndMeasuring() : Return NaN
          SignalLevel1 = Val(Value)
        End If

        SignalLevel = 20 * Math.Log10(SignalLevel1)
        AttenuationStep = AttStep + TargetSignalLevel - SignalLevel
        AttStep = AttenuationStep

        Application.DoEvents()
      Loop Until SignalLevel1 / refSignalVoltage > 0.9 And SignalLevel1 / refSignalVoltage < 1.1 And NumOfCorrStep > 1 _
                      Or NumOfCorrStep > 10 Or Attenuation >= 10 Or _BreakMeasurement

      'for NetworkLevel >= 6 sufficient maximum is numOfCorrStep > 10. 
      '6<NetworkLevel<20 is never necessary numOfCorrStep > 5

      If NumOfCorrStep > 10 Then
        ' Here only more than ten passes counts as not adjustable, compared with more than five in
        ' the ReducedLevel overload.
        MeasureBox.Hide()
        ProcessErrorMessage("Mobile Input Speech Calibration", _
                            "Mobile input voltage not adjustable.", _
                            "Check connections, disable AGC and re-try!")
        ' There is no error message if capture box is closing without breaking GUI
      ElseIf _BreakMeasurement Then
        MeasureBox.Hide()
        Exit Function
      ElseIf Attenuation >= 10 Then
        MeasureBox.Hide()
        ProcessErrorMessage("Mobile Input Speech Calibration", _
                            "Mobile input sensitivity too low.", _
                            "Check connections and re-try!")
      Else
        ' Example: NetworkLevel 6.14 makes the first factor 1, so 0.5 V gives 0.5 · 1.554 · 0.0301
        ' ≈ 0.0234.
        MobileInputSpeechCal = Attenuation * (10 ^ ((6.14 - NetworkLevel) / 20)) * (10 ^ 0.1915) * 0.0301
      End If

    Catch ex As Exception

      MobileInputSpeechCal = NaN

    End Try

    ' Cleanup after the normal and exception paths; unlike the other overload, these two commands
    ' have no break check.
    UPVCommand("SOURce:PLAY:RESTart Auto")
    UPVCommand("Output Off")
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Sweeps the generator from 10 dBV down to -70 dBV in 2 dB steps, fits a straight ascending line
  ''' to the low-level part and a saturation line to the high-level part, and derives AValue and
  ''' BValue from where they meet. Instrument errors end the calibration at once with both values
  ''' still set to the NaN constant.
  ''' </summary>
  Function InOutCal(ByVal SetupFile As String, ByVal Output As Byte, ByVal Input As Byte, _
                    ByVal GenFilterFile As String, ByVal AnFilterFile As String) As ValuePair

    '***********************************************************************************
    'This is using the dual slope method for best-fit lines
    '***********************************************************************************

    Dim i, MinDevIndexA, MinDevIndexS As Byte
    Dim Value As String
    Dim SlopeA, InterceptA, DeviationA As Double()
    Dim SlopeS, InterceptS, DeviationS As Double()
    Dim OutputXValues, OutputYValues As Double()
    Dim MinDeviation As Double = 1000
    Dim Converged As Boolean = False

    ReDim OutputXValues(0 To 40)
    ReDim OutputYValues(0 To 40)
    ReDim SlopeA(0 To 40)
    ReDim InterceptA(0 To 40)
    ReDim DeviationA(0 To 40)
    ReDim SlopeS(0 To 40)
    ReDim InterceptS(0 To 40)
    ReDim DeviationS(0 To 40)

    Try

      InOutCal.AValue = NaN
      InOutCal.BValue = NaN

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      ' This pattern checks the instrument's error state directly and returns at once; in remote
      ' mode UPVCommand has already stored the same text and set the break flag.
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      UPVCommand("OUTPut:CHANnel CH" & Output.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      UPVCommand("INPut:CHANnel CH" & Input.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      ' The generator filter file goes into user filter 9 and is applied to the source, and the
      ' analyzer filter file goes into user filter 8 and is applied to the input.
      If GenFilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter9 FILE")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        UPVCommand("SENSe:UFILter9:FNAMe '" & GenFilterFile & "'")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        UPVCommand("SOURce:FILTer UFIL9")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      End If
      If AnFilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter8 FILE")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        UPVCommand("SENSe:UFILter8:FNAMe '" & AnFilterFile & "'")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        UPVCommand("INPut:FILTer UFIL8")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
      End If

      UPVCommand("Output On")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal

      ' X(40 − i) = 10 − 2i fills the arrays from the top index down, so index k holds 2k − 70
      ' dBV: X(40) = 10 and X(0) = -70, ascending with the index while the sweep itself runs from
      ' high to low level.
      For i = 0 To 40
        OutputXValues(40 - i) = 10 - 2 * i
        MeasureBox.InfoText = "output level at " & OutputXValues(40 - i).ToString() & " dBV"
        Application.DoEvents()
        UPVCommand("SOURce:VOLTage " & OutputXValues(40 - i).ToString() & " DBV")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        UPVRemote.UPVStartSingle()
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        Value = UPVQuery("SENS:DATA" & Input.ToString() & "?")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutCal
        OutputYValues(40 - i) = Val(Value)
        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next i

      ' The curve is published before fitting, so IOCurveXValues and IOCurveYValues hold the sweep
      ' even when the fit finds no signal.
      _IOCurveXValues = OutputXValues
      _IOCurveYValues = OutputYValues

      MeasureBox.InfoText = "calculating ascending line"
      Application.DoEvents()

      ' Ten-point windows starting at indices 0 to 20 (-70 to -12 dBV at their lower end); the
      ' window with the smallest mean squared residual gives the ascending line.
      For i = 0 To 20
        ' Now calculate best fit line using only:
        Dim subsetOfX() As Double = SubArray(OutputXValues, i, 10)
        Dim subsetOfY() As Double = SubArray(OutputYValues, i, 10)
        Regression(subsetOfX, subsetOfY, SlopeA(i), InterceptA(i), DeviationA(i))
        If DeviationA(i) < MinDeviation Then
          MinDeviation = DeviationA(i)
          MinDevIndexA = i
        End If

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next

      MeasureBox.InfoText = "calculating saturation line"
      Application.DoEvents()

      ' Windows of 4 to 20 points that all end at index 38 (6 dBV), growing downward; the one with
      ' the smallest residual below 100 gives the saturation line. If none is below 100, index 0
      ' is used, whose slope and intercept are still 0.
      MinDeviation = 100
      For i = 4 To 20
        ' Now calculate best fit line using only:
        Dim subsetOfX() As Double = SubArray(OutputXValues, 40 - i - 1, i)
        Dim subsetOfY() As Double = SubArray(OutputYValues, 40 - i - 1, i)

        Regression(subsetOfX, subsetOfY, SlopeS(i), InterceptS(i), DeviationS(i))
        If DeviationS(i) < MinDeviation Then
          MinDeviation = DeviationS(i)
          MinDevIndexS = i
        End If

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next

      ' to see if difference is large enough to actually be a signal
      Converged = SlopeA(MinDevIndexA) > 0.8 And SlopeA(MinDevIndexA) < 1.2

      ' default snr value is calc data
      If (Converged) Then
        ' --- pure sine calibration ------------------------------------------------------------
        ' assign calculated values to properties
        ' A and B are calculated fromv known minimum slope and intercept points
        InOutCal.AValue = 10 ^ ((3 + InterceptS(MinDevIndexS) - InterceptA(MinDevIndexA)) / SlopeA(MinDevIndexA) / 20)
        ' AValue is the level where the ascending line reaches the saturation intercept plus 3 dB,
        ' as a voltage; BValue is that intercept plus 3 dB, as a voltage. Example: ascending
        ' intercept -20 with slope 1 and saturation intercept 0 give 10^(23/20) ≈ 14.13 and
        ' 10^(3/20) ≈ 1.413.
        InOutCal.BValue = 10 ^ ((3 + InterceptS(MinDevIndexS)) / 20)
      Else
        ProcessErrorMessage("In/Out Calibration", _
                            "No signal.", _
                            "Check connections and re-try!")
        InOutCal.AValue = NaN
        InOutCal.BValue = NaN
      End If

    Catch ex As Exception

      ' On an exception both values fall back to the NaN constant; the output is switched off here
      ' and once more after the Try.
      InOutCal.AValue = NaN
      InOutCal.BValue = NaN

      UPVCommand("Output Off")

    End Try

    ' Reached after success, failure or an exception; the early error returns and break exits
    ' above skip this line.
    UPVCommand("Output Off")
    ' make sure form is closed befor returning to calling function
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Same dual-line calibration as InOutCal, but it plays a speech wave once per point with RMS
  ''' measurement and runs 31 points from 10 down to -50 dBV; each reading is offset by 24.7 dB
  ''' before fitting.
  ''' </summary>
  Function InOutSpeechCal(ByVal SetupFile As String, ByVal Output As Byte, ByVal Input As Byte, _
                          ByVal GenFilterFile As String, ByVal AnFilterFile As String) As ValuePair

    '***********************************************************************************
    'This is using the dual slope method for best-fit lines
    '***********************************************************************************

    Dim i, MinDevIndexA, MinDevIndexS As Byte
    Dim Value As String
    Dim SlopeA, InterceptA, DeviationA As Double()
    Dim SlopeS, InterceptS, DeviationS As Double()
    Dim OutputXValues, OutputYValues As Double()
    Dim MinDeviation As Double = 1000
    Dim Converged As Boolean = False

    ReDim OutputXValues(0 To 30)
    ReDim OutputYValues(0 To 30)
    ReDim SlopeA(0 To 30)
    ReDim InterceptA(0 To 30)
    ReDim DeviationA(0 To 30)
    ReDim SlopeS(0 To 30)
    ReDim InterceptS(0 To 30)
    ReDim DeviationS(0 To 30)

    Try

      InOutSpeechCal.AValue = NaN
      InOutSpeechCal.BValue = NaN

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("OUTPut:CHANnel CH" & Output.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("INPut:CHANnel CH" & Input.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      ' A fixed 10 V range on the selected input keeps the range the same for all sweep levels.
      UPVCommand("SENSe:VOLTage:RANGe" + Input.ToString() + ":VALue 10V")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("SENSe:FUNCtion RMS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      ' if downlink settings for speech in/out calibration activate TOS
      UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("SENSe:UNIT" + Input.ToString() + " DBV")
      If GenFilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter9 FILE")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        UPVCommand("SENSe:UFILter9:FNAMe '" & GenFilterFile & "'")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        UPVCommand("SOURce:FILTer UFIL9")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      End If
      If AnFilterFile <> String.Empty Then
        UPVCommand("SENSe:UFILter8 FILE")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        UPVCommand("SENSe:UFILter8:FNAMe '" & AnFilterFile & "'")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        UPVCommand("INPut:FILTer UFIL8")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      End If
      'uplink and downlink activate SignalGenerator voltage
      'measurement mode and must be swich back to PLAY
      UPVCommand("SOURce:FUNCtion PLAY")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      'signalGenerator settings
      UPVCommand("OUTPut:BANDwidth:MODE AUTO")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("SOURce:PLAY:SCALepktofs ON")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      ' Loads a fixed reference wave for the sweep, overriding any wave from the setup.
      UPVCommand("MMEMory:LOAD:ARBitrary 'C:/UPV/Config/ref/PesqRef.wav'")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      'signalGenerator settings for speech in/out calibration activate TOS
      UPVCommand("SOURce:PLAY:MODE TOS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("SOURce:PLAY:RESTart OFF")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
      UPVCommand("Output On")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal

      ' X(30 − i) = 10 − 2i gives index k the level 2k − 50 dBV; UPVStartRestart replays the
      ' speech wave from its start for each point.
      For i = 0 To 30
        OutputXValues(30 - i) = 10 - 2 * i
        MeasureBox.InfoText = "output level at " & OutputXValues(30 - i).ToString() & " dBV"
        Application.DoEvents()
        UPVCommand("SOURce:VOLTage " & OutputXValues(30 - i).ToString() & " DBV")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        UPVRemote.UPVStartRestart()
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        Value = UPVQuery("Sens:Data" & Input.ToString() & "?")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal
        ' Use RMS measurement function!!!!
        ' Optimal sensitivity alghoritm and best-fit lines alghoritm
        ' are verry chasing of RMS value of speech signal.
        OutputYValues(30 - i) = Val(Value) + 24.7

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next i

      _IOCurveXValues = OutputXValues
      _IOCurveYValues = OutputYValues

      MeasureBox.InfoText = "calculating ascending line"
      Application.DoEvents()

      ' Ten-point windows starting at indices 0 to 15, so the highest point considered for the
      ' ascending line is index 24 (-2 dBV).
      For i = 0 To 15
        ' Now calculate best fit line using only:
        Dim subsetOfX() As Double = SubArray(OutputXValues, i, 10)
        Dim subsetOfY() As Double = SubArray(OutputYValues, i, 10)
        Regression(subsetOfX, subsetOfY, SlopeA(i), InterceptA(i), DeviationA(i))
        If DeviationA(i) < MinDeviation Then
          MinDeviation = DeviationA(i)
          MinDevIndexA = i
        End If

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next

      MeasureBox.InfoText = "calculating saturation line"
      Application.DoEvents()

      ' Windows of 4 to 20 points ending at index 28 (6 dBV); the NaN-free fallback to index 0
      ' works as in InOutCal.
      MinDeviation = 100
      For i = 4 To 20
        ' Now calculate best fit line using only:
        Dim subsetOfX() As Double = SubArray(OutputXValues, 30 - i - 1, i)
        Dim subsetOfY() As Double = SubArray(OutputYValues, 30 - i - 1, i)
        Regression(subsetOfX, subsetOfY, SlopeS(i), InterceptS(i), DeviationS(i))
        If DeviationS(i) < MinDeviation Then
          MinDeviation = DeviationS(i)
          MinDevIndexS = i
        End If

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next

      ' to see if difference is large enough to actually be a signal
      Converged = SlopeA(MinDevIndexA) > 0.8 And SlopeA(MinDevIndexA) < 1.2

      ' default snr value is calc data
      If (Converged) Then
        ' --- pure sine calibration ------------------------------------------------------------
        ' assign calculated values to properties
        ' A and B are calculated fromv known minimum slope and intercept points
        InOutSpeechCal.AValue = 10 ^ ((3 + InterceptS(MinDevIndexS) - InterceptA(MinDevIndexA)) / SlopeA(MinDevIndexA) / 20)
        ' Same formulas as InOutCal, applied to the readings offset by 24.7 dB.
        InOutSpeechCal.BValue = 10 ^ ((3 + InterceptS(MinDevIndexS)) / 20)
      Else
        ProcessErrorMessage("In/Out Calibration", _
                            "No signal.", _
                            "Check connections and re-try!")
        InOutSpeechCal.AValue = NaN
        InOutSpeechCal.BValue = NaN
      End If

    Catch ex As Exception

      InOutSpeechCal.AValue = NaN
      InOutSpeechCal.BValue = NaN

      UPVCommand("Output Off")

    End Try

    UPVCommand("Output Off")
    ' make sure form is closed befor returning to calling function
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Sweeps from 20 down to -60 dBV, fits the ascending line as InOutCal does, then finds the 1 dB
  ''' compression point, where the measured curve first falls 1 dB below that line, and derives
  ''' AValue and BValue from its coordinates.
  ''' </summary>
  Function InOutSpeechCal2(ByVal SetupFile As String, ByVal Output As Byte, ByVal Input As Byte) As ValuePair

    '***********************************************************************************
    'This is using the dual slope method for best-fit lines
    '***********************************************************************************

    Dim i, MinDevIndexA As Byte
    Dim Value As String
    Dim SlopeA, InterceptA, DeviationA As Double()
    Dim SlopeS, InterceptS, DeviationS As Double()
    Dim OutputXValues, OutputYValues As Double()
    Dim MinDeviation As Double = 1000
    Dim Converged As Boolean = False
    Dim Slope, CompressY, CompressX As Double

    ReDim OutputXValues(0 To 40)
    ReDim OutputYValues(0 To 40)
    ReDim SlopeA(0 To 40)
    ReDim InterceptA(0 To 40)
    ReDim DeviationA(0 To 40)
    ReDim SlopeS(0 To 40)
    ReDim InterceptS(0 To 40)
    ReDim DeviationS(0 To 40)

    Try

      InOutSpeechCal2.AValue = NaN
      InOutSpeechCal2.BValue = NaN

      _ErrorMessage = String.Empty
      _BreakMeasurement = False
      MeasureBox.Show()
      Application.DoEvents()

      ' Load setups
      UPVCommand("*CLS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("OUTPut:CHANnel CH" & Output.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("INPut:CHANnel CH" & Input.ToString())
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2

      UPVCommand("Output On")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2

      ' Range 2 is fixed at 3 V whichever input channel was selected.
      UPVCommand("SENSe:VOLTage:RANGe2:VALue 3V")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("SENSe:FUNCtion RMS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("SENSe:FUNCtion:APERture:MODE VAL")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("SENSe:VOLTage:APERture 8.30850028992 S")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("SENSe:UNIT" + Input.ToString() + " DBV")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2

      ' If downlink settings for speech in/out calibration activate TOS
      UPVCommand("SOURce:PLAY:MODE TOS")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
      UPVCommand("SOURce:PLAY:RESTart OFF")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2

      UPVCommand("Output On")
      If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2

      ' X(40 − i) = 20 − 2i gives index k the level 2k − 60 dBV, so X(0) = -60 and X(40) = 20.
      For i = 0 To 40
        OutputXValues(40 - i) = 20 - 2 * i
        MeasureBox.InfoText = "output level at " & OutputXValues(40 - i).ToString() & " dBV"
        Application.DoEvents()
        UPVCommand("SOURce:VOLTage " & OutputXValues(40 - i).ToString() & " DBV")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
        UPVRemote.UPVStartRestart()
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
        Value = UPVQuery("SENS:DATA" & Input.ToString() & "?")
        If UPVRemote.UPVError Then _ErrorMessage = UPVRemote.UPVErrorString : Return InOutSpeechCal2
        ' Use RMS measurement function!!!!
        ' Optimal sensitivity alghoritm and best-fit lines alghoritm
        ' are verry chasing of RMS value of speech signal.
        OutputYValues(40 - i) = Val(Value)

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next i

      _IOCurveXValues = OutputXValues
      _IOCurveYValues = OutputYValues

      MeasureBox.InfoText = "calculating ascending line"
      Application.DoEvents()

      For i = 0 To 20
        ' Now calculate best fit line using only:
        Dim subsetOfX() As Double = SubArray(OutputXValues, i, 10)
        Dim subsetOfY() As Double = SubArray(OutputYValues, i, 10)

        Regression(subsetOfX, subsetOfY, _
                   SlopeA(i), InterceptA(i), DeviationA(i))

        If DeviationA(i) < MinDeviation Then
          MinDeviation = DeviationA(i)
          MinDevIndexA = i
        End If

        Application.DoEvents()
        If _BreakMeasurement Then MeasureBox.Hide() : Exit Function
      Next

      MeasureBox.InfoText = "Calculating 1 dB compression point"
      Application.DoEvents()

      ' The search tests indices 11 to 40 and stops at the first reading more than 1 dB below the
      ' fitted line; OrElse keeps index 41 from being read, and i = 41 marks that no compression
      ' was found, which makes Converged False.
      i = 10
      Do
        i = CByte(i + 1)
      Loop Until i > 40 OrElse OutputYValues(i) < InterceptA(MinDevIndexA) + SlopeA(MinDevIndexA) * OutputXValues(i) - 1

      ' to see if difference is large enough to actually be a signal
      Converged = SlopeA(MinDevIndexA) > 0.8 And _
                  SlopeA(MinDevIndexA) < 1.2 And _
                  i < 41

      ' default snr value is calc data
      If (Converged) Then
        ' --- pure sine calibration ------------------------------------------------------------
        ' assign calculated values to properties
        ' A and B are calculated fromv known minimum slope and intercept points
        Slope = (OutputYValues(i) - OutputYValues(i - 1)) / (OutputXValues(i) - OutputXValues(i - 1))
        ' Intersects the segment between points i − 1 and i with the fitted line lowered by 1 dB.
        ' Example: line intercept 0 and slope 1, readings -0.5 at 0 dBV and 0.5 at 2 dBV give
        ' segment slope 0.5, CompressX = (0.5 − 1 + 1)/(1 − 0.5) = 1 and CompressY = 0.
        CompressX = (OutputYValues(i) - Slope * OutputXValues(i) - InterceptA(MinDevIndexA) + 1) / (SlopeA(MinDevIndexA) - Slope)
        CompressY = InterceptA(MinDevIndexA) - 1 + SlopeA(MinDevIndexA) * CompressX
        ' In the example, AValue = 10^((1 − 12)/20) ≈ 0.282 and BValue = 10^((0 + 20)/20) = 10.
        InOutSpeechCal2.AValue = 10 ^ ((CompressX - 12 - 0) / 20)
        InOutSpeechCal2.BValue = 10 ^ ((CompressY + 20) / 20)
      Else
        ProcessErrorMessage("In/Out Calibration", _
                            "No signal.", _
                            "Check connections and re-try!")
        InOutSpeechCal2.AValue = NaN
        InOutSpeechCal2.BValue = NaN
      End If

    Catch ex As Exception

      InOutSpeechCal2.AValue = NaN
      InOutSpeechCal2.BValue = NaN

      UPVCommand("Output Off")

    End Try

    ' Runs after success, failure or an exception: output off and automatic wave restart restored.
    UPVCommand("Output Off")
    UPVCommand("SOURce:PLAY:RESTart Auto")
    ' make sure form is closed befor returning to calling function
    MeasureBox.Hide()
    Application.DoEvents()

  End Function

  ''' <summary>
  ''' Loads the setup, then the optional wave file, channels, reference voltage, total gain, input
  ''' range, optional filters and full-scale scaling, and switches the output on. Returns True when
  ''' all commands pass, False after a break, a missing setup file or an exception. The files are
  ''' checked on the local file system, while the instrument loads the same path strings.
  ''' </summary>
  Function LoadSetup(ByVal Output As Byte, ByVal Input As Byte, _
                     ByVal OutCal As Double, ByVal InCal As Double, ByVal SetupFile As String, _
                     ByVal SignalFile As String, ByVal Gain As Double, _
                     ByVal GenFiltFile As String, ByVal AnFiltFile As String, ByVal ScaleToFS As Boolean) As Boolean

    LoadSetup = False

    Try

      _ErrorMessage = String.Empty
      _BreakMeasurement = False

      ' A missing setup file is reported and returns False without sending anything; a missing
      ' wave file is only reported, and loading continues.
      If File.Exists(SetupFile) Then

        Dim Value As Double

        UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return False

        If SignalFile <> "" Then
          If File.Exists(SignalFile) Then
            UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
            If _BreakMeasurement Then EndMeasuring() : Return False
          Else
            ProcessErrorMessage("Load Setup", _
                                "Wave file" & vbCrLf & "'" & SignalFile & "'" & vbCrLf & "does not exist.", _
                                "Open existing wave file and re-try!")
          End If
        End If

        UPVCommand("OUTPut:CHANnel CH" & Output.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False
        UPVCommand("INPut:CHANnel CH" & Input.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False
        ' OutCal is sent in volts with six decimals (0.1234567 becomes "0.123457"), and the gain
        ' in dBr with up to three.
        UPVCommand("SOURce:VOLTage:REFerence " & OutCal.ToString("0.000000") & " V")
        If _BreakMeasurement Then EndMeasuring() : Return False
        UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.###") & " DBR")
        If _BreakMeasurement Then EndMeasuring() : Return False

        ' The input range is 0.71 times InCal: InCal 2 sets a range of 1.42.
        Value = 0.71 * InCal

        UPVCommand("SENSe:VOLTage:RANGe" + Input.ToString() + ":VALue " + Value.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False

        ' As in InOutCal, user filter 9 feeds the generator and user filter 8 the analyzer input.
        If GenFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter9 FILE")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SENSe:UFILter9:FNAMe '" & GenFiltFile & "'")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SOURce:FILTer UFIL9")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If
        If AnFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter8 FILE")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SENSe:UFILter8:FNAMe '" & AnFiltFile & "'")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("INPut:FILTer UFIL8")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If

        If ScaleToFS Then
          UPVCommand("SOURce:PLAY:SCALepktofs ON")
          If _BreakMeasurement Then EndMeasuring() : Return False
        Else
          UPVCommand("SOURce:PLAY:SCALepktofs OFF")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If

        ' The output is switched on last, without a break check, once every setting is in place.
        UPVCommand("OUTP ON")

        Return True

      Else

        ProcessErrorMessage("Load Setup", _
                            "Setup file" & vbCrLf & "'" & SetupFile & "'" & vbCrLf & "does not exist.", _
                            "Open existing setup file and re-try!")
        LoadSetup = False

      End If

    Catch ex As Exception

      ProcessErrorMessage("Load Setup", _
                          "Error while loading setup.", _
                          String.Empty)

      LoadSetup = False

    End Try

  End Function

  ''' <summary>
  ''' Same as the ten-argument overload, plus the wave play mode: PlaySingle plays the wave once
  ''' without restart, otherwise it plays continuously with automatic restart.
  ''' </summary>
  Function LoadSetup(ByVal Output As Byte, ByVal Input As Byte, _
                     ByVal OutCal As Double, ByVal InCal As Double, ByVal SetupFile As String, _
                     ByVal SignalFile As String, ByVal Gain As Double, _
                     ByVal GenFiltFile As String, ByVal AnFiltFile As String, _
                     ByVal ScaleToFS As Boolean, ByVal PlaySingle As Boolean) As Boolean

    LoadSetup = False

    Try
      _ErrorMessage = String.Empty
      _BreakMeasurement = False

      If File.Exists(SetupFile) Then

        Dim Value As Double

        UPVCommand("MMEMory:LOAD:STATe '" & SetupFile & "'")
        If _BreakMeasurement Then EndMeasuring() : Return False

        If SignalFile <> "" Then
          If File.Exists(SignalFile) Then
            UPVCommand("MMEMory:LOAD:ARBitrary '" & SignalFile & "'")
            If _BreakMeasurement Then EndMeasuring() : Return False
          Else
            ProcessErrorMessage("Load Setup", _
                                "Wave file" & vbCrLf & "'" & SignalFile & "'" & vbCrLf & "does not exist.", _
                                "Open existing wave file and re-try!")
          End If
        End If

        UPVCommand("OUTPut:CHANnel CH" & Output.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False
        UPVCommand("INPut:CHANnel CH" & Input.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False
        UPVCommand("SOURce:VOLTage:REFerence " & OutCal.ToString("0.000000") & " V")
        If _BreakMeasurement Then EndMeasuring() : Return False
        UPVCommand("SOURce:VOLTage:TOTal " & Gain.ToString("0.###") & " DBR")
        If _BreakMeasurement Then EndMeasuring() : Return False

        Value = 0.71 * InCal

        UPVCommand("SENSe:VOLTage:RANGe" + Input.ToString() + ":VALue " + Value.ToString())
        If _BreakMeasurement Then EndMeasuring() : Return False

        If GenFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter9 FILE")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SENSe:UFILter9:FNAMe '" & GenFiltFile & "'")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SOURce:FILTer UFIL9")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If
        If AnFiltFile <> String.Empty Then
          UPVCommand("SENSe:UFILter8 FILE")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("SENSe:UFILter8:FNAMe '" & AnFiltFile & "'")
          If _BreakMeasurement Then EndMeasuring() : Return False
          UPVCommand("INPut:FILTer UFIL8")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If

        If ScaleToFS Then
          UPVCommand("SOURce:PLAY:SCALepktofs ON")
          If _BreakMeasurement Then EndMeasuring() : Return False
        Else
          UPVCommand("SOURce:PLAY:SCALepktofs OFF")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If

        ' These two mode commands have no break check; an error in them is still handled by
        ' UPVCommand.
        If PlaySingle Then
          UPVCommand("SOURce:PLAY:RESTart OFF")
          UPVCommand("SOURce:PLAY:MODE TOSingle")
        Else
          UPVCommand("SOURce:PLAY:RESTart AUTO")
          UPVCommand("SOURce:PLAY:MODE TOCont")
        End If

        UPVCommand("OUTP ON")

        Return True

      Else

        ProcessErrorMessage("Load Setup", _
                            "Setup file" & vbCrLf & "'" & SetupFile & "'" & vbCrLf & "does not exist.", _
                            "Open existing setup file and re-try!")
        LoadSetup = False

      End If

    Catch ex As Exception

      ProcessErrorMessage("Load Setup", _
                          "Error while loading setup.", _
                          String.Empty)

      LoadSetup = False

    End Try

  End Function

  ''' <summary>
  ''' Runs one measurement with RunSingle and returns the filled result row, or Nothing when
  ''' RunSingle returns the NaN constant. With a degraded directory, the wave is saved as
  ''' name_N.wav, where N is the first unused number.
  ''' </summary>
  Function RunSingleTest(ByVal Normalize As Boolean, ByVal DegradedDirectory As String, ByRef Gain As Double) As TableCollection.ResultRow

    Dim i As Integer
    Dim Row As TableCollection.ResultRow

    _ErrorMessage = String.Empty
    _BreakMeasurement = False

    MeasureBox.Show()
    Application.DoEvents()

    UPVCommand("*CLS")

    Dim BaseName As String

    If DegradedDirectory <> String.Empty Then

      Dim Value As String = UPVQuery("MMEMory:LOAD:ARBitrary?")
      ' For a quoted reply ending in \speech.wav' this keeps speech.wav' , and removing the last
      ' five characters drops ".wav" together with the closing quote, leaving speech.
      Value = Value.Substring(Value.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
      Value = Value.Remove(Value.Length - 5, 5)

      BaseName = DegradedDirectory & IO.Path.DirectorySeparatorChar & Value & "_"
      ' i starts at 0, so the first name tried is name_1.wav; the loop takes the first number
      ' without an existing file.
      Do
        i += 1
      Loop Until Not File.Exists(BaseName & i.ToString & ".wav")

      BaseName = BaseName & i.ToString & ".wav"

    Else

      BaseName = String.Empty

    End If

    ' Any reading below the NaN constant counts as a result; only then are GetResults called and
    ' the row's Normalize and DegradedFile columns set.
    If RunSingle(Normalize, BaseName, Gain) < NaN Then
      GetResults(Row)
      ' Normalize must be set manually after call to RunSingle !!
      Row("Normalize") = Normalize
      If DegradedDirectory <> String.Empty Then Row("DegradedFile") = BaseName
    End If

    MeasureBox.Hide()
    ResultBox.Hide()
    Application.DoEvents()

    ' Row stays Nothing when RunSingle fails or is broken off, so callers must test for Nothing
    ' before using the row.
    Return Row

  End Function

  ''' <summary>
  ''' Sets the generator wave and level, then runs Count measurements of that signal, adding each
  ''' result row to Result and to NewRows in order. Gain carries the normalized POLQA gain from one
  ''' iteration to the next and back to the caller. Returns False, with NewRows partly filled, on a
  ''' failed run, a result error, a degraded level below MinimumDegradedLevel or a break.
  ''' </summary>
  Function RunMultipleOnSingle(ByVal SignalFile As String, ByVal RelLevel As Double, ByVal PkToFS As Integer, _
                               ByVal Count As Integer, ByVal AutoGain As Boolean, ByVal NormalizeEach As Boolean, _
                               ByVal DegradedDirectory As String, ByVal Identifier As String, _
                               ByRef Gain As Double, _
                               ByRef Result As TableCollection.ResultDataTable, ByRef Direction As String, _
                               ByRef NewRows() As DataRow, ByRef Break As Boolean) As Boolean
    ' --- properties -------------------------------------------------------------------
    ' Gain: returns the last adjusted gain from calibration

    Dim No As Integer
    Dim SequenceNumber As Integer
    Dim BaseName, DegradedFile, MeasType, SignalName As String
    Dim Normalize As Boolean
    Dim Row As TableCollection.ResultRow

    ' NewRows gets exactly Count slots; Count 0 gives an empty array and the loop does not run.
    ReDim NewRows(0 To Count - 1)

    _ErrorMessage = String.Empty
    _BreakMeasurement = False
    MeasureBox.InfoText = String.Empty

    MeasureBox.Show()
    Application.DoEvents()

    UPVCommand("*CLS")

    ' PkToFS: 1 = true, 0 = false, -1 = don't change value
    If PkToFS = -1 Then
      ' don't change value
      SetGeneratorSignal(SignalFile, RelLevel)
    ElseIf PkToFS = 1 Then
      ' true
      SetGeneratorSignal(SignalFile, RelLevel, True)
    Else
      ' false
      SetGeneratorSignal(SignalFile, RelLevel, False)
    End If

    ' filename of arbitrary wave file for base name of degraded file name
    SignalName = UPVQuery("MMEMory:LOAD:ARBitrary?")
    ' Same name derivation as RunSingleTest: path, extension and closing quote removed.
    SignalName = SignalName.Substring(SignalName.LastIndexOf(IO.Path.DirectorySeparatorChar) + 1)
    SignalName = SignalName.Remove(SignalName.Length - 5, 5)

    ' BaseName is set only with a directory; without one every iteration passes an empty
    ' DegradedFile, and no wave is copied.
    If DegradedDirectory <> String.Empty Then
      BaseName = DegradedDirectory & IO.Path.DirectorySeparatorChar & SignalName & "_"
    End If

    MeasType = UPVQuery("SENSe:FUNCtion?")

    If MeasType = "POLQA" Then

      If AutoGain Then
        ' The auto setting is sent only for firmware above 3003000: version 3.3.1 (3003001)
        ' qualifies, while 3.3.0 or an unreadable version (0) leaves the setting as it is.
        If GetFWVersion() > 3003000 Then
          UPVCommand("SENS:FUNC:POLQ:AUTO ON")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If
      Else
        If GetFWVersion() > 3003000 Then
          UPVCommand("SENS:FUNC:POLQ:AUTO OFF")
          If _BreakMeasurement Then EndMeasuring() : Return False
        End If
      End If

    End If

    For No = 1 To Count

      ' The search restarts at 1 for every iteration, but the file copied in the previous
      ' iteration now exists, so each run gets the next free number.
      If DegradedDirectory <> String.Empty Then
        SequenceNumber = 0
        Do
          SequenceNumber += 1
          DegradedFile = BaseName & SequenceNumber.ToString & ".wav"
        Loop Until Not File.Exists(DegradedFile)
      Else
        DegradedFile = String.Empty
      End If

      ' For POLQA, the first iteration normalizes unless auto gain is on, and later iterations
      ' normalize only when NormalizeEach is set as well; other functions never normalize.
      If MeasType = "POLQA" Then
        If No = 1 Then
          Normalize = Not AutoGain
        Else
          Normalize = NormalizeEach And Not AutoGain
        End If
      Else
        Normalize = False
      End If

      MeasureBox.MeasurementText = MeasType
      MeasureBox.SignalText = SignalName
      MeasureBox.IterationText = "Iteration " & No.ToString()

      ' Equality with the NaN constant is exact here, because RunSingle returns the constant
      ' itself on failure.
      If RunSingle(Normalize, DegradedFile, Gain) = NaN Then
        MeasureBox.Hide()
        ' "Aborted" comes from EndMeasuring inside RunSingle, so a break returns silently, without
        ' a message and without setting Break.
        If _ErrorMessage = "Aborted" Then Return False
        ProcessErrorMessage(String.Empty, "No signal.", "Check connections and re-try!")
        Application.DoEvents()
        Return False
      End If
      ' GetResults returns False only after a break during its queries.
      If Not GetResults(Row) Then Break = True : MeasureBox.Hide() : Return False

      ' The column value is compared late-bound with the threshold; with the default of -200 this
      ' check almost never triggers.
      If Row("DegLevel") < MinimumDegradedLevel Then
        ProcessErrorMessage(String.Empty, "Degraded level below minimum", "Check connections and re-try!")
        Break = True
        MeasureBox.Hide()
        Return False
      End If

      Direction = CType(Row("Direction"), String)

      ' These overwrite values GetResults stored: Signal becomes the bare file name, and
      ' DegradedFile becomes the local copy's path, or an empty string when no directory was
      ' given.
      Row("No") = No
      Row("Signal") = SignalName
      Row("DegradedFile") = DegradedFile
      Row("Normalize") = Normalize
      Row("Time") = DateTime.Now

      Result.Rows.Add(Row)
      NewRows(No - 1) = Row

      Application.DoEvents()
      ' A break that arrives between iterations ends the run here, keeping the rows already added.
      If _BreakMeasurement Then Break = True : MeasureBox.Hide() : Return False

    Next No

    MeasureBox.Hide()
    ResultBox.Hide()
    Application.DoEvents()
    Return True

  End Function

  ''' <summary>
  ''' Condenses the rows of one RunMultipleOnSingle call into one statistics row: trimmed mean,
  ''' maximum and minimum of MOS and average delay, with length, band and measurement taken from the
  ''' first row. Every element of NewRows must be a row. An empty NewRows adds nothing and returns
  ''' Nothing.
  ''' </summary>
  Function SingleSignalStatistics(ByVal Direction As String, ByVal SignalName As String, _
                                  ByVal IgnoreHighest As Integer, ByVal IgnoreLowest As Integer, _
                                  ByVal Identifier As String, _
                                  ByRef ResultsTable As TableCollection.ResultDataTable, _
                                  ByRef StatisticsTable As TableCollection.StatisticsDataTable, _
                                  ByRef NewRows() As DataRow) As DataRow

    Dim increment, i As Integer
    Dim MOSValues(), DelayValues() As Double
    Dim Number As Integer = NewRows.Length
    Dim Row As TableCollection.StatisticsRow

    If Number > 0 Then

      ReDim MOSValues(0 To Number - 1)
      ReDim DelayValues(0 To Number - 1)

      For j As Integer = 0 To Number - 1
        MOSValues(j) = CType(NewRows(j)("MOS"), Double)
        DelayValues(j) = CType(NewRows(j)("AvgDelay"), Double)
      Next j

      ' The two lists are sorted separately, so the minimum and maximum of each come from its own
      ' ends and need not belong to the same measurement.
      SortAscending(MOSValues)
      SortAscending(DelayValues)

      Row = CType(StatisticsTable.NewRow, TableCollection.StatisticsRow)

      Row("No") = StatisticsTable.Rows.Count + 1
      Row("Select") = True
      Row("Direction") = Direction
      Row("Signal") = SignalName
      Row("Length") = NewRows(0)("Length")
      Row("Band") = NewRows(0)("Band")
      Row("Measurement") = NewRows(0)("Measurement")

      ' Drops IgnoreLowest values from the bottom and IgnoreHighest from the top before averaging:
      ' five values with 1 and 1 average indices 1 to 3. Ignoring more values than exist gives a
      ' reversed range, and the NaN constant is stored.
      Row("MOSAverage") = Average(MOSValues, IgnoreLowest, MOSValues.Length - IgnoreHighest - 1)
      Row("MOSMax") = MOSValues(MOSValues.Length - 1)
      Row("MOSMin") = MOSValues(0)

      Row("DelayAverage") = Average(DelayValues, IgnoreLowest, DelayValues.Length - IgnoreHighest - 1)
      Row("DelayMax") = DelayValues(DelayValues.Length - 1)
      Row("DelayMin") = DelayValues(0)

      Row("AverageIdentifier") = Identifier

      StatisticsTable.Rows.Add(Row)

      ' Each source row gets the same identifier as the statistics row, which links them.
      For i = 0 To Number - 1
        NewRows(i)("AverageIdentifier") = Identifier
      Next i

    End If

    ' The row is already added to StatisticsTable; the return value lets the caller collect it for
    ' MultipleSignalStatistics.
    Return Row

  End Function

  ''' <summary>
  ''' Combines several statistics rows into one "N signals average" row: MOS average as a plain or
  ''' length-weighted mean of the rows' averages, overall maximum and minimum, and delay average
  ''' always as a plain mean. On an exception the error is reported and nothing is added to the
  ''' table.
  ''' </summary>
  Sub MultipleSignalStatistics(ByVal NewStatisticsRows() As DataRow, ByVal AccToLength As Boolean, _
                               ByRef StatisticsTable As TableCollection.StatisticsDataTable)

    Dim Row As TableCollection.StatisticsRow
    Dim i, Number As Integer
    Dim MOSMax, MOSMin, MOSSum, DelayMax, DelayMin, DelaySum, SumLength As Double

    Try

      Number = NewStatisticsRows.Length

      If Number > 0 Then

        Row = CType(StatisticsTable.NewRow, TableCollection.StatisticsRow)

        ' The starting values make any real value replace them: MOS maximum starts at 0 and
        ' minimum at 5, delay maximum at -1 and minimum at 1E10.
        MOSMax = 0
        MOSMin = 5
        MOSSum = 0
        DelayMax = -1
        DelayMin = 10000000000.0
        DelaySum = 0

        Row("No") = StatisticsTable.Rows.Count + 1
        Row("Select") = True
        Row("Measurement") = NewStatisticsRows(0)("Measurement")
        Row("Band") = NewStatisticsRows(0)("Band")
        Row("Direction") = NewStatisticsRows(0)("Direction")
        Row("Signal") = NewStatisticsRows.Length.ToString & " signals average"
        ' A timestamp to the millisecond serves as the identifier for this combined row.
        Row("AverageIdentifier") = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss.fff")

        For i = 0 To NewStatisticsRows.Length - 1
          ' Example: rows with averages 4.0 and 3.0 and lengths 8 and 12 give (32 + 36) / 20 = 3.4
          ' when weighted, and 3.5 when not.
          If AccToLength Then
            SumLength = SumLength + NewStatisticsRows(i)("Length")
            MOSSum = MOSSum + NewStatisticsRows(i)("MOSAverage") * NewStatisticsRows(i)("Length")
          Else
            MOSSum = MOSSum + NewStatisticsRows(i)("MOSAverage")
          End If

          ' MOSMax = Max(Max, new Max)
          If NewStatisticsRows(i)("MOSMax") > MOSMax Then
            MOSMax = NewStatisticsRows(i)("MOSMax")
          End If

          ' MOSMin = Min(Min, new Min)
          If NewStatisticsRows(i)("MOSMin") < MOSMin Then
            MOSMin = NewStatisticsRows(i)("MOSMin")
          End If

          DelaySum += NewStatisticsRows(i)("DelayAverage")

          ' DelayMax = Max(Max, new Max)
          If NewStatisticsRows(i)("DelayMax") > DelayMax Then
            DelayMax = NewStatisticsRows(i)("DelayMax")
          End If

          ' DelayMin = Min(Min, new Min)
          If NewStatisticsRows(i)("DelayMin") < DelayMin Then
            DelayMin = NewStatisticsRows(i)("DelayMin")
          End If
        Next

        If AccToLength Then
          Row("MOSAverage") = MOSSum / SumLength
        Else
          Row("MOSAverage") = MOSSum / NewStatisticsRows.Length
        End If

        Row("MOSMax") = MOSMax
        Row("MOSMin") = MOSMin

        ' The delay average is never weighted by length, even when AccToLength is True.
        Row("DelayAverage") = DelaySum / NewStatisticsRows.Length
        Row("DelayMax") = DelayMax
        Row("DelayMin") = DelayMin

        ' The signal-average identifier is copied from the first row only, and only when that row
        ' has one.
        If Not IsDBNull(NewStatisticsRows(0)("SignalAverageIdentifier")) Then
          Row("SignalAverageIdentifier") = NewStatisticsRows(0)("SignalAverageIdentifier")
        End If

        StatisticsTable.Rows.Add(Row)

      End If

    Catch ex As Exception

      ' The row built above is not added on this path, so the table stays unchanged.
      ProcessErrorMessage(String.Empty, "Error in statistic calculation", String.Empty)

    End Try

  End Sub

  ''' <summary>
  ''' Public wrapper around GetFWVersion, which already returns 0 on failure; the extra Try adds a
  ''' second 0 fallback.
  ''' </summary>
  Function FirmwareVersion() As Integer

    Try

      Return GetFWVersion()

    Catch ex As Exception

      Return 0

    End Try

  End Function

  ''' <summary>
  ''' Only sets the flag; the running operation notices it at its next check after an instrument
  ''' call or message-loop pump. Most operations clear the flag when they start, so a call made
  ''' before an operation begins has no effect.
  ''' </summary>
  Sub BreakMeasurement()

    _BreakMeasurement = True

  End Sub

#End Region

#Region "--- public properties ---"

  ''' <summary>
  ''' Sweep levels of the last in/out calibration, ascending with the index; Nothing before any has
  ''' run.
  ''' </summary>
  ReadOnly Property IOCurveXValues() As Double()
    Get
      IOCurveXValues = _IOCurveXValues
    End Get
  End Property

  ''' <summary>
  ''' Readings matching IOCurveXValues index for index, offset by 24.7 dB when they come from
  ''' InOutSpeechCal.
  ''' </summary>
  ReadOnly Property IOCurveYValues() As Double()
    Get
      IOCurveYValues = _IOCurveYValues
    End Get
  End Property

  ''' <summary>
  ''' Read by RunMultipleOnSingle for every measured row.
  ''' </summary>
  Property MinimumDegradedLevel() As Double
    Set(ByVal Value As Double)
      _MinimumDegradedLevel = Value
    End Set
    Get
      MinimumDegradedLevel = _MinimumDegradedLevel
    End Get
  End Property

  ''' <summary>
  ''' Must be set before measurement runs, because GetResults creates its rows from this table.
  ''' </summary>
  Property ResultTable() As TableCollection.ResultDataTable
    Set(ByVal Value As TableCollection.ResultDataTable)
      _ResultTable = Value
    End Set
    Get
      Return _ResultTable
    End Get
  End Property

  ''' <summary>
  ''' Can be switched between calls; it changes how later instrument errors and ProcessErrorMessage
  ''' calls behave.
  ''' </summary>
  Property RemoteControlled() As Boolean
    Set(ByVal Value As Boolean)
      _RemoteControlled = Value
    End Set
    Get
      RemoteControlled = _RemoteControlled
    End Get
  End Property

  ''' <summary>
  ''' Read after a call returns; an empty string means the last operation recorded no error.
  ''' </summary>
  ReadOnly Property ErrorMessage() As String
    Get
      ErrorMessage = _ErrorMessage
    End Get
  End Property

  ''' <summary>
  ''' ProcessErrorMessage sets it to ErrorOccurred only in remote mode, so in local mode it stays at
  ''' its starting value Idle.
  ''' </summary>
  ReadOnly Property Success() As CompletionCode
    Get
      Success = _Success
    End Get
  End Property

#End Region

#Region "--- event handlers ---"

  ''' <summary>
  ''' Unlike BreakMeasurement, this also ends the running sweep at once, so a long sweep stops
  ''' without waiting for the next flag check.
  ''' </summary>
  Private Sub MeasureBox_BreakMeasurement() Handles MeasureBox.BreakMeasurement

    _BreakMeasurement = True
    UPVRemote.EndSweep()

  End Sub

#End Region

End Class
