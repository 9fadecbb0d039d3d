' Stand-in for the audio analyzer and its remote-control driver (where the upxlib driver
' and the instrument would be). It is not the real thing: a plain model that the program's UPVRemote
' module talks to here.

Imports System.Drawing
Imports System.Text.RegularExpressions
Imports System.Windows.Forms

''' <summary>
''' The one analyzer of this process; its settings outlive the sessions. It runs SCPI program
''' messages, keeps an error queue that SYSTem:ERRor? empties, and computes every reading from its
''' settings through Measurement (the last sweep) and SpeechQuality.
''' </summary>
Public Class Analyzer

    Public Const FirmwareVersion As String = "3.4.12"
    Public Const Options As String = "B2,B4"
    ''' <summary>The analyzer's built-in speech reference (synthetic, see Reference).</summary>
    Public Const ReferenceFile As String = "C:/UPV/Config/ref/PesqRef.wav"

    ' Every header the analyzer knows, as "header,kind,value after *RST". In the header the upper
    ' case letters are the short form and # takes a numeric suffix (1 if left out). Kinds: empty =
    ' no parameter, ? = query only, bool, word (any mnemonic), enum:A|B (short or long form),
    ' num:unit (V, S, HZ, DB or none), str (quoted), list (numbers separated by commas).
    Private Shared ReadOnly Table() As String = { _
        "*CLS,,", "*RST,,", "*WAI,,", "*IDN,?,", "*OPT,?,", "*OPC,?,", _
        "SYSTem:ERRor,?,", "SYSTem:PROFile:CLIPboard,str,", "SYSTem:DISPlay:SCPiupdate,bool,0", _
        "SYSTem:MONitor:STATe,bool,0", "SYSTem:MONitor:SOURce,enum:GENerator|ANLR,ANLR", _
        "SYSTem:MONitor:SPEaker,bool,1", "SYSTem:MONitor:HEADphones,bool,0", "SYSTem:MONitor:AUXout,bool,0", _
        "SYSTem:MONitor:GAIN,num:DB,-20", _
        "STATus:XQUEstionable:EVENt,?,", "STATus:XQUEstionable:PTRansition,num:,0", _
        "STATus:XQUEstionable:NTRansition,num:,0", _
        "INITiate,,", "INITiate:CONTinuous,enum:OFF|ON|RST,OFF", "ABORt,,", _
        "OUTPut,bool,0", "OUTPut:CHANnel,enum:CH1|CH2,CH1", "OUTPut:BANDwidth:MODE,enum:AUTO|FIXed,AUTO", _
        "SOURce:FUNCtion,enum:SINE|PLAY,SINE", "SOURce:FREQuency,num:HZ,1000", _
        "SOURce:VOLTage,num:V,0.1", "SOURce:VOLTage:TOTal,num:V,0.1", "SOURce:VOLTage:REFerence,num:V,1", _
        "SOURce:FILTer,enum:OFF|UFIL1|UFIL2|UFIL3|UFIL4|UFIL5|UFIL6|UFIL7|UFIL8|UFIL9,OFF", _
        "SOURce:PLAY:SCALepktofs,bool,1", "SOURce:PLAY:MODE,enum:TOSingle|TOCont,TOSINGLE", _
        "SOURce:PLAY:RESTart,enum:OFF|AUTO,OFF", "SOURce:PLAY:TIME,?,", _
        "INPut:CHANnel,enum:CH1|CH2|CH1And2,CH2", _
        "INPut:FILTer,enum:OFF|UFIL1|UFIL2|UFIL3|UFIL4|UFIL5|UFIL6|UFIL7|UFIL8|UFIL9,OFF", _
        "SENSe:FUNCtion,enum:OFF|RMS|PEAK|POLQa|PESQ,RMS", "SENSe:FUNCtion:MMODe,enum:PABSolute|DUT,PABSOLUTE", _
        "SENSe:FUNCtion:APERture:MODE,enum:AUTO|VALue,AUTO", "SENSe:VOLTage:APERture,num:S,0.1", _
        "SENSe:VOLTage:INTVtime:MODE,enum:AUTO|VALue,AUTO", "SENSe:VOLTage:INTVtime,num:S,0.1", _
        "SENSe:VOLTage:RANGe#:VALue,num:V,1", "SENSe:UNIT#,enum:V|DBV,V", "SENSe:DATA#,?,", _
        "SENSe:UFILter#,enum:LOWPass|FILE,LOWPASS", "SENSe:UFILter#:FNAMe,str,", "SENSe:UFILter#:PASSb,num:HZ,24000", _
        "SENSe:TRIGger:TRCL,num:S,1.35", _
        "SENSe:FUNCtion:POLQa:GAIN,num:DB,0", "SENSe:FUNCtion:POLQa:AUTO,bool,0", _
        "SENSe:FUNCtion:POLQa:BAND,enum:NARRowband|SWB,SWB", _
        "SENSe:FUNCtion:PESQ:ACCording,enum:PP862|PPSI862|PPSP862|MP8621|MPSI8621|MPSP8621|MP8622|MPSI8622|MPSP8622,MP8622", _
        "SENSe:FUNCtion:POLQa:ATTEnuation,?,", "SENSe:FUNCtion:POLQa:SNRRef,?,", "SENSe:FUNCtion:POLQa:SNRDeg,?,", _
        "SENSe:FUNCtion:POLQa:REFSpratio,?,", "SENSe:FUNCtion:POLQa:DEGSpratio,?,", _
        "SENSe:FUNCtion:POLQa:MINDelay,?,", "SENSe:FUNCtion:POLQa:MAXDelay,?,", _
        "SENSe:FUNCtion:POLQa:REFLevel,?,", "SENSe:FUNCtion:POLQa:DEGLevel,?,", "SENSe:FUNCtion:POLQa:AVGDelay,?,", _
        "SENSe:FUNCtion:PESQ:REFLevel,?,", "SENSe:FUNCtion:PESQ:DEGLevel,?,", "SENSe:FUNCtion:PESQ:AVGDelay,?,", _
        "SENSe:FUNCtion:RECOrd:LENGth,?,", _
        "MMEMory:LOAD:STATe,str,", "MMEMory:LOAD:ARBitrary,str,", "MMEMory:STORe:PWAVeform,str,D:/UPV/User/degraded.wav", _
        "TRACe:WAVeform:LOAD:COUNt:AY,?,", "TRACe:WAVeform:LOAD:AY,?,", "TRACe:WAVeform:LOAD:BY,?,", _
        "TRACe:SWEep:STORe:AX,list,0", "TRACe:SWEep:STORe:AY,list,0", _
        "HCOPy:SOURce,enum:GRAPhics|SCReen,GRAPHICS", "HCOPy:DESTination,enum:CLIPboard|FILE,FILE", _
        "HCOPy:GSIZe,str,640 x 480", "HCOPy:IMMediate,,", _
        "DISPlay:SWEep:SHOW,bool,1", "DISPlay:SWEep:A:TOP,num:V,1", "DISPlay:SWEep:X:RIGHt,num:HZ,20000", _
        "DISPlay:SWEep:B:YSOurce,word,OFF", "DISPlay:SWEep:X:SOURce,word,AUTO", "DISPlay:SWEep:X:SCALing,word,AUTO", _
        "DISPlay:SWEep:A:UNIT:AUTO,bool,1", "DISPlay:SWEep:A:UNIT:USER,str,", _
        "DISPlay:SWEep:A:LABel:AUTO,bool,1", "DISPlay:SWEep:A:LABel:USER,str,", _
        "DISPlay:SWEep:X:UNIT:AUTO,bool,1", "DISPlay:SWEep:X:UNIT:USER,str,", _
        "DISPlay:SWEep:X:LABel:AUTO,bool,1", "DISPlay:SWEep:X:LABel:USER,str,"}

    Private Shared _Instance As Analyzer

    Private ReadOnly Settings As New Dictionary(Of String, String)
    Private ReadOnly Errors As New Queue(Of String)
    Private Event_ As Integer
    Private _Arb() As Single = New Single() {}
    Private _Last As Measurement

    Friend Shared ReadOnly Property Instance() As Analyzer
        Get
            If _Instance Is Nothing Then _Instance = New Analyzer
            Return _Instance
        End Get
    End Property

#Region " Program messages "

    ''' <summary>
    ''' Runs every part of the message; returns the reply of its query (Nothing without one).
    ''' </summary>
    Friend Function Execute(ByVal Message As String) As Object
        Dim Replies As New List(Of Object)
        For Each Part As String In Regex.Split(Message, ";(?=(?:[^']*'[^']*')*[^']*$)")
            If Part.Trim() <> "" Then
                Dim Reply As Object = Run(Part.Trim())
                If Reply IsNot Nothing Then Replies.Add(Reply)
            End If
        Next
        If Replies.Count = 0 Then Return Nothing
        If Replies.Count = 1 Then Return Replies(0)
        Return String.Join(";", Replies)
    End Function

    Friend Sub AddError(ByVal Code As Integer, ByVal Text As String)
        If Errors.Count < 10 Then Errors.Enqueue(Code.ToString() & ",""" & Text & """")
    End Sub

    Private Function Run(ByVal Part As String) As Object
        Dim Parts As Match = Regex.Match(Part, "^(\S+?)(\?)?(?:\s+(.*))?$")
        Dim Header As String = Parts.Groups(1).Value
        Dim IsQuery As Boolean = Parts.Groups(2).Success
        Dim Parameter As String = Parts.Groups(3).Value.Trim()
        Dim Key As String = Nothing
        Dim Entry() As String = Nothing
        For Each Line As String In Table
            Entry = Line.Split(","c)
            Key = KeyOf(Header, Entry(0))
            If Key IsNot Nothing Then Exit For
        Next
        If Key Is Nothing OrElse (Entry(1) = "?" And Not IsQuery) OrElse (Entry(1) = "" And IsQuery) Then
            AddError(-113, "Undefined header;" & Part)
            Return Nothing
        End If
        If IsQuery Then Return Query(Key, Entry(1))
        Dim Value As String = Parse(Parameter, Entry(1))
        If Value Is Nothing Then
            AddError(-224, "Illegal parameter value;" & Part)
        ElseIf Act(Key, Value) Then
            Settings(Key) = Value
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The settings key of Header when it spells Pattern: the short forms, with the numeric suffix
    ''' of the nodes that take one. Nothing when it does not.
    ''' </summary>
    Private Shared Function KeyOf(ByVal Header As String, ByVal Pattern As String) As String
        Dim Given() As String = Header.TrimStart(":"c).Split(":"c)
        Dim Nodes() As String = Pattern.Split(":"c)
        If Given.Length <> Nodes.Length Then Return Nothing
        Dim Key(Nodes.Length - 1) As String
        For i As Integer = 0 To Nodes.Length - 1
            Dim Token As Match = Regex.Match(Given(i), "^(.*?)([0-9]*)$")
            Dim LongForm As String = Nodes(i).TrimEnd("#"c)
            Dim ShortForm As String = Regex.Match(LongForm, "^[^a-z]*").Value
            Dim Name As String = Token.Groups(1).Value.ToUpperInvariant()
            If Name <> ShortForm And Name <> LongForm.ToUpperInvariant() Then Return Nothing
            Key(i) = ShortForm
            If Nodes(i).EndsWith("#") Then Key(i) &= If(Token.Groups(2).Value = "", "1", Token.Groups(2).Value)
        Next
        Return String.Join(":", Key)
    End Function

    ''' <summary>
    ''' The stored form of a parameter of the given kind, or Nothing when it is not valid.
    ''' </summary>
    Private Function Parse(ByVal Parameter As String, ByVal Kind As String) As String
        Dim Kinds() As String = Kind.Split(":"c)
        Select Case Kinds(0)
            Case ""
                If Parameter = "" Then Return ""
            Case "bool"
                Select Case Parameter.ToUpperInvariant()
                    Case "ON", "1" : Return "1"
                    Case "OFF", "0" : Return "0"
                End Select
            Case "word"
                If Regex.IsMatch(Parameter, "^[A-Za-z][A-Za-z0-9]*$") Then Return Parameter.ToUpperInvariant()
            Case "enum"
                For Each LongForm As String In Kinds(1).Split("|"c)
                    If Parameter.ToUpperInvariant() = LongForm.ToUpperInvariant() Or _
                       Parameter.ToUpperInvariant() = Regex.Match(LongForm, "^[^a-z]*").Value Then Return LongForm.ToUpperInvariant()
                Next
            Case "num"
                Dim Value As Double = Number(Parameter, Kinds(1))
                If Not Double.IsNaN(Value) Then Return Value.ToString("R", CultureInfo.InvariantCulture)
            Case "str"
                Dim Text As Match = Regex.Match(Parameter, "^'([^']*)'$|^""([^""]*)""$")
                If Text.Success Then Return Text.Groups(1).Value & Text.Groups(2).Value
            Case "list"
                For Each Item As String In Parameter.Split(","c)
                    If Double.IsNaN(Number(Item.Trim(), "")) Then Return Nothing
                Next
                Return Parameter
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' A number with an optional unit of the given class, in base units (V, s, Hz, dB); NaN when it
    ''' is not one. DBV is dB re 1 V, DBR dB re SOURce:VOLTage:REFerence.
    ''' </summary>
    Private Function Number(ByVal Parameter As String, ByVal UnitClass As String) As Double
        Dim Parts As Match = Regex.Match(Parameter, "^([+-]?(?:[0-9]+\.?[0-9]*|\.[0-9]+)(?:[eE][+-]?[0-9]+)?)\s*([A-Za-z]*)$")
        If Not Parts.Success Then Return Double.NaN
        Dim Value As Double = Double.Parse(Parts.Groups(1).Value, CultureInfo.InvariantCulture)
        Dim Unit As String = Parts.Groups(2).Value.ToUpperInvariant()
        If Unit = "" Or Unit = UnitClass Then Return Value
        Select Case UnitClass & " " & Unit
            Case "V MV", "S MS" : Return Value / 1000
            Case "HZ KHZ" : Return Value * 1000
            Case "V DBV" : Return 10 ^ (Value / 20)
            Case "V DBR" : Return Num("SOUR:VOLT:REF") * 10 ^ (Value / 20)
        End Select
        Return Double.NaN
    End Function

    ''' <summary>
    ''' What a setting does beyond being stored; False when it must not be stored.
    ''' </summary>
    Private Function Act(ByVal Key As String, ByRef Value As String) As Boolean
        Select Case Regex.Replace(Key, "[0-9]", "")
            Case "*RST" : Reset()
            Case "*CLS" : Errors.Clear() : Event_ = 0
            Case "INIT" : Sweep()
            Case "INIT:CONT" : If Value <> "OFF" Then Sweep()
            Case "SOUR:VOLT:TOT" : Settings("SOUR:VOLT") = Value
            Case "SENS:VOLT:RANG:VAL"
                ' The smallest range is 10 mV, so a range raised by 1.5 never rounds to 0.
                Value = Math.Max(0.01, Double.Parse(Value, CultureInfo.InvariantCulture)).ToString("R", CultureInfo.InvariantCulture)
            Case "MMEM:LOAD:STAT" : Return LoadState(Value)
            Case "MMEM:LOAD:ARB" : Return LoadArb(Value)
            Case "SENS:UFIL:FNAM" : Return Found(Value)
            Case "MMEM:STOR:PWAV" : Last.Store(Value)
            Case "HCOP:IMM" : If Text("HCOP:DEST") = "CLIPBOARD" Then Hardcopy()
        End Select
        Return True
    End Function

    Private Function Query(ByVal Key As String, ByVal Kind As String) As Object
        Dim Channel As Integer = CInt(Val(Regex.Match(Key, "[0-9]+$").Value))
        Select Case Regex.Replace(Key, "[0-9]+$", "")
            Case "*IDN" : Return "Stand-in,Audio Analyzer,100001,1.0-" & FirmwareVersion
            Case "*OPT" : Return Options
            Case "*OPC" : Return "1"
            Case "SYST:ERR"
                If Errors.Count = 0 Then Return "0,""No error"""
                Return Errors.Dequeue()
            Case "STAT:XQUE:EVEN"
                Query = Event_.ToString()
                Event_ = 0
                Return Query
            Case "SENS:DATA" : Return Format(Last.Reading(Channel))
            Case "SOUR:PLAY:TIME", "SENS:FUNC:RECO:LENG" : Return Format(Arb.Length / Measurement.SampleRate)
            Case "TRAC:WAV:LOAD:COUN:AY" : Return Last.TraceA.Length.ToString()
            Case "TRAC:WAV:LOAD:AY" : Return Last.TraceA
            Case "TRAC:WAV:LOAD:BY" : Return Last.TraceB
            Case "SENS:FUNC:POLQ:GAIN" : If Bool("SENS:FUNC:POLQ:AUTO") Then Return Format(Last.Gain)
            Case "SENS:FUNC:POLQ:DEGL", "SENS:FUNC:PESQ:DEGL" : Return Format(Last.Quality.Level + Last.Gain)
            Case "SENS:FUNC:POLQ:REFL", "SENS:FUNC:PESQ:REFL" : Return Format(Last.Quality.ReferenceLevel)
            Case "SENS:FUNC:POLQ:AVGD", "SENS:FUNC:PESQ:AVGD" : Return Format(Last.Quality.Delay)
            Case "SENS:FUNC:POLQ:MIND" : Return Format(Last.Quality.MinimumDelay)
            Case "SENS:FUNC:POLQ:MAXD" : Return Format(Last.Quality.MaximumDelay)
            Case "SENS:FUNC:POLQ:ATTE" : Return Format(Last.Quality.ReferenceLevel - Last.Quality.Level)
            Case "SENS:FUNC:POLQ:SNRR" : Return Format(Last.Quality.ReferenceSNR)
            Case "SENS:FUNC:POLQ:SNRD" : Return Format(Last.Quality.DegradedSNR)
            Case "SENS:FUNC:POLQ:REFS" : Return Format(Last.Quality.ReferenceSpeechRatio)
            Case "SENS:FUNC:POLQ:DEGS" : Return Format(Last.Quality.DegradedSpeechRatio)
        End Select
        If Kind = "str" Then Return "'" & Text(Key) & "'"
        Return Text(Key)
    End Function

    Private Shared Function Format(ByVal Value As Double) As String
        Return Value.ToString("G10", CultureInfo.InvariantCulture)
    End Function

#End Region

#Region " State "

    ''' <summary>The stored value of a setting, or its value after *RST.</summary>
    Friend Function Text(ByVal Key As String) As String
        If Settings.ContainsKey(Key) Then Return Settings(Key)
        For Each Line As String In Table
            Dim Entry() As String = Line.Split(","c)
            If KeyOf(Key, Entry(0)) = Key Then Return Entry(2)
        Next
        Return String.Empty
    End Function

    Friend Function Num(ByVal Key As String) As Double
        Return Double.Parse(Text(Key), CultureInfo.InvariantCulture)
    End Function

    Friend Function Bool(ByVal Key As String) As Boolean
        Return Text(Key) = "1"
    End Function

    ''' <summary>The samples of the loaded arbitrary (wav) file, first channel.</summary>
    Friend ReadOnly Property Arb() As Single()
        Get
            Return _Arb
        End Get
    End Property

    ''' <summary>The last sweep; a query before any sweep makes one.</summary>
    Private ReadOnly Property Last() As Measurement
        Get
            If _Last Is Nothing Then Sweep()
            Return _Last
        End Get
    End Property

    ''' <summary>
    ''' One complete measurement. Its overload bits that the positive transition filter passes are
    ''' added to the event register. A speech-quality sweep stores the received signal at the
    ''' MMEMory:STORe:PWAVeform path, as the analyzer keeps its last recording there.
    ''' </summary>
    Private Sub Sweep()
        _Last = New Measurement(Me)
        Event_ = Event_ Or (_Last.Overload And CInt(Num("STAT:XQUE:PTR")))
        If Text("SENS:FUNC") = "POLQA" Or Text("SENS:FUNC") = "PESQ" Then _Last.Store(Text("MMEM:STOR:PWAV"))
    End Sub

    ''' <summary>Settings back to their *RST values; the clipboard profile is kept.</summary>
    Private Sub Reset()
        For Each Key As String In New List(Of String)(Settings.Keys)
            If Key <> "SYST:PROF:CLIP" Then Settings.Remove(Key)
        Next
        _Arb = New Single() {}
        _Last = Nothing
    End Sub

#End Region

#Region " Files "

    Private Function Found(ByVal FileName As String) As Boolean
        If File.Exists(FileName) Then Return True
        AddError(-256, "File name not found;" & FileName)
        Return False
    End Function

    ''' <summary>
    ''' A setup file is a text of SCPI lines; blank lines and lines starting with # are skipped. The
    ''' settings are reset first.
    ''' </summary>
    Private Function LoadState(ByVal FileName As String) As Boolean
        If Not Found(FileName) Then Return False
        Reset()
        For Each Line As String In File.ReadAllLines(FileName)
            If Line.Trim() <> "" And Not Line.Trim().StartsWith("#") Then Execute(Line)
        Next
        Return True
    End Function

    Private Function LoadArb(ByVal FileName As String) As Boolean
        If FileName.Replace("\"c, "/"c).ToUpperInvariant() = ReferenceFile.ToUpperInvariant() Then
            _Arb = Reference()
        ElseIf Not Found(FileName) Then
            Return False
        Else
            _Arb = WaveFile.Read(FileName)
        End If
        _Last = Nothing
        Return True
    End Function

    ''' <summary>
    ''' The built-in reference: 8.3085 s (398808 samples) of seeded noise shaped like speech, a 50 ms
    ''' accent at full scale, then syllables of 0.6 s at 0.13 of it. Its rms is about 0.053 of its
    ''' peak (-25.4 dB), so at the default network level the mobile input speech calibration keeps
    ''' the decoder output below full scale.
    ''' </summary>
    Private Shared Function Reference() As Single()
        Dim Samples(398807) As Single
        Dim Noise As New Random(1)
        For n As Integer = 0 To Samples.Length - 1
            Dim Envelope As Double = If(n < 2400, Math.Sin(Math.PI * n / 2400) ^ 2, 0.13 * Math.Sin(Math.PI * n / 28800) ^ 2)
            Samples(n) = CSng((Noise.NextDouble() - 0.5) * Envelope)
        Next
        Return Samples
    End Function

    ''' <summary>
    ''' A white bitmap of HCOPy:GSIZe ("W x H") pixels on the clipboard, also as an "image/bmp"
    ''' stream: Mono's clipboard carries no bitmaps, but it carries that stream.
    ''' </summary>
    Private Sub Hardcopy()
        Dim Size() As String = Text("HCOP:GSIZ").ToLowerInvariant().Split("x"c)
        ' The clipboard keeps the bitmap itself (Mono reads it later), so it is not disposed here.
        Dim Picture As New Bitmap(CInt(Val(Size(0))), CInt(Val(Size(1))))
        Using Canvas As Graphics = Graphics.FromImage(Picture)
            Canvas.Clear(Color.White)
        End Using
        Dim Stream As New IO.MemoryStream()
        Picture.Save(Stream, Imaging.ImageFormat.Bmp)
        Stream.Position = 0
        Dim Data As New DataObject(DataFormats.Bitmap, Picture)
        Data.SetData("image/bmp", Stream)
        Clipboard.SetDataObject(Data, True)
    End Sub

#End Region

End Class
