Imports Mono.Data.Sqlite

''' <summary>
''' TFSLF runs, driven by the buttons of BIN_MAIN and BIN_ResponseBox as a listener would, with
''' short tones, to their results, plot, database row and series.
''' </summary>
Public Class BinTests

    ''' <summary>
    ''' Starts the program once and opens BIN_MAIN through the TFSLF button as a listener would,
    ''' then shortens the run to 20 ms tones, a 100 ms gap and three method-of-limits trials.
    ''' </summary>
    Private Function OpenBinMain(ByVal Subject As String) As BIN_MAIN
        Start()
        Forms.InitialChoice.TFSLFButton.PerformClick()
        Dim Form As BIN_MAIN = Forms.BIN_MAIN
        Form.SubjectTextBox.Text = Subject
        Form.StimulusDurationTextBox.Text = "0.02"
        Form.ISITextBox.Text = "0.1"
        ' The trial count is set on the field rather than in a text box; the row's TotalTrials of
        ' 3 and the "out of 3" in the results come from it.
        Form.TotalTrialNumberType2 = 3
        Return Form
    End Function

    ''' <summary>
    ''' Gives the answers (R right, W wrong) to the run that the button starts.
    ''' </summary>
    Private Sub Run(ByVal Button As Button, ByVal Answers As String)
        ' The click opens BIN_ResponseBox for the first trial; every answer must find the box
        ' still shown, and after the last answer it must be disposed.
        Button.PerformClick()
        Dim Box As BIN_ResponseBox = Forms.BIN_ResponseBox
        For Each A As Char In Answers
            Assert.True(Box.Visible)
            ' An answer counts as right when the button pressed matches SignalInterval, so "R"
            ' presses the signal's button and "W" presses the other one.
            If (Box.SignalInterval = 1) = (A = "R"c) Then Box.ResponseButton1.PerformClick() Else Box.ResponseButton2.PerformClick()
        Next
        Assert.True(Box.IsDisposed)
    End Sub

    ''' <summary>
    ''' Two right answers, then four more, then four rounds of one wrong and two right give the
    ''' eight reversals the run needs, so the adaptive run ends after these 18 trials.
    ''' </summary>
    Private ReadOnly ToTheThreshold As String = "RR" + "RRRR" + String.Concat(Enumerable.Repeat("WRR", 4))
    ''' <summary>
    ''' The two wrong answers drive the phase up to its cap and switch the run to the method of
    ''' limits, whose three trials take R, W, R and so end with 2 of 3 correct.
    ''' </summary>
    Private ReadOnly ToTheMethodOfLimits As String = "RR" + "WW" + "RWR"

    <Theory>
    <InlineData("phase", " deg")>
    <InlineData("frequency", " Hz")>
    <InlineData("practice", " dB")>
    Public Sub RunReachesItsThresholdAndSavesIt(ByVal Mode As String, ByVal Unit As String)
        Dim Form As BIN_MAIN = OpenBinMain("Ann")
        ' The checkbox makes the adaptive value a frequency; the Finally block clears it so that a
        ' failed frequency run does not leave later tests in frequency mode.
        Forms.InitialChoice.FrequencyAdaptiveCheckBox.Checked = Mode = "frequency"
        Try
            Run(If(Mode = "practice", Form.Button1, Form.StartButton), ToTheThreshold)
        Finally
            Forms.InitialChoice.FrequencyAdaptiveCheckBox.Checked = False
        End Try

        Dim Results As BIN_TFSFinalRes = Opened(Of BIN_TFSFinalRes)()
        Dim T() As Double = Form.Turnpoints
        Assert.Equal(ToTheThreshold.Length, Form.TrialNumber)
        Assert.True(Form.X8TextBox.Visible)
        ' Turnpoints 3 to 8 alternate between two values; a frequency goes up where a shift goes down.
        Assert.Equal(T(3), T(5))
        Assert.Equal(T(4), T(8))
        Assert.Equal(Mode <> "frequency", T(3) < T(4))
        Dim Threshold As String = Convert.ToString(Math.Round(Math.Sqrt(T(3) * T(4)), 1)) + Unit
        Assert.EndsWith(Threshold, Results.ThresholdTextBox.Text)

        ' BIN_Nazwa holds Windows separators, so they are turned into "/" before the file is read
        ' here.
        Dim Saved As String = File.ReadAllText(Form.BIN_Nazwa.Replace("\", "/"))
        Assert.Contains("Eight reversals were determined:", Saved)
        Assert.Contains("Threshold (geometric mean of shift at last six reversals) =  " + Threshold, Saved)

        ' Going back must leave BIN_MAIN ready for a new run, with the start button shown, X8
        ' hidden and the title still marking practice mode.
        Results.BackToTFS1Button.PerformClick()
        Assert.True(Form.StartButton.Visible)
        Assert.False(Form.X8TextBox.Visible)
        Assert.Equal(Mode = "practice", Form.Text = "TFSLF - practice")
    End Sub

    <Fact>
    Public Sub MethodOfLimitsEndsWithTheCorrectAnswersInTheDatabase()
        ' A random suffix gives a client name that no earlier run has used, so the query finds
        ' only this run's row and the second Read must fail.
        Dim Subject As String = "Lim" + Path.GetRandomFileName().Substring(0, 5)
        Dim Form As BIN_MAIN = OpenBinMain(Subject)
        Run(Form.StartButton, ToTheMethodOfLimits)

        Dim Results As BIN_TFSFinalRes = Opened(Of BIN_TFSFinalRes)()
        Assert.Equal(2, Form.ExperimentType)
        Assert.True(Form.OverTextBox.Visible)
        Assert.False(Results.PLOTButton.Enabled)
        Assert.Equal("Correct answers = 2 out of  3", Results.ThresholdTextBox.Text)

        ' The row is read back from the same file that WriteTFS_BIN_TYPE2_ResultsToDataBase opens:
        ' DataBaseFileName under the root folder.
        Using Conn As New SqliteConnection("Data Source=" + Path.Combine(Root, Forms.InitialChoice.DataBaseFileName))
            Conn.Open()
            Dim Cmd As New SqliteCommand("SELECT CorrectResponses, TotalTrials, PercentCorrect, StartingPhaseShift, OutFile FROM TFS_BIN_TYPE2 WHERE Client = @c", Conn)
            Cmd.Parameters.AddWithValue("@c", Subject)
            Using Row As SqliteDataReader = Cmd.ExecuteReader()
                Assert.True(Row.Read())
                Assert.Equal(2L, Row.GetInt64(0))
                Assert.Equal(3L, Row.GetInt64(1))
                ' 2 × 100 / 3 ≈ 66.667.
                Assert.Equal(200 / 3.0, Row.GetDouble(2), 9)
                Assert.Equal(180.0, Row.GetDouble(3))
                Assert.Equal(Form.BIN_Nazwa_Type2, Row.GetString(4))
                Assert.False(Row.Read())
            End Using
        End Using
        Results.BackToTFS1Button.PerformClick()
        Assert.False(Form.OverTextBox.Visible)
    End Sub

    <Fact>
    Public Sub PlotDrawsTheTrackAndSavesItInTheClientsFolder()
        Dim Form As BIN_MAIN = OpenBinMain("Plot")
        ' ReadInputData takes the text boxes into the run's fields; the track is then filled by
        ' hand instead of being produced by a real run.
        Assert.True(Form.ReadInputData())
        Form.ExperimentType = 1
        Form.TrialNumber = 14
        For i = 1 To 14
            ' DEV cycles through 50, 60, 70 and 40 as i Mod 4 goes 1, 2, 3, 0, and DEV1 alternates
            ' between 1 and 0, so both kinds of answer are drawn.
            Form.DEV(i) = 40 + 10 * (i Mod 4)
            Form.DEV1(i) = i Mod 2
        Next
        For i = 1 To 8
            ' Odd turnpoints are 55 and even ones are 50.
            Form.Turnpoints(i) = 50 + 5 * (i Mod 2)
        Next
        Dim Results As New BIN_TFSFinalRes
        Results.Show()
        Results.PLOTButton.PerformClick()

        Dim Plot As BIN_TFSPlot = Opened(Of BIN_TFSPlot)()
        Assert.False(Form.Visible)
        ' The form is painted before it is saved, so that the JPEG holds the drawn track.
        Plot.Refresh()
        Application.DoEvents()
        Plot.SaveJPEGButton.PerformClick()
        Dim Saved As String = BIN_TFSFinalRes.JPEG_Name.Replace("\", "/")
        Assert.Equal(Path.Combine(Root, "OUT_LF_data", "Plot"), Path.GetDirectoryName(Saved))
        Using Picture As New Bitmap(Saved)
            Assert.Equal(Plot.Size, Picture.Size)
            ' The threshold and the wrong answers are drawn in red.
            Dim Red As Integer = 0
            ' Every second pixel in each direction is sampled, and more than 100 red samples show
            ' that the red parts were drawn.
            For x = 0 To Picture.Width - 1 Step 2
                For y = 0 To Picture.Height - 1 Step 2
                    Dim C As Color = Picture.GetPixel(x, y)
                    If C.R > 180 And C.G < 90 And C.B < 90 Then Red = Red + 1
                Next
            Next
            Assert.True(Red > 100, Red.ToString())
        End Using
        Assert.True(Plot.Label1.Visible)

        Plot.BackToTFS1Button.PerformClick()
        Assert.False(Plot.Visible)
        Assert.True(Form.Visible And Form.StartButton.Visible)
    End Sub

    <Fact>
    Public Sub LoadedSeriesCountsItsRunsDownToAllDone()
        ' An empty client name must be refused with a message, and no response box may open.
        Dim Form As BIN_MAIN = OpenBinMain("")
        Assert.Contains("Check the client name", Messages(Sub() Form.StartButton.PerformClick()))
        Assert.False(Forms.BIN_ResponseBox.Visible)

        Form.SubjectTextBox.Text = "Sam"
        Form.SaveInputDataButton.PerformClick()
        Dim Lines() As String = File.ReadAllLines(Path.Combine(Root, "BIN_InputData.txt"))
        ' The saved file has one line for each field: client, frequency, both levels, duration,
        ' ISI and run count.
        Assert.Equal({"Sam", "500", "70", "70", "0.02", "0.1", "1"}, Lines)
        ' The run count is edited to 2 and the file is loaded over another name, to show that the
        ' whole file is read back.
        Lines(6) = "2"
        File.WriteAllLines(Path.Combine(Root, "BIN_InputData.txt"), Lines)
        Form.SubjectTextBox.Text = "Other"
        Form.LoadINputDataButton.PerformClick()
        Assert.Equal("Sam", Form.SubjectTextBox.Text)
        Assert.Equal("2 runs to go", Form.RunNumberTextBox.Text)

        Run(Form.StartButton, ToTheMethodOfLimits)
        Opened(Of BIN_TFSFinalRes)().BackToTFS1Button.PerformClick()
        Assert.Equal("1 run to go", Form.RunNumberTextBox.Text)
        Assert.False(Form.SaveInputDataButton.Enabled)

        Run(Form.StartButton, ToTheMethodOfLimits)
        Opened(Of BIN_TFSFinalRes)().BackToTFS1Button.PerformClick()
        Assert.Equal("All done", Form.RunNumberTextBox.Text)
        Assert.False(Form.StartButton.Enabled)
        Assert.False(Form.MultiRunExperiment)
        ' The finished series leaves the start and load buttons disabled, so they are re-enabled
        ' and the counter hidden for later tests that share this form.
        Form.StartButton.Enabled = True
        Form.LoadINputDataButton.Enabled = True
        Form.RunNumberTextBox.Visible = False
    End Sub

End Class
