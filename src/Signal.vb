Imports System.IO

''' <summary>
''' Adds or edits one test signal: a wav file with its level and peak-to-FS setting. On OK every
''' column of the Signal row is written; on Cancel the row is left as it was. The caller adds a
''' new row to the table itself.
''' </summary>
Public Class Signal
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private _SignalDataRow As DataRow
    Private _ItemNo As Integer
    Private _SignalFolder As String = String.Empty
    ' Duration in seconds of the file in FileTextBox.
    Private _Length As Double

    ''' <summary>
    ''' A row that already names a file (edit) fills the dialog with its values; the empty cells of
    ''' a new row leave the defaults.
    ''' </summary>
    Public Property SignalDataRow() As DataRow
        Get
            Return _SignalDataRow
        End Get
        Set(ByVal Value As DataRow)
            _SignalDataRow = Value
            If Not IsDBNull(Value.Item("Name")) Then
                Me.FileTextBox.Text = Value.Item("FolderPath") & Path.DirectorySeparatorChar & Value.Item("Name") & ".wav"
            End If
            If Not IsDBNull(Value.Item("Length")) Then _Length = Value.Item("Length")
            If Not IsDBNull(Value.Item("Level")) Then Me.Level = CDec(Value.Item("Level"))
            ' An empty PeakToFS cell is a third state of its own, kept as it is.
            If IsDBNull(Value.Item("PeakToFS")) Then
                Me.PeakToFSCheckBox.CheckState = CheckState.Indeterminate
            Else
                Me.PeakToFS = Value.Item("PeakToFS")
            End If
        End Set
    End Property

    Public Property ItemNo() As Integer
        Get
            Return _ItemNo
        End Get
        Set(ByVal Value As Integer)
            _ItemNo = Value
        End Set
    End Property

    ''' <summary>Start folder of the wav browse; afterwards the folder of the chosen file.</summary>
    Public Property SignalFolder() As String
        Get
            Return _SignalFolder
        End Get
        Set(ByVal Value As String)
            _SignalFolder = Value
        End Set
    End Property

    Public Property Level() As Decimal
        Get
            Return Me.LevelUpDown.Value
        End Get
        Set(ByVal Value As Decimal)
            Me.LevelUpDown.Value = Value
        End Set
    End Property

    Public Property PeakToFS() As Boolean
        Get
            Return Me.PeakToFSCheckBox.Checked
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.PeakToFSCheckBox.CheckState = CheckState.Checked
            Else
                Me.PeakToFSCheckBox.CheckState = CheckState.Unchecked
            End If
        End Set
    End Property

    ''' <summary>
    ''' Duration in seconds from a wav header: the size of the data chunk divided by the byte rate
    ''' of the fmt chunk. Other chunks are skipped. Throws InvalidDataException for other files.
    ''' </summary>
    Private Shared Function WavLength(ByVal FileName As String) As Double
        Dim ByteRate As Integer = 0
        Using Reader As New BinaryReader(File.OpenRead(FileName))
            If New String(Reader.ReadChars(4)) <> "RIFF" Then Throw New InvalidDataException("No RIFF header.")
            Reader.ReadInt32()
            If New String(Reader.ReadChars(4)) <> "WAVE" Then Throw New InvalidDataException("No WAVE header.")
            Do While Reader.BaseStream.Position + 8 <= Reader.BaseStream.Length
                Dim ChunkId As String = New String(Reader.ReadChars(4))
                Dim ChunkSize As Integer = Reader.ReadInt32()
                If ChunkId = "data" Then
                    If ByteRate = 0 Then Exit Do
                    Return ChunkSize / ByteRate
                ElseIf ChunkId = "fmt " Then
                    ' Format (2 bytes), channels (2) and sample rate (4) come before the byte rate.
                    Reader.ReadBytes(8)
                    ByteRate = Reader.ReadInt32()
                    ChunkSize -= 12
                End If
                ' Chunks are padded to an even size.
                Reader.BaseStream.Seek(ChunkSize + (ChunkSize And 1), SeekOrigin.Current)
            Loop
        End Using
        Throw New InvalidDataException("No fmt and data chunk.")
    End Function

    Private Sub BrowseButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        With OpenFileDialog1
            .Title = "Load Test Signal wav File"
            .FileName = String.Empty
            .InitialDirectory = _SignalFolder
            .Filter = "Wave Files (*.wav)|*.wav"
            If .ShowDialog = DialogResult.OK Then
                Try
                    _Length = WavLength(.FileName)
                Catch ex As Exception
                    MessageBox.Show("'" & .FileName & "' is not a readable wav file.", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                End Try
                Me.FileTextBox.Text = .FileName
                _SignalFolder = Path.GetDirectoryName(.FileName)
            End If
        End With
    End Sub

    ' OK needs a file.
    Private Sub FileTextBox_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileTextBox.TextChanged
        Me.OK_Button.Enabled = Me.FileTextBox.Text <> String.Empty
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        With _SignalDataRow
            .Item("No") = _ItemNo
            ' The test run reads Select as a Boolean, so a new row starts selected.
            If IsDBNull(.Item("Select")) Then .Item("Select") = True
            .Item("Name") = Path.GetFileNameWithoutExtension(Me.FileTextBox.Text)
            .Item("Length") = _Length
            .Item("Level") = CDbl(Me.LevelUpDown.Value)
            If Me.PeakToFSCheckBox.CheckState = CheckState.Indeterminate Then
                .Item("PeakToFS") = DBNull.Value
            Else
                .Item("PeakToFS") = Me.PeakToFSCheckBox.Checked
            End If
            .Item("FolderPath") = Path.GetDirectoryName(Me.FileTextBox.Text)
        End With
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
