''' <summary>
''' Builds a sine tone as a 16-bit stereo 44100 Hz WAV file in memory and plays it, blocking until
''' done.
''' </summary>
Public Class Beep
    Shared Sub Play(Amplitude As Integer, Frequency As Integer, Duration As Integer)
        ' Amplitude is per mille of full scale: 1000 gives 32768-1 = 32767, the largest Short, and
        ' anything above overflows CShort.
        Dim A As Double = Amplitude * 2 ^ 15 / 1000 - 1
        Dim W As Double = 2.0 * Math.PI * Frequency / 44100
        ' Duration is milliseconds: 500 gives 22050 samples and K = 88200 bytes, four per stereo
        ' frame.
        Dim N As Integer = 441 * Duration \ 10
        Dim K As Integer = N * 4
        Dim B((44 \ 4) - 1) As Integer
        B(0) = &H46464952
        B(1) = 36 + K
        B(2) = &H45564157
        B(3) = &H20746D66
        B(4) = 16
        B(5) = &H20001
        B(6) = 44100
        B(7) = 44100 * 4
        B(8) = &H100004
        B(9) = &H61746164
        B(10) = K
        Using MS As New IO.MemoryStream(44 + K)
            Using BW As New IO.BinaryWriter(MS)
                For I As Integer = 0 To B.Length - 1
                    BW.Write(B(I))
                Next
                For I As Integer = 0 To N - 1
                    Dim D As Short = CShort(A * Math.Sin(W * I))
                    BW.Write(D)
                    ' Writing each sample twice gives both channels the same value.
                    BW.Write(D)
                Next
                BW.Flush()
                ' Rewinding lets SoundPlayer read from the header.
                MS.Seek(0, IO.SeekOrigin.Begin)
                Using SP As New Media.SoundPlayer(MS)
                    SP.PlaySync()
                End Using
            End Using
        End Using
    End Sub
End Class
