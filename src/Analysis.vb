''' <summary>
''' Plays a recording (a degraded signal) through the analyzer with an analysis setup from the
''' working folder and shows what the analyzer measures. The measurement runs once the window is
''' shown; the window stays open until the user closes it.
''' </summary>
Public Class Analysis
    Inherits System.Windows.Forms.Form

    Private _FileName As String
    Private _SetupFile As String

    ''' <summary>
    ''' HasB2 tells whether the analyzer has option B2; the shipped analysis setup needs no option.
    ''' </summary>
    Public Sub New(ByVal FileName As String, ByVal SetupName As String, ByVal WorkingDir As String, ByVal HasB2 As Boolean)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        _FileName = FileName
        _SetupFile = IO.Path.Combine(WorkingDir, SetupName)
        Me.FileTextBox.Text = FileName
    End Sub

    Private Sub Analysis_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        Dim FunctionName As String

        UPVRemote.ResetUPVErrorInfo()
        If Not UPVRemote.InitiateUpx("localhost") Then
            MessageBox.Show("No connection to UPV firmware." & vbCrLf & "Check whether UPV firmware is running and try again!", _
                            Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        UPVRemote.UPVCommand2("MMEMory:LOAD:STATe '" & _SetupFile & "'")
        UPVRemote.UPVCommand2("MMEMory:LOAD:ARBitrary '" & _FileName & "'")
        UPVRemote.UPVCommand2("OUTPut ON")
        UPVRemote.UPVStartRestart()
        FunctionName = UPVRemote.UPVQuery2("SENSe:FUNCtion?")
        Me.FunctionTextBox.Text = FunctionName
        Me.MOSTextBox.Text = Val(UPVRemote.UPVQuery2("SENSe:DATA2?")).ToString("0.00")
        Me.LevelTextBox.Text = Val(UPVRemote.UPVQuery2("SENSe:FUNCtion:" & FunctionName & ":DEGLevel?")).ToString("0.00")
        Me.DelayTextBox.Text = Val(UPVRemote.UPVQuery2("SENSe:FUNCtion:" & FunctionName & ":AVGDelay?")).ToString("0.00")
        UPVRemote.CloseUpx()
        Me.Cursor = Cursors.Default
        If UPVRemote.UPVError Then
            MessageBox.Show(UPVRemote.UPVErrorString, "UPV Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

End Class
