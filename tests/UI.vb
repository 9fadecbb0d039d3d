Imports System.Collections.Generic
Imports System.Reflection
Imports System.Threading

''' <summary>
''' Test helper: runs work on one long-lived STA thread with a message loop, as the program's UI
''' thread, and answers the modal dialogs that the work opens (message boxes, file and folder
''' dialogs, the program's own dialogs) with the given answers, in order. A dialog that finds no
''' answer left is cancelled and makes Run fail.
''' </summary>
Public Module UI

    ''' <summary>Caption and message of every dialog seen during the last Run.</summary>
    Public ReadOnly Seen As New List(Of String)

    Private UIThread As Thread
    Private Marshaller As Control
    Private ReadOnly Pending As New Queue(Of Action(Of Form))
    Private ReadOnly Handled As New HashSet(Of Form)
    Private Candidate As Form = Nothing
    Private Unexpected As String = Nothing
    Private AnswerFailure As Exception = Nothing

    Public Sub Run(ByVal Work As Action, ByVal ParamArray Answers() As Action(Of Form))
        Start()
        Seen.Clear()
        Pending.Clear()
        ' The dialogs of earlier runs are closed; a file dialog shows its same window again.
        Handled.Clear()
        For Each A As Action(Of Form) In Answers
            Pending.Enqueue(A)
        Next
        Unexpected = Nothing
        AnswerFailure = Nothing
        Dim Failure As Exception = Nothing
        Marshaller.Invoke(New MethodInvoker(Sub()
                                                Try
                                                    Work()
                                                Catch ex As Exception
                                                    Failure = ex
                                                End Try
                                            End Sub))
        If Failure IsNot Nothing Then Throw New Exception("Work failed; dialogs seen: " & String.Join(" | ", Seen), Failure)
        If AnswerFailure IsNot Nothing Then Throw New Exception("An answer failed; dialogs seen: " & String.Join(" | ", Seen), AnswerFailure)
        If Unexpected IsNot Nothing Then Throw New Exception("Unexpected dialog: " & Unexpected)
        If Pending.Count > 0 Then Throw New Exception(Pending.Count & " answer(s) unused; dialogs seen: " & String.Join(" | ", Seen))
    End Sub

    ''' <summary>Runs a function on the UI thread and returns its value.</summary>
    Public Function Run(Of T)(ByVal Work As Func(Of T), ByVal ParamArray Answers() As Action(Of Form)) As T
        Dim Result As T
        Run(Sub() Result = Work(), Answers)
        Return Result
    End Function

    ''' <summary>Clicks the button with this caption (ampersands ignored), e.g. "OK", "Yes", "No".</summary>
    Public Function Press(ByVal Caption As String) As Action(Of Form)
        Return Sub(F As Form)
                   Dim B As Button = FindButton(F, Caption)
                   If B Is Nothing Then Throw New Exception("No button """ & Caption & """ on " & Describe(F))
                   B.PerformClick()
               End Sub
    End Function

    ''' <summary>Closes the dialog with this result.</summary>
    Public Function Answer(ByVal Result As DialogResult) As Action(Of Form)
        Return Sub(F As Form) F.DialogResult = Result
    End Function

    ''' <summary>Chooses a file in a file dialog, or a folder in a folder dialog, and confirms.</summary>
    Public Function Choose(ByVal Path As String) As Action(Of Form)
        Return Sub(F As Form)
                   Dim Owner As Object = Field(F, "owner")
                   If TypeOf Owner Is FolderBrowserDialog Then
                       CType(Owner, FolderBrowserDialog).SelectedPath = Path
                       F.DialogResult = DialogResult.OK
                   ElseIf TypeOf Owner Is FileDialog Then
                       CType(Field(Owner, "fileNameComboBox"), ComboBox).Text = Path
                       CType(Field(Owner, "openSaveButton"), Button).PerformClick()
                   Else
                       Throw New Exception("Not a file or folder dialog: " & Describe(F))
                   End If
               End Sub
    End Function

    ''' <summary>Hands the dialog to Fill, which sets it up and closes it.</summary>
    Public Function Fill(Of TForm As Form)(ByVal Filler As Action(Of TForm)) As Action(Of Form)
        Return Sub(F As Form) Filler(CType(F, TForm))
    End Function

    Private Sub Start()
        If UIThread IsNot Nothing Then Return
        Dim Ready As New ManualResetEvent(False)
        UIThread = New Thread(Sub()
                                  Marshaller = New Control()
                                  Marshaller.CreateControl()
                                  Dim Poll As New System.Windows.Forms.Timer With {.Interval = 50}
                                  AddHandler Poll.Tick, AddressOf AnswerDialogs
                                  Poll.Start()
                                  Ready.Set()
                                  Application.Run()
                              End Sub)
        UIThread.IsBackground = True
        UIThread.SetApartmentState(ApartmentState.STA)
        UIThread.Start()
        Ready.WaitOne()
    End Sub

    Private Sub AnswerDialogs(ByVal sender As Object, ByVal e As EventArgs)
        ' A dialog object shown again (file dialogs are reused) is a new dialog to answer.
        Handled.RemoveWhere(Function(Shown As Form) Not Shown.Visible)
        ' Only the innermost dialog can be answered, and only once it has stayed the innermost for a
        ' whole tick: a dialog that another one's Load opens is then met, and answered, first.
        Dim F As Form = Nothing
        For Each Open As Form In Application.OpenForms
            If Open.Visible AndAlso Open.Modal Then F = Open
        Next
        If F Is Nothing OrElse Handled.Contains(F) Then
            Candidate = Nothing
        ElseIf F IsNot Candidate Then
            Candidate = F
        Else
            Candidate = Nothing
            Handled.Add(F)
            ' It may also be hidden and shown again between two ticks.
            RemoveHandler F.VisibleChanged, AddressOf Forget
            AddHandler F.VisibleChanged, AddressOf Forget
            Seen.Add(Describe(F))
            If Pending.Count = 0 Then
                If Unexpected Is Nothing Then Unexpected = Describe(F)
                F.DialogResult = DialogResult.Cancel
            Else
                ' The answer runs after this tick returns, so a dialog that the answer opens
                ' is met by the next tick.
                Dim Answer As Action(Of Form) = Pending.Dequeue()
                F.BeginInvoke(New MethodInvoker(Sub()
                                                    Try
                                                        Answer(F)
                                                    Catch ex As Exception
                                                        If AnswerFailure Is Nothing Then AnswerFailure = ex
                                                        F.DialogResult = DialogResult.Cancel
                                                    End Try
                                                End Sub))
            End If
        End If
    End Sub

    Private Sub Forget(ByVal sender As Object, ByVal e As EventArgs)
        If Not CType(sender, Form).Visible Then Handled.Remove(CType(sender, Form))
    End Sub

    Private Function Describe(ByVal F As Form) As String
        Dim Message As Object = Field(F, "msgbox_text")
        If Message IsNot Nothing Then Return F.Text & ": " & Message.ToString()
        Return F.Text
    End Function

    Private Function FindButton(ByVal Parent As Control, ByVal Caption As String) As Button
        For Each C As Control In Parent.Controls
            If TypeOf C Is Button AndAlso C.Text.Replace("&", "") = Caption Then Return CType(C, Button)
            Dim Inner As Button = FindButton(C, Caption)
            If Inner IsNot Nothing Then Return Inner
        Next
        Return Nothing
    End Function

    Private Function Field(ByVal Target As Object, ByVal Name As String) As Object
        Dim T As Type = Target.GetType()
        While T IsNot Nothing
            Dim Info As FieldInfo = T.GetField(Name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public)
            If Info IsNot Nothing Then Return Info.GetValue(Target)
            T = T.BaseType
        End While
        Return Nothing
    End Function

End Module
