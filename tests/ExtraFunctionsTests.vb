''' <summary>
''' ExtraFunctions' public calls, through its default instance as the program reaches it.
''' </summary>
Public Class ExtraFunctionsTests

    ''' <summary>
    ''' Each test instance gets its own new temporary folder, so the files written here do not
    ''' collide with those of other tests.
    ''' </summary>
    Private ReadOnly Work As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName

    <Fact>
    Public Sub SixteenBitWaveIsReadBackWithItsHeaderAndBothChannels()
        Dim Left() As Double = {0.5, -0.25, 1.0, 0}
        Dim Right() As Double = {-0.5, 0.25, -1.0, 0}
        Dim Name As String = Path.Combine(Work, "a.wav")
        Assert.True(Forms.ExtraFunctions.SaveSignalToWaveFile(Left, Right, Name, 44100, "B"))

        Dim Data() As Integer = Forms.ExtraFunctions.WaveRead(Name)
        ' The sample rate comes first, then interleaved left and right samples scaled by 32767 and
        ' rounded (0.5 gives 16383.5, stored as 16384); the last slot of each array is not
        ' written.
        Assert.Equal({44100, 16384, -16384, -8192, 8192, 32767, -32767}, Data)
        Dim Header() As Byte = File.ReadAllBytes(Name)
        ' Twelve data bytes make three frames of two 16-bit channels.
        Assert.Equal(44 + 12, Header.Length)
        ' 44100 frames × 2 channels × 2 bytes.
        Assert.Equal(4 * 44100, BitConverter.ToInt32(Header, 28))
        Assert.Equal(12, BitConverter.ToInt32(Header, 40))
    End Sub

    <Fact>
    Public Sub TwentyFourBitWaveHoldsThreeByteSamplesOfBothChannels()
        Dim Name As String = Path.Combine(Work, "b.wav")
        Assert.True(Forms.ExtraFunctions.SaveSignalTo24BIT_WaveFile({0.5, -0.5, 0}, {-0.25, 1.0, 0}, Name, 48000))

        Dim Bytes() As Byte = File.ReadAllBytes(Name)
        ' Six bytes a frame: two channels of three bytes each.
        Assert.Equal(6 * 48000, BitConverter.ToInt32(Bytes, 28))
        Assert.Equal(24S, BitConverter.ToInt16(Bytes, 34))
        Assert.Equal(12, BitConverter.ToInt32(Bytes, 40))
        ' Each three-byte little-endian sample is placed in the top of an Int32 and shifted back,
        ' which keeps its sign.
        Dim Samples = Enumerable.Range(0, 4).Select(Function(i) (BitConverter.ToInt32({0, Bytes(44 + 3 * i), Bytes(45 + 3 * i), Bytes(46 + 3 * i)}, 0) >> 8)).ToArray()
        ' The values fit a full scale of 8388606 with the fraction dropped: 0.5 gives 4194303 and
        ' −0.25 gives −2097151; again only the first two frames are written.
        Assert.Equal({4194303, -2097151, -4194303, 8388606}, Samples)
    End Sub

    <Fact>
    Public Sub SampleOutOfRangeIsReportedAndTheFileIsLetGo()
        Dim Name As String = Path.Combine(Work, "c.wav")
        ' 2.0 lies beyond full scale.
        Dim Text As String = Messages(Sub() Forms.ExtraFunctions.SaveSignalToWaveFile({0, 2.0, 0}, {0, 0, 0}, Name, 48000, "B"))
        Assert.Contains("Level you requested cannot be acheived", Text)
        ' Each writer closes the file it failed on, and so does a read of that file cut short,
        ' so the next file can be written in its place.
        Text = Messages(Sub() Forms.ExtraFunctions.SaveSignalTo24BIT_WaveFile({0, 3.0, 0}, {0, 0, 0}, Name, 48000))
        Assert.Contains("Level you requested cannot be acheived", Text)
        ' The failed 24-bit write leaves a file too short to read through.
        Assert.Throws(Of EndOfStreamException)(Function() Forms.ExtraFunctions.WaveRead(Name))
        Assert.True(Forms.ExtraFunctions.SaveSignalToWaveFile({0, 0.5, 0}, {0, 0, 0}, Name, 48000, "B"))
        ' 0.5 × 32767 rounds to 16384; the last slot is dropped.
        Assert.Equal({48000, 0, 0, 16384, 0}, Forms.ExtraFunctions.WaveRead(Name))
    End Sub

    <Fact>
    Public Sub BinaryFileIsLoadedBackIntoTheSameSlots()
        Dim Name As String = Path.Combine(Work, "d.bin")
        ' Twenty-four bytes are three doubles: slot 0 is not saved and loads back as 0.
        Forms.ExtraFunctions.SaveBin(Name, {99.0, 1.5, -2.25, 3.0})
        Assert.Equal(24, New FileInfo(Name).Length)
        Assert.Equal({0, 1.5, -2.25, 3.0}, Forms.ExtraFunctions.LoadBinWhole(Name))
    End Sub

    <Fact>
    Public Sub LevelsAndRmsFollowTheirRules()
        Dim X As ExtraFunctions = Forms.ExtraFunctions
        ' 20 dB corresponds to a factor of 10, so both calls give 0.1.
        Assert.Equal(0.1, X.U_Zero(1, 20), 12)
        Assert.Equal(0.1, X.LevelToRMS(20, 0.01), 12)
        ' LevelCalc undoes LevelToRMS for the same reference.
        Assert.Equal(37.5, X.LevelCalc(X.LevelToRMS(37.5, 0.003), 0.003), 10)

        ' Slot 0 is zero and the RMS divides by the other slots only.
        Dim Signal() As Double = {0, 3, -3, 3, -3}
        ' Four squares of 9 over four slots give an RMS of 3; counting slot 0 would give
        ' sqrt(36/5).
        Assert.Equal(3.0, X.RMS(Signal), 12)
        X.Normalize_RMS(Signal, 1.5)
        Assert.Equal({0, 1.5, -1.5, 1.5, -1.5}, Signal)
        Assert.Equal({-1, 0, 2, 5}, X.SortNumbers({5, -1, 2, 0}))
    End Sub

    <Fact>
    Public Sub HanningRampsRiseAndFallAtTheEdgesOnly()
        Dim Signal(100) As Double
        For i = 1 To 100
            Signal(i) = 1.0
        Next
        ' 1000 Hz and 0.02 s give a 10-point rise and a 10-point fall.
        Forms.ExtraFunctions.Hanning(1000, Signal, 0.02)
        Assert.True(Signal(1) < 0.2 And Signal(100) < 0.2)
        Assert.True(Signal(3) < Signal(4) And Signal(94) > Signal(95))
        ' Points 11 to 90 lie between the ramps and stay at exactly 1.
        Assert.Equal(1.0, Signal(11))
        Assert.Equal(1.0, Signal(90))
    End Sub

End Class
