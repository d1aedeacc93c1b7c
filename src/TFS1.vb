''' <summary>
''' TFS1 test form. It holds the stimulus settings that ResponseBox copies when it is created and
''' the record of the current run, and starts a run, a practice run or the demo.
''' </summary>
Public Class TFS1

    Public FundamentalFrequency As Double = 200
    Public CentreFrequency As Double = 2200
    Public NoOfComponentsWithinPassband As Integer = 5
    Public NumberOfComponents As Integer = 20
    Public LowestComponentInPassband As Double
    ''' <summary>
    ''' dB SPL.
    ''' </summary>
    Public SignalLevel As Double = 30
    Public isi As Double = 0.5
    Public sig_dur_TFS1 As Double = 0.2
    Public InnerISI As Double = 0
    Public sig_dur_total As Double = 4 * sig_dur_TFS1 + 3 * InnerISI
    Public TFS1Ramps As Double = 0.02
    Public ComponentPhases As String = "R"
    ''' <summary>
    ''' "NONE" plays the signals without noise.
    ''' </summary>
    Public NoiseType As String = "TEN"
    Public NoiseLevelPer1kERB As Double = 10
    Public MaskingInOtherEar As Boolean = False
    Public PinkNoiseLevelBellow As Double = 10
    ''' <summary>
    ''' Half the fundamental, the cap that ResponseAnalysis applies.
    ''' </summary>
    Public StartingDeviation As Double = 100
    Public Signal_RMS As Double
    Public SamplingRate As Integer = InitialChoice.SamplingRate
    Public NumberOfCoefficients As Integer = 512

    ' The record of the run
    Public Const MaxTrials As Integer = 1000
    Public TrialNumber As Integer
    Public DEV(MaxTrials), DEV1(MaxTrials), Turnpoints(MaxTrials) As Double
    Public TrialNumberType2 As Integer
    Public TotalTrialNumberType2 As Integer = 40
    Public CorrectResponcesType2 As Integer
    Public SuccesfulySaved, MultiRunExperiment As Boolean
    Public RunNumber, TotalNumberOfRuns As Integer

    Public Sub TFS1PracticeMode()
        Me.Text = "TFS1 - practice"
    End Sub

    Public Sub TFS1NonPracticeMode()
        Me.Text = "TFS1"
    End Sub

    ''' <summary>
    ''' The light that the shift has reached its maximum.
    ''' </summary>
    Public Sub OverloadLight()
        Label6.Visible = True
        Label7.Visible = True
        Label6.Refresh()
        Label7.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the record and shows a new ResponseBox, whose Load runs the run.
    ''' </summary>
    Private Sub StartRun()
        TrialNumber = 0
        TrialNumberType2 = 0
        CorrectResponcesType2 = 0
        ReDim DEV(MaxTrials), DEV1(MaxTrials), Turnpoints(MaxTrials)
        sig_dur_total = 4 * sig_dur_TFS1 + 3 * InnerISI
        MaskingToolStripMenuItem2.Enabled = False
        ABSTHToolStripMenuItem2.Enabled = False

        Dim Box As New ResponseBox
        Box.Show()
    End Sub

    Private Sub StartButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartButton.Click
        InitialChoice.TFS1PracticeButtonPressed = False
        StartRun()
    End Sub

    Private Sub PracticingButtonTFS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PracticingButtonTFS.Click
        InitialChoice.TFS1PracticeButtonPressed = True
        StartRun()
    End Sub

    Private Sub DemoButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DemoButton.Click
        Me.Hide()
        DortatecDemo.Show()
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Me.Hide()
        InitialChoice.Show()
    End Sub

End Class
