Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' Test helper: starts the program's main window as Main does, on the UI thread, and ends it.
''' </summary>
Public Module Program

    ''' <summary>The program's working folder (~/UPV/1GA62 here).</summary>
    Public ReadOnly WorkingDir As String = Form1.LocalRoot("D:\UPV\1GA62")

    ''' <summary>Creates and shows Form1, answering the dialogs its start opens.</summary>
    Public Function Start(ByVal ParamArray Answers() As Action(Of Form)) As Form1
        Return UI.Run(Function()
                          Dim Main As New Form1
                          Main.Show()
                          Return Main
                      End Function, Answers)
    End Function

    ''' <summary>Ends the window without its close sequence, so nothing is saved.</summary>
    Public Sub Discard(ByVal Main As Form1)
        UI.Run(Sub() Main.Dispose())
    End Sub

    ''' <summary>
    ''' Sends a command, or a query whose reply it returns, to the analyzer in a session of its own,
    ''' on the UI thread.
    ''' </summary>
    Public Function SendToAnalyzer(ByVal Command As String) As String
        Return UI.Run(Function()
                          UPVRemote.InitiateUpx("localhost")
                          Dim Reply As String = String.Empty
                          If Command.EndsWith("?") Then Reply = UPVRemote.UPVQuery2(Command) Else UPVRemote.UPVCommand2(Command)
                          UPVRemote.CloseUpx()
                          Return Reply
                      End Function)
    End Function

    ''' <summary>The Measuring window that CancelMeasuring cancelled.</summary>
    Public Cancelled As Measuring

    ''' <summary>
    ''' Presses Cancel in the first Measuring window that shows from now on; a timer on the UI
    ''' thread watches for it.
    ''' </summary>
    Public Sub CancelMeasuring()
        Cancelled = Nothing
        UI.Run(Sub()
                   Dim Watch As New Timer With {.Interval = 1}
                   AddHandler Watch.Tick, Sub()
                                              For Each F As Form In Application.OpenForms
                                                  If TypeOf F Is Measuring AndAlso F.Visible Then Cancelled = F
                                              Next
                                              If Cancelled IsNot Nothing Then Watch.Stop() : Cancelled.BreakButton.PerformClick()
                                          End Sub
                   Watch.Start()
               End Sub)
    End Sub

End Module
