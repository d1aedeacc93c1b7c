' Draws the result of an adaptive binaural run straight onto this form and hands control back to
' BIN_MAIN afterwards. The creation time is stamped once on Load. Paint and LocationChanged both
' call plot, which reads the post-initial trial values from BIN_MAIN.DEV and DEV1 and the
' threshold from BIN_TFSFinalRes.RES. Every drawing helper opens its own Graphics on the form, so
' nothing is retained and each repaint redraws everything. The back button either re-enters
' practice mode or restores BIN_MAIN's inputs and multi-run counter, then hides this form.
Imports System.math
Imports System.Runtime.InteropServices
Imports System.IO


Public Class BIN_TFSPlot

    Const CR = ControlChars.CrLf

    ''' <summary>
    ''' Set only on Load, so every later repaint shows the time the form was loaded, not the time of
    ''' that repaint.
    ''' </summary>
    Public TimeOfBINFigureCreation As String

    Private Sub BIN_TFSPlot_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load


        ' Hour, minute and second are joined without zero padding, so 14:05:09 appears as
        ' "14:5:9".
        TimeOfBINFigureCreation = (Date.Now.Date & "  " & _
            ( _
            Date.Now.Hour & ":" & _
            Date.Now.Minute & ":" & _
            Date.Now.Second _
            ))

    End Sub

    Private Sub BackToTFS1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackToTFS1Button.Click
        ' Practice mode skips the restore of input boxes and the run bookkeeping; both paths meet
        ' at label 623.
        If InitialChoice.BINPracticingButtonPressed = True Then
            BIN_ResponseBox.GreenSliderOff()
            BIN_MAIN.Show() 'These State properties do not work unless you do a .show
            BIN_MAIN.Visible = True
            BIN_MAIN.Enabled = True
            BIN_MAIN.TopMost = True

            BIN_MAIN.BINPracticeMode()
            BIN_MAIN.Refresh()
            GoTo 623

        End If


        BIN_MAIN.Show() 'These State properties do not work unless you do a .show
        ' Refills BIN_MAIN's input boxes from its current field values, so the next run starts
        ' from the parameters just used.
        BIN_MAIN.ToneFrequencyTextBox.Text = Convert.ToString(BIN_MAIN.ToneFrequency)
        BIN_MAIN.SubjectTextBox.Text = BIN_MAIN.Subject
        BIN_MAIN.SignalLevelInLeftEarTextBox.Text = Convert.ToString(BIN_MAIN.SignalLevelInLeftEar)
        BIN_MAIN.SignalLevelInRightEarTextBox.Text = Convert.ToString(BIN_MAIN.SignalLevelInRightEar)
        BIN_MAIN.StimulusDurationTextBox.Text = Convert.ToString(BIN_MAIN.sig_dur_TFS_LF)
        BIN_MAIN.ISITextBox.Text = Convert.ToString(BIN_MAIN.isi)
        BIN_MAIN.LoadINputDataButton.Visible = True
        BIN_MAIN.SaveInputDataButton.Visible = True
        If BIN_MAIN.MultiRunExperiment = True Then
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
        'If Multirun experiment, prepare for next run.
        BIN_MAIN.Visible = True
        BIN_MAIN.Enabled = True
        BIN_MAIN.Refresh()
        ' With TotalNumberOfRuns 5 and RunNumber 3, RunsLeft is 2 and the box reads "2 runs to
        ' go". A negative value leaves the text unchanged.
        Dim RunsLeft As Integer = BIN_MAIN.TotalNumberOfRuns - BIN_MAIN.RunNumber
        If BIN_MAIN.MultiRunExperiment = True Then
            If RunsLeft > 1 Then
                BIN_MAIN.RunNumberTextBox.Text = RunsLeft & " runs to go"
            End If
            If RunsLeft = 1 Then
                BIN_MAIN.RunNumberTextBox.Text = RunsLeft & " run to go"
            End If

            ' Clearing MultiRunExperiment here means a later return through this button skips the
            ' run counter and enables saving again.
            If RunsLeft = 0 Then
                BIN_MAIN.RunNumberTextBox.Text = "All done"
                BIN_MAIN.StartButton.Enabled = False
                BIN_MAIN.LoadINputDataButton.Enabled = False
                BIN_MAIN.MultiRunExperiment = False
            End If
        End If


623:
        BIN_MAIN.Refresh()
        Me.Hide()

        Dim fname As String
        ' Both paths end by starting numlock.exe from the application root with the argument
        ' "off". Process.Start throws if the file cannot be started.
        fname = InitialChoice.ApplicationRootDir & "\numlock.exe"
        Call Process.Start(fname, "off")

        TFS1.Refresh()
        Me.Hide()


    End Sub


    Sub plot()

        ' Only the trials after the initial pairs are plotted, so PA is both the point count and
        ' the last x-axis trial number.
        Dim PA As Integer = BIN_MAIN.TrialNumber - BIN_ResponseBox.InitialPairs

        Dim Font As New Font("Arial", 10)
        Dim Font1 As New Font("Arial", 16)
        Dim FontXY As New Font("Arial", 14)
        Dim FontTitle As New Font("Arial", 20)
        Dim Br As New SolidBrush(Color.Black)
        Dim Br1 As New SolidBrush(Color.Red)

        ' y is filled from index 1 to PA to match the trial numbering. Index 0 is never written.
        Dim y(PA) As Double
        Dim i, delta As Integer
        Dim Level, F, YY As Double

        Dim MarginLeft As Integer = 150
        Dim MarginRight As Integer = 900

        ' Spreads the points between x=150 and x=900. With PA=16, 750/15 gives 50 pixels, so trial
        ' 16 lands at 150+15*50=900.
        Dim PixelsPerTrial As Integer = CInt((MarginRight - MarginLeft) / (PA - 1))
        Dim Max, Min As Double

        For i = 1 To PA
            y(i) = BIN_MAIN.DEV(i + BIN_ResponseBox.InitialPairs)
        Next

        Min = ExtraFunctions.FindMin(y)
        Max = ExtraFunctions.FindMax(y)
        Level = Min

        ' The Y-axes.
        Call MyLine(100, 200, 100, 600, Color.Blue)

        ' Above 30 trials only every second number, starting at 0, gets a tick and label.
        If PA > 30 Then
            For i = 0 To PA Step 2
                Call MyLine(150 + (i - 1) * PixelsPerTrial, 597, 150 + (i - 1) * PixelsPerTrial, 603, Color.Blue)

                Call DrawString(Convert.ToString(i), Font, Br, 143 + (i - 1) * PixelsPerTrial, 610)
            Next
        Else
            For i = 1 To PA
                Call MyLine(150 + (i - 1) * PixelsPerTrial, 597, 150 + (i - 1) * PixelsPerTrial, 603, Color.Blue)

                Call DrawString(Convert.ToString(i), Font, Br, 143 + (i - 1) * PixelsPerTrial, 610)
            Next
        End If

        ' X - Label
        Call DrawString("Trial number", Font1, Br, 480, 630)
        ' The X-axes.
        Call MyLine(100, 600, 950, 600, Color.Blue)

        'Y label/'numbers on levels

        If InitialChoice.BINPracticingButtonPressed = True Then

            ' Linear scale: Min maps to y=550 and Max to 550-330=220. With Min 2 and Max 12, F is
            ' 33, so a level of 7 sits at 550-165=385.
            F = 330 / (Max - Min) 'dis= 600-top

            ' Ten ticks are stepped evenly from Min to Max, and labels are rounded to one decimal.
            For Level = Min To Max Step (Max - Min) / 9
                YY = F * (Level - Min)

                Call MyLine(95, CInt(550 - YY), 105, CInt(550 - YY), Color.Blue)

                Call DrawString(Convert.ToString(Math.Round(Level, 1)), Font, Br, 55, CInt(543 - YY))
            Next
        Else

            ' Logarithmic scale, so ratios get equal spacing. With Min 10 and Max 1000,
            ' F=330/ln(100)≈71.7, and 100 sits halfway at y≈385.
            F = 330 / (Math.Log(Max) - Math.Log(Min)) 'dis= 600-top

            For Level = Math.Log(Min) To Math.Log(Max) Step (Math.Log(Max) - Math.Log(Min)) / 9
                YY = F * (Level - Math.Log(Min))

                Call MyLine(95, CInt(550 - YY), 105, CInt(550 - YY), Color.Blue)

                ' Ticks are stepped in log units, but labels show the value back in linear units,
                ' rounded to whole numbers.
                Call DrawString(Convert.ToString(Math.Round(Math.Exp(Level), 0)), Font, Br, 55, CInt(543 - YY))
            Next

        End If

        If InitialChoice.BINPracticingButtonPressed = True Then
            ' After the -90 degree rotation, point (-490,10) lands on screen at x=10, y=490, and
            ' the text reads bottom to top.
            Call DrawString90("Level difference, dB", Font1, Br, -490, 10)
        Else
            If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
                Call DrawString90("Frequency, Hz", Font1, Br, -490, 10)

            Else
                Call DrawString90("Phase shift, deg", Font1, Br, -490, 10)
            End If
        End If

        ' Half-size in pixels of each marker, so each marker is 12 pixels across.
        delta = 6

        ' A trial whose DEV1 entry is 1 gets a green cross. Any other value gets only a red
        ' horizontal dash. Both markers use the same y mapping as the axis ticks.
        If InitialChoice.BINPracticingButtonPressed = True Then
            For i = 1 To PA
                YY = F * (y(i) - Min)
                If BIN_MAIN.DEV1(i + BIN_ResponseBox.InitialPairs) = 1 Then
                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial - delta, CInt(550 - YY), 150 + (i - 1) * PixelsPerTrial + delta, CInt(550 - YY), Color.Lime)

                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial, CInt(550 - YY - delta), 150 + (i - 1) * PixelsPerTrial, CInt(550 - YY + delta), Color.Lime)

                Else
                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial - delta, CInt(550 - YY), 150 + (i - 1) * PixelsPerTrial + delta, CInt(550 - YY), Color.Red)

                End If
            Next
        Else

            For i = 1 To PA
                ' Uses the log of each value so the markers line up with the logarithmic axis
                ' labels above.
                YY = F * (Math.Log(y(i)) - Math.Log(Min))
                If BIN_MAIN.DEV1(i + BIN_ResponseBox.InitialPairs) = 1 Then
                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial - delta, CInt(550 - YY), 150 + (i - 1) * PixelsPerTrial + delta, CInt(550 - YY), Color.Lime)

                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial, CInt(550 - YY - delta), 150 + (i - 1) * PixelsPerTrial, CInt(550 - YY + delta), Color.Lime)

                Else
                    Call MyLine_Thick(150 + (i - 1) * PixelsPerTrial - delta, CInt(550 - YY), 150 + (i - 1) * PixelsPerTrial + delta, CInt(550 - YY), Color.Red)

                End If
            Next
        End If


        Call DrawString("TFS BIN result at :   " & TimeOfBINFigureCreation, FontXY, Br, 20, 10)
        Call DrawString("Client name :", FontXY, Br, 20, 40)
        Call DrawString(BIN_MAIN.Subject, FontXY, Br, 250, 40)

        ' Both branches print ToneFrequency; only the caption differs, depending on whether
        ' frequency is the adaptive parameter.
        If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
            Call DrawString("Starting frequency :", FontXY, Br, 20, 70)
            Call DrawString(BIN_MAIN.ToneFrequency & " Hz", FontXY, Br, 250, 70)
        Else
            Call DrawString("Tone frequency :", FontXY, Br, 20, 70)
            Call DrawString(BIN_MAIN.ToneFrequency & " Hz", FontXY, Br, 250, 70)
        End If

        Call DrawString("Level in Left Ear : ", FontXY, Br, 20, 100)
        Call DrawString(BIN_MAIN.SignalLevelInLeftEar & " dB SPL", FontXY, Br, 250, 100)

        Call DrawString("Level in Right Ear :", FontXY, Br, 20, 130)
        Call DrawString(BIN_MAIN.SignalLevelInRightEar & " dB SPL", FontXY, Br, 250, 130)

        Call DrawString("Threshold :", FontTitle, Br1, 500, 80)


        If InitialChoice.BINPracticingButtonPressed = True Then
            Call DrawString("Practicing session", FontTitle, Br1, 500, 40)
            ' RES(1) is shown as the threshold, rounded to one decimal, with the unit chosen by
            ' mode. RES(2) below is rounded to two decimals.
            Call DrawString(Convert.ToString(Math.Round(BIN_TFSFinalRes.RES(1), 1)) & " dB.", FontTitle, Br1, 750, 80)
        Else
            If InitialChoice.LORRATOChristian = "FrequencyIsAnAdaptive" Then
                Call DrawString("Frequency as an adaptive parameter !", FontTitle, Br1, 500, 40)
                Call DrawString(Convert.ToString(Math.Round(BIN_TFSFinalRes.RES(1), 1)) & " Hz.", FontTitle, Br1, 750, 80)
            Else
                Call DrawString(Convert.ToString(Math.Round(BIN_TFSFinalRes.RES(1), 1)) & " deg.", FontTitle, Br1, 750, 80)
            End If
        End If

        Call DrawString("Std. Dev. of Logs:", FontTitle, Br1, 500, 120)
        Call DrawString(Convert.ToString(Math.Round(BIN_TFSFinalRes.RES(2), 2)), FontTitle, Br1, 750, 120)

        ' Restores the working directory to the application root.
        System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir) 'back to this default dir
        Application.DoEvents()

        Font.Dispose()
        Font1.Dispose()
        FontXY.Dispose()
        FontTitle.Dispose()
        Br.Dispose()
        Br1.Dispose()

    End Sub

    ''' <summary>
    ''' Draws directly through CreateGraphics, so the line is not retained. Anything covered or
    ''' erased stays gone until plot runs again, which is why Paint and LocationChanged call it.
    ''' </summary>
    Private Sub MyLine(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal COLOR As Color)


        Dim bPen As New Pen(COLOR, 2)

        Dim g As Graphics
        g = Me.CreateGraphics()
        g.DrawLine(bPen, x1, y1, x2, y2)
        bPen.Dispose()
        g.Dispose()


    End Sub

    ''' <summary>
    ''' Same as MyLine, but with a 4-pixel pen for the trial markers.
    ''' </summary>
    Private Sub MyLine_Thick(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer, ByVal COLOR As Color)

        Dim bPen As New Pen(COLOR, 4)

        Dim g As Graphics
        g = Me.CreateGraphics()
        g.DrawLine(bPen, x1, y1, x2, y2)
        bPen.Dispose()
        g.Dispose()

    End Sub

    Sub DrawString(ByVal Caption As String, ByVal Font As Font, ByVal Br As Brush, ByVal x As Integer, ByVal y As Integer)

        Dim g As Graphics
        g = Me.CreateGraphics()
        Dim StringStyle As New StringFormat
        g.DrawString(Caption, Font, Br, x, y, StringStyle)
        g.Dispose()
        StringStyle.Dispose()

    End Sub

    ''' <summary>
    ''' Rotating the Graphics by -90 degrees turns the x and y arguments into rotated coordinates.
    ''' The caller passes a negative x to place the text down the left edge.
    ''' </summary>
    Sub DrawString90(ByVal Caption As String, ByVal Font As Font, ByVal Br As Brush, ByVal x As Integer, ByVal y As Integer)

        Dim g As Graphics
        g = Me.CreateGraphics()
        Dim StringStyle As New StringFormat
        g.RotateTransform(-90)
        g.DrawString(Caption, Font, Br, x, y, StringStyle)
        g.Dispose()
        StringStyle.Dispose()

    End Sub

    ''' <summary>
    ''' Copies whatever is on screen in the given rectangle, including any windows covering the
    ''' form, and saves it as JPEG. The backslash-to-separator replacement adapts the path to the
    ''' platform. It returns True whenever it finishes; any failure throws instead.
    ''' </summary>
    Function SavePresentFormAreaOnly(ByVal x As Integer, ByVal y As Integer, ByVal Size As Size, ByVal PathAndFileName As String) As Boolean
        'This Function saves the screen area of the present figure as a JPEG file

        Dim bitMap As New Bitmap(Size.Width, Size.Height, System.Drawing.Imaging.PixelFormat.Format32bppPArgb)
        Dim g2 As Graphics = Graphics.FromImage(bitMap)
        g2.CopyFromScreen(x, y, 0, 0, Size, CopyPixelOperation.SourceCopy)
        bitMap.Save(PathAndFileName.Replace("\"c, Path.DirectorySeparatorChar), System.Drawing.Imaging.ImageFormat.Jpeg)
        g2.Dispose()
        bitMap.Dispose()

        Return True

    End Function

    ''' <summary>
    ''' Refresh clears and repaints the form, and plot then redraws the figure at its new position.
    ''' </summary>
    Private Sub BIN_TFSPlot_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        Me.Refresh()
        plot()
    End Sub
    Private Sub SaveJPEGButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveJPEGButton.Click
        ' Location and Size cover the whole window including its borders, so the saved image
        ' includes the title bar.
        SavePresentFormAreaOnly(Me.Location.X, Me.Location.Y, Me.Size, BIN_TFSFinalRes.JPEG_Name)


        Label1.Text = BIN_TFSFinalRes.JPEG_Name_INFO
        Label1.Visible = True

    End Sub

    ''' <summary>
    ''' Every repaint reruns the full plot, because the helpers leave nothing stored on the form.
    ''' </summary>
    Private Sub BIN_TFSPlot_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        plot()
    End Sub


End Class
