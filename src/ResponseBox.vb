Imports Microsoft.DirectX.DirectSound

Partial Public Class ResponseBox

    ''' <summary>
    ''' Shared marker of the current phase: Five_initial_trials sets 0, GenerateSignals sets 1 and
    ''' MainExperimentType2 sets 2; the results shortcuts set 1 or 2 before showing TFS1FinalRes.
    ''' </summary>
    Public Shared ExperimentType As Byte = 0

    Const TwoPi As Double = 2 * Math.PI
    Const CR As String = vbCrLf
    ''' <summary>
    ''' OLEK scales the background noise to an RMS target of UZero·10^((NoiseLevelPer1kERB −
    ''' NoiseConstant)/20); with a noise level of 10 the exponent is (10 + 15.9)/20 = 1.295, about
    ''' 19.7 times UZero.
    ''' </summary>
    Const NoiseConstant As Double = -15.9  '(dB) the RMS level (over 0 to 20 kHz of a sinewave
    '                                                                with a peak amplitude of 32768 is 21.9 dB
    '                                                            This is set so Gaussian noise for which noise level is 10 dB/ERB has
    '                                                                the same ditital rms level of digital signal with LEV=0 (dB)

    Dim MaskingInOtherEar As Boolean = TFS1.MaskingInOtherEar

    ' new variables 11/4/98
    Public CentreFrequency As Double = TFS1.CentreFrequency
    ''' <summary>
    ''' These initialisers copy TFS1 and InitialChoice values once, when the form object is built,
    ''' so later edits on those forms are not seen through these fields; methods that need live
    ''' values read TFS1 or InitialChoice directly instead.
    ''' </summary>
    Public FundamentalFrequency As Double = TFS1.FundamentalFrequency
    Public NoOfComponentsWithinPassband As Integer = TFS1.NoOfComponentsWithinPassband
    Dim NumberOfComponents As Integer = TFS1.NumberOfComponents

    Public SignalLevel As Double = TFS1.SignalLevel

    Public isi As Double = TFS1.isi
    ''' <summary>
    ''' Passed as the piece duration to the noise generators in OLEK; the sample counts in the
    ''' stimulus builders use TFS1.sig_dur_TFS1 instead.
    ''' </summary>
    Public sig_dur As Double = TFS1.sig_dur_TFS1

    ''' <summary>
    ''' SinglePieceGeneration reads "R"/"r" as a random phase per component, "C"/"c" as π/2, and
    ''' "S+"/"S-" (any case) as ±π·j(j+1)/N; any other value keeps the phase left by the previous
    ''' component, starting at 0.
    ''' </summary>
    Dim ComponentPhases As String = TFS1.ComponentPhases

    Dim NoiseType As String = TFS1.NoiseType


    ''' <summary>
    ''' Background noise level in dB; OLEK subtracts NoiseConstant from it before converting to a
    ''' linear RMS target.
    ''' </summary>
    Public NoiseLevelPer1kERB As Double = TFS1.NoiseLevelPer1kERB
    Dim InnerISI As Double = TFS1.InnerISI
    ''' <summary>
    ''' Copied into FrequencyDeviation in ResponseBox_Load and used as the staircase's starting
    ''' deviation.
    ''' </summary>
    Dim StartingDeviation As Double = TFS1.StartingDeviation

    ' for setting total signal level
    Public Signal_RMS As Double = TFS1.Signal_RMS
    Public PinkNoiseLevelBellow As Double = TFS1.PinkNoiseLevelBellow

    ''' <summary>
    ''' The run ends when TurnpointNumber reaches this count; GenerateSignals and ResponseAnalysis
    ''' both stop acting at 8, matching the eight turnpoint boxes GreenSlider can show.
    ''' </summary>
    Public TotalNofTurnpoints As Integer = 8

    ''' <summary>
    ''' Set at the end of every OLEK call from the size of the noisy stimulus buffer.
    ''' </summary>
    Public LengthOfTheSignal As Integer

    ''' <summary>
    ''' Set by KeyBoardButton_Click once NumLock is switched on; after each trial the code clicks
    ''' and focuses KeyBoardButton again so its KeyDown handler keeps receiving keypad answers.
    ''' </summary>
    Public KeyboardButtonPressed As Boolean = False

    ' For Sound Board
    Public SignalBuffer As SecondaryBuffer
    ''' <summary>
    ''' One device for the life of the form; every trial sets its cooperative level and builds a
    ''' fresh SecondaryBuffer on it from the wave file, which is disposed after playback.
    ''' </summary>
    Public SoundDevice = New Device()

    ' For Threshold calculations
    Public Threshold As Double = 0.0
    Public Pzwrotne As Integer
    Dim Voltage As Double = InitialChoice.Voltage
    Dim HeadphonesEmits As Double = InitialChoice.HeadphonesEmits
    Dim SamplingRate As Double = InitialChoice.SamplingRate
    Dim MeasuredVoltage As Double = InitialChoice.MeasuredVoltage
    Dim Uzero As Double = InitialChoice.UZero

    ''' <summary>
    ''' Two unscored trials are run first; InitialPairs counts down once per answer, and while it
    ''' stays above zero the answer handlers start another initial trial instead of analysing the
    ''' answer.
    ''' </summary>
    Public TotalNumberOfInitialPairs As Integer = 2
    Public InitialPairs As Integer = TotalNumberOfInitialPairs

    Public getTime
    ''' <summary>
    ''' Holds 1 or 2 for the button or keypad key last chosen; set to 0 before playback in
    ''' GenerateSignals.
    ''' </summary>
    Public Response As Integer
    ''' <summary>
    ''' The interval without the deviation, built by OLEK; it is placed first or second depending on
    ''' SignalInterval.
    ''' </summary>
    Public NonIntervalSignal() As Double

    ''' <summary>
    ''' Which interval (1 or 2) holds the deviation; drawn anew before each trial and compared with
    ''' Response to score the answer.
    ''' </summary>
    Public SignalInterval As Integer
    ''' <summary>
    ''' Raised by ResponseAnalysis when the deviation is clamped at its ceiling; once it is 1 or
    ''' more, answers go to MainExperimentType2 and GreenSlider is no longer called.
    ''' </summary>
    Dim ExtraCounter As Integer = 0
    '
    '  Output parameters
    '
    Public FrequencyDeviation As String

    '
    ' Input parameters
    '

    Public StimulusType As String = "Shaped"

    ''' <summary>
    ''' Sizes the noise array and ReadNoiseFile's buffers; GetPlayedNoise picks its random window
    ''' from this many samples.
    ''' </summary>
    Public NumberOfNoiseSamples As Integer = 873000
    Public Noise(NumberOfNoiseSamples) As Double

    ''' <summary>
    ''' Number of filter taps passed to FilterCoefficientCalculations, and also the number of extra
    ''' samples SinglePieceGeneration makes and then drops so the filter's start-up is cut off.
    ''' </summary>
    Public NumberOfCoefficients As Integer = 512
    ''' <summary>
    ''' Shared so the coefficients computed in ResponseBox_Load or Shaping are the ones
    ''' SinglePieceGeneration filters with.
    ''' </summary>
    Public Shared Coeffs() As Double
    '
    ' Implicit input parameters
    '
    Dim sig_dur_total As Double = 4 * TFS1.sig_dur_TFS1 + 3 * InnerISI

    Public DoingMeasurementNow As Boolean = False
    ''' <summary>
    ''' Counts how often the deviation has been clamped at its ceiling; reaching
    ''' MaxNoTurnPointCounter adds one to ExtraCounter.
    ''' </summary>
    Public NoTurnPointCounter As Integer = 0
    Public MaxNoTurnPointCounter As Integer = 2
    Public MaxK_Counter As Integer = 2
    ''' <summary>
    ''' Empty until the first scored two-correct or wrong answer, then "up" after a wrong answer and
    ''' "down" after two correct ones; a change of direction records a turnpoint.
    ''' </summary>
    Public Direction As String = ""
    ''' <summary>
    ''' Steps are ratios: deviations are divided by the step after two correct answers and
    ''' multiplied after a wrong one, so BigStep is 1.25² = 1.5625.
    ''' </summary>
    Public SmallStep As Double = 1.25
    Public BigStep As Double = SmallStep * SmallStep


    ''' <summary>
    ''' Ratio chosen by TurnpointSetting from the current turnpoint count just before each step.
    ''' </summary>
    Public StepStep As Double
    Public Answer As String
    Public PreviousAnswer As String = ""
    ''' <summary>
    ''' Number of turnpoints recorded so far, used as the index into TFS1.Turnpoints, starting at 1.
    ''' </summary>
    Public TurnpointNumber As Integer = 0
    ''' <summary>
    ''' Gate for KeyBoardButton_KeyDown: set after each trial's playback and cleared as soon as a
    ''' keypad answer is taken, so a second key press is ignored until the next trial is ready.
    ''' </summary>
    Public KeyboardActive As Boolean = False
    Public PinknoiseDuration As Double
    Public K_Counter As Integer = 0

    ''' <summary>
    ''' Consecutive correct answers in the current staircase step; reset after every step, every
    ''' wrong answer and at the end of each initial trial.
    ''' </summary>
    Public Shared NumberOfCorrectAnswers As Integer = 0
    Private Overfloat As Boolean = True


    ''' <summary>
    ''' Prepares the run and starts it: sets up the TFS1 control form, reads parameters from its
    ''' text boxes into InitialChoice, computes the filter, loads the noise, and finally plays the
    ''' first initial trial.
    ''' </summary>
    Public Sub ResponseBox_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' AM runs build their filter here as well as in Shaping, so Coeffs exists before any AM
        ' stimulus is made.
        If InitialChoice.AMexperiment = True Then
            Coeffs = FiltersAndFFT.FilterCoefficientCalculations(NumberOfCoefficients, NoOfComponentsWithinPassband, CentreFrequency, FundamentalFrequency, InitialChoice.SamplingRate)
        End If

        ' The button that jumps straight to type-2 results appears only when the program is
        ' started with exactly three command-line arguments.
        If My.Application.CommandLineArgs.Count = 3 Then
            GCButton2.Visible = True
        End If

        Me.Show()
        TFS1.Visible = True

        ' In a multi-run session the run counter shows as, for example, "2 out of 5".
        If TFS1.MultiRunExperiment Then
            TFS1.RunNumberTextBox.Visible = True
            TFS1.RunNumberTextBox.Text = Convert.ToString(TFS1.RunNumber) & " out of " & Convert.ToString(TFS1.TotalNumberOfRuns)
            TFS1.RunNumberTextBox.Refresh()
        End If

        ' TFS1 stays visible but disabled while the run is going; BreakButton_Click enables it
        ' again.
        TFS1.Enabled = False
        TFS1.NoButton.Visible = False
        TFS1.ThButton.Visible = False

        TFS1.Label6.Visible = False
        TFS1.Label7.Visible = False
        TFS1.TopMost = False


        ' Practice or normal mode on TFS1 is chosen only for non-AM runs.
        If InitialChoice.AMexperiment = False Then
            If InitialChoice.TFS1PracticeButtonPressed = True Then
                TFS1.TFS1PracticeMode()
            Else
                TFS1.TFS1NonPracticeMode()
            End If
        End If

        TFS1.Refresh()
        ' Must parse as a number; in practice mode SinglePieceGeneration uses it as the frequency
        ' of its single sinusoid.
        TFS1.LowestComponentInPassband = Convert.ToDouble(TFS1.LowestComponentTextBox.Text)

        Me.Refresh()
        Me.TopMost = True
        ' Filter coefficients must exist before the first call to SinglePieceGeneration, which
        ' happens inside Five_initial_trials below.
        Shaping()
        ' FrequencyDeviation is declared as a String, so the starting value is stored as text and
        ' converted implicitly on every comparison, division and multiplication in the staircase
        ' and when passed to the stimulus builders.
        FrequencyDeviation = StartingDeviation


        ' The noise is read once per form; each trial then takes a random window from it in
        ' GetPlayedNoise.
        Noise = ReadNoiseFile(NoiseType)


        If TFS1.SecretGroupBox.Visible = True Then

            InitialChoice.SignalType = TFS1.SignaltypeTextBox.Text
            InitialChoice.BandwidthType = TFS1.BandwidthTypeTextBox.Text
            InitialChoice.Bandwidth = Convert.ToDouble(TFS1.BandwidthTextBox.Text)

            InitialChoice.RandomLevelRangeForNoiseBands = Convert.ToDouble(TFS1.RandomLevelRangeForNoiseBandsTextBox.Text)

            InitialChoice.DeviationType = TFS1.DeviationTypeTextBox.Text
            InitialChoice.FMRate = Convert.ToDouble(TFS1.FMRateTextBox.Text)

            InitialChoice.FMStartingDeviation = Convert.ToDouble(TFS1.FMStartingDeviationTextBox.Text)

        End If

        ' AM rate is read as typed; the depth unit depends on ModulationType, and any type other
        ' than "LINmod" or "dBmod" leaves AMDepth unchanged.
        If InitialChoice.AMexperiment = True Then
            InitialChoice.AMRate = Convert.ToDouble(TFS1.AMRateTextBox.Text)


            If InitialChoice.ModulationType = "LINmod" Then
                ' LINmod depth is typed as a percentage, so 50 becomes 0.5; dBmod depth is used as
                ' typed.
                InitialChoice.AMDepth = Convert.ToDouble(TFS1.AMDepthTextBox.Text) / 100.0
            End If

            If InitialChoice.ModulationType = "dBmod" Then
                InitialChoice.AMDepth = Convert.ToDouble(TFS1.AMDepthTextBox.Text)
            End If

        End If

        ' The first trial starts as part of loading, so the form is already showing and the
        ' response buttons are set up before the listener can answer.
        Five_initial_trials()

    End Sub ' ResponseBox_Load

    ''' <summary>
    ''' Recomputes Coeffs only for the "Shaped" stimulus type, which is the default; other types
    ''' keep whatever Coeffs already holds.
    ''' </summary>
    Public Sub Shaping()

        If StimulusType = "Shaped" Then
            Coeffs = FiltersAndFFT.FilterCoefficientCalculations(NumberOfCoefficients, NoOfComponentsWithinPassband, CentreFrequency, FundamentalFrequency, InitialChoice.SamplingRate)
        End If


    End Sub
    ''' <summary>
    ''' Returns one piece of Int(sig_dur·SamplingRate)+1 samples at the given frequency shift,
    ''' scaled to SignalLevel; Deviation arrives untyped and is converted to Double.
    ''' </summary>
    Private Function SinglePieceGeneration(ByVal Deviation) As Double()

        ' calculates a single piece of the signal,
        ' shapes it with the filter, and
        ' adds onset and offset ramps.

        Dim FundamentalFrequency As Double = Me.FundamentalFrequency
        Dim i, j, NoOfSignalPoints As Integer
        Dim Phase, Time As Double

        Dim Signal(), SignalWithoutCoeffs() As Double

        Dim FrequencyDeviation As Double = Convert.ToDouble(Deviation)

        ' The piece is made NumberOfCoefficients samples longer than needed so the first 512
        ' filtered samples, where the filter is still filling, can be discarded.
        NoOfSignalPoints = Int(TFS1.sig_dur_TFS1 * SamplingRate) + NumberOfCoefficients

        ReDim Signal(0 To NoOfSignalPoints)
        ' Sized to the wanted duration only; this is the array that is ramped, scaled and
        ' returned.
        ReDim SignalWithoutCoeffs(0 To NoOfSignalPoints - NumberOfCoefficients)

        ' Practice mode uses one sinusoid at LowestComponentInPassband plus the deviation,
        ' unfiltered; j stays 1 so the frequency is simply that value plus the shift.
        If InitialChoice.TFS1PracticeButtonPressed = True Then ' USE ONE SINUSOID ONLY

            j = 1
            FundamentalFrequency = TFS1.LowestComponentInPassband


            ' Index 0 is left at zero in this branch, so the first sample of the piece is silent.
            For i = 1 To NoOfSignalPoints - NumberOfCoefficients
                Time = i / SamplingRate
                SignalWithoutCoeffs(i) = Math.Sin(TwoPi * (FundamentalFrequency * j + FrequencyDeviation) * Time)
            Next

        Else

            ' Each harmonic j of the fundamental is shifted by the same amount, so with 200 Hz and
            ' a deviation of 20 the components are 220, 420, 620 Hz and so on, not a scaled
            ' harmonic series.
            For j = 1 To NumberOfComponents
                ' The phase is chosen per component before its samples are added; with "R" a new
                ' random phase is drawn for every component on every piece.
                If ComponentPhases = "R" Or ComponentPhases = "r" Then
                    Phase = TwoPi * Rnd()
                End If

                If ComponentPhases = "C" Or ComponentPhases = "c" Then Phase = Math.PI / 2

                ' For "S+" with 10 components, j = 1 gives 0.2π and j = 2 gives 0.6π; "S-" uses
                ' the same values negated.
                If ComponentPhases.ToUpper = "S+" Then Phase = Math.PI * j * (j + 1) / NumberOfComponents
                If ComponentPhases.ToUpper = "S-" Then
                    Phase = -Math.PI * j * (j + 1) / NumberOfComponents
                    Console.WriteLine(Phase)
                End If

                For i = 1 To NoOfSignalPoints
                    Time = i / SamplingRate
                    Signal(i) = Signal(i) + Math.Sin(TwoPi * (FundamentalFrequency * j + FrequencyDeviation) * Time + Phase)
                Next
            Next j

            ' After filtering, the first NumberOfCoefficients samples are skipped, so output
            ' sample i is filtered sample i + 512.
            Signal = FiltersAndFFT.Filtering(Signal, Coeffs)
            For i = 0 To SignalWithoutCoeffs.Length - 1
                SignalWithoutCoeffs(i) = Signal(i + NumberOfCoefficients)
            Next

        End If '      InitialChoice.TFS1PracticeButtonPressed = True
        '


        ExtraFunctions.Hanning(SamplingRate, SignalWithoutCoeffs, TFS1.TFS1Ramps)

        ' A level offset is drawn uniformly between −LevelRoving and +LevelRoving dB on every call
        ' (LevelRoving 5 and Rnd 0.8 give +3 dB), but only the practice branch below adds it.
        Dim Roving As Double = (2 * Rnd() - 1) * InitialChoice.LevelRoving

        If InitialChoice.TFS1PracticeButtonPressed = True Then

            ' The RMS target is UZero·10^(level/20); a level of 20 dB asks for 10·UZero and 40 dB
            ' for 100·UZero.
            ExtraFunctions.Normalize_RMS(SignalWithoutCoeffs, InitialChoice.UZero * 10 ^ ((SignalLevel + Roving) / 20.0))

        Else
            ExtraFunctions.Normalize_RMS(SignalWithoutCoeffs, InitialChoice.UZero * 10 ^ (SignalLevel / 20.0))

        End If

        Return SignalWithoutCoeffs
    End Function


    ''' <summary>
    ''' Builds the interval without a deviation: four pieces generated at zero shift regardless of
    ''' the Deviation argument, separated by InnerISI gaps.
    ''' </summary>
    Private Function MakeNoneSIStimulus(ByVal Deviation) As Double()

        ' make stimulus for a nonSI case
        '   The program first calculates the first piece of the signal
        '   then copies it into the overall stimulus buffer.
        '   Then, in a loop, it calculates another piece, copies it into a temporary
        '     buffer for shifting, and then shifts it into the stimulus buffer.

        Dim NoOfSigPts As Integer = Int(sig_dur_total * SamplingRate)    ' all sounds and ISI's
        ' Counts follow sig_dur_total, which holds four pieces and three gaps; at 16 kHz with 280
        ' tone points, 80 gap points and 360 for tone plus gap, the pieces start at samples 1,
        ' 360, 720 and 1080 of a 1361-sample buffer.
        Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * SamplingRate)             'sounds only  (280 points if SR=16kHz and SIG_DUR=17.5 ms)
        Dim NoOfSigTonePts_PlusISI As Integer = Int(SamplingRate * (TFS1.sig_dur_TFS1 + InnerISI))    ' sound and ISI
        Dim NoOfISIsPts As Integer = Int(SamplingRate * InnerISI)    '(80 points if SR=16kHz and ISI=5 ms)

        Dim Stimulus() As Double
        Dim SignalForShifting() As Double
        Dim FinalSignal() As Double
        Dim j, i As Integer

        ' These sizes matter only for SignalForShifting and FinalSignal; Stimulus is replaced by
        ' the array each generator returns.
        ReDim Stimulus(NoOfSigTonePts)
        ReDim SignalForShifting(NoOfSigTonePts_PlusISI)
        ReDim FinalSignal(NoOfSigPts)

        ' "S" uses the filtered complex tones of SinglePieceGeneration and "F" uses
        ' ExtraFunctions.FMSinglePieceGeneration; any other type returns an all-zero buffer.
        If InitialChoice.SignalType.ToUpper = "S" Then
            Stimulus = SinglePieceGeneration(0) 'FrequencyDeviation = 0

            '   !***************************************** Signal first

            For i = 1 To NoOfSigTonePts
                FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
            Next


            ' Pieces two to four each get a fresh piece, so random phases and level roving differ
            ' between pieces.
            For j = 1 To 3

                Stimulus = SinglePieceGeneration(0) 'FrequencyDeviation = 0

                For i = 1 To NoOfSigTonePts
                    SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
                Next

                ' SignalForShifting keeps zeros before each piece as the gap, and each pass writes
                ' NoOfSigTonePts_PlusISI samples further on; starting at j only skips leading gap
                ' samples, which are zero anyway.
                For i = j To NoOfSigTonePts_PlusISI      '   shift ISI + SIGNAL
                    FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)
                Next

            Next

        End If

        ' Same layout as the "S" branch, with pieces from the FM generator.
        If InitialChoice.SignalType.ToUpper = "F" Then

            Stimulus = ExtraFunctions.FMSinglePieceGeneration(0)
            For i = 1 To NoOfSigTonePts
                FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
            Next


            For j = 1 To 3

                Stimulus = ExtraFunctions.FMSinglePieceGeneration(0)

                For i = 1 To NoOfSigTonePts
                    SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
                Next

                For i = j To NoOfSigTonePts_PlusISI        '   shift ISI + SIGNAL
                    FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)
                Next

            Next

        End If

        MakeNoneSIStimulus = FinalSignal
    End Function    ' # MakeNoneSIStimulus


    ''' <summary>
    ''' Builds the target interval: pieces one and three have no shift and pieces two and four get
    ''' Deviation, giving an alternating pattern against the unshifted interval.
    ''' </summary>
    Private Function MakeSIStimulus(ByVal Deviation) As Double()
        '   Deviation as parameter

        ' Make stimulus for the SI case
        ' The program first calculates the first piece of the signal
        '   then copies it into the overall stimulus buffer.
        '  Then, in a loop, it calculates another piece, copies it into a temporary
        '    buffer for shifting, and then shifts it into the stimulus buffer.

        Dim NoOfSigPts As Integer = Int(sig_dur_total * SamplingRate)    ' all sounds and ISI's
        Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * SamplingRate)             'sounds only  (280 points if SR=16kHz and SIG_DUR=17.5 ms)
        Dim NoOfSigTonePts_PlusISI As Integer = Int(SamplingRate * (TFS1.sig_dur_TFS1 + InnerISI))    ' sound and ISI
        Dim NoOfISIsPts As Integer = Int(SamplingRate * InnerISI)    '(80 points if SR=16kHz and ISI=5 ms)

        Dim Stimulus() As Double
        Dim SignalForShifting() As Double
        Dim FinalSignal() As Double
        Dim j, i As Integer

        ReDim Stimulus(NoOfSigTonePts)
        ReDim SignalForShifting(NoOfSigTonePts_PlusISI)
        ReDim FinalSignal(NoOfSigPts)

        If InitialChoice.SignalType.ToUpper = "S" Then
            Stimulus = SinglePieceGeneration(0) 'FrequencyDeviation = 0

            '   !***************************************** Signal first
            For i = 1 To NoOfSigTonePts
                FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
            Next

            ' !***************************************** Signals 2,3,4

            For j = 1 To 3

                ' With j = 1, 2, 3 as pieces two, three and four, only j = 2 is unshifted.
                If j = 2 Then
                    Stimulus = SinglePieceGeneration(0) 'FrequencyDeviation = 0
                Else
                    Stimulus = SinglePieceGeneration(Deviation) 'FrequencyDeviation
                End If
                For i = 1 To NoOfSigTonePts

                    SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
                Next


                For i = j To NoOfSigTonePts_PlusISI      '   shift ISI + SIGNAL


                    FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)

                Next

            Next                                '                     Next J


        End If

        ' The FM version follows the same alternation, with Deviation passed to
        ' FMSinglePieceGeneration.
        If InitialChoice.SignalType.ToUpper = "F" Then

            Stimulus = ExtraFunctions.FMSinglePieceGeneration(0)
            For i = 1 To NoOfSigTonePts
                FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
            Next

            ' !***************************************** Signals 2,3,4

            For j = 1 To 3

                If j = 2 Then
                    Stimulus = ExtraFunctions.FMSinglePieceGeneration(0)
                Else
                    Stimulus = ExtraFunctions.FMSinglePieceGeneration(Deviation)
                End If
                For i = 1 To NoOfSigTonePts

                    SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
                Next


                For i = j To NoOfSigTonePts_PlusISI        '   shift ISI + SIGNAL

                    FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)

                Next

            Next                                '                     Next J

        End If
        MakeSIStimulus = FinalSignal
    End Function    ' # MakeSIStimulus

    ''' <summary>
    ''' Noise counterpart of MakeSIStimulus: four noise pieces from TFS1_NoiseGeneration.C_Noise,
    ''' alternating unshifted and shifted in the same way, laid out with the same gaps.
    ''' </summary>
    Public Function MakeSIStimulus_NOISE(ByVal SamplingRate, ByVal FundamentalFrequency, ByVal FrequencyDeviation, ByVal sig_dur, ByVal BandwidthType, ByVal Bandwidth) As Double()

        ' Make noise stimulus for the SI case
        ' The program first calculates the first noise piece
        '   then copies it into the overall stimulus buffer.
        '  Then, in a loop, it calculates another noise piece, copies it into a temporary
        '    buffer for shifting, and then shifts it into the stimulus buffer.

        Dim NoOfSigPts As Integer = Int(SamplingRate * sig_dur_total)       ' all sounds and ISI's
        ' Sample counts come from TFS1.sig_dur_TFS1 while each noise piece is made with the
        ' sig_dur argument; the copy loops read only the first NoOfSigTonePts samples of each
        ' piece.
        Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * SamplingRate)             'sounds only  (280 points if SR=16kHz and SIG_DUR=17.5 ms)
        Dim NoOfSigTonePts_PlusISI As Integer = Int(SamplingRate * (TFS1.sig_dur_TFS1 + InnerISI))    ' sound and ISI
        Dim NoOfISIsPts As Integer = Int(SamplingRate * InnerISI)    '(80 points if SR=16kHz and ISI=5 ms)

        Dim Stimulus() As Double
        Dim SignalForShifting() As Double
        Dim FinalSignal() As Double

        ReDim Stimulus(NoOfSigTonePts)
        ReDim SignalForShifting(NoOfSigTonePts_PlusISI)
        ReDim FinalSignal(NoOfSigPts)


        ' One generator object serves all four pieces of this interval.
        Dim NoiseGeneration As New TFS1_NoiseGeneration

        Stimulus = NoiseGeneration.C_Noise(SamplingRate, FundamentalFrequency, 0, sig_dur, BandwidthType, Bandwidth)


        For i = 1 To NoOfSigTonePts
            FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
        Next


        '!***************************************** Signals 2,3,4

        For j = 1 To 3

            ' Piece three is unshifted and pieces two and four carry FrequencyDeviation.
            If j = 2 Then
                Stimulus = NoiseGeneration.C_Noise(SamplingRate, FundamentalFrequency, 0, sig_dur, BandwidthType, Bandwidth)

            Else
                Stimulus = NoiseGeneration.C_Noise(SamplingRate, FundamentalFrequency, FrequencyDeviation, sig_dur, BandwidthType, Bandwidth)
            End If

            For i = 1 To NoOfSigTonePts

                SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
            Next

            For i = j To NoOfSigTonePts_PlusISI              '   shift ISI + SIGNAL


                FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)

            Next

        Next                                '                     Next J

        MakeSIStimulus_NOISE = FinalSignal

    End Function



    ''' <summary>
    ''' Noise counterpart of MakeNoneSIStimulus: all four noise pieces are generated with zero
    ''' shift, whatever FrequencyDeviation is passed.
    ''' </summary>
    Public Function MakeNoneSIStimulus_NOISE(ByVal SamplingRate, ByVal FundamentalFrequency, ByVal FrequencyDeviation, ByVal sig_dur, ByVal BandwidthType, ByVal Bandwidth) As Double()

        ' Make noise stimulus for the nonSI case
        '  The program first calculates the first noise piece
        '      then copies it into the overall stimulus buffer.
        '    Then, in a loop, it calculates another noise piece, copies it into a temporary
        '           buffer for shifting, and then shifts it into the stimulus buffer.

        Dim NoOfSigPts As Integer = Int(SamplingRate * sig_dur_total)       ' all sounds and ISI's
        Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * SamplingRate)             'sounds only  (280 points if SR=16kHz and SIG_DUR=17.5 ms)
        Dim NoOfSigTonePts_PlusISI As Integer = Int(SamplingRate * (TFS1.sig_dur_TFS1 + InnerISI))    ' sound and ISI
        Dim NoOfISIsPts As Integer = Int(SamplingRate * InnerISI)    '(80 points if SR=16kHz and ISI=5 ms)

        Dim Stimulus() As Double
        Dim SignalForShifting() As Double
        Dim FinalSignal() As Double

        ReDim Stimulus(NoOfSigTonePts)
        ReDim SignalForShifting(NoOfSigTonePts_PlusISI)
        ReDim FinalSignal(NoOfSigPts)


        Dim NoiseGeneration As New TFS1_NoiseGeneration

        Stimulus = NoiseGeneration.C_Noise(SamplingRate, FundamentalFrequency, 0, sig_dur, BandwidthType, Bandwidth)


        For i = 1 To NoOfSigTonePts
            FinalSignal(i) = Stimulus(i)     ' first signal starts at i=1
        Next


        '!***************************************** Signals 2,3,4

        For j = 1 To 3
            ' A new zero-shift noise piece for each of pieces two to four.
            Stimulus = NoiseGeneration.C_Noise(SamplingRate, FundamentalFrequency, 0, sig_dur, BandwidthType, Bandwidth)

            For i = 1 To NoOfSigTonePts

                SignalForShifting(i + NoOfISIsPts) = Stimulus(i)
            Next

            For i = j To NoOfSigTonePts_PlusISI              '   shift ISI + SIGNAL


                FinalSignal(NoOfSigTonePts + i + (j - 1) * NoOfSigTonePts_PlusISI - 1) = SignalForShifting(i)

            Next

        Next

        MakeNoneSIStimulus_NOISE = FinalSignal

    End Function


    ''' <summary>
    ''' Builds one trial and writes it to the wave file that the playing methods load: target and
    ''' non-target intervals in SignalInterval order, isi apart, optionally added into a noise
    ''' background with a second channel for the other ear.
    ''' </summary>
    Public Sub OLEK()

        Dim i As Integer
        Dim NoiseGeneration As New TFS1_NoiseGeneration

        ' The noisy buffer is 0.6 s longer than the two intervals plus the gap, leaving 0.3 s of
        ' noise before the first interval and about 0.3 s after the second.
        Dim NoOfSampPointsToSave As Integer = Int(SamplingRate * (2 * sig_dur_total + isi + 0.6))
        Dim FullStimulusWithTheNoise() As Double
        Dim FullStimulusWithTheNoise1() As Double

        ReDim FullStimulusWithTheNoise1(0 To NoOfSampPointsToSave)
        ReDim FullStimulusWithTheNoise(0 To NoOfSampPointsToSave)

        ' Span of both intervals and the gap between them; NoOfSampPointsToSave above is a
        ' different, longer length.
        Dim NoOfSampPoints As Integer = Int(SamplingRate * (2 * sig_dur_total + isi))     '                       DO NOT CONFUSE*****
        ' The second interval starts this many samples in, that is one interval plus isi after the
        ' start.
        Dim NoOfSampPointsForShifting As Integer = Int(SamplingRate * (sig_dur_total + isi))


        Dim TwogetherSignals() As Double

        ' Two spare samples beyond NoOfSampPoints leave room for the second interval's copy, which
        ' ends at NoOfSampPointsForShifting plus that interval's length minus one.
        ReDim TwogetherSignals(NoOfSampPoints + 2)

        ' Offset of the two intervals inside the noise: 0.3 s, so 4800 samples at 16 kHz.
        Dim ISIPoints As Integer = Int(0.3 * SamplingRate)


        '              SINGLE OR TWO PIECE GENERATION

        Dim ThisSignal() As Double


        ' Target first: the deviated interval fills the start and the plain interval follows after
        ' isi.
        If SignalInterval = 1 Then

            If InitialChoice.AMexperiment = True Then
                ' AM runs take both intervals from ExtraFunctions; other runs pick tones ("S"/"F")
                ' or noise from SignalType.
                ThisSignal = ExtraFunctions.Make_AM_SIStimulus(FrequencyDeviation)
            Else
                If InitialChoice.SignalType.ToUpper = "S" Or InitialChoice.SignalType.ToUpper = "F" Then
                    ThisSignal = MakeSIStimulus(FrequencyDeviation)
                Else
                    ThisSignal = MakeSIStimulus_NOISE(SamplingRate, FundamentalFrequency, FrequencyDeviation, sig_dur, InitialChoice.BandwidthType, InitialChoice.Bandwidth)
                End If
            End If
            ' Signal_RMS is taken from the target interval alone and later passed to the other-ear
            ' noise setup.
            Signal_RMS = ExtraFunctions.RMS(ThisSignal)

            ' Copying starts at 1, so sample 0 of the interval is not carried over.
            For i = 1 To ThisSignal.Length - 1
                TwogetherSignals(i) = ThisSignal(i)
            Next

            If InitialChoice.AMexperiment = True Then
                NonIntervalSignal = ExtraFunctions.Make_AM_NoneSIStimulus(FrequencyDeviation)
            ElseIf InitialChoice.SignalType.ToUpper = "S" Or InitialChoice.SignalType.ToUpper = "F" Then
                NonIntervalSignal = MakeNoneSIStimulus(0)
            Else
                NonIntervalSignal = MakeNoneSIStimulus_NOISE(SamplingRate, FundamentalFrequency, 0, sig_dur, InitialChoice.BandwidthType, InitialChoice.Bandwidth)
            End If


            ' The second interval is copied in full from its index 0, starting at
            ' NoOfSampPointsForShifting.
            For i = NoOfSampPointsForShifting To NoOfSampPointsForShifting + NonIntervalSignal.Length - 1
                TwogetherSignals(i) = NonIntervalSignal(i - NoOfSampPointsForShifting)
            Next

        Else


            ' Target second: the plain interval goes first and the deviated one starts after isi.
            If InitialChoice.AMexperiment = True Then
                NonIntervalSignal = ExtraFunctions.Make_AM_NoneSIStimulus(0)
            ElseIf InitialChoice.SignalType.ToUpper = "S" Or InitialChoice.SignalType.ToUpper = "F" Then
                NonIntervalSignal = MakeNoneSIStimulus(0)
            Else
                NonIntervalSignal = MakeNoneSIStimulus_NOISE(SamplingRate, FundamentalFrequency, 0, sig_dur, InitialChoice.BandwidthType, InitialChoice.Bandwidth)
            End If


            For i = 1 To NonIntervalSignal.Length - 1
                TwogetherSignals(i) = NonIntervalSignal(i)
            Next

            If InitialChoice.AMexperiment = True Then
                ThisSignal = ExtraFunctions.Make_AM_SIStimulus(FrequencyDeviation)
            ElseIf InitialChoice.SignalType.ToUpper = "S" Or InitialChoice.SignalType.ToUpper = "F" Then
                ThisSignal = MakeSIStimulus(FrequencyDeviation)
            Else
                ThisSignal = MakeSIStimulus_NOISE(SamplingRate, FundamentalFrequency, FrequencyDeviation, sig_dur, InitialChoice.BandwidthType, InitialChoice.Bandwidth)
            End If

            ' As in the other order, the RMS comes from the target interval.
            Signal_RMS = ExtraFunctions.RMS(ThisSignal)

            For i = NoOfSampPointsForShifting To NoOfSampPointsForShifting + ThisSignal.Length - 1
                TwogetherSignals(i) = ThisSignal(i - NoOfSampPointsForShifting)
            Next

        End If


        ' Any NoiseType other than "NONE" puts the trial inside a noise background; "NONE" sends
        ' the bare intervals to both channels.
        If NoiseType <> "NONE" Then
            ' A random window of the noise loaded in ResponseBox_Load, NoOfSampPointsToSave
            ' samples long, so each trial hears a different stretch.
            FullStimulusWithTheNoise = GetPlayedNoise()
            ' The window is scaled to the noise RMS target before the intervals are added, so the
            ' intervals' own levels stay as generated.
            ExtraFunctions.Normalize_RMS(FullStimulusWithTheNoise, InitialChoice.UZero * 10 ^ ((NoiseLevelPer1kERB - NoiseConstant) / 20.0))

            ' The intervals are added, not copied, starting 0.3 s into the noise.
            For i = ISIPoints To ISIPoints + TwogetherSignals.Length - 1
                FullStimulusWithTheNoise(i) = FullStimulusWithTheNoise(i) + TwogetherSignals(i - ISIPoints)
            Next
            ' Ramps are applied to the whole noisy buffer, so the noise fades in and out around
            ' the trial.
            ExtraFunctions.Hanning(SamplingRate, FullStimulusWithTheNoise, TFS1.TFS1Ramps)

            ' With masking in the other ear, that channel gets ramped pink noise; otherwise it
            ' gets silence of the same length.
            If MaskingInOtherEar = True Then
                FullStimulusWithTheNoise1 = NoiseGeneration.GeneratePinkNoise(NoOfSampPointsToSave)
                FullStimulusWithTheNoise1 = ExtraFunctions.Hanning(SamplingRate, FullStimulusWithTheNoise1, TFS1.TFS1Ramps) ' ramps

                ' psd receives the pink noise, a length of 65536 and the target interval's
                ' Signal_RMS, so Signal_RMS has to be set earlier in this method.
                NoiseGeneration.psd(FullStimulusWithTheNoise1, 65536, Signal_RMS)
            Else
                ' Index 0 is already zero from the ReDim, so the whole channel is silent.
                For i = 1 To NoOfSampPointsToSave
                    FullStimulusWithTheNoise1(i) = 0.0
                Next
            End If


            ' For ear "L" or "l" the stimulus is the first channel argument and the other-ear
            ' noise the second; any other ear value swaps them. Only resolutions 16 and 24 write a
            ' file.
            If InitialChoice.SoundCardResolution = 16 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalToWaveFile(FullStimulusWithTheNoise, FullStimulusWithTheNoise1, "#.wav", SamplingRate, "B")
                Else
                    ExtraFunctions.SaveSignalToWaveFile(FullStimulusWithTheNoise1, FullStimulusWithTheNoise, "#.wav", SamplingRate, "B")
                End If
            End If

            ' The 24-bit writer takes the same channel order, with no mode argument.
            If InitialChoice.SoundCardResolution = 24 Then

                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(FullStimulusWithTheNoise, FullStimulusWithTheNoise1, "#.wav", SamplingRate)
                Else
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(FullStimulusWithTheNoise1, FullStimulusWithTheNoise, "#.wav", SamplingRate)
                End If
            End If


        Else
            ' if NOISE not used

            If InitialChoice.SoundCardResolution = 16 Then
                ' Without noise both channels carry the same two intervals and no 0.3 s lead is
                ' added.
                ExtraFunctions.SaveSignalToWaveFile(TwogetherSignals, TwogetherSignals, "#.wav", SamplingRate, "B")
            End If

            If InitialChoice.SoundCardResolution = 24 Then
                ExtraFunctions.SaveSignalTo24BIT_WaveFile(TwogetherSignals, TwogetherSignals, "#.wav", SamplingRate)
            End If

        End If ' NoiseType <> "NONE" Then

        ' In the no-noise path this still reports the size of the zero-filled noise buffer
        ' allocated above.
        LengthOfTheSignal = FullStimulusWithTheNoise.Length - 1

    End Sub


    ''' <summary>
    ''' Plays one unscored trial at the current deviation: builds and plays the stimulus, lights the
    ''' buttons in step with the two intervals, records the trial in TFS1, then enables the buttons;
    ''' the answer arrives later through the button or keypad handlers.
    ''' </summary>
    Public Sub Five_initial_trials()

        Dim CurrentPosition As Integer
        Dim BufferDesc As BufferDescription

        Dim AudioFileName As String = "#.wav"

        ' The wave file is opened by a relative name, so the working directory must be the
        ' application root both when OLEK writes it and when the buffer loads it.
        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)

        ExperimentType = 0

        ' Rnd returns a value in [0, 1), so 2·Rnd()+1 truncates to 1 or 2 with equal chance.
        SignalInterval = Int(2 * Rnd() + 1)

        Response = 0

        ' Bytes per stereo frame: 4 for 16-bit and 6 for 24-bit; the position windows below
        ' multiply it by sample rate and seconds to get byte offsets.
        Dim BytesPerFrame As Integer = CInt(Int(2 * InitialChoice.SoundCardResolution / 8))


        ' Select and initialize the SOUND CARD 
        '********************************
        OLEK()


        ' OLEK has already written the file above, so the buffer created next loads this trial's
        ' stimulus.
        SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
        BufferDesc = New BufferDescription
        BufferDesc.ControlPositionNotify = True
        BufferDesc.CanGetCurrentPosition = True
        ' A static, hardware-located buffer is asked for; the whole file is loaded into it at
        ' creation.
        BufferDesc.StaticBuffer = True
        BufferDesc.LocateInSoftware = False
        BufferDesc.StickyFocus = True
        BufferDesc.GlobalFocus = True
        BufferDesc.ControlPan = True

        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
        'Make the SECONDARY SOUND BUFFER


        SignalBuffer = New SecondaryBuffer(AudioFileName, BufferDesc, SoundDevice)
        ' The play cursor is moved a byte in before Play; the trial methods use 1 here and 5
        ' elsewhere.
        SignalBuffer.SetCurrentPosition(1)

        ' Start playing the sound buffer
        If Not SignalBuffer Is Nothing Then
            ' Flags Default plays the buffer once without looping, so the polling below ends when
            ' playback reaches the end.
            SignalBuffer.Play(0, BufferPlayFlags.Default)
        End If


        ' The UI thread busy-polls the write position, so nothing else on this form runs until
        ' playback finishes; BreakButton is disabled meanwhile.
        While SignalBuffer.Status.Playing
            BreakButton.Enabled = False

            ' Adding 1 lets a position of 0 at the very start pass the "> 0" test, so button 1
            ' lights from the first moment.
            CurrentPosition = SignalBuffer.WritePosition + 1
            ' Button 1 is blue until the position passes one interval plus 0.15 s; at 16 kHz,
            ' 16-bit and sig_dur_total 0.085 s that is 4·16000·0.235 = 15040 bytes.
            While CurrentPosition < (BytesPerFrame * SamplingRate * (sig_dur_total + 0.15)) And CurrentPosition > 0
                CurrentPosition = SignalBuffer.WritePosition + 1
                ResponseButton1.Visible = True
                ResponseButton1.BackColor = Color.Blue
                ResponseButton1.Refresh()
                ResponseButton2.Visible = True
                ResponseButton2.BackColor = Color.LightGray
                ResponseButton2.Refresh()
                Me.Refresh()

            End While

            ' Both buttons grey between one interval plus 0.05 s and isi plus one interval plus
            ' 0.05 s; with isi 0.5 s in the example above, 8640 to 40640 bytes.
            CurrentPosition = (SignalBuffer.WritePosition)
            Do While CurrentPosition >= BytesPerFrame * SamplingRate * (sig_dur_total + 0.05) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total + 0.05))

                CurrentPosition = SignalBuffer.WritePosition
                ResponseButton1.BackColor = Color.LightGray
                ResponseButton1.Refresh()
                ResponseButton2.Visible = True
                ResponseButton2.BackColor = Color.LightGray
                ResponseButton2.Refresh()
                Me.Refresh()
            Loop

            CurrentPosition = SignalBuffer.WritePosition
            ' Button 2 is blue from isi plus one interval to isi plus two intervals, 37440 to
            ' 42880 bytes in the same example.
            Do While CurrentPosition >= ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total)) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + 2 * sig_dur_total))

                CurrentPosition = (SignalBuffer.WritePosition)
                ResponseButton1.BackColor = Color.LightGray
                ResponseButton1.Refresh()
                ResponseButton2.Visible = True
                ResponseButton2.BackColor = Color.Blue
                ResponseButton2.Refresh()
                Me.Refresh()
            Loop

            CurrentPosition = SignalBuffer.WritePosition
            ' Spins until the position reaches the buffer size or returns to 0, which is taken as
            ' the end of playback before Stop.
            Do While (CurrentPosition < SignalBuffer.Caps.BufferBytes And CurrentPosition <> 0)
                CurrentPosition = SignalBuffer.WritePosition
            Loop
            SignalBuffer.Stop()
        End While

        Application.DoEvents()
        BreakButton.Enabled = True

        ' Each trial disposes its buffer; the next trial makes a new one from the rewritten file.
        SignalBuffer.Dispose()

        QuestionTextBox.Visible = False

        ResponseButton1.Visible = True
        ResponseButton1.BackColor = Color.LightGray
        ResponseButton1.Refresh()
        ResponseButton2.Visible = True
        ResponseButton2.BackColor = Color.LightGray
        ResponseButton2.Refresh()

        ResponseButton1.Enabled = False
        ResponseButton2.Enabled = False

        Application.DoEvents()

        ' Initial trials also count as trials, so TFS1.TrialNumber is 2 after both, which the
        ' answer handlers use to skip analysing the second initial answer.
        TFS1.TrialNumber = TFS1.TrialNumber + 1

        ' The deviation played is stored under this trial number; DEV1 for the trial is filled
        ' only when ResponseAnalysis scores it.
        TFS1.DEV(TFS1.TrialNumber) = FrequencyDeviation

        KeyboardActive = True


        ' Clicking KeyBoardButton runs KeyBoardButton_Click, which turns NumLock on if it is off,
        ' and focusing it routes the next keypad key to KeyBoardButton_KeyDown.
        If KeyboardButtonPressed = True Then
            KeyBoardButton.Select()
            KeyBoardButton.PerformClick()
            KeyBoardButton.Focus()
            KeyBoardButton.PerformClick()

        End If


        QuestionTextBox.Visible = True

        ResponseButton1.Enabled = False
        ResponseButton2.Enabled = False
        Application.DoEvents()

        ResponseButton1.Visible = True
        ResponseButton2.Visible = True
        ResponseButton1.Enabled = True
        ResponseButton2.Enabled = True

        ' Initial answers never count toward the two-correct rule.
        NumberOfCorrectAnswers = 0

    End Sub ' Five_initial_trials

    ''' <summary>
    ''' Picks the step ratio from the turnpoint count: 1.25³ = 1.953125 before the first turnpoint,
    ''' 1.5625 after it, and 1.25 from the second turnpoint on.
    ''' </summary>
    Public Sub TurnpointSetting()

        If TurnpointNumber < 1 Then
            StepStep = SmallStep * SmallStep * SmallStep
        ElseIf TurnpointNumber >= 1 And TurnpointNumber < 2 Then
            StepStep = BigStep
        Else
            StepStep = SmallStep
        End If
    End Sub

    ''' <summary>
    ''' Returns NoOfSampPointsToSave + 1 samples copied from a random start in the loaded noise;
    ''' index 0 stays zero.
    ''' </summary>
    Private Function GetPlayedNoise() As Double()

        Dim NoOfSampPointsToSave As Integer = Int(SamplingRate * (2 * sig_dur_total + isi + 0.6))
        Dim PlayedNoise() As Double

        ReDim PlayedNoise(NoOfSampPointsToSave)

        ' The start is drawn from 0 up to the noise length minus the window minus 100, so
        ' WhichNoise + NoOfSampPointsToSave stays inside Noise.
        Dim WhichNoise As Integer = CInt(Int(Rnd() * (NumberOfNoiseSamples - NoOfSampPointsToSave - 100)))

        For i = 1 To NoOfSampPointsToSave
            PlayedNoise(i) = Noise(WhichNoise + i)

        Next

        GetPlayedNoise = PlayedNoise
    End Function 'getplayednoise   

    ''' <summary>
    ''' Reveals the TFS1 marker box for the turnpoint just reached, 1 to 8; other counts show
    ''' nothing and earlier boxes stay as they are.
    ''' </summary>
    Private Sub GreenSlider()

        If TurnpointNumber = 1 Then
            TFS1.X1TextBox.Visible = True
            TFS1.X1TextBox.Refresh()

        End If
        If TurnpointNumber = 2 Then
            TFS1.X2TextBox.Visible = True
            TFS1.X2TextBox.Refresh()

        End If
        If TurnpointNumber = 3 Then
            TFS1.X3TextBox.Visible = True
            TFS1.X3TextBox.Refresh()

        End If
        If TurnpointNumber = 4 Then
            TFS1.X4TextBox.Visible = True
            TFS1.X4TextBox.Refresh()
        End If

        If TurnpointNumber = 5 Then
            TFS1.X5TextBox.Visible = True
            TFS1.X5TextBox.Refresh()

        End If

        If TurnpointNumber = 6 Then
            TFS1.X6TextBox.Visible = True
            TFS1.X6TextBox.Refresh()

        End If

        If TurnpointNumber = 7 Then

            TFS1.X7TextBox.Visible = True
            TFS1.X7TextBox.Refresh()
        End If

        If TurnpointNumber = 8 Then
            TFS1.X8TextBox.Visible = True
            TFS1.X8TextBox.Refresh()

        End If
        Me.Refresh()

    End Sub 'GreenSlider
    ''' <summary>
    ''' Hides all eight turnpoint markers, used when the run is broken off.
    ''' </summary>
    Public Sub GreenSliderOff()

        TFS1.X1TextBox.Visible = False
        TFS1.X2TextBox.Visible = False
        TFS1.X3TextBox.Visible = False
        TFS1.X4TextBox.Visible = False
        TFS1.X5TextBox.Visible = False
        TFS1.X6TextBox.Visible = False
        TFS1.X7TextBox.Visible = False
        TFS1.X8TextBox.Visible = False

    End Sub 'GreenSliderOff



    ''' <summary>
    ''' Runs the fixed-deviation phase: scores the previous answer, then either plays another trial
    ''' at the deviation ceiling or, after TotalTrialNumberType2 trials, shows the results.
    ''' </summary>
    Public Sub MainExperimentType2(ByVal Response As Integer)

        Dim BytesPerFrame As Integer
        ExperimentType = 2

        Dim AudioFileName As String
        BytesPerFrame = CInt(Int(2 * InitialChoice.SoundCardResolution / 8))
        TFS1.OverTextBox.Visible = True
        Me.SelectNextControl(BreakButton, True, True, True, True)
        ' The first call is triggered by an answer to an adaptive trial, when TrialNumberType2 is
        ' still 0, so that answer is not counted here.
        If TFS1.TrialNumberType2 > 0 Then

            If Response = SignalInterval Then
                Answer = "Correct"
                TFS1.CorrectResponcesType2 = TFS1.CorrectResponcesType2 + 1
                FeedbackTextBox.Refresh()

            End If
        End If
        Dim CurrentPosition As Integer

        ' TrialNumberType2 is raised after each played trial, so exactly TotalTrialNumberType2
        ' trials are played before the results.
        If TFS1.TrialNumberType2 < TFS1.TotalTrialNumberType2 Then

            AudioFileName = "#.wav"
            SignalInterval = Int(2 * Rnd() + 1)
            ' Select and initialize the SOUND CARD 
            '********************************

            If InitialChoice.TFS1PracticeButtonPressed = True Then

                ' The deviation is held at the ceiling ResponseAnalysis clamps to:
                ' 0.8·CentreFrequency in practice mode, otherwise 0.5·FundamentalFrequency, e.g.
                ' 100 Hz for a 200 Hz fundamental.
                FrequencyDeviation = 0.8 * CentreFrequency
            Else
                FrequencyDeviation = 0.5 * FundamentalFrequency
            End If


            ' Playback follows the same sequence as Five_initial_trials: write the file, load a
            ' buffer, play and poll.
            OLEK()

            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            Dim BufferDesc As New BufferDescription
            BufferDesc.ControlPositionNotify = True
            BufferDesc.CanGetCurrentPosition = True
            BufferDesc.LocateInSoftware = False
            BufferDesc.StickyFocus = True
            BufferDesc.GlobalFocus = True
            BufferDesc.ControlPan = True


            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            'Make the SECONDARY SOUND BUFFER
            SignalBuffer = New SecondaryBuffer(AudioFileName, BufferDesc, SoundDevice)
            SignalBuffer.SetCurrentPosition(5)

            ' This clears the Response parameter, not the form's Response field.
            Response = 0
            If Not SignalBuffer Is Nothing Then
                SignalBuffer.Play(0, BufferPlayFlags.Default)
            End If

            ' The position windows and button colours match those in Five_initial_trials.
            While SignalBuffer.Status.Playing
                BreakButton.Enabled = False
                Me.SelectNextControl(BreakButton, True, True, True, True)
                BreakButton.Enabled = False

                CurrentPosition = (SignalBuffer.WritePosition) + 1
                Do While CurrentPosition < (BytesPerFrame * SamplingRate * (sig_dur_total + 0.15)) And CurrentPosition > 0

                    CurrentPosition = (SignalBuffer.WritePosition) + 1
                    ResponseButton1.Visible = True
                    ResponseButton1.BackColor = Color.Blue
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.LightGray
                    ResponseButton2.Refresh()
                    Me.Refresh()
                Loop

                CurrentPosition = (SignalBuffer.WritePosition)
                Do While CurrentPosition >= BytesPerFrame * SamplingRate * (sig_dur_total + 0.05) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total + 0.05))

                    CurrentPosition = (SignalBuffer.WritePosition)
                    ResponseButton1.BackColor = Color.LightGray
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.LightGray
                    ResponseButton2.Refresh()
                    Me.Refresh()
                Loop

                CurrentPosition = (SignalBuffer.WritePosition)
                Do While CurrentPosition >= ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total)) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + 2 * sig_dur_total))

                    CurrentPosition = (SignalBuffer.WritePosition)
                    ResponseButton1.BackColor = Color.LightGray
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.Blue
                    ResponseButton2.Refresh()
                    Me.Refresh()
                Loop

                CurrentPosition = (SignalBuffer.WritePosition)
                ' Waits for the end of the buffer before stopping, as in the other trial methods.
                Do While (CurrentPosition < SignalBuffer.Caps.BufferBytes And CurrentPosition <> 0)

                    CurrentPosition = (SignalBuffer.WritePosition)
                Loop
                Console.WriteLine(SignalBuffer.WritePosition)

                SignalBuffer.Stop()
            End While
            SignalBuffer.Dispose()

            Application.DoEvents()
            BreakButton.Enabled = True

            ResponseButton1.BackColor = Color.LightGray
            ResponseButton1.Refresh()
            ResponseButton2.BackColor = Color.LightGray
            ResponseButton2.Refresh()


            Application.DoEvents()

            BreakButton.Enabled = True
            QuestionTextBox.Visible = True
            ResponseButton1.Visible = True
            ResponseButton2.Visible = True

            ResponseButton1.Enabled = False
            ResponseButton2.Enabled = False

            Application.DoEvents()

            ResponseButton1.Visible = True
            ResponseButton2.Visible = True

            ResponseButton1.Enabled = True
            ResponseButton2.Enabled = True

            ' Counted only after the stimulus has played.
            TFS1.TrialNumberType2 = TFS1.TrialNumberType2 + 1

            KeyboardActive = True
            FeedbackTextBox.Refresh()


            If KeyboardButtonPressed = True Then
                KeyBoardButton.Select()
                KeyBoardButton.PerformClick()
                KeyBoardButton.Focus()
                KeyBoardButton.PerformClick()

            End If

        Else

            ' Last trial answered: the buttons go, NumLock is switched off through the helper in
            ' the application root and the results form replaces this one.
            ResponseButton1.Visible = False
            ResponseButton2.Visible = False

            ResponseButton1.Enabled = False
            ResponseButton2.Enabled = False

            Dim fname = InitialChoice.ApplicationRootDir & "\numlock.exe"
            Process.Start(fname, "off")

            KeyboardActive = False
            KeyboardButtonPressed = False
            Dim Results As New TFS1FinalRes
            Me.Hide()
            Results.Show()

        End If
    End Sub ' MainExperimentType2

    ''' <summary>
    ''' Plays one scored adaptive trial at the current FrequencyDeviation while fewer than eight
    ''' turnpoints exist, otherwise ends the run and shows the results.
    ''' </summary>
    Private Sub GenerateSignals()

        Dim CurrentPosition As Integer
        Dim AudioFileName As String

        ExperimentType = 1

        Dim BytesPerFrame As Integer = CInt(Int(2 * InitialChoice.SoundCardResolution / 8))


        ' TotalNofTurnpoints is 8, so the run stops after the eighth turnpoint.
        If TurnpointNumber < TotalNofTurnpoints Then

            QuestionTextBox.Visible = False
            BreakButton.Enabled = False


            AudioFileName = "#.wav"
            SignalInterval = Int(2 * Rnd() + 1)


            ' The trial number is raised before playback, so ResponseAnalysis scores the answer
            ' under the same number.
            TFS1.TrialNumber = TFS1.TrialNumber + 1

            TFS1.DEV(TFS1.TrialNumber) = FrequencyDeviation

            ' The logged DEV1 value for this trial is still unset, since ResponseAnalysis fills it
            ' only after the answer.
            Debug.WriteLine("")
            Debug.WriteLine("Just before signal is generated ....")
            Debug.WriteLine("FrequencyDeviation =" & FrequencyDeviation)
            Debug.WriteLine("Direction = " & Direction)
            Debug.WriteLine("K_Counter = " & K_Counter)

            Debug.WriteLine("TurnpointNumber = " & Convert.ToString(TurnpointNumber))
            Debug.WriteLine("NumberOfCorrectAnswers = " & NumberOfCorrectAnswers)

            Debug.WriteLine("TrialNumeber = " & TFS1.TrialNumber)
            Debug.WriteLine("DEV(TrialNumber) =" & TFS1.DEV(TFS1.TrialNumber))
            Debug.WriteLine("DEV1(TrialNumber) =" & TFS1.DEV1(TFS1.TrialNumber))

            Debug.WriteLine("")




            ' Builds this trial's stimulus with the current FrequencyDeviation and SignalInterval
            ' and writes the wave file loaded below.
            OLEK()


            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            Dim BufferDesc As New BufferDescription
            BufferDesc.ControlPositionNotify = True
            BufferDesc.CanGetCurrentPosition = True
            BufferDesc.LocateInSoftware = False
            BufferDesc.StickyFocus = True
            BufferDesc.GlobalFocus = True
            BufferDesc.ControlPan = True

            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            'Make the SECONDARY SOUND BUFFER

            SignalBuffer = New SecondaryBuffer(AudioFileName, BufferDesc, SoundDevice)
            ' Playback starts 5 bytes into the buffer.
            SignalBuffer.SetCurrentPosition(5)

            If Not SignalBuffer Is Nothing Then
                SignalBuffer.Play(0, BufferPlayFlags.Default)
            End If
            '++++++++++++++++++++++++++++++++++++++++++

            While SignalBuffer.Status.Playing
                BreakButton.Enabled = False
                Me.SelectNextControl(BreakButton, True, True, True, True)
                BreakButton.Enabled = False

                CurrentPosition = (SignalBuffer.WritePosition) + 1
                Do While CurrentPosition < (BytesPerFrame * SamplingRate * (sig_dur_total + 0.15)) And CurrentPosition > 0

                    CurrentPosition = (SignalBuffer.WritePosition) + 1

                    ResponseButton1.Visible = True
                    ResponseButton1.BackColor = Color.Blue
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.LightGray
                    ResponseButton2.Refresh()
                    Me.Refresh()

                Loop

                CurrentPosition = (SignalBuffer.WritePosition)
                Do While CurrentPosition >= BytesPerFrame * SamplingRate * (sig_dur_total + 0.05) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total + 0.05))

                    CurrentPosition = (SignalBuffer.WritePosition)
                    ResponseButton1.BackColor = Color.LightGray
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.LightGray
                    ResponseButton2.Refresh()
                    Me.Refresh()
                Loop

                CurrentPosition = (SignalBuffer.WritePosition)
                Do While CurrentPosition >= ((BytesPerFrame * SamplingRate) * (isi + sig_dur_total)) And CurrentPosition < ((BytesPerFrame * SamplingRate) * (isi + 2 * sig_dur_total))

                    CurrentPosition = (SignalBuffer.WritePosition)
                    ResponseButton1.BackColor = Color.LightGray
                    ResponseButton1.Refresh()
                    ResponseButton2.Visible = True
                    ResponseButton2.BackColor = Color.Blue
                    ResponseButton2.Refresh()
                    Me.Refresh()
                Loop
                CurrentPosition = (SignalBuffer.WritePosition)
                Do While (CurrentPosition < SignalBuffer.Caps.BufferBytes And CurrentPosition <> 0)

                    CurrentPosition = (SignalBuffer.WritePosition)
                Loop ' While CurrentPosition < SignalBuffer.Caps.BufferBytes
                SignalBuffer.Stop()
            End While ' While SignalBuffer.Status.Playing
            ' The buffer is released before the answer is awaited; the next trial makes a new one.
            SignalBuffer.Dispose()
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
            '                        AFTER THE SIGNALS HAVE BEEN PRESENTED
            '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++


            Application.DoEvents()
            ' BreakButton is enabled again only after playback, so a run cannot be broken off
            ' mid-stimulus.
            BreakButton.Enabled = True
            '--- --- --- --- ---  SET THE ANSWER TO ZERO      --- --- --- --- --- --- --- --- ---
            Response = 0


            BreakButton.Enabled = True
            ResponseButton1.BackColor = Color.LightGray
            ResponseButton1.Refresh()
            ResponseButton2.BackColor = Color.LightGray
            ResponseButton2.Refresh()


            Application.DoEvents()

            BreakButton.Enabled = True
            QuestionTextBox.Visible = True
            ResponseButton1.Visible = True
            ResponseButton2.Visible = True

            ResponseButton1.Enabled = False
            ResponseButton2.Enabled = False

            Application.DoEvents()

            ResponseButton1.Visible = True
            ResponseButton2.Visible = True

            ResponseButton1.Enabled = True
            ResponseButton2.Enabled = True


            ' Arms the keypad handler for exactly one answer.
            KeyboardActive = True

            If KeyboardButtonPressed = True Then
                KeyBoardButton.Select()
                KeyBoardButton.PerformClick()
                KeyBoardButton.Focus()
                KeyBoardButton.PerformClick()

            End If
        Else

            ' After the eighth turnpoint no stimulus is played; the run closes the same way as
            ' MainExperimentType2 does.
            QuestionTextBox.Visible = False
            ResponseButton1.Visible = False
            ResponseButton2.Visible = False

            Dim fname = InitialChoice.ApplicationRootDir & "\numlock.exe"
            Process.Start(fname, "off")

            KeyboardActive = False
            KeyboardButtonPressed = False
            Dim Results As New TFS1FinalRes
            Me.Hide()
            Results.Show()

        End If


    End Sub ' 'GenerateSignals

    ''' <summary>
    ''' Scores an answer against SignalInterval, writes 1 or 0 into TFS1.DEV1 for the current trial,
    ''' and moves FrequencyDeviation by the staircase rule, recording a turnpoint whenever the
    ''' direction reverses.
    ''' </summary>
    Public Sub ResponseAnalysis(ByVal Response As Integer)

        Me.SelectNextControl(BreakButton, True, True, True, True)

        FeedbackTextBox.Visible = False

        If TurnpointNumber < TotalNofTurnpoints Then


            ' This test and the wrong-answer test below are separate Ifs, but only one can hold
            ' for a given answer.
            If Response = SignalInterval Then        'Response Correct

                Answer = "Correct"
                TFS1.DEV1(TFS1.TrialNumber) = 1.0
                NumberOfCorrectAnswers = NumberOfCorrectAnswers + 1
                ' Nothing moves until two correct answers in a row; a single correct answer only
                ' raises the count.
                If NumberOfCorrectAnswers = 2 Then

                    ' Two correct after moving up is a reversal: the turnpoint is recorded at the
                    ' deviation just played, before it is reduced.
                    If Direction = "up" Then

                        TurnpointNumber = TurnpointNumber + 1
                        ' Turnpoint markers stop once the run has been switched toward the
                        ' fixed-deviation phase.
                        If ExtraCounter < 1 Then
                            GreenSlider()
                        End If
                        TFS1.Turnpoints(TurnpointNumber) = FrequencyDeviation
                        Debug.WriteLine("Turnpoint no. " & Convert.ToString(TurnpointNumber) & " = " & Convert.ToString(TFS1.Turnpoints(TurnpointNumber)))
                        Direction = "down"

                        NumberOfCorrectAnswers = 0
                        TurnpointSetting()

                        ' TurnpointSetting runs after the count rises, so the step right after
                        ' turnpoint 1 is 1.5625: 8.0 becomes 6.4 after turnpoint 2 with 1.25.
                        FrequencyDeviation = FrequencyDeviation / StepStep '    BigStep

                    Else ' Direction = "down"

                        ' First descent or a continued descent: with 0 turnpoints and a start of
                        ' 10 Hz, 10 / 1.953125 = 5.12.
                        TurnpointSetting()
                        FrequencyDeviation = FrequencyDeviation / StepStep '    SmallStep

                        NumberOfCorrectAnswers = 0
                        Direction = "down"

                    End If
                End If

            End If

            ' A wrong answer always resets the correct-answer count and moves the deviation up.
            If Response <> SignalInterval Then      'Response Incorrect

                Answer = "Incorrect"
                TFS1.DEV1(TFS1.TrialNumber) = 0.0

                ' A wrong answer while moving down is a reversal; an initial Direction of "" does
                ' not count as one.
                If Direction = "down" Then
                    TurnpointNumber = TurnpointNumber + 1
                    TFS1.Turnpoints(TurnpointNumber) = FrequencyDeviation
                    Debug.WriteLine("Turnpoint no. " & Convert.ToString(TurnpointNumber) & " = " & Convert.ToString(TFS1.Turnpoints(TurnpointNumber)))
                    If ExtraCounter < 1 Then
                        GreenSlider()
                    End If
                    NumberOfCorrectAnswers = 0


                End If

                NumberOfCorrectAnswers = 0

                Direction = "up"


                TurnpointSetting()

                ' Continuing the example: a wrong answer at 5.12 records turnpoint 1, and
                ' 5.12·1.5625 = 8.0.
                FrequencyDeviation = FrequencyDeviation * StepStep

                PreviousAnswer = Answer
            End If

            ' The deviation is capped after every scored answer: at 0.8·CentreFrequency in
            ' practice mode, otherwise 0.5·FundamentalFrequency.
            If InitialChoice.TFS1PracticeButtonPressed = True Then
                If FrequencyDeviation > 0.8 * CentreFrequency Then
                    TFS1.OverloadLight()
                    FrequencyDeviation = 0.8 * CentreFrequency
                    ' The test is always true, so every clamp counts; the second clamp
                    ' (MaxNoTurnPointCounter is 2) raises ExtraCounter.
                    If TurnpointNumber = 0 Or True Then

                        NoTurnPointCounter = NoTurnPointCounter + 1
                        If NoTurnPointCounter = MaxNoTurnPointCounter Then ExtraCounter = ExtraCounter + 1
                    End If

                    ' After two turnpoints a single clamp is enough; with ExtraCounter at 1 or
                    ' more, the handler that called this sends the run into MainExperimentType2
                    ' straight away.
                    If TurnpointNumber >= 2 Then
                        ExtraCounter = ExtraCounter + 1
                    End If
                End If
            Else
                ' Same capping rule as practice mode, against half the fundamental.
                If FrequencyDeviation > 0.5 * FundamentalFrequency Then
                    TFS1.OverloadLight()
                    FrequencyDeviation = 0.5 * FundamentalFrequency
                    If TurnpointNumber = 0 Or True Then

                        NoTurnPointCounter = NoTurnPointCounter + 1
                        If NoTurnPointCounter = MaxNoTurnPointCounter Then ExtraCounter = ExtraCounter + 1
                    End If

                    If TurnpointNumber >= 2 Then
                        ExtraCounter = ExtraCounter + 1
                    End If
                End If
            End If

        End If

    End Sub 'ResponseAnalysis()


    ''' <summary>
    ''' Breaks off the run: turns NumLock off, disables keyboard answers, hides this form and hands
    ''' control back to an enabled TFS1, marking its data as not yet saved.
    ''' </summary>
    Private Sub BreakButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BreakButton.Click


        Dim RunsLeft As Integer
        Dim fname = InitialChoice.ApplicationRootDir & "\numlock.exe"


        Process.Start(fname, "off")

        KeyboardActive = False
        KeyboardButtonPressed = False

        GreenSliderOff()

        TFS1.OverTextBox.Visible = False
        Me.Hide()
        TFS1.Visible = True
        TFS1.Enabled = True
        TFS1.TopMost = True

        TFS1.SuccesfulySaved = False

        If TFS1.MultiRunExperiment = True Then
            TFS1.SaveInputDataButton.Enabled = False
            TFS1.PracticingButtonTFS.Enabled = False
        End If

        ' Counts the current run as still to go: with 4 runs in total and RunNumber 2 the box
        ' reads "3 runs to go".
        RunsLeft = TFS1.TotalNumberOfRuns - TFS1.RunNumber + 1

        If TFS1.MultiRunExperiment = True Then
            If RunsLeft > 1 Then TFS1.RunNumberTextBox.Text = Convert.ToString(RunsLeft) & " runs to go"
            If RunsLeft = 1 Then TFS1.RunNumberTextBox.Text = Convert.ToString(RunsLeft) & " run to go"
        End If

        ' These menu items are turned back on once the run is broken off.
        TFS1.MaskingToolStripMenuItem2.Enabled = True
        TFS1.ABSTHToolStripMenuItem2.Enabled = True


    End Sub 'BreakButton_Click

    ''' <summary>
    ''' Decodes the noise resource into sample values: skips the first 44 bytes and reads 16-bit
    ''' signed little-endian pairs; "NONE" returns an all-zero array of NumberOfNoiseSamples + 1
    ''' values.
    ''' </summary>
    Public Function ReadNoiseFile(ByVal NoiseType As String) As Double()

        Dim NoiseFileBytes() As Byte
        Dim ListOfNoisePoints() As Double
        Dim j, i As Integer

        Dim NoiseValue As Double

        ' This buffer is replaced by the resource's own byte array; the result array fits
        ' NumberOfNoiseSamples + 1 samples, so the resource must hold no more than that after its
        ' header.
        ReDim NoiseFileBytes(0 To 2 * NumberOfNoiseSamples + 44)
        ReDim ListOfNoisePoints(0 To NumberOfNoiseSamples)

        If NoiseType <> "NONE" Then
            NoiseFileBytes = My.Resources.Resource1.TEN_SPL
            For i = 44 To NoiseFileBytes.Length - 1 Step 2
                ' Byte pair i, i+1 becomes sample (i − 44)/2, so bytes 44 and 45 give sample 0.
                j = (i - 44) / 2
                '  If we use unsigned integers, this will have to change.
                If NoiseFileBytes(i + 1) >= 128 Then
                    ' High bytes of 128 or more are negative in two's complement: 255 gives −1.
                    NoiseValue = (256 - NoiseFileBytes(i + 1)) * -1
                Else
                    NoiseValue = NoiseFileBytes(i + 1)
                End If

                ' Low byte 16 with high byte 255 gives 256·(−1) + 16 = −240.
                ListOfNoisePoints(j) = 256 * NoiseValue + NoiseFileBytes(i)
            Next
        Else
            For i = 44 To NoiseFileBytes.Length - 1 Step 2

                ListOfNoisePoints(j) = 0.0
            Next
        End If

        ReadNoiseFile = ListOfNoisePoints
    End Function

    ''' <summary>
    ''' Handles a click on button 1: scores it visibly against SignalInterval, then either starts
    ''' another initial trial or passes the answer on and plays the next scored or fixed-deviation
    ''' trial.
    ''' </summary>
    Private Sub ResponseButton1_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResponseButton1.Click

        Response = 1

        ResponseButton1.Enabled = False
        ResponseButton2.Enabled = False
        ' Counting down here decides below whether this was an initial trial.
        InitialPairs = InitialPairs - 1

        Dim ColorChangeDuration As Integer = 50

        QuestionTextBox.Visible = False

        ' Feedback is shown for every answer, initial ones included; the button flashes green
        ' three times when right and red when wrong.
        If SignalInterval = 1 Then
            FeedbackTextBox.Text = ""
            FeedbackTextBox.Show()
            FeedbackTextBox.Refresh()

            FeedbackTextBox.Text = "CORRECT"
            FeedbackTextBox.Refresh()

            For i = 1 To 3
                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton1.BackColor = Color.Lime
                ResponseButton1.Refresh()

                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton1.BackColor = Color.LightGray
                ResponseButton1.Refresh()

            Next i
        Else

            FeedbackTextBox.Text = ""
            FeedbackTextBox.Show()
            FeedbackTextBox.Refresh()

            FeedbackTextBox.Text = "INCORRECT"
            FeedbackTextBox.Refresh()


            For i = 1 To 3
                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton1.BackColor = Color.Red
                ResponseButton1.Refresh()

                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton1.BackColor = Color.LightGray
                ResponseButton1.Refresh()
            Next i
        End If
        ExtraFunctions.pause(10)
        ' While initial trials remain, the next one starts at once and nothing is analysed.
        If InitialPairs > 0 Then
            FeedbackTextBox.Visible = False
            Five_initial_trials()
        End If

        If InitialPairs <= 0 Then
            FeedbackTextBox.Visible = False


            ' With TrialNumber at 2 the answer is to the last initial trial, so it is not scored;
            ' TrialNumber rises with every played trial.
            If Response <> 0 Then
                If TFS1.TrialNumber <> 2 Then ResponseAnalysis(Response)
            End If

            ' The phase switch is checked after ResponseAnalysis, so a clamp on this answer
            ' already sends the next trial to MainExperimentType2.
            If ExtraCounter < 1 Then

                GenerateSignals()

            Else

                FeedbackTextBox.Visible = False
                MainExperimentType2(Response)

            End If
        End If
        Me.SelectNextControl(BreakButton, True, True, True, True)

    End Sub
    ''' <summary>
    ''' Same flow as the button 1 handler, for an answer of 2.
    ''' </summary>
    Private Sub ResponseButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ResponseButton2.Click
        Dim ColorChangeDuration As Integer = 50

        InitialPairs = InitialPairs - 1
        Response = 2

        ResponseButton1.Enabled = False
        ResponseButton2.Enabled = False
        QuestionTextBox.Visible = False
        ' The following steps mirror ResponseButton1_Click_1 with button 2's colours.
        ExtraFunctions.pause(1)

        If SignalInterval = 2 Then
            FeedbackTextBox.Text = ""
            FeedbackTextBox.Show()
            FeedbackTextBox.Refresh()

            FeedbackTextBox.Text = "CORRECT"
            FeedbackTextBox.Refresh()

            For i = 1 To 3

                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton2.BackColor = Color.Lime
                ResponseButton2.Refresh()

                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton2.BackColor = Color.LightGray
                ResponseButton2.Refresh()

            Next i
        Else
            FeedbackTextBox.Text = ""
            FeedbackTextBox.Show()
            FeedbackTextBox.Refresh()

            FeedbackTextBox.Text = "INCORRECT"
            FeedbackTextBox.Refresh()

            For i = 1 To 3
                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton2.BackColor = Color.Red
                ResponseButton2.Refresh()

                ExtraFunctions.pause(ColorChangeDuration)
                ResponseButton2.BackColor = Color.LightGray
                ResponseButton2.Refresh()

            Next i
        End If
        ResponseButton2.Refresh()
        ExtraFunctions.pause(10)

        ' Initial trials continue while InitialPairs stays above zero.
        If InitialPairs > 0 Then
            FeedbackTextBox.Visible = False
            Five_initial_trials()
        End If
        If InitialPairs <= 0 Then
            FeedbackTextBox.Visible = False

            If Response <> 0 Then
                If TFS1.TrialNumber <> 2 Then ResponseAnalysis(Response)
            End If

            If ExtraCounter < 1 Then
                GenerateSignals()
            Else
                FeedbackTextBox.Visible = False
                MainExperimentType2(Response)

            End If
        End If
        Me.SelectNextControl(BreakButton, True, True, True, True)
    End Sub


    ''' <summary>
    ''' Fills TFS1 with a fixed set of eight turnpoints and 21 trial records and shows the results
    ''' form without running the experiment; Turnpoints(1) is written twice and ends as 17.0.
    ''' </summary>
    Public Sub Great_cheet()

        TFS1.Visible = True

        TFS1.TopMost = True

        TFS1.Turnpoints(1) = 20.0
        TFS1.Turnpoints(2) = 60.0

        TFS1.Turnpoints(1) = 17.0
        TFS1.Turnpoints(3) = 40.0

        TFS1.Turnpoints(4) = 22.0
        TFS1.Turnpoints(5) = 18.0
        TFS1.Turnpoints(6) = 44.0
        TFS1.Turnpoints(7) = 18.0
        TFS1.Turnpoints(8) = 44.0

        ' The trial count is set to match the 21 DEV and DEV1 entries written below.
        TFS1.TrialNumber = 21

        TFS1.DEV(1) = 100.0
        TFS1.DEV(2) = 100.0
        TFS1.DEV(3) = 100.0
        TFS1.DEV(4) = 100.0
        TFS1.DEV(5) = 51.2
        TFS1.DEV(6) = 80.0
        TFS1.DEV(7) = 100.0
        TFS1.DEV(8) = 100.0
        TFS1.DEV(9) = 80.0
        TFS1.DEV(10) = 80.0
        TFS1.DEV(11) = 64.0
        TFS1.DEV(12) = 80.0
        TFS1.DEV(13) = 80.0
        TFS1.DEV(14) = 64.0
        TFS1.DEV(15) = 80.0
        TFS1.DEV(16) = 80.0
        TFS1.DEV(17) = 100.0
        TFS1.DEV(18) = 100.0
        TFS1.DEV(19) = 80.0
        TFS1.DEV(20) = 100.0
        TFS1.DEV(21) = 100.0

        TFS1.DEV1(1) = 0.0
        TFS1.DEV1(2) = 0.0
        TFS1.DEV1(3) = 1.0

        TFS1.DEV1(4) = 1.0
        TFS1.DEV1(5) = 0.0
        TFS1.DEV1(6) = 0.0
        TFS1.DEV1(7) = 1.0

        TFS1.DEV1(8) = 1.0
        TFS1.DEV1(9) = 1.0
        TFS1.DEV1(10) = 1.0
        TFS1.DEV1(11) = 0.0
        TFS1.DEV1(12) = 1.0
        TFS1.DEV1(13) = 1.0
        TFS1.DEV1(14) = 0.0
        TFS1.DEV1(15) = 1.0
        TFS1.DEV1(16) = 0.0
        TFS1.DEV1(17) = 1.0
        TFS1.DEV1(18) = 1.0
        TFS1.DEV1(19) = 0.0
        TFS1.DEV1(20) = 1.0
        TFS1.DEV1(21) = 1.0


        TFS1.TrialNumber = 21

        Direction = "down"
        TurnpointNumber = 8
        ExperimentType = 1
        Dim Results As New TFS1FinalRes
        Me.Hide()
        Results.Show()

    End Sub 'Great_cheet

    ''' <summary>
    ''' Keypad answering: NumPad1 and NumPad2 act as clicks on buttons 1 and 2, but only while
    ''' KeyboardActive is set after a trial's playback.
    ''' </summary>
    Private Sub KeyBoardButton_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles KeyBoardButton.KeyDown


        Dim fname As String
        Dim ColorChangeDuration As Integer
        Dim i As Integer

        If KeyboardActive = True Then
            ' Each key press while armed switches NumLock on if it is off, using the helper in the
            ' application root, so the keypad sends NumPad codes.
            If My.Computer.Keyboard.NumLock = False Then
                fname = InitialChoice.ApplicationRootDir & "\numlock.exe"
                System.Diagnostics.Process.Start(fname, "on")
            End If
            If (e.KeyCode = Keys.NumPad1) Then


                ' Disarmed first, so repeated key presses during feedback and the next playback
                ' are ignored until that trial re-arms it.
                KeyboardActive = False

                Response = 1

                ResponseButton1.Enabled = False
                ResponseButton2.Enabled = False
                InitialPairs = InitialPairs - 1
                ColorChangeDuration = 50

                QuestionTextBox.Visible = False

                If SignalInterval = 1 Then
                    FeedbackTextBox.Text = ""
                    FeedbackTextBox.Show()
                    FeedbackTextBox.Refresh()

                    FeedbackTextBox.Text = "CORRECT"
                    FeedbackTextBox.Refresh()

                    For i = 1 To 3
                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton1.BackColor = Color.Lime

                        ResponseButton1.Refresh()

                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton1.BackColor = Color.LightGray
                        ResponseButton1.Refresh()
                    Next i
                Else

                    FeedbackTextBox.Text = ""
                    FeedbackTextBox.Show()
                    FeedbackTextBox.Refresh()

                    FeedbackTextBox.Text = "INCORRECT"
                    FeedbackTextBox.Refresh()


                    For i = 1 To 3
                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton1.BackColor = Color.Red
                        ResponseButton1.Refresh()

                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton1.BackColor = Color.LightGray
                        ResponseButton1.Refresh()
                    Next i
                End If
                ExtraFunctions.pause(100)
                Application.DoEvents()
                ' From here the NumPad1 path repeats ResponseButton1_Click_1: another initial
                ' trial, or analysis and the next trial.
                If InitialPairs > 0 Then
                    FeedbackTextBox.Visible = False
                    Five_initial_trials()
                End If

                If InitialPairs <= 0 Then
                    FeedbackTextBox.Visible = False

                    If Response <> 0 Then
                        If TFS1.TrialNumber <> 2 Then ResponseAnalysis(Response)
                    End If

                    If ExtraCounter < 1 Then

                        GenerateSignals()

                    Else

                        FeedbackTextBox.Visible = False
                        MainExperimentType2(Response)

                    End If
                End If
            End If
            '
            If (e.KeyCode = Keys.NumPad2) Then


                ' The NumPad2 path mirrors ResponseButton2_Click_1; the key code is unchanged, so
                ' the NumPad1 block above does not run for this key.
                KeyboardActive = False
                ColorChangeDuration = 50

                InitialPairs = InitialPairs - 1
                Response = 2

                ResponseButton1.Enabled = False
                ResponseButton2.Enabled = False
                QuestionTextBox.Visible = False
                ExtraFunctions.pause(1)

                If SignalInterval = 2 Then
                    FeedbackTextBox.Text = ""
                    FeedbackTextBox.Show()
                    FeedbackTextBox.Refresh()

                    FeedbackTextBox.Text = "CORRECT"
                    FeedbackTextBox.Refresh()

                    For i = 1 To 3

                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton2.BackColor = Color.Lime
                        ResponseButton2.Refresh()

                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton2.BackColor = Color.LightGray
                        ResponseButton2.Refresh()

                    Next i
                Else
                    FeedbackTextBox.Text = ""
                    FeedbackTextBox.Show()
                    FeedbackTextBox.Refresh()

                    FeedbackTextBox.Text = "INCORRECT"
                    FeedbackTextBox.Refresh()

                    For i = 1 To 3
                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton2.BackColor = Color.Red
                        ResponseButton2.Refresh()

                        ExtraFunctions.pause(ColorChangeDuration)
                        ResponseButton2.BackColor = Color.LightGray
                        ResponseButton2.Refresh()

                    Next i
                End If
                ResponseButton2.Refresh()
                ExtraFunctions.pause(100)

                If InitialPairs > 0 Then
                    FeedbackTextBox.Visible = False
                    Five_initial_trials()
                End If
                If InitialPairs <= 0 Then
                    FeedbackTextBox.Visible = False

                    If Response <> 0 Then
                        If TFS1.TrialNumber <> 2 Then ResponseAnalysis(Response)
                    End If

                    If ExtraCounter < 1 Then
                        GenerateSignals()
                    Else
                        FeedbackTextBox.Visible = False
                        MainExperimentType2(Response)

                    End If
                End If

            End If
        End If
    End Sub

    ''' <summary>
    ''' Turns on keypad answering: only when NumLock is off does it run the helper, arm the keypad
    ''' and set KeyboardButtonPressed so later trials click this button again.
    ''' </summary>
    Private Sub KeyBoardButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KeyBoardButton.Click

        If My.Computer.Keyboard.NumLock = False Then

            Dim fname = InitialChoice.ApplicationRootDir & "\numlock.exe"
            System.Diagnostics.Process.Start(fname, "on")
            KeyboardActive = True
            KeyboardButtonPressed = True
        End If

    End Sub ' KeyBoardButton_Click
    ''' <summary>
    ''' Same shortcut as Great_cheet: loads fixed turnpoints and 21 trial records into TFS1 and
    ''' shows the results as an adaptive run.
    ''' </summary>
    Private Sub GCButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCButton1.Click

        TFS1.Visible = True

        TFS1.TopMost = True

        TFS1.Turnpoints(1) = 20.0
        TFS1.Turnpoints(2) = 60.0

        TFS1.Turnpoints(1) = 17.0
        TFS1.Turnpoints(3) = 40.0

        TFS1.Turnpoints(4) = 22.0
        TFS1.Turnpoints(5) = 18.0
        TFS1.Turnpoints(6) = 44.0
        TFS1.Turnpoints(7) = 18.0
        TFS1.Turnpoints(8) = 44.0

        TFS1.TrialNumber = 21

        TFS1.DEV(1) = 100.0
        TFS1.DEV(2) = 100.0
        TFS1.DEV(3) = 100.0
        TFS1.DEV(4) = 100.0
        TFS1.DEV(5) = 51.2
        TFS1.DEV(6) = 80.0
        TFS1.DEV(7) = 100.0
        TFS1.DEV(8) = 100.0
        TFS1.DEV(9) = 80.0
        TFS1.DEV(10) = 80.0
        TFS1.DEV(11) = 64.0
        TFS1.DEV(12) = 80.0
        TFS1.DEV(13) = 80.0
        TFS1.DEV(14) = 64.0
        TFS1.DEV(15) = 80.0
        TFS1.DEV(16) = 80.0
        TFS1.DEV(17) = 100.0
        TFS1.DEV(18) = 100.0
        TFS1.DEV(19) = 80.0
        TFS1.DEV(20) = 100.0
        TFS1.DEV(21) = 100.0

        TFS1.DEV1(1) = 0.0
        TFS1.DEV1(2) = 0.0
        TFS1.DEV1(3) = 1.0

        TFS1.DEV1(4) = 1.0
        TFS1.DEV1(5) = 0.0
        TFS1.DEV1(6) = 0.0
        TFS1.DEV1(7) = 1.0

        TFS1.DEV1(8) = 1.0
        TFS1.DEV1(9) = 1.0
        TFS1.DEV1(10) = 1.0
        TFS1.DEV1(11) = 0.0
        TFS1.DEV1(12) = 1.0
        TFS1.DEV1(13) = 1.0
        TFS1.DEV1(14) = 0.0
        TFS1.DEV1(15) = 1.0
        TFS1.DEV1(16) = 0.0
        TFS1.DEV1(17) = 1.0
        TFS1.DEV1(18) = 1.0
        TFS1.DEV1(19) = 0.0
        TFS1.DEV1(20) = 1.0
        TFS1.DEV1(21) = 1.0

        TFS1.TrialNumber = 21

        Direction = "down"
        TurnpointNumber = 8
        ExperimentType = 1
        Dim Results As New TFS1FinalRes
        Me.Hide()
        Results.Show()

    End Sub 'GCButton1_Click

    ''' <summary>
    ''' Jumps to type-2 results, copying the correct-answer count from
    ''' InitialChoice.CorectResposesType2_temp and hiding TFS1; the button is shown only with three
    ''' command-line arguments.
    ''' </summary>
    Private Sub GCButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GCButton2.Click

        ExperimentType = 2
        TFS1.CorrectResponcesType2 = InitialChoice.CorectResposesType2_temp

        TFS1.Enabled = True
        TFS1.Hide()


        Dim Results As New TFS1FinalRes
        Me.Hide()
        Results.Show()

    End Sub 'GCButton2_Click

End Class
