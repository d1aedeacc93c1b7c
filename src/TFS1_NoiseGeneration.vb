''' <summary>
''' Noise for TFS1: the noise-band signals, the pink noise for the other ear, and its level.
''' </summary>
Public Class TFS1_NoiseGeneration

    Const TwoPi As Double = 2 * Math.PI

    ''' <summary>
    ''' Gaussian random numbers (Box-Muller) from Rnd, so Randomize governs them as the rest.
    ''' </summary>
    Private Function Gauss() As Double
        Return Math.Sqrt(-2.0 * Math.Log(1.0 - Rnd())) * Math.Cos(TwoPi * Rnd())
    End Function

    ''' <summary>
    ''' One finished piece, like ResponseBox.SinglePieceGeneration: Int(sig_dur × SamplingRate) + 1
    ''' points with slot 0 zero. Noise bands are centred on k × FundamentalFrequency +
    ''' FrequencyDeviation for k = 1 to TFS1.NumberOfComponents, Bandwidth Hz wide ("CON") or
    ''' Bandwidth × the centre ("REL"), each level roved at random over
    ''' InitialChoice.RandomLevelRangeForNoiseBands dB. The sum is filtered with
    ''' ResponseBox.Coeffs, ramped and set to the signal level.
    ''' </summary>
    Public Function C_Noise(ByVal SamplingRate, ByVal FundamentalFrequency, ByVal FrequencyDeviation, ByVal sig_dur,
                            ByVal BandwidthType, ByVal Bandwidth) As Double()

        Dim NoOfPoints As Integer = Int(sig_dur * SamplingRate)
        Dim NoOfCoefficients As Integer = TFS1.NumberOfCoefficients
        Dim Signal(NoOfPoints + NoOfCoefficients) As Double
        Dim Band(NoOfPoints + NoOfCoefficients) As Double
        Dim Piece(NoOfPoints) As Double
        ' Sinusoids 1 / duration apart with Gaussian amplitudes make Gaussian noise in the band.
        Dim Spacing As Double = SamplingRate / Signal.Length
        Dim Centre, Width, F, A, B, Rove As Double
        Dim i, k As Integer

        For k = 1 To TFS1.NumberOfComponents
            Centre = k * FundamentalFrequency + FrequencyDeviation
            If CStr(BandwidthType).ToUpper = "REL" Then Width = Bandwidth * Centre Else Width = Bandwidth
            Array.Clear(Band, 0, Band.Length)
            F = Centre - Width / 2.0
            Do
                A = Gauss()
                B = Gauss()
                For i = 1 To Band.Length - 1
                    Band(i) = Band(i) + A * Math.Cos(TwoPi * F * i / SamplingRate) + B * Math.Sin(TwoPi * F * i / SamplingRate)
                Next i
                F = F + Spacing
            Loop While F <= Centre + Width / 2.0

            ' Every band at the same level, then roved within ± half the range.
            Rove = (Rnd() - 0.5) * InitialChoice.RandomLevelRangeForNoiseBands
            ExtraFunctions.Normalize_RMS(Band, 10 ^ (Rove / 20.0))
            For i = 1 To Band.Length - 1
                Signal(i) = Signal(i) + Band(i)
            Next i
        Next k

        Signal = FiltersAndFFT.Filtering(Signal, ResponseBox.Coeffs)
        For i = 1 To NoOfPoints
            Piece(i) = Signal(i + NoOfCoefficients)
        Next i

        ExtraFunctions.Hanning(SamplingRate, Piece, TFS1.TFS1Ramps)
        ExtraFunctions.Normalize_RMS(Piece, InitialChoice.UZero * 10 ^ (TFS1.SignalLevel / 20.0))
        Return Piece
    End Function

    ''' <summary>
    ''' N + 1 points of Gaussian noise whose spectrum falls 3 dB per octave (white noise through a
    ''' sum of first-order low-pass sections).
    ''' </summary>
    Public Function GeneratePinkNoise(ByVal N As Integer) As Double()
        Dim Pink(N) As Double
        Dim b0, b1, b2, b3, b4, b5, b6, White As Double

        For i = 0 To N
            White = Gauss()
            b0 = 0.99886 * b0 + White * 0.0555179
            b1 = 0.99332 * b1 + White * 0.0750759
            b2 = 0.969 * b2 + White * 0.153852
            b3 = 0.8665 * b3 + White * 0.3104856
            b4 = 0.55 * b4 + White * 0.5329522
            b5 = -0.7616 * b5 - White * 0.016898
            Pink(i) = b0 + b1 + b2 + b3 + b4 + b5 + b6 + White * 0.5362
            b6 = White * 0.115926
        Next i

        Return Pink
    End Function

    ''' <summary>
    ''' Sets Noise, in place, TFS1.PinkNoiseLevelBellow dB below SignalRMS. Its own RMS is taken
    ''' over at most its first NumberOfPoints points.
    ''' </summary>
    Public Sub psd(ByVal Noise() As Double, ByVal NumberOfPoints As Integer, ByVal SignalRMS As Double)
        Dim Points As Integer = Math.Min(NumberOfPoints, Noise.Length - 1)
        Dim Sum As Double
        For i = 1 To Points
            Sum = Sum + Noise(i) * Noise(i)
        Next i
        Dim Gain As Double = SignalRMS * 10 ^ (-TFS1.PinkNoiseLevelBellow / 20.0) / Math.Sqrt(Sum / Points)
        For i = 0 To Noise.Length - 1
            Noise(i) = Noise(i) * Gain
        Next i
    End Sub

End Class
