''' <summary>
''' The rules that a TFS1 run rests on: the track, the filter and the stimulus pieces.
''' </summary>
Public Class TFS1RulesTests

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts from Start with 0.1-s tones,
    ''' a lowest passband component of 1800 Hz and practice off. The shared filter coefficients are
    ''' the ones the filter test measures.
    ''' </summary>
    Public Sub New()
        Start()
        Forms.TFS1.sig_dur_TFS1 = 0.1
        Forms.TFS1.LowestComponentInPassband = 1800
        Forms.InitialChoice.TFS1PracticeButtonPressed = False
        ResponseBox.Coeffs = FiltersAndFFT.FilterCoefficientCalculations(512, 5, 2200, 200, 48000)
    End Sub

    ''' <summary>
    ''' The magnitude of Signal's spectrum at Frequency, from slot 1 on.
    ''' </summary>
    Private Function Amplitude(ByVal Signal() As Double, ByVal Frequency As Double, Optional ByVal First As Integer = 1, Optional ByVal Count As Integer = -1) As Double
        ' A negative Count runs to the end, so a 4801-point piece read from slot 1 sums 4800
        ' points.
        If Count < 0 Then Count = Signal.Length - First
        Dim Re, Im As Double
        For i = First To First + Count - 1
            ' Correlates the signal with a cosine and a sine at Frequency for a 48-kHz rate. The
            ' magnitude is not divided by the length, so tests compare it as a ratio, except on
            ' filter taps, where it is the gain itself.
            Re = Re + Signal(i) * Math.Cos(2 * Math.PI * Frequency * i / 48000)
            Im = Im + Signal(i) * Math.Sin(2 * Math.PI * Frequency * i / 48000)
        Next
        Return Math.Sqrt(Re * Re + Im * Im)
    End Function

    <Fact>
    Public Sub TrackStepsRecordsTurnpointsAndCapsTheShift()
        Dim Box As New ResponseBox With {.SignalInterval = 1, .FrequencyDeviation = 100}
        Forms.TFS1.TrialNumber = 5
        Dim Steps As New List(Of Double)
        ' With the signal in interval 1, each 1 is a right answer and each 2 a miss.
        For Each Response In {1, 1, 2, 1, 1, 2, 2, 2}
            Box.ResponseAnalysis(Response)
            Steps.Add(Math.Round(CDbl(Box.FrequencyDeviation), 4))
        Next
        ' 1.25^3 before the first turnpoint, 1.25^2 after it, 1.25 from the second; capped at 100.
        Assert.Equal({100, 51.2, 80, 80, 64, 80, 100, 100}, Steps)
        ' The recorded values are the deviations at which the track reversed; slot 0 is left out.
        Assert.Equal({51.2, 80, 64}, Forms.TFS1.Turnpoints.Skip(1).Take(3).Select(Function(v) Math.Round(v, 4)))
        Assert.Equal(3, Box.TurnpointNumber)
        Assert.Equal(1, Box.NoTurnPointCounter)
        Assert.Equal(0.0, Forms.TFS1.DEV1(5))

        ' In practice the cap is 0.8 of the centre frequency.
        Forms.InitialChoice.TFS1PracticeButtonPressed = True
        Dim Practice As New ResponseBox With {.SignalInterval = 2, .FrequencyDeviation = 1500}
        Practice.ResponseAnalysis(1)
        Forms.InitialChoice.TFS1PracticeButtonPressed = False
        ' A miss on interval 2 raises 1500 Hz past 1760 = 0.8 × 2200, so the shift stops there.
        Assert.Equal(1760.0, CDbl(Practice.FrequencyDeviation), 6)
    End Sub

    <Fact>
    Public Sub FilterPassesThePassbandComponentsAndStopsTheOthers()
        Dim Impulse(1000) As Double
        Impulse(0) = 1
        ' An impulse shows that Filtering keeps the input length and returns the 512 taps followed
        ' by zeros.
        Dim Response() As Double = FiltersAndFFT.Filtering(Impulse, ResponseBox.Coeffs)
        Assert.Equal(1001, Response.Length)
        Assert.Equal(ResponseBox.Coeffs, Response.Take(512))
        Assert.All(Response.Skip(512), Sub(v) Assert.Equal(0.0, v))

        Dim Padded() As Double = ResponseBox.Coeffs.Concat(New Double(0) {}).ToArray()
        ' With First 0 the sum runs over the taps themselves, so it is the filter's gain at f:
        ' near 1 from 1800 to 2600 Hz, under 0.1 at 1600 and 2800 Hz, and under 0.01 further out.
        Dim Gain = Function(f As Double) Amplitude(Padded, f, 0)
        For Each f In {1800, 2000, 2200, 2400, 2600}
            Assert.InRange(Gain(f), 0.9, 1.05)
        Next
        Assert.True(Gain(1600) < 0.1 And Gain(2800) < 0.1)
        For Each f In {200, 1000, 1400, 3000, 4000}
            Assert.True(Gain(f) < 0.01)
        Next
    End Sub

    <Fact>
    Public Sub NoiseBandsLieOnTheShiftedComponents()
        Dim Generator As New TFS1_NoiseGeneration
        Forms.InitialChoice.RandomLevelRangeForNoiseBands = 0
        Dim Level As Double = Forms.InitialChoice.UZero * 10 ^ (Forms.TFS1.SignalLevel / 20)
        For Each Shift In {0, 100}
            ' 0.1 s at 48 kHz gives 4801 points, with slot 0 left at zero. With the random level
            ' range at 0, the RMS matches the level exactly.
            Dim Piece() As Double = Generator.C_Noise(48000, 200, Shift, 0.1, "CON", 20)
            Assert.Equal(4801, Piece.Length)
            Assert.Equal(0.0, Piece(0))
            Assert.Equal(Level, Forms.ExtraFunctions.RMS(Piece), 9)
            Dim OnBand As Double = Amplitude(Piece, 2000 + Shift)
            ' Shift 0 puts a band on 2000 Hz and none on 2100 Hz; shift 100 swaps them, so each
            ' frequency is checked both ways.
            Dim Between As Double = Amplitude(Piece, 2100 - Shift)
            Assert.True(OnBand > 5 * Between, OnBand & " " & Between)
        Next
    End Sub

    <Fact>
    Public Sub PinkNoiseFallsThreeDbAnOctaveAndSitsBelowTheSignal()
        Dim Generator As New TFS1_NoiseGeneration
        Dim Pink() As Double = Generator.GeneratePinkNoise(40960)
        Assert.Equal(40961, Pink.Length)
        ' Four octaves from 250 Hz to 4 kHz: a sixteenth of the power per hertz.
        Dim Power = Function(f As Double) Enumerable.Range(0, 20).Sum(Function(b) Amplitude(Pink, f, 1 + 2048 * b, 2048) ^ 2)
        ' Power sums 20 blocks of 2048 points from slot 1, covering all 40960. Three frequencies
        ' round each end smooth the ratio, whose expected value is 16.
        Dim Ratio As Double = ({200, 250, 300}.Sum(Power)) / ({3200, 4000, 4800}.Sum(Power))
        Assert.InRange(Ratio, 8, 32)

        ' psd rescales Pink in place, since the head RMS below is read from the same array after
        ' the call.
        Generator.psd(Pink, 1000, 0.1)
        ' Its RMS over its first 1000 points is PinkNoiseLevelBellow (10) dB below the signal's.
        Dim Head As Double = Math.Sqrt(Enumerable.Range(1, 1000).Sum(Function(i) Pink(i) ^ 2) / 1000)
        Assert.Equal(0.1 * 10 ^ (-10 / 20), Head, 9)
    End Sub

    <Fact>
    Public Sub FmAndAmPiecesHaveTheirLevelsAndEnvelopes()
        Forms.InitialChoice.DeviationType = "CON"
        Forms.InitialChoice.FMStartingDeviation = 20
        Forms.InitialChoice.FMRate = 5
        Dim Fm() As Double = Forms.ExtraFunctions.FMSinglePieceGeneration(50)
        Assert.Equal(4801, Fm.Length)
        Assert.Equal(Forms.ExtraFunctions.LevelToRMS(Forms.TFS1.SignalLevel - 4, Forms.InitialChoice.UZero), Forms.ExtraFunctions.RMS(Fm), 9)
        Assert.True(Amplitude(Fm, 2250) > 5 * Amplitude(Fm, 2200))

        ' A 25-Hz envelope peaks 50 ms in and dips 70 ms in; the filter delays it 256 points.
        Forms.InitialChoice.AMRate = 25
        For Each Modulation In {"LINmod", "dBmod"}
            Forms.InitialChoice.ModulationType = Modulation
            Forms.InitialChoice.AMDepth = If(Modulation = "LINmod", 0.5, 10)
            Dim Am() As Double = Forms.ExtraFunctions.AMSinglePieceGeneration(0)
            Dim Peak = Function(Centre As Integer) Enumerable.Range(Centre - 96, 192).Max(Function(i) Math.Abs(Am(i)))
            ' Windows of 192 points (4 ms) round 2400 and 3360, less the 256-point delay, find the
            ' peak and the dip. Their ratio is 3 for a linear depth of 0.5 (1.5 / 0.5) and about
            ' 3.16 for 10 dB (10^(10/20)).
            Assert.InRange(Peak(2400 - 256) / Peak(3360 - 256), 2.7, 3.5)
        Next
    End Sub

End Class
