Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' The delay jobs rest on FastCorrelator finding the lag between a reference and its delayed copy.
''' </summary>
Public Class FastCorrelatorTests

    Private Const Lag As Integer = 37

    Private Shared Function Noise(ByVal Count As Integer) As Single()
        Dim Generator As New Random(7)
        Dim Result(Count - 1) As Single
        For i As Integer = 0 To Count - 1
            Result(i) = CSng(Generator.NextDouble() - 0.5)
        Next
        Return Result
    End Function

    Private Shared Function Delayed(ByVal Samples() As Single, ByVal Count As Integer) As Single()
        Dim Result(Samples.Length - 1) As Single
        For i As Integer = Count To Samples.Length - 1
            Result(i) = 0.3F * Samples(i - Count)
        Next
        Return Result
    End Function

    <Fact>
    Public Sub UpdateFindsTheDelayOfTheSecondSequence()
        Dim A() As Single = Noise(2000)
        Dim B() As Single = Delayed(A, Lag)
        Dim Correlator As New FastCorrelator(100, 2000, False)
        For i As Integer = 0 To A.Length - 1
            Correlator.Update(A(i), B(i))
        Next
        Assert.Equal(Lag, Correlator.Delay)
        Assert.Contains(Lag, Correlator.ProbableDelay.IntegerValue)
    End Sub

    <Fact>
    Public Sub LengthUpdateFindsTheDelayWithinItsCalculationLength()
        Dim A() As Single = Noise(2000)
        Dim B() As Single = Delayed(A, Lag)
        Dim Correlator As New FastCorrelator(100, 2000, False, 512)
        For i As Integer = 0 To A.Length - 1
            Correlator.LengthUpdate(A(i), B(i))
        Next
        Assert.Equal(Lag, Correlator.Delay)
    End Sub

    <Fact>
    Public Sub BlockUpdateFindsTheDelayAndRejectsBlocksOfUnequalLength()
        Dim A() As Single = Noise(2000)
        Dim B() As Single = Delayed(A, Lag)
        Dim Correlator As New FastCorrelator(100, 2000)
        Correlator.BlockUpdate(A, B)
        Assert.Equal(Lag, Correlator.Delay)
        Assert.Throws(Of Exception)(Sub() Correlator.BlockUpdate(A, New Single(9) {}))
    End Sub

End Class
