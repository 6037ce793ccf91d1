''' <summary>
''' Checks that Sound.Play accepts a RIFF WAVE file or byte array and returns 0 for anything else.
''' Also checks Utility's folder path, stream reading and angle helpers. Play is fed a header-only
''' WAVE built in memory, so no sample file is needed.
''' </summary>
Public Class SoundUtilityTests
    ''' <summary>
    ''' Builds, in the RIFF WAVE layout, a header with a format chunk and a data chunk.
    ''' </summary>
    Private Function WaveBytes() As Byte()
        Dim b As New List(Of Byte)
        b.AddRange(Text.Encoding.ASCII.GetBytes("RIFF"))
        b.AddRange(BitConverter.GetBytes(36))
        b.AddRange(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
        b.AddRange(BitConverter.GetBytes(16))
        b.AddRange({1, 0, 1, 0, 64, 31, 0, 0, 64, 31, 0, 0, 1, 0, 8, 0})
        b.AddRange(Text.Encoding.ASCII.GetBytes("data"))
        b.AddRange(BitConverter.GetBytes(0))
        Return b.ToArray
    End Function

    <Fact>
    Public Sub PlayAcceptsWaveFilesAndImagesOnly()
        ' Both files end in .wav, so the text file shows that Play checks the content, not the
        ' extension.
        Dim sWave As String = TempFile(".wav"), sText As String = TempFile(".wav")
        IO.File.WriteAllBytes(sWave, WaveBytes)
        IO.File.WriteAllText(sText, "not a sound file at all")
        Dim btText() As Byte = Text.Encoding.ASCII.GetBytes("not a sound file at all")

        ' A nonzero result means the sound was accepted. A missing file or a non-WAVE file or
        ' array gives 0 instead of an exception.
        Assert.NotEqual(0, CInt(Sound.Play(sWave)))
        Assert.Equal(0, CInt(Sound.Play(sText)))
        Assert.Equal(0, CInt(Sound.Play(sWave & ".missing")))
        Assert.NotEqual(0, CInt(Sound.Play(WaveBytes)))
        Assert.Equal(0, CInt(Sound.Play(btText)))
    End Sub

    <Fact>
    Public Sub AppPathIsThePlainFolderOfTheLibrary()
        ' AppPath must be a plain local folder, not the file URI that CodeBase returns.
        Assert.Equal(IO.Path.GetDirectoryName(New Uri(GetType(Utility).Assembly.CodeBase).LocalPath), Utility.AppPath())
    End Sub

    <Fact>
    Public Sub ReadBytesFromStreamReadsTheWholeStream()
        Dim st As IO.Stream = New IO.MemoryStream(New Byte() {7, 8, 9})
        Dim bt() As Byte = Utility.ReadBytesFromStream(st)
        Assert.Equal(New Byte() {7, 8, 9}, bt)
    End Sub

    <Fact>
    Public Sub AngleBetweenPointsTurnsClockwiseFromTheXAxis()
        ' Degrees from +x turning toward +y, in the range 0 to 360: 10,-10 gives 315, not -45.
        Assert.Equal({0D, 90D, 180D, 270D, 315D}, {Utility.GetAngleBetween(0, 0, 10, 0), Utility.GetAngleBetween(0, 0, 0, 10),
            Utility.GetAngleBetween(0, 0, -10, 0), Utility.GetAngleBetween(0, 0, 0, -10), Utility.GetAngleBetween(0, 0, 10, -10)})
    End Sub
End Class
