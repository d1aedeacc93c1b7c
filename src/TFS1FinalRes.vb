''' <summary>
''' Results of a TFS1 run: the threshold of the adaptive track, or the correct answers of the
''' fixed-shift trials.
''' </summary>
Public Class TFS1FinalRes

    Private Sub TFS1FinalRes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        If ResponseBox.ExperimentType = 1 Then
            ' The geometric mean of turnpoints 3 to 8, and the standard deviation of their log10
            ' values, as BIN_TFSFinalRes.FinalCalculation.
            Dim n As Integer
            Dim MeanLog, SD As Double
            For n = 3 To 8
                MeanLog = MeanLog + Math.Log10(TFS1.Turnpoints(n)) / 6.0
            Next n
            For n = 3 To 8
                SD = SD + (Math.Log10(TFS1.Turnpoints(n)) - MeanLog) ^ 2
            Next n
            SD = Math.Sqrt(SD / 5.0)

            ThresholdTextBox.Text = "Threshold = " + Convert.ToString(Math.Round(10 ^ MeanLog, 1)) + " Hz"
            SDTextBox.Text = "Standard deviation of Log values = " + Convert.ToString(Math.Round(SD, 2))
        Else
            ThresholdTextBox.Text = "Correct answers = " + Convert.ToString(TFS1.CorrectResponcesType2) + " out of " + Convert.ToString(TFS1.TotalTrialNumberType2)
            SDTextBox.Visible = False
            InitialChoice.CorectResposesType2_temp = TFS1.CorrectResponcesType2
        End If

    End Sub

    Private Sub BackToTFS1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToTFS1Button.Click
        ResponseBox.GreenSliderOff()
        TFS1.OverTextBox.Visible = False
        TFS1.Enabled = True
        TFS1.Show()
        Me.Close()
    End Sub

    Private Sub QUITButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUITButton.Click
        Application.Exit()
    End Sub

End Class
