Imports SELDANOR.DRAROTIA.GA62_WithDelay

''' <summary>
''' Adding a signal (J22) takes the name and the duration of the chosen wav file into the row.
''' </summary>
Public Class DialogTests

    ''' <summary>A 16-bit stereo 8 kHz wav of the given seconds, with a LIST chunk before its data.</summary>
    Private Shared Sub WriteWav(ByVal FileName As String, ByVal Seconds As Double)
        ' Two channels of 16 bits make 4 bytes per frame, so 2.5 s at 8000 Hz gives 20000 frames,
        ' or 80000 bytes.
        Dim DataSize As Integer = CInt(Seconds * 8000) * 4
        Using Writer As New BinaryWriter(File.Create(FileName))
            ' The RIFF size counts 36 bytes for WAVE, the fmt chunk and the data header, plus 12
            ' for the LIST chunk's header and its body.
            Writer.Write("RIFF".ToCharArray()) : Writer.Write(36 + 12 + DataSize) : Writer.Write("WAVE".ToCharArray())
            Writer.Write("fmt ".ToCharArray()) : Writer.Write(16) : Writer.Write(CShort(1)) : Writer.Write(CShort(2))
            ' The byte rate of 32000 is 8000 frames of 4 bytes each, and it matches the block
            ' align of 4 that follows.
            Writer.Write(8000) : Writer.Write(32000) : Writer.Write(CShort(4)) : Writer.Write(CShort(16))
            ' The 4-byte LIST chunk sits between fmt and data, so the dialog's reader has to skip
            ' a chunk before it finds the samples.
            Writer.Write("LIST".ToCharArray()) : Writer.Write(4) : Writer.Write("INFO".ToCharArray())
            Writer.Write("data".ToCharArray()) : Writer.Write(DataSize) : Writer.Write(New Byte(DataSize - 1) {})
        End Using
    End Sub

    <Fact>
    Public Sub SignalTakesNameAndLengthFromTheChosenWav()
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "SignalDialogTest")
        Directory.CreateDirectory(Folder)
        Dim WavFile As String = Path.Combine(Folder, "speech.wav")
        WriteWav(WavFile, 2.5)
        Dim Table As New DataTable("Signal")
        Table.Columns.Add("No", GetType(Integer))
        Table.Columns.Add("Select", GetType(Boolean))
        Table.Columns.Add("Name", GetType(String))
        Table.Columns.Add("Length", GetType(Double))
        Table.Columns.Add("Level", GetType(Double))
        Table.Columns.Add("PeakToFS", GetType(Boolean))
        Table.Columns.Add("FolderPath", GetType(String))
        Dim Row As DataRow = Table.NewRow

        ' The Fill handler clicks Browse and then OK. UI.Choose answers the file dialog that
        ' Browse opens with the wav file written above.
        Dim Result As DialogResult = UI.Run(Function()
                                                Using Dialog As New Signal
                                                    Dialog.SignalDataRow = Row
                                                    Dialog.ItemNo = 3
                                                    Dialog.SignalFolder = Folder
                                                    Dialog.Level = -6.5D
                                                    Dialog.PeakToFS = True
                                                    Return Dialog.ShowDialog()
                                                End Using
                                            End Function,
                                            UI.Fill(Of Signal)(Sub(D)
                                                                   D.BrowseButton.PerformClick()
                                                                   D.OK_Button.PerformClick()
                                                               End Sub),
                                            UI.Choose(WavFile))

        Assert.Equal(DialogResult.OK, Result)
        ' The name loses its extension, and the length is 80000 bytes over 32000 bytes per second,
        ' or 2.5 s. The item number, level, peak flag and folder come through from the dialog's
        ' properties.
        Assert.Equal(New Object() {3, True, "speech", 2.5, -6.5, True, Folder}, Row.ItemArray)
        Directory.Delete(Folder, True)
    End Sub
End Class
