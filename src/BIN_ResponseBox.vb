Imports Microsoft.DirectX.DirectSound
''' <summary>
''' Answer box of a TFSLF run. Each trial plays two intervals of four tones; in the signal
''' interval tones 2 and 4 differ between the ears by the adaptive value. A two-down one-up
''' track runs to eight turnpoints, or, once the value has twice hit its cap, the run goes on as
''' a method of limits at the cap. The record of the run is kept on BIN_MAIN.
''' </summary>
Public Class BIN_ResponseBox

    ''' <summary>
    ''' The number of warm-up trials, whose answers are not tracked. It is not counted down, since
    ''' BIN_TFSPlot reads it after the run.
    ''' </summary>
    Public InitialPairs As Integer = 2
    Public TotalNofTurnpoints As Integer = 8
    Public SmallStep As Double = 1.25
    ''' <summary>
    ''' Phase shift (deg), tone frequency (Hz) or, in practice, level difference (dB).
    ''' </summary>
    Public AdaptiveValue As Double
    Public SignalInterval As Integer
    Public TurnpointNumber As Integer = 0
    Public NumberOfCorrectAnswers As Integer = 0
    ''' <summary>
    ''' "down" after a step that makes the task harder, "up" after one that makes it easier.
    ''' </summary>
    Public Direction As String = ""
    Public NumberOfCaps As Integer = 0
    Public TrialNumberType2 As Integer = 0

    Public SoundDevice = New Device()
    Public SignalBuffer As SecondaryBuffer

    Private Sub BIN_ResponseBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Visible before the first trial, which lights the buttons while it plays.
        Me.Show()
        If FrequencyIsAdaptive() Then
            AdaptiveValue = BIN_MAIN.ToneFrequency
        Else
            AdaptiveValue = BIN_MAIN.StartingPhaseShift
        End If
        PlayTrial()
    End Sub

    ''' <summary>
    ''' A practice run always tracks the level difference.
    ''' </summary>
    Private Function FrequencyIsAdaptive() As Boolean
        Return Not InitialChoice.BINPracticingButtonPressed And InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive"
    End Function

    ''' <summary>
    ''' One tone of N points (slot 0 zero) with 20-ms ramps, at Level dB re UZero.
    ''' </summary>
    Public Function Tone(ByVal Frequency As Double, ByVal PhaseShift As Double, ByVal Level As Double, ByVal N As Integer) As Double()
        Dim Sig(N) As Double
        For i = 1 To N
            Sig(i) = Math.Sin(2 * Math.PI * Frequency * i / InitialChoice.SamplingRate + PhaseShift * Math.PI / 180.0)
        Next
        ExtraFunctions.Hanning(InitialChoice.SamplingRate, Sig, 0.02)
        Return ExtraFunctions.Normalize_RMS(Sig, InitialChoice.UZero * 10 ^ (Level / 20.0))
    End Function

    ''' <summary>
    ''' Writes the trial to "#.wav" in ApplicationRootDir, left ear in the first channel.
    ''' </summary>
    Public Sub MakeTrial()
        Dim SamplingRate As Integer = InitialChoice.SamplingRate
        Dim NoOfTonePts As Integer = Int(BIN_MAIN.sig_dur_TFS_LF * SamplingRate)
        Dim SecondIntervalStart As Integer = 4 * NoOfTonePts + Int(BIN_MAIN.isi * SamplingRate)
        Dim Left(SecondIntervalStart + 4 * NoOfTonePts), Right(SecondIntervalStart + 4 * NoOfTonePts) As Double

        Dim Frequency As Double = BIN_MAIN.ToneFrequency
        Dim PhaseShift As Double = AdaptiveValue
        Dim LevelDifference As Double = 0
        If InitialChoice.BINPracticingButtonPressed Then
            PhaseShift = 0
            LevelDifference = AdaptiveValue
        ElseIf FrequencyIsAdaptive() Then
            Frequency = AdaptiveValue
            PhaseShift = BIN_MAIN.StartingPhaseShift
        End If

        For Interval = 1 To 2
            For ToneNumber = 1 To 4
                Dim Shifted As Boolean = Interval = SignalInterval And (ToneNumber = 2 Or ToneNumber = 4)
                Dim Start As Integer = (Interval - 1) * SecondIntervalStart + (ToneNumber - 1) * NoOfTonePts
                Dim L() As Double = Tone(Frequency, 0, BIN_MAIN.SignalLevelInLeftEar, NoOfTonePts)
                Dim R() As Double
                If Shifted Then
                    R = Tone(Frequency, PhaseShift, BIN_MAIN.SignalLevelInRightEar - LevelDifference, NoOfTonePts)
                Else
                    R = Tone(Frequency, 0, BIN_MAIN.SignalLevelInRightEar, NoOfTonePts)
                End If
                For i = 1 To NoOfTonePts
                    Left(Start + i) = L(i)
                    Right(Start + i) = R(i)
                Next
            Next
        Next

        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
        If InitialChoice.SoundCardResolution = 24 Then
            ExtraFunctions.SaveSignalTo24BIT_WaveFile(Left, Right, "#.wav", SamplingRate)
        Else
            ExtraFunctions.SaveSignalToWaveFile(Left, Right, "#.wav", SamplingRate, "B")
        End If
    End Sub

    ''' <summary>
    ''' Plays one trial at AdaptiveValue, lighting button 1 in interval 1 and button 2 in interval
    ''' 2, and returns once it has played.
    ''' </summary>
    Private Sub PlayTrial()
        SignalInterval = Int(2 * Rnd() + 1)
        BIN_MAIN.TrialNumber = BIN_MAIN.TrialNumber + 1
        BIN_MAIN.DEV(BIN_MAIN.TrialNumber) = AdaptiveValue
        MakeTrial()

        Dim BytesPerSecond As Double = 2 * InitialChoice.SoundCardResolution / 8 * InitialChoice.SamplingRate
        Dim FirstIntervalEnd As Double = BytesPerSecond * 4 * BIN_MAIN.sig_dur_TFS_LF
        Dim SecondIntervalStart As Double = FirstIntervalEnd + BytesPerSecond * BIN_MAIN.isi

        SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
        SignalBuffer = New SecondaryBuffer("#.wav", New BufferDescription(), SoundDevice)
        SignalBuffer.Play(0, BufferPlayFlags.Default)
        While SignalBuffer.Status.Playing
            Dim Position As Integer = SignalBuffer.WritePosition
            If Position < FirstIntervalEnd Then ResponseButton1.BackColor = Color.Blue Else ResponseButton1.BackColor = Color.LightGray
            If Position >= SecondIntervalStart Then ResponseButton2.BackColor = Color.Blue Else ResponseButton2.BackColor = Color.LightGray
            ResponseButton1.Refresh()
            ResponseButton2.Refresh()
        End While
        SignalBuffer.Dispose()
        ResponseButton1.BackColor = Color.LightGray
        ResponseButton2.BackColor = Color.LightGray

        ' Clicks made while the trial played are dropped here, with the buttons still disabled.
        Application.DoEvents()
        ResponseButton1.Enabled = True
        ResponseButton2.Enabled = True
    End Sub

    Private Sub ResponseButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResponseButton1.Click
        Answer(1)
    End Sub

    Private Sub ResponseButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResponseButton2.Click
        Answer(2)
    End Sub

    Private Sub Answer(ByVal Response As Integer)
        ResponseButton1.Enabled = False
        ResponseButton2.Enabled = False
        Dim Correct As Boolean = Response = SignalInterval
        If Correct Then FeedbackTextBox.Text = "CORRECT" Else FeedbackTextBox.Text = "INCORRECT"
        FeedbackTextBox.Refresh()
        Application.DoEvents()
        ExtraFunctions.pause(300)
        FeedbackTextBox.Text = ""
        FeedbackTextBox.Refresh()
        BIN_MAIN.DEV1(BIN_MAIN.TrialNumber) = If(Correct, 1.0, 0.0)

        If BIN_MAIN.ExperimentType = 2 Then
            If Correct Then BIN_MAIN.CorrectResponcesType2 = BIN_MAIN.CorrectResponcesType2 + 1
            TrialNumberType2 = TrialNumberType2 + 1
            If TrialNumberType2 = BIN_MAIN.TotalTrialNumberType2 Then
                Finish()
                Exit Sub
            End If
        ElseIf BIN_MAIN.TrialNumber > InitialPairs Then
            ResponseAnalysis(Correct)
            If BIN_MAIN.ExperimentType = 1 And TurnpointNumber = TotalNofTurnpoints Then
                Finish()
                Exit Sub
            End If
        End If
        PlayTrial()
    End Sub

    ''' <summary>
    ''' Two-down one-up, with ResponseBox's steps: 1.25^3 before the first turnpoint, 1.25^2 after
    ''' it, 1.25 from the second on. A harder step divides a phase or level difference and
    ''' multiplies a frequency.
    ''' </summary>
    Public Sub ResponseAnalysis(ByVal Correct As Boolean)
        If Correct Then
            NumberOfCorrectAnswers = NumberOfCorrectAnswers + 1
            If NumberOfCorrectAnswers < 2 Then Exit Sub
            If Direction = "up" Then Turnpoint()
            Direction = "down"
        Else
            If Direction = "down" Then Turnpoint()
            Direction = "up"
        End If
        NumberOfCorrectAnswers = 0

        Dim StepStep As Double = SmallStep
        If TurnpointNumber < 1 Then StepStep = SmallStep ^ 3
        If TurnpointNumber = 1 Then StepStep = SmallStep ^ 2
        If (Direction = "down") Xor FrequencyIsAdaptive() Then
            AdaptiveValue = AdaptiveValue / StepStep
        Else
            AdaptiveValue = AdaptiveValue * StepStep
        End If

        ' A phase is capped at 180 deg and a level difference at 20 dB; the second time, the run
        ' goes on as a method of limits at the cap.
        If FrequencyIsAdaptive() Then Exit Sub
        Dim Cap As Double = 180
        If InitialChoice.BINPracticingButtonPressed Then Cap = 20
        If AdaptiveValue > Cap Then
            AdaptiveValue = Cap
            NumberOfCaps = NumberOfCaps + 1
            If NumberOfCaps = 2 Then
                BIN_MAIN.ExperimentType = 2
                BIN_MAIN.OverTextBox.Visible = True
            End If
        End If
    End Sub

    Private Sub Turnpoint()
        TurnpointNumber = TurnpointNumber + 1
        BIN_MAIN.Turnpoints(TurnpointNumber) = AdaptiveValue
        If TurnpointNumber <= 8 Then Marks()(TurnpointNumber - 1).Visible = True
    End Sub

    Private Function Marks() As TextBox()
        Return {BIN_MAIN.X1TextBox, BIN_MAIN.X2TextBox, BIN_MAIN.X3TextBox, BIN_MAIN.X4TextBox,
                BIN_MAIN.X5TextBox, BIN_MAIN.X6TextBox, BIN_MAIN.X7TextBox, BIN_MAIN.X8TextBox}
    End Function

    Public Sub GreenSliderOff()
        For Each Mark As TextBox In Marks()
            Mark.Visible = False
        Next
    End Sub

    Private Sub Finish()
        Me.Close()
        Dim Results As New BIN_TFSFinalRes
        Results.Show()
    End Sub

End Class
