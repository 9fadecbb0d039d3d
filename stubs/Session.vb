' Stand-in for the audio analyzer and its remote-control driver (where the upxlib driver
' and the instrument would be). It is not the real thing: a plain model that the program's UPVRemote
' module talks to here.

''' <summary>
''' A remote-control session with the analyzer: write SCPI text, read the reply of the last query as
''' text or as an array of reals. Only the analyzer on this machine answers.
''' </summary>
Public Class Session

    Private Reply As Object

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Throws IOException when Host is not this machine (localhost, 127.0.0.1, ::1 or its name).
    ''' </summary>
    Public Shared Function Open(ByVal Host As String) As Session
        Select Case Host.ToLowerInvariant()
            Case "localhost", "127.0.0.1", "::1", Environment.MachineName.ToLowerInvariant()
                Return New Session
        End Select
        Throw New IOException("No analyzer answers at '" & Host & "'.")
    End Function

    ''' <summary>
    ''' Sends one program message (parts separated by ";"). The analyzer has finished it when this
    ''' returns; a query leaves its reply for Read or ReadReals.
    ''' </summary>
    Public Sub Write(ByVal Message As String)
        Reply = Analyzer.Instance.Execute(Message)
    End Sub

    ''' <summary>
    ''' The reply to the last query, without terminator. With no reply pending the analyzer queues
    ''' error -420 and this returns "".
    ''' </summary>
    Public Function Read() As String
        Dim Result As Object = Take()
        If TypeOf Result Is Single() Then
            Return String.Join(",", Array.ConvertAll(CType(Result, Single()), Function(x) x.ToString("R", CultureInfo.InvariantCulture)))
        End If
        Return CStr(Result)
    End Function

    ''' <summary>
    ''' The first Count reals of the reply to the last query, padded with zeros.
    ''' </summary>
    Public Function ReadReals(ByVal Count As Integer) As Single()
        Dim Result As Object = Take()
        Dim Values() As Single
        If TypeOf Result Is Single() Then
            Values = CType(Result, Single()).Clone()
        Else
            Values = Array.ConvertAll(CStr(Result).Split(","c), Function(x) CSng(Val(x)))
        End If
        ReDim Preserve Values(Math.Max(Count, 0) - 1)
        Return Values
    End Function

    Public Sub Close()
        Reply = Nothing
    End Sub

    Private Function Take() As Object
        Dim Result As Object = Reply
        Reply = Nothing
        If Result Is Nothing Then
            Analyzer.Instance.AddError(-420, "Query UNTERMINATED")
            Return String.Empty
        End If
        Return Result
    End Function

End Class
