''' <summary>
''' TFS1 runs, driven by the buttons of TFS1 and ResponseBox as a listener would, with short tones.
''' </summary>
Public Class TFS1Tests

    ''' <summary>
    ''' Opens TFS1 through its button on InitialChoice and shortens tone, gap and ramps so each
    ''' trial is quick. The three fixed trials give the "out of 3" counts checked below.
    ''' </summary>
    Private Function OpenTFS1() As TFS1
        Start()
        Forms.InitialChoice.TFS1Button.PerformClick()
        Dim Form As TFS1 = Forms.TFS1
        Form.sig_dur_TFS1 = 0.02
        Form.isi = 0.1
        Form.TFS1Ramps = 0.005
        Form.TotalTrialNumberType2 = 3
        Return Form
    End Function

    ''' <summary>
    ''' Answers the trial just played, rightly or not, through the answer buttons.
    ''' </summary>
    Private Sub Answer(ByVal Box As ResponseBox, ByVal Right As Boolean)
        ' Button 1 is pressed when the signal is in interval 1 and the answer is right, or in
        ' interval 2 and it is wrong; otherwise button 2 is pressed.
        If (Box.SignalInterval = 1) = Right Then Box.ResponseButton1.PerformClick() Else Box.ResponseButton2.PerformClick()
    End Sub

    <Fact>
    Public Sub RunGoesFromTheWarmUpsThroughEightTurnpointsToTheThreshold()
        Dim Form As TFS1 = OpenTFS1()
        Form.StartButton.PerformClick()
        Dim Box As ResponseBox = Opened(Of ResponseBox)()
        ' TFS1 stays disabled while the response box runs the trials.
        Assert.False(Form.Enabled)
        Assert.Equal("TFS1", Form.Text)

        ' Two warm-ups, two steps down, then a turnpoint at each miss and each pair that follows.
        Dim Answers As String = "RR" + "RRRR" + String.Concat(Enumerable.Repeat("WRR", 4))
        For Each A As Char In Answers
            Answer(Box, A = "R"c)
        Next

        Dim Results As TFS1FinalRes = Opened(Of TFS1FinalRes)()
        Assert.NotNull(Results)
        Assert.False(Box.Visible)
        Assert.Equal(Answers.Length, Form.TrialNumber)
        ' 26.2144 is 100 / 1.25⁶, after the two pairs of steps down. The first miss multiplies by
        ' 1.25² to 40.96, and from then on each step is 1.25, giving 32.768 and 40.96 in turn.
        Assert.Equal({0, 26.2144, 40.96, 32.768, 40.96, 32.768, 40.96, 32.768, 40.96}, Form.Turnpoints.Take(9).Select(Function(v) Math.Round(v, 4)))
        Assert.True(Form.X8TextBox.Visible)
        Dim Threshold As Double = Math.Sqrt(40.96 * 32.768)
        ' With the last turnpoints alternating, the expected threshold is their geometric mean,
        ' √(40.96 × 32.768) ≈ 36.6 Hz.
        Assert.Equal("Threshold = " + Convert.ToString(Math.Round(Threshold, 1)) + " Hz", Results.ThresholdTextBox.Text)

        ' The last trial's file: 16-bit stereo at 48 kHz, noise 0.3 s round two intervals.
        Dim Data() As Integer = Forms.ExtraFunctions.WaveRead(Path.Combine(Root, "#.wav"))
        Assert.Equal(48000, Data(0))
        ' Slot 0 holds the sample rate, and the rest are interleaved left and right samples: 2 ×
        ' Int(48000 × 0.86) = 82560.
        Assert.Equal(2 * Int(48000 * (2 * 0.08 + 0.1 + 0.6)), Data.Length - 1)

        Results.BackToTFS1Button.PerformClick()
        Assert.True(Form.Enabled)
        Assert.False(Form.X8TextBox.Visible)
    End Sub

    <Fact>
    Public Sub ShiftCappedTwiceGoesOnAsFixedTrialsToTheCorrectAnswers()
        Dim Form As TFS1 = OpenTFS1()
        Form.MaskingInOtherEar = True
        ' The flag is read when the run starts. It is cleared straight after, yet the last trial's
        ' file still holds the masker.
        Form.StartButton.PerformClick()
        Form.MaskingInOtherEar = False
        Dim Box As ResponseBox = Opened(Of ResponseBox)()
        ' Two misses after the warm-ups take the shift to its cap twice. The run then goes on with
        ' three fixed trials answered right, wrong, right.
        For Each A As Char In "RR" + "WW" + "RWR"
            Answer(Box, A = "R"c)
        Next
        ' The right ear is tested, and pink noise masks the left.
        Dim Data() As Integer = Forms.ExtraFunctions.WaveRead(Path.Combine(Root, "#.wav"))
        ' Slot 0 is the rate, so Channel(1) reads the left samples and Channel(2) the right ones
        ' from the interleaved data.
        Dim Channel = Function(c As Integer) Enumerable.Range(0, (Data.Length - 1) \ 2).Select(Function(i) CDbl(Data(2 * i + c))).ToArray()
        Dim Masker As Double = Forms.ExtraFunctions.RMS(Channel(1))
        Assert.InRange(Masker / Forms.ExtraFunctions.RMS(Channel(2)), 0.05, 0.5)
        Assert.True(Form.OverTextBox.Visible)
        Assert.True(Form.Label6.Visible)
        Assert.Equal(2, Form.CorrectResponcesType2)
        Assert.Equal("Correct answers = 2 out of 3", Opened(Of TFS1FinalRes)().ThresholdTextBox.Text)
        Opened(Of TFS1FinalRes)().BackToTFS1Button.PerformClick()

        ' GC2 of the next run shows the count kept from this one.
        Form.StartButton.PerformClick()
        Box = Opened(Of ResponseBox)()
        ' The button shows only with three command-line arguments.
        Box.GCButton2.Visible = True
        Box.GCButton2.PerformClick()
        Assert.Equal("Correct answers = 2 out of 3", Opened(Of TFS1FinalRes)().ThresholdTextBox.Text)
        Opened(Of TFS1FinalRes)().BackToTFS1Button.PerformClick()
    End Sub

    <Fact>
    Public Sub PracticeRunStopsWithSTOP()
        Dim Form As TFS1 = OpenTFS1()
        ' Practice renames the form and locks the masking menu until the run ends.
        Form.PracticingButtonTFS.PerformClick()
        Dim Box As ResponseBox = Opened(Of ResponseBox)()
        Assert.Equal("TFS1 - practice", Form.Text)
        Assert.False(Form.MaskingToolStripMenuItem2.Enabled)
        Answer(Box, True)

        ' STOP ends the run at once: the box hides, TFS1 and its menus come back, nothing is
        ' marked saved, and TrialNumber stays at 2, the trial after the one answered.
        Box.BreakButton.PerformClick()
        Assert.False(Box.Visible)
        Assert.True(Form.Enabled)
        Assert.True(Form.MaskingToolStripMenuItem2.Enabled And Form.ABSTHToolStripMenuItem2.Enabled)
        Assert.False(Form.SuccesfulySaved)
        Assert.Equal(2, Form.TrialNumber)
    End Sub

    <Fact>
    Public Sub KeypadAnswersAsTheButtonsDo()
        Dim Form As TFS1 = OpenTFS1()
        Form.StartButton.PerformClick()
        Dim Box As ResponseBox = Opened(Of ResponseBox)()
        ' NumPad1 and NumPad2 stand for the two intervals, so this first key is a wrong answer and
        ' moves on to trial 2.
        Raise(Box.KeyBoardButton, "KeyDown", New KeyEventArgs(If(Box.SignalInterval = 1, Keys.NumPad2, Keys.NumPad1)))
        Assert.Equal("INCORRECT", Box.FeedbackTextBox.Text)
        Assert.Equal(2, Form.TrialNumber)
        ' Any other key is ignored, and the trial does not advance.
        Raise(Box.KeyBoardButton, "KeyDown", New KeyEventArgs(Keys.A))
        Assert.Equal(2, Form.TrialNumber)
        Raise(Box.KeyBoardButton, "KeyDown", New KeyEventArgs(If(Box.SignalInterval = 1, Keys.NumPad1, Keys.NumPad2)))
        Assert.Equal("CORRECT", Box.FeedbackTextBox.Text)
        Assert.Equal(3, Form.TrialNumber)
        Box.BreakButton.PerformClick()
    End Sub

    <Fact>
    Public Sub DemoWritesEachSequenceToTheChosenEar()
        Dim Form As TFS1 = OpenTFS1()
        Form.sig_dur_TFS1 = 0.05
        Form.DemoButton.PerformClick()
        Dim Demo As DortatecDemo = Forms.DortatecDemo
        Assert.True(Demo.Visible)
        ' The first play writes and loads its file in the program's folder, whatever folder was
        ' current.
        Directory.SetCurrentDirectory(Path.GetTempPath())
        For Each Ear As String In {"L", "R"}
            Forms.InitialChoice.Ear = Ear
            For Each Choice As String In {"Sinusoidal tones", "Harmonic complexes"}
                Demo.DortatecDemoComboBox.SelectedItem = Choice
                For Each Button As Button In {Demo.DortatecDemoButton1, Demo.DortatecDemoButton2}
                    Button.PerformClick()
                    Dim Data() As Integer = Forms.ExtraFunctions.WaveRead(Path.Combine(Root, "#.wav"))
                    Dim Channel As Integer = If(Ear = "L", 1, 2)
                    ' After the rate in slot 0, channel 1 is left and channel 2 is right. 3 -
                    ' Channel picks the other ear, which must be silent.
                    Dim Samples = Enumerable.Range(0, (Data.Length - 1) \ 2).Select(Function(i) Data(2 * i + Channel)).ToArray()
                    Dim Other = Enumerable.Range(0, (Data.Length - 1) \ 2).Select(Function(i) Data(2 * i + 3 - Channel))
                    ' Four tones of 0.05 s at 48 kHz make 2400 points each.
                    Assert.Equal(4 * 2400, Samples.Length)
                    Assert.All(Other, Sub(v) Assert.Equal(0, v))
                    ' Tone 3 repeats tone 1; tone 2 does too when steady, and not when fluctuating.
                    Dim Same = Function(Offset As Integer) Enumerable.Range(100, 2200).All(Function(i) Samples(i) = Samples(i + Offset))
                    Assert.True(Same(4799))
                    Assert.Equal(Button Is Demo.DortatecDemoButton1, Same(2399))
                Next
            Next
        Next
        ' Ear is put back to R, the ear the other runs here are checked on.
        Forms.InitialChoice.Ear = "R"
        Demo.DortatecDemoButtonBack.PerformClick()
        Assert.True(Form.Visible)
    End Sub

    <Fact>
    Public Sub AmRunTakesTheDepthAsAPercentage()
        Dim Form As TFS1 = OpenTFS1()
        Forms.InitialChoice.ModulationType = "LINmod"
        ' The Finally turns AM back off even if an assertion fails, so later tests start without
        ' it.
        Forms.InitialChoice.AMCheckBox.Checked = True
        Try
            Form.StartButton.PerformClick()
            Dim Box As ResponseBox = Opened(Of ResponseBox)()
            ' With linear modulation, the run stores the depth as the fraction 0.5 and the rate as
            ' 8.
            Assert.Equal(0.5, Forms.InitialChoice.AMDepth)
            Assert.Equal(8.0, Forms.InitialChoice.AMRate)
            Box.BreakButton.PerformClick()
        Finally
            Forms.InitialChoice.AMCheckBox.Checked = False
        End Try
    End Sub

End Class
