' Stand-in for the audio analyzer and its remote-control driver (where the upxlib driver
' and the instrument would be). It is not the real thing: a plain model that the program's UPVRemote
' module talks to here.

''' <summary>
''' Wav files as the analyzer reads (16-bit PCM or 32-bit float, first channel) and writes them
''' (16-bit PCM, mono, 48 kHz).
''' </summary>
Public Class WaveFile

    Public Shared Function Read(ByVal FileName As String) As Single()
        Using Reader As New BinaryReader(File.OpenRead(FileName))
            Reader.ReadBytes(12)
            Dim Format, Channels, Bits As Integer
            Do
                Dim Id As String = New String(Reader.ReadChars(4))
                Dim Size As Integer = Reader.ReadInt32()
                If Id = "fmt " Then
                    Dim Chunk() As Byte = Reader.ReadBytes(Size)
                    Format = BitConverter.ToInt16(Chunk, 0)
                    Channels = BitConverter.ToInt16(Chunk, 2)
                    Bits = BitConverter.ToInt16(Chunk, 14)
                ElseIf Id = "data" Then
                    Dim Data() As Byte = Reader.ReadBytes(Size)
                    Dim Step_ As Integer = Channels * Bits \ 8
                    Dim Samples(Data.Length \ Step_ - 1) As Single
                    For n As Integer = 0 To Samples.Length - 1
                        If Format = 3 Then
                            Samples(n) = BitConverter.ToSingle(Data, n * Step_)
                        Else
                            Samples(n) = BitConverter.ToInt16(Data, n * Step_) / 32768.0F
                        End If
                    Next
                    Return Samples
                Else
                    Reader.ReadBytes(Size + (Size And 1))
                End If
            Loop
        End Using
    End Function

    Public Shared Sub Write(ByVal FileName As String, ByVal Samples() As Double)
        Using Writer As New BinaryWriter(File.Create(FileName))
            Writer.Write("RIFF".ToCharArray())
            Writer.Write(36 + 2 * Samples.Length)
            Writer.Write("WAVEfmt ".ToCharArray())
            Writer.Write(16)
            Writer.Write(CShort(1))
            Writer.Write(CShort(1))
            Writer.Write(Measurement.SampleRate)
            Writer.Write(2 * Measurement.SampleRate)
            Writer.Write(CShort(2))
            Writer.Write(CShort(16))
            Writer.Write("data".ToCharArray())
            Writer.Write(2 * Samples.Length)
            For Each x As Double In Samples
                Writer.Write(CShort(Math.Max(-32768, Math.Min(32767, Math.Round(x * 32768)))))
            Next
        End Using
    End Sub

End Class
