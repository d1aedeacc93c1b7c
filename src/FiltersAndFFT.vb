''' <summary>
''' The band-pass filter that shapes the TFS1 complexes.
''' </summary>
Module FiltersAndFFT

    ''' <summary>
    ''' A linear-phase FIR band-pass of NumberOfCoefficients taps (a Hamming-windowed sinc), with
    ''' unit gain over CentreFrequency ± NoOfComponentsWithinPassband × FundamentalFrequency / 2,
    ''' so that it passes that many harmonics. With 5 components of 200 Hz round 2200 Hz the
    ''' edges are 1700 and 2700 Hz.
    ''' </summary>
    Public Function FilterCoefficientCalculations(ByVal NumberOfCoefficients As Integer, ByVal NoOfComponentsWithinPassband As Integer,
                                                  ByVal CentreFrequency As Double, ByVal FundamentalFrequency As Double,
                                                  ByVal SamplingRate As Double) As Double()
        Dim Coeffs(NumberOfCoefficients - 1) As Double
        Dim HalfWidth As Double = NoOfComponentsWithinPassband * FundamentalFrequency / 2.0
        Dim Low As Double = (CentreFrequency - HalfWidth) / SamplingRate
        Dim High As Double = (CentreFrequency + HalfWidth) / SamplingRate
        Dim M As Double = NumberOfCoefficients - 1
        Dim k As Integer
        Dim n, Window As Double

        For k = 0 To NumberOfCoefficients - 1
            n = k - M / 2.0
            If n = 0 Then
                Coeffs(k) = 2.0 * (High - Low)
            Else
                Coeffs(k) = (Math.Sin(2.0 * Math.PI * High * n) - Math.Sin(2.0 * Math.PI * Low * n)) / (Math.PI * n)
            End If
            Window = 0.54 - 0.46 * Math.Cos(2.0 * Math.PI * k / M)
            Coeffs(k) = Coeffs(k) * Window
        Next k

        Return Coeffs
    End Function

    ''' <summary>
    ''' y(n) = sum over k of Coeffs(k) x(n - k), as long as the input. The first
    ''' Coeffs.Length points hold the start-up transient.
    ''' </summary>
    Public Function Filtering(ByVal Signal() As Double, ByVal Coeffs() As Double) As Double()
        Dim Out(Signal.Length - 1) As Double
        Dim n, k As Integer
        Dim Sum As Double

        For n = 0 To Signal.Length - 1
            Sum = 0.0
            For k = 0 To Math.Min(n, Coeffs.Length - 1)
                Sum = Sum + Coeffs(k) * Signal(n - k)
            Next k
            Out(n) = Sum
        Next n

        Return Out
    End Function

End Module
