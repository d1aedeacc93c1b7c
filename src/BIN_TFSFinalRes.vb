''' <summary>
''' Shows the end-of-run result for a binaural listening test and writes it to a text results file.
''' On load, an adaptive run (ExperimentType 1) calls FinalCalculation, which reduces reversals 3 to
''' 8 of BIN_MAIN.Turnpoints to a geometric-mean threshold and a spread held in the shared RES
''' array. BIN_SaveResults then formats those values into the file, and the form displays them. Any
''' other experiment type counts correct answers through BIN_SaveResultsType2 instead. Both savers
''' move the process current directory into a per-subject folder under the application root, number
''' the file after earlier runs of the same day, and then set the current directory back to the
''' root. The buttons quit, open the plot form, or hand control back to BIN_MAIN, updating its count
''' of remaining runs in multi-run experiments.
''' </summary>
Public Class BIN_TFSFinalRes

    ''' <summary>
    ''' Indexes 1 and 2 hold the threshold and its standard deviation from FinalCalculation; index 0
    ''' is not set here. Being Shared, the values stay readable after this form is hidden.
    ''' </summary>
    Public Shared RES(2) As Double
    Private Const CR = Chr(13) & Chr(10)
    Public TwoPi As Double = 2 * Math.PI
    ''' <summary>
    ''' Full path of the plot image, placed next to the .out file with the same base name and a .jpg
    ''' extension. Only BIN_SaveResults sets it.
    ''' </summary>
    Public Shared JPEG_Name As String
    ''' <summary>
    ''' Shortened path of the same image, starting with ...\ instead of the root folder, in the same
    ''' form as the file name shown in TextBox1.
    ''' </summary>
    Public Shared JPEG_Name_INFO As String

    ''' <summary>
    ''' The adaptive branch must call FinalCalculation before BIN_SaveResults, because the saver
    ''' formats RES(1) and RES(2) into the file.
    ''' </summary>
    Private Sub BIN_TFSFinalRes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        BIN_MAIN.Visible = True

        '******************** ADAPTIVE TRACKING ***********************

        If BIN_MAIN.ExperimentType = 1 Then
            ' The plot is offered only for adaptive runs; the limits branch disables the button.
            PLOTButton.Enabled = True
            FinalCalculation(BIN_MAIN.Turnpoints)
            'Save result 
            BIN_SaveResults()
            ThresholdTextBox.ReadOnly = False
            SDTextBox.ReadOnly = False
            ' The number is appended to whatever label text the box already holds. The unit
            ' follows the task: dB in practice mode, Hz when frequency is tracked, and degrees
            ' otherwise. Practice is tested first, so it wins if both conditions hold.
            If InitialChoice.BINPracticingButtonPressed Then
                ThresholdTextBox.Text = ThresholdTextBox.Text + System.Convert.ToString(Math.Round(RES(1), 1)) + " dB"
            ElseIf InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
                ThresholdTextBox.Text = ThresholdTextBox.Text + System.Convert.ToString(Math.Round(RES(1), 1)) + " Hz"
            Else
                ThresholdTextBox.Text = ThresholdTextBox.Text + System.Convert.ToString(Math.Round(RES(1), 1)) + " deg"
            End If


            SDTextBox.Text = SDTextBox.Text + System.Convert.ToString(Math.Round(RES(2), 2))
            SDTextBox.Visible = True
            ThresholdTextBox.Visible = True
            ' The boxes are writable only while their text is set, then locked again so the shown
            ' result cannot be edited.
            ThresholdTextBox.ReadOnly = True
            SDTextBox.ReadOnly = True

            FinalResultGroupBox.Visible = True
            FinalResultGroupBox.Refresh()

            '*********************  METHOD OF LIMITS ********************************

        Else 'Limits

            PLOTButton.Enabled = False
            ' The label prefixes are written before BIN_SaveResultsType2 runs, and the counts are
            ' appended after it.
            ThresholdTextBox.Text = "Correct answers = "
            SDTextBox.Text = "Incorrect answers = "
            BIN_SaveResultsType2()
            ' With 7 correct out of 10 trials, the boxes read "Correct answers = 7 out of  10" and
            ' "Incorrect answers = 3 out of  10"; the incorrect count is the difference of the two
            ' totals.
            ThresholdTextBox.Text = ThresholdTextBox.Text + System.Convert.ToString(BIN_MAIN.CorrectResponcesType2) + " out of  " + System.Convert.ToString(BIN_MAIN.TotalTrialNumberType2)
            SDTextBox.Text = SDTextBox.Text + System.Convert.ToString(BIN_MAIN.TotalTrialNumberType2 - BIN_MAIN.CorrectResponcesType2) + " out of  " + System.Convert.ToString(BIN_MAIN.TotalTrialNumberType2)

            SDTextBox.Visible = True
            ThresholdTextBox.Visible = True
            FinalResultGroupBox.Visible = True
            FinalResultGroupBox.Refresh()
        End If

    End Sub

    ''' <summary>
    ''' Works on reversals 3 to 8 of BIN_MAIN.Turnpoints, so those six entries must be filled and
    ''' positive: Log10 of zero gives -Infinity and Log10 of a negative number gives NaN. Results go
    ''' to RES, BIN_MAIN.Bin_Threshold and BIN_MAIN.BIN_Threshold_SD, and RES is also returned.
    ''' </summary>
    Public Function FinalCalculation(ByVal Turnpoints() As Double) As Double()

        Dim TFS1n As Integer 'index of the reversale number

        ' RES is shared and the loops accumulate into it, so both slots are reset first; otherwise
        ' a second call would add onto the previous result.
        RES(1) = 0.0
        RES(2) = 0.0
        ' Calc of Mean
        For TFS1n = 3 To 8
            RES(1) = RES(1) + Math.Log10(BIN_MAIN.Turnpoints(TFS1n))
        Next TFS1n

        ' Averaging the logs and raising 10 to that power gives the geometric mean. For example,
        ' reversals 10, 10, 100, 100, 10, 100 have logs summing to 9; 9/6 = 1.5, and 10^1.5 is
        ' about 31.6.
        RES(1) = RES(1) / 6.0
        RES(1) = 10 ^ RES(1)

        ' Calc of Standard deviation (for thesold calculation in Frequency is an ADAPTIVE parameter
        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            ' Frequency runs take the spread in linear units around the geometric mean, so RES(2)
            ' comes out in Hz.
            For TFS1n = 3 To 8
                RES(2) = RES(2) + (BIN_MAIN.Turnpoints(TFS1n) - RES(1)) * (BIN_MAIN.Turnpoints(TFS1n) - RES(1))
            Next TFS1n

        Else

            ' Other runs measure the spread in log10 units. With the example above, each reversal
            ' differs from log10(31.6) = 1.5 by 0.5, so the sum of squares is 6 × 0.25 = 1.5.
            For TFS1n = 3 To 8
                RES(2) = RES(2) + (Math.Log10(BIN_MAIN.Turnpoints(TFS1n)) - Math.Log10(RES(1))) * (Math.Log10(BIN_MAIN.Turnpoints(TFS1n)) - Math.Log10(RES(1)))
            Next TFS1n

        End If


        ' Divides by 5, one less than the six reversals used, then takes the root: 1.5 / 5 = 0.3,
        ' whose square root is about 0.55.
        RES(2) = Math.Sqrt(RES(2) / 5.0)
        ' Copies the results into BIN_MAIN so that code outside this form can read them.
        BIN_MAIN.Bin_Threshold = RES(1)
        BIN_MAIN.BIN_Threshold_SD = RES(2)


        Return RES

    End Function

    ''' <summary>
    ''' Writes the adaptive-run report. It relies on RES already being filled by FinalCalculation
    ''' and on the process current directory, which it changes step by step and resets to the
    ''' application root at the end.
    ''' </summary>
    Public Sub BIN_SaveResults()


        'Code window name a file eg. name "SA 071101_999.out"
        'Variables for determining current date
        Dim dd As String
        Dim mm As String
        Dim yy As String

        Dim resultsIN(24) As String 'results form TFS1 final results
        Dim reversals_count As Integer
        Dim answer As String
        Dim BIN_Name As String 'file name to save the results
        Dim tt_count As Integer


        'Begining of the saving
        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir) ' documents and settings \R_BC_apps

        'Determine current date
        dd = System.Convert.ToString(DateTime.Now.Day)
        ' Day and month are padded to two digits so the name keeps a fixed ddmmyy shape, which the
        ' GetFiles pattern below also relies on.
        If Len(dd) = 1 Then dd = "0" + dd
        mm = System.Convert.ToString(DateTime.Now.Month)
        If Len(mm) = 1 Then mm = "0" + mm
        yy = System.Convert.ToString(DateTime.Now.Year)
        ' Characters 2 and 3 of a four-digit year are its last two digits.
        yy = yy(2) & yy(3)


        ' Frequency-tracking runs and all other runs are kept in separate top folders. The
        ' existence check uses the full path, while the creation and change of folder use the
        ' relative name; both point to the same place only because the root is current.
        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            If Not System.IO.Directory.Exists(InitialChoice.ApplicationRootDir + "\Adaptive_Frequency_OUT_data") Then
                System.IO.Directory.CreateDirectory("Adaptive_Frequency_OUT_data")
            End If
            System.IO.Directory.SetCurrentDirectory("Adaptive_Frequency_OUT_data")
        Else
            If Not System.IO.Directory.Exists(InitialChoice.ApplicationRootDir + "\OUT_LF_data") Then
                System.IO.Directory.CreateDirectory("OUT_LF_data")
            End If
            System.IO.Directory.SetCurrentDirectory("OUT_LF_data")
        End If

        'Create subdirectory named after the subject
        If Not System.IO.Directory.Exists(BIN_MAIN.Subject) Then
            System.IO.Directory.CreateDirectory(BIN_MAIN.Subject)
        End If
        System.IO.Directory.SetCurrentDirectory(BIN_MAIN.Subject)

        ' Get the current directory
        Dim currentDir As New System.IO.DirectoryInfo _
          (System.IO.Directory.GetCurrentDirectory)

        ' Get the files of earlier runs
        Dim currentDirArray As System.IO.FileInfo() = _
        currentDir.GetFiles(BIN_MAIN.Subject + "_" + dd + mm + yy & "_*.out")

        ' The run number is one more than the count of files already matching Subject_ddmmyy_*.out
        ' in this folder. With two earlier runs that day, for example, the new file ends in
        ' _3.out.
        BIN_Name = BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"
        ' The image path reuses the same run number, so the .jpg pairs with the .out file.
        JPEG_Name = System.IO.Directory.GetCurrentDirectory() + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".jpg"

        '
        'NAME OF OUTPUT FILE INSERTED IN THE INFORMATION BOX
        '

        '*********************FREQUENCY was an ADAPTIVE PARAMETER***************************


        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            ' Three names are built for the same run: the shortened .jpg name, the shortened .out
            ' name shown in TextBox1, and the full .out path stored in BIN_MAIN.BIN_Nazwa.
            JPEG_Name_INFO = "...\Adaptive_Frequency_OUT_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".jpg"
            TextBox1.ReadOnly = False
            TextBox1.Text = "...\Adaptive_Frequency_OUT_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"
            BIN_MAIN.BIN_Nazwa = InitialChoice.ApplicationRootDir + "\Adaptive_Frequency_OUT_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"
            TextBox1.ReadOnly = True

        Else

            JPEG_Name_INFO = "...\OUT_LF_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".jpg"

            '
            '
            ' NAME OF OUTPUT FILE in the TFS FINAL results window BOX
            TextBox1.ReadOnly = False
            TextBox1.Text = "...\OUT_LF_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"
            BIN_MAIN.BIN_Nazwa = InitialChoice.ApplicationRootDir + "\OUT_LF_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"

            TextBox1.ReadOnly = True

        End If


        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            ' The header records the run time, with the milliseconds appended after a colon.
            resultsIN(0) = "TFSLF (Frequency as an ADPTIVE parameter!!!!) run at " & System.DateTime.Now & ":" & System.DateTime.Now.Millisecond
        Else
            resultsIN(0) = "TFSLF software by JD, MS and RT run at " & System.DateTime.Now & ":" & System.DateTime.Now.Millisecond
        End If

        resultsIN(1) = "Headphones give ..................... = " & InitialChoice.HeadphonesEmits & " dB SPL for " & InitialChoice.Voltage & " V RMS"
        ' Math.Round with no digit count gives a whole number and, by default, rounds halves to
        ' the even neighbour.
        resultsIN(2) = "Maximum level for a sinewave ........ = " & Math.Round(InitialChoice.MaxLevelForSine) & " dB SPL" 'to match the old TFS_LF
        resultsIN(3) = "Client .............................. = " & BIN_MAIN.Subject
        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            resultsIN(4) = "Initial tone frequency .............. = " & BIN_MAIN.ToneFrequency & " Hz"
        Else
            resultsIN(4) = "Tone frequency ...................... = " & BIN_MAIN.ToneFrequency & " Hz"
        End If


        resultsIN(5) = "Signal level in left ear ............ = " & BIN_MAIN.SignalLevelInLeftEar & " dB SPL"
        resultsIN(6) = "Signal level in right ear ........... = " & BIN_MAIN.SignalLevelInRightEar & " dB SPL"
        resultsIN(7) = "Stimulus duration ................... = " & BIN_MAIN.sig_dur_TFS_LF & " s"
        resultsIN(8) = "Inter-stimulus interval ............. = " & BIN_MAIN.isi & " s"
        ' The same StartingPhaseShift value is labelled as a level difference in dB in practice
        ' mode and as a phase shift in degrees otherwise.
        If InitialChoice.BINPracticingButtonPressed Then
            resultsIN(9) = "Starting level difference ........... = " & BIN_MAIN.StartingPhaseShift & " dB"
        Else
            resultsIN(9) = "Starting phase shift ................ = " & BIN_MAIN.StartingPhaseShift & " deg"
        End If

        resultsIN(10) = "-------------------------------------------------------"
        resultsIN(11) = "Eight reversals were determined:"

        ' Lays out the eight reversals as two rows of four in slots 12 and 13. Row 1 takes
        ' Turnpoints 1 to 4 and row 2 takes 5 to 8; each value is rounded to three decimals,
        ' right-aligned in 16 characters and followed by five spaces.
        For reversals_count = 1 To 2
            For tt_count = 1 To 4
                answer = System.Convert.ToString(Math.Round(BIN_MAIN.Turnpoints(tt_count + 4 * (reversals_count - 1)), 3))
                ' The slots start empty, so the first append yields only the formatted value.
                resultsIN(11 + reversals_count) = resultsIN(11 + reversals_count) + System.String.Format("{0,16}", answer) + "     "
            Next tt_count
        Next reversals_count

        resultsIN(14) = "-------------------------------------------------------"

        ' Slot 15 is first set with the dB or degree unit. It is then replaced with the Hz form
        ' when frequency is tracked, so the frequency check decides the final text.
        If InitialChoice.BINPracticingButtonPressed Then
            resultsIN(15) = "Threshold (geometric mean of shift at last six reversals) =  " + System.Convert.ToString(Math.Round(RES(1), 1)) + " dB"
        Else
            resultsIN(15) = "Threshold (geometric mean of shift at last six reversals) =  " + System.Convert.ToString(Math.Round(RES(1), 1)) + " deg"
        End If

        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            resultsIN(15) = "Threshold (geometric mean of shift at last six reversals) =  " + System.Convert.ToString(Math.Round(RES(1), 1)) + " Hz"
            resultsIN(16) = "Standard deviation = " + System.Convert.ToString(Math.Round(RES(2), 2))
        Else
            resultsIN(16) = "Standard deviation of Log values = " + System.Convert.ToString(Math.Round(RES(2), 2)) ' In log space
        End If

        resultsIN(17) = "#######################################################"
        ' The practice note is written only in practice mode; otherwise slot 18 stays empty.
        If InitialChoice.BINPracticingButtonPressed Then
            resultsIN(18) = "This result was gathered from TFS_LF PRACTICING SESSION using interaural level discrimination task"
        End If

        ' BIN_Name is a relative path, so the file lands in the subject folder that is current
        ' now. Slots never assigned, such as 19 to 24, come out as empty lines.
        System.IO.File.WriteAllLines(BIN_Name, resultsIN)


        ' Restores the root so that later relative paths resolve from it again.
        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)


        ' SuccesfulySaved ends up True only in multi-run mode; a single run leaves it False here.
        If BIN_MAIN.MultiRunExperiment Then
            BIN_MAIN.SuccesfulySaved = True
        Else
            BIN_MAIN.SuccesfulySaved = False
        End If


    End Sub

    ''' <summary>
    ''' Writes the report for a method-of-limits run into OUT_LF_data whatever the frequency mode.
    ''' It uses the same folder steps and run numbering as BIN_SaveResults but reports percent
    ''' correct instead of reversals, and it sends the result to the database outside practice mode.
    ''' </summary>
    Public Sub BIN_SaveResultsType2()


        'Code window name a file eg. name "SA 071101_999.out"
        'Variables for determining current date
        Dim dd As String
        Dim mm As String
        Dim yy As String

        Dim resultsIN(30) As String 'results form TFS1 final results
        Dim BIN_Name As String 'file name to save the results


        'Begining of the saving
        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir) ' documents and settings \R_BC_apps

        'Determine current date
        dd = System.Convert.ToString(DateTime.Now.Day)
        If Len(dd) = 1 Then dd = "0" + dd
        mm = System.Convert.ToString(DateTime.Now.Month)
        If Len(mm) = 1 Then mm = "0" + mm
        yy = System.Convert.ToString(DateTime.Now.Year)
        yy = yy(2) & yy(3)


        ' As in BIN_SaveResults, the relative create and change of folder depend on the root
        ' having been made current just above.
        If Not System.IO.Directory.Exists(InitialChoice.ApplicationRootDir + "\OUT_LF_data") Then
            System.IO.Directory.CreateDirectory("OUT_LF_data")
        End If
        System.IO.Directory.SetCurrentDirectory("OUT_LF_data")

        'Create subdirectory named after the subject
        If Not System.IO.Directory.Exists(BIN_MAIN.Subject) Then
            System.IO.Directory.CreateDirectory(BIN_MAIN.Subject)
        End If
        System.IO.Directory.SetCurrentDirectory(BIN_MAIN.Subject)

        ' Get the current directory
        Dim currentDir As New System.IO.DirectoryInfo _
          (System.IO.Directory.GetCurrentDirectory)

        ' Get the files of earlier runs
        Dim currentDirArray As System.IO.FileInfo() = _
        currentDir.GetFiles(BIN_MAIN.Subject + "_" + dd + mm + yy & "_*.out")

        BIN_Name = BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"

        '
        '
        ' NAME OF OUTPUT FILE in the TFS FINAL results window BOX
        TextBox1.Text = "...\OUT_LF_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"
        ' The full path goes to BIN_Nazwa_Type2, kept apart from BIN_Nazwa; no image name is built
        ' for this mode.
        BIN_MAIN.BIN_Nazwa_Type2 = InitialChoice.ApplicationRootDir + "\OUT_LF_data\" + BIN_MAIN.Subject + "\" + BIN_MAIN.Subject + "_" + dd + mm + yy + "_" + System.Convert.ToString(currentDirArray.Length + 1) + ".out"

        '************************ INFORMATION BOX ****************************


        resultsIN(0) = "TFSLF software by JD, MS and RT run at " & System.DateTime.Now & ":" & System.DateTime.Now.Millisecond
        resultsIN(1) = "Headphones give ..................... = " & InitialChoice.HeadphonesEmits & " dB SPL   for " & InitialChoice.Voltage & " V RMS"
        resultsIN(2) = "Maximum level for a sinewave ........ = " & Math.Round(InitialChoice.MaxLevelForSine) & " dB SPL" 'to match the old TFS_LF
        resultsIN(3) = "Client .............................. = " & BIN_MAIN.Subject
        resultsIN(4) = "Tone frequency ...................... = " & BIN_MAIN.ToneFrequency & " Hz"

        resultsIN(5) = "Signal level in left ear ............ = " & BIN_MAIN.SignalLevelInLeftEar & " dB SPL"
        resultsIN(6) = "Signal level in right ear ........... = " & BIN_MAIN.SignalLevelInRightEar & " dB SPL"
        resultsIN(7) = "Stimulus duration ................... = " & BIN_MAIN.sig_dur_TFS_LF & " s"
        resultsIN(8) = "Inter-stimulus interval ............. = " & BIN_MAIN.isi & " s"

        If InitialChoice.BINPracticingButtonPressed Then
            resultsIN(9) = "Starting level difference ........... = " & BIN_MAIN.StartingPhaseShift & " dB"
        Else
            resultsIN(9) = "Starting phase shift ................ = " & BIN_MAIN.StartingPhaseShift & " deg"
        End If

        resultsIN(10) = "-------------------------------------------------------"

        resultsIN(11) = "Precent of correct responses was determined based on " + System.Convert.ToString(BIN_MAIN.TotalTrialNumberType2) + " trials."

        ' The / operator gives a floating-point result, so 7 correct out of 8 trials gives 87.5
        ' rather than a truncated 87.
        resultsIN(12) = "Percent of correct responses =  " + System.Convert.ToString(BIN_MAIN.CorrectResponcesType2 * 100 / BIN_MAIN.TotalTrialNumberType2) + " %"

        resultsIN(13) = "#####################################################################"
        If InitialChoice.BINPracticingButtonPressed Then
            resultsIN(14) = "This result was gathered from TFS_LF PRACTICING SESSION using interaural level discrimination task"
        End If


        ' The array is larger than needed, so every slot after 14 is written as an empty line.
        System.IO.File.WriteAllLines(BIN_Name, resultsIN)


        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)


        If BIN_MAIN.MultiRunExperiment Then
            BIN_MAIN.SuccesfulySaved = True
        Else
            BIN_MAIN.SuccesfulySaved = False
        End If


        ' Only runs outside practice mode are written to the database.
        If Not InitialChoice.BINPracticingButtonPressed Then

            TFS_ACCESS.WriteTFS_BIN_TYPE2_ResultsToDataBase() 'In ACCESS
        End If


    End Sub

    Private Sub QUITButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QUITButton.Click
        ' Ends the whole application, not just this form.
        Application.Exit()
    End Sub


    ''' <summary>
    ''' Each click re-enables BIN_MAIN, hides it together with this form, and opens a new plot form.
    ''' </summary>
    Private Sub PLOTButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PLOTButton.Click
        BIN_MAIN.Enabled = True
        BIN_MAIN.Hide()
        Dim Plot As BIN_TFSPlot
        Plot = New BIN_TFSPlot
        Me.Hide()
        Plot.Show()

    End Sub


    ''' <summary>
    ''' Returns control to BIN_MAIN, after first starting numlock.exe from the application root with
    ''' the argument "off". In practice mode BIN_MAIN is simply reshown in its practice layout.
    ''' Otherwise the stored run parameters are copied back into BIN_MAIN's text boxes and its
    ''' buttons are restored.
    ''' </summary>
    Private Sub BackToTFS1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToTFS1Button.Click

        Dim fname As String = InitialChoice.ApplicationRootDir + "\numlock.exe"
        System.Diagnostics.Process.Start(fname, "off")

        If InitialChoice.BINPracticingButtonPressed Then

            BIN_ResponseBox.GreenSliderOff()
            BIN_MAIN.Show()
            BIN_MAIN.Visible = True
            BIN_MAIN.Enabled = True
            BIN_MAIN.TopMost = True
            BIN_MAIN.BINPracticeMode()
            BIN_MAIN.Refresh()

        Else

            BIN_MAIN.ToneFrequencyTextBox.Text = System.Convert.ToString(BIN_MAIN.ToneFrequency)
            BIN_MAIN.SubjectTextBox.Text = BIN_MAIN.Subject
            BIN_MAIN.SignalLevelInLeftEarTextBox.Text = System.Convert.ToString(BIN_MAIN.SignalLevelInLeftEar)
            BIN_MAIN.SignalLevelInRightEarTextBox.Text = System.Convert.ToString(BIN_MAIN.SignalLevelInRightEar)
            BIN_MAIN.StimulusDurationTextBox.Text = System.Convert.ToString(BIN_MAIN.sig_dur_TFS_LF)

            BIN_MAIN.ISITextBox.Text = System.Convert.ToString(BIN_MAIN.isi)

            BIN_MAIN.LoadINputDataButton.Visible = True
            BIN_MAIN.LoadINputDataButton.Enabled = True
            BIN_MAIN.SaveInputDataButton.Visible = True

            ' Saving the input data is blocked while a multi-run experiment is in progress.
            If BIN_MAIN.MultiRunExperiment Then
                BIN_MAIN.SaveInputDataButton.Enabled = False
            Else
                BIN_MAIN.SaveInputDataButton.Enabled = True
            End If

            BIN_MAIN.StartButton.Visible = True
            BIN_MAIN.StartButton.Enabled = True
            BIN_MAIN.Button1.Visible = True
            BIN_MAIN.Button1.Enabled = True
            BIN_ResponseBox.GreenSliderOff()
            BIN_MAIN.OverTextBox.Visible = False

            BIN_MAIN.Visible = True
            BIN_MAIN.Enabled = True
            BIN_MAIN.TopMost = True
            BIN_MAIN.Refresh()

            'FOR MULTI RUN EXPERIMENT
            Dim RunsLeft As Integer

            ' For example, with 3 runs in total and run 2 finished, one run is left and the box
            ' reads "1 run to go".
            RunsLeft = BIN_MAIN.TotalNumberOfRuns - BIN_MAIN.RunNumber 'number of odstatnich Run
            If BIN_MAIN.MultiRunExperiment Then

                If RunsLeft > 1 Then BIN_MAIN.RunNumberTextBox.Text = RunsLeft & " runs to go"
                If RunsLeft = 1 Then BIN_MAIN.RunNumberTextBox.Text = RunsLeft & " run to go"
                ' When no runs remain, Start and Load are disabled and the multi-run flag is
                ' cleared, so the next save leaves SuccesfulySaved False.
                If RunsLeft = 0 Then
                    BIN_MAIN.RunNumberTextBox.Text = "All done"
                    BIN_MAIN.StartButton.Enabled = False
                    BIN_MAIN.LoadINputDataButton.Enabled = False
                    BIN_MAIN.MultiRunExperiment = False
                End If

            End If

            BIN_MAIN.Refresh()

        End If

        ' The form is hidden rather than closed, so this instance stays in memory.
        Me.Hide()

    End Sub

End Class
