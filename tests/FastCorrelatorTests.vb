Imports System.Linq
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

    <Fact>
    Public Sub EveryBidirectionalUpdateFindsALagOnEitherSideOfTheBorder()
        Dim A() As Single = Noise(2000)
        Dim B() As Single = Delayed(A, Lag)
        ' 100 lags put the border, lag 0, at index 50: B lagging A lies above it, A lagging B below.
        For Each Pair As Single()() In {New Single()() {A, B}, New Single()() {B, A}}
            Dim Correlators() As FastCorrelator = Enumerable.Range(0, 4).Select(Function(k) New FastCorrelator(100, 2000, True, 512)).ToArray()
            For i As Integer = 0 To A.Length - 1
                Correlators(0).Update(Pair(0)(i), Pair(1)(i))
                Correlators(1).LengthUpdate(Pair(0)(i), Pair(1)(i))
            Next
            Correlators(2).BlockUpdate(Pair(0), Pair(1))
            Correlators(3).LengthBlockUpdate(Pair(0), Pair(1), 1)
            For Each Correlator As FastCorrelator In Correlators
                Assert.Equal(If(Pair(0) Is A, 50 + Lag, 50 - Lag), Correlator.Delay)
            Next
        Next
    End Sub

End Class
