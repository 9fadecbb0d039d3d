''' <summary>
''' The program's connection to the analyzer's remote interface: one session at a time, SCPI text
''' out, replies in. After every command or query the analyzer's error queue is read; an error sets
''' UPVError and UPVErrorString, which stay set until ResetUPVErrorInfo, also across CloseUpx and a
''' new session.
''' </summary>
Module UPVRemote

  Private Session As AnalyzerStandIn.Session
  Private _UPVError As Boolean = False
  Private _UPVErrorString As String = String.Empty

  ''' <summary>
  ''' Opens the session at Host. An open session is kept as it is. When no session opens the
  ''' result is False and the error is set.
  ''' </summary>
  Function InitiateUpx(ByVal Host As String) As Boolean
    If Session Is Nothing Then
      Try
        Session = AnalyzerStandIn.Session.Open(Host)
      Catch ex As Exception
        _UPVError = True
        _UPVErrorString = ex.Message
        Return False
      End Try
    End If
    Return True
  End Function

  ''' <summary>
  ''' Ends the session; a second call does nothing. The error information is kept.
  ''' </summary>
  Sub CloseUpx()
    If Session IsNot Nothing Then Session.Close()
    Session = Nothing
  End Sub

  ReadOnly Property UPVConnected() As Boolean
    Get
      Return Session IsNot Nothing
    End Get
  End Property

  Sub ResetUPVErrorInfo()
    _UPVError = False
    _UPVErrorString = String.Empty
  End Sub

  ReadOnly Property UPVError() As Boolean
    Get
      Return _UPVError
    End Get
  End Property

  ''' <summary>
  ''' The analyzer's text of the latest error (several at once are joined by line breaks).
  ''' </summary>
  ReadOnly Property UPVErrorString() As String
    Get
      Return _UPVErrorString
    End Get
  End Property

  Sub UPVCommand2(ByVal Command As String)
    If Send(Command) Then ReadErrorQueue()
  End Sub

  ''' <summary>
  ''' The reply as the analyzer sends it (quoted strings keep their quotes), also when an error
  ''' was reported; "" without a session.
  ''' </summary>
  Function UPVQuery2(ByVal Command As String) As String
    UPVQuery2 = String.Empty
    If Send(Command) Then
      UPVQuery2 = Session.Read()
      ReadErrorQueue()
    End If
  End Function

  ''' <summary>
  ''' Count reals of a trace reply such as TRAC:WAV:LOAD:AY?; Nothing without a session.
  ''' </summary>
  Function UPVRealQuery(ByVal Command As String, ByVal Count As Integer) As Single()
    UPVRealQuery = Nothing
    If Send(Command) Then
      UPVRealQuery = Session.ReadReals(Count)
      ReadErrorQueue()
    End If
  End Function

  ''' <summary>
  ''' One measurement; returns when it is complete.
  ''' </summary>
  Sub UPVStartSingle()
    Sweep("INIT")
  End Sub

  ''' <summary>
  ''' Restarts the generator's playback with one measurement; returns when it is complete.
  ''' </summary>
  Sub UPVStartRestart()
    Sweep("INIT:CONT RST")
  End Sub

  ''' <summary>
  ''' Stops a running measurement. Without a session there is none, so it does nothing.
  ''' </summary>
  Sub EndSweep()
    If Session IsNot Nothing Then Session.Write("ABOR")
  End Sub

  ''' <summary>
  ''' Starts a sweep with Command and waits until the analyzer reports it complete.
  ''' </summary>
  Private Sub Sweep(ByVal Command As String)
    If Send(Command) Then
      Session.Write("*OPC?")
      Session.Read()
      ReadErrorQueue()
    End If
  End Sub

  ''' <summary>
  ''' Writes Text; without a session it sets the error instead and returns False.
  ''' </summary>
  Private Function Send(ByVal Text As String) As Boolean
    If Session Is Nothing Then
      _UPVError = True
      _UPVErrorString = "No connection to the analyzer;" & Text
      Return False
    End If
    Session.Write(Text)
    Return True
  End Function

  ''' <summary>
  ''' Empties the analyzer's error queue (SYST:ERR? until it answers 0,"No error").
  ''' </summary>
  Private Sub ReadErrorQueue()
    Dim Reply As String = Nothing
    Dim Found As String = String.Empty
    Do
      If Reply IsNot Nothing Then Found &= If(Found = String.Empty, String.Empty, vbCrLf) & Reply
      Session.Write("SYST:ERR?")
      Reply = Session.Read()
    Loop Until Reply.StartsWith("0,")
    If Found <> String.Empty Then
      _UPVError = True
      _UPVErrorString = Found
    End If
  End Sub

End Module
