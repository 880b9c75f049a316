''' <summary>
''' Tests that clicking Play writes a stereo 16-bit WAV at 44100 Hz with the requested level, pitch
''' and length, and that Beep.Play rejects amplitudes above 1000.
''' </summary>
Public Class Tests
    ' The file that stubs/asound.conf, the sound card's stand-in, writes.
    Const Wav = "/tmp/InfraUltraSoundGenerator.wav"

    <Fact>
    Sub PlaysToneSetInWindow()
        ' Removes any earlier file so a stale one can't pass.
        IO.File.Delete(Wav)
        Dim F As New Form1
        F.Show()
        F.Amplitude.Value = 500
        F.Frequency.Value = 1000
        F.Duration.Value = 1000
        F.Play.PerformClick()
        F.Close()
        ' Pending finalizers run before the file is read.
        GC.Collect()
        GC.WaitForPendingFinalizers()
        Dim B = IO.File.ReadAllBytes(Wav)
        ' Standard WAV header offsets: 22 holds the channel count, 24 the sample rate and 34 the
        ' bits per sample.
        Assert.Equal(2S, BitConverter.ToInt16(B, 22))
        Assert.Equal(44100, BitConverter.ToInt32(B, 24))
        Assert.Equal(16S, BitConverter.ToInt16(B, 34))
        ' Samples start after the 44-byte header, with 4 bytes per frame.
        Dim N = (B.Length - 44) \ 4, Peak = 0, Crossings = 0
        For I = 0 To N - 1
            Dim L = BitConverter.ToInt16(B, 44 + 4 * I)
            Assert.Equal(L, BitConverter.ToInt16(B, 46 + 4 * I))
            Peak = Math.Max(Peak, Math.Abs(L))
            If I > 0 AndAlso (L < 0) <> (BitConverter.ToInt16(B, 40 + 4 * I) < 0) Then Crossings += 1
        Next
        ' 500‰ of 32767 is about 16383.
        Assert.InRange(Peak, 16382, 16384)
        ' There are two crossings per cycle, so 2000 crossings over 44100 frames give 1000 Hz.
        Assert.InRange(Crossings / 2 * 44100 / N, 990, 1010)
        Assert.InRange(N, 40000, 44100)
    End Sub

    <Fact>
    Sub AmplitudeOver1000Overflows()
        Assert.Throws(Of OverflowException)(Sub() Beep.Play(1001, 1000, 100))
    End Sub
End Class
