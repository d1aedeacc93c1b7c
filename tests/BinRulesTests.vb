''' <summary>
''' The rules that a TFSLF run rests on: the stimulus of each mode and the track.
''' </summary>
Public Class BinRulesTests

    Public Sub New()
        Start()
        Forms.BIN_MAIN.ToneFrequency = 500
        Forms.BIN_MAIN.SignalLevelInLeftEar = 70
        Forms.BIN_MAIN.SignalLevelInRightEar = 70
        Forms.BIN_MAIN.sig_dur_TFS_LF = 0.02
        Forms.BIN_MAIN.isi = 0.1
        Forms.BIN_MAIN.StartingPhaseShift = 180
        Forms.BIN_MAIN.ExperimentType = 1
        Forms.InitialChoice.BINPracticingButtonPressed = False
        Forms.InitialChoice.LORRATOChristian = ""
    End Sub

    ''' <summary>
    ''' The left and right samples of tone 1 to 4 of interval 1 or 2 in "#.wav" (960 points a tone, of which the file holds 959 for the last).
    ''' </summary>
    Private Function Tone(ByVal Data() As Integer, ByVal Interval As Integer, ByVal Number As Integer) As Tuple(Of Integer(), Integer())
        Dim Start As Integer = (Interval - 1) * 8640 + (Number - 1) * 960
        Dim Frames = Enumerable.Range(Start + 1, 959)
        Return Tuple.Create(Frames.Select(Function(f) Data(2 * f + 1)).ToArray(), Frames.Select(Function(f) Data(2 * f + 2)).ToArray())
    End Function

    Private Function Trial(ByVal Value As Double, ByVal SignalInterval As Integer) As Integer()
        Dim Box As New BIN_ResponseBox With {.AdaptiveValue = Value, .SignalInterval = SignalInterval}
        Box.MakeTrial()
        Return Forms.ExtraFunctions.WaveRead(Path.Combine(Root, "#.wav"))
    End Function

    Private Function Crossings(ByVal Samples() As Integer) As Integer
        Return Enumerable.Range(0, Samples.Length - 1).Count(Function(i) (Samples(i) < 0) <> (Samples(i + 1) < 0))
    End Function

    <Theory>
    <InlineData("phase")>
    <InlineData("frequency")>
    <InlineData("practice")>
    Public Sub SignalIntervalDiffersBetweenTheEarsInTones2And4Only(ByVal Mode As String)
        If Mode = "frequency" Then Forms.InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive"
        If Mode = "practice" Then Forms.InitialChoice.BINPracticingButtonPressed = True
        Dim Value As Double = If(Mode = "phase", 180, If(Mode = "frequency", 1000, 6))
        Dim Data() As Integer = Trial(Value, 2)

        For Interval = 1 To 2
            For Number = 1 To 4
                Dim T = Tone(Data, Interval, Number)
                ' 500 Hz for 20 ms, or the adaptive frequency.
                Assert.InRange(Crossings(T.Item1), If(Mode = "frequency", 38, 18), If(Mode = "frequency", 40, 20))
                If Interval = 1 Or Number = 1 Or Number = 3 Then
                    Assert.Equal(T.Item1, T.Item2)
                ElseIf Mode = "practice" Then
                    Assert.Equal(10 ^ (-6 / 20), T.Item2.Max() / T.Item1.Max(), 2)
                Else
                    ' Shifted by 180 degrees: the right ear is the left turned over.
                    Assert.All(Enumerable.Range(0, 959), Sub(i) Assert.InRange(T.Item2(i) + T.Item1(i), -1, 1))
                End If
            Next
        Next
    End Sub

    <Fact>
    Public Sub TrackStepsTurnsAndCaps()
        Dim Box As New BIN_ResponseBox With {.AdaptiveValue = 180}
        Dim Values As New List(Of Double)
        For Each Correct In {True, True, True, True, False, True, True}
            Box.ResponseAnalysis(Correct)
            Values.Add(Math.Round(Box.AdaptiveValue, 4))
        Next
        Assert.Equal({180, 92.16, 92.16, 47.1859, 73.728, 73.728, 58.9824}, Values)
        Assert.Equal({47.1859, 73.728}, Forms.BIN_MAIN.Turnpoints.Skip(1).Take(2).Select(Function(v) Math.Round(v, 4)))
        Assert.Equal(2, Box.TurnpointNumber)

        ' A frequency goes up after two right answers and down after a wrong one.
        Forms.InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive"
        Dim Frequency As New BIN_ResponseBox With {.AdaptiveValue = 500}
        For Each Correct In {True, True, False}
            Frequency.ResponseAnalysis(Correct)
        Next
        Assert.Equal(625, Frequency.AdaptiveValue, 9)
        Forms.InitialChoice.LORRATOChristian = ""

        ' The second time a phase is capped at 180 deg, the method of limits begins.
        Dim Capped As New BIN_ResponseBox With {.AdaptiveValue = 150}
        Capped.ResponseAnalysis(False)
        Assert.Equal(180.0, Capped.AdaptiveValue)
        Assert.Equal(1, Forms.BIN_MAIN.ExperimentType)
        Capped.ResponseAnalysis(False)
        Assert.Equal(2, Forms.BIN_MAIN.ExperimentType)

        Forms.InitialChoice.BINPracticingButtonPressed = True
        Dim Practice As New BIN_ResponseBox With {.AdaptiveValue = 15}
        Practice.ResponseAnalysis(False)
        Assert.Equal(20.0, Practice.AdaptiveValue)
        Forms.InitialChoice.BINPracticingButtonPressed = False
    End Sub

End Class
