' Builds a four-tone stimulus, writes it as a stereo wave file with the tone in one ear and
' silence in the other, and plays it through DirectSound. Button1 plays four identical tones and
' Button2 alternates two frequencies (1800, 1900, 1800, 1900 Hz), while the combo box picks pure
' sines or three-component harmonic complexes. Tone and gap durations and ramps come from shared
' fields on TFS1, and sampling rate, level reference, ear and bit depth come from InitialChoice.
' Each click writes "#.wav" in the application root, loads it into SignalBuffer, plays it, waits
' until it ends and disposes it. The Back button returns control to TFS1.
Imports System.IO                   'for manipulating Files
Imports Microsoft.DirectX.DirectSound

Public Class DortatecDemo

    ''' <summary>
    ''' Declared without an As clause, so the field is Object and every call on it, such as
    ''' SetCooperativeLevel, is resolved late at run time. One device is created with the form and
    ''' reused by every playback.
    ''' </summary>
    Public SoundDevice = New Microsoft.DirectX.DirectSound.Device()
    ''' <summary>
    ''' Holds only the buffer of the current click; each playback replaces it and disposes it once
    ''' playing stops.
    ''' </summary>
    Public SignalBuffer As Microsoft.DirectX.DirectSound.SecondaryBuffer

    ''' <summary>
    ''' Starts with the first combo entry selected so a play button finds a selected stimulus type,
    ''' and puts focus on the Back button.
    ''' </summary>
    Private Sub DortatecDemo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DortatecDemoComboBox.SelectedIndex = 0
        DortatecDemoButtonBack.Select()
    End Sub

    ''' <summary>
    ''' Hides instead of closing, so this form and its sound device stay alive for the next Show.
    ''' </summary>
    Private Sub DortatecDemoButtonBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DortatecDemoButtonBack.Click
        TFS1.Show()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Plays four identical tones at 1800 Hz; the branch depends on the combo box text, and any
    ''' text other than the two literals below does nothing.
    ''' </summary>
    Private Sub DortatecDemoButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DortatecDemoButton1.Click

        If DortatecDemoComboBox.Text = "Sinusoidal tones" Then
            Dim TheFreq As Double = 1800

            ' Four tones and three gaps; this overwrites the shared value on TFS1, so it stays
            ' changed after the demo. Example: a 0.25 s tone and a 0.125 s gap give 4*0.25 +
            ' 3*0.125 = 1.375 s.
            TFS1.sig_dur_total = 4 * TFS1.sig_dur_TFS1 + 3 * TFS1.InnerISI

            ' Each count truncates seconds times rate, and the arrays below use these counts as
            ' upper bounds, so they hold count+1 elements and index 0 of signal is never written.
            ' Example at 48000 Hz: 66000 total points, 12000 tone points, 18000 tone-plus-gap
            ' points and 6000 gap points.
            Dim NoOfSigPts As Integer = Int(InitialChoice.SamplingRate * TFS1.sig_dur_total)

            Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * InitialChoice.SamplingRate)
            Dim Sig(NoOfSigTonePts) As Double
            Dim NoOfSigTonePts_PlusISI As Integer = Int(InitialChoice.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI))
            Dim SigISI(NoOfSigTonePts_PlusISI) As Double
            Dim NoOfISIsPts As Integer = Int(InitialChoice.SamplingRate * TFS1.InnerISI)

            Dim signal(NoOfSigPts) As Double
            Dim signalNull(NoOfSigPts) As Double

            ' The first tone has no leading gap, so it is copied straight to indices
            ' 1..NoOfSigTonePts.
            Sig = DortatecDemoSigGenSinglePiece(TheFreq)
            For j = 1 To NoOfSigTonePts
                signal(j) = Sig(j)
            Next

            ' SigISI is reused for all three segments; only its tone part is overwritten each
            ' pass, so the leading silence from the declaration stays zero.
            For i = 1 To 3
                Sig = DortatecDemoSigGenSinglePiece(TheFreq)
                For j = 1 To NoOfSigTonePts
                    ' Indices 1 to NoOfISIsPts of SigISI are never written, so every segment starts
                    ' with NoOfISIsPts samples of silence before its tone.
                    SigISI(j + NoOfISIsPts) = Sig(j)
                Next
                ' Segment i is written after the first tone and the i-1 segments before it. The
                ' highest index written, NoOfSigTonePts + 3*NoOfSigTonePts_PlusISI - 1, stays below
                ' NoOfSigPts because truncating each duration on its own never gives more than
                ' truncating their sum.
                For j = i To NoOfSigTonePts_PlusISI
                    ' Trace with the numbers above: segment 1 writes indices 12000..29999, its
                    ' first value (a silent sample) landing on the last tone sample; segment 2
                    ' starts at j=2 and writes 30001..47999; segment 3 starts at j=3 and writes
                    ' 48002..65999. Index 30000 and indices 48000..48001 stay zero, and tone i
                    ' ends at 12000 + i*18000 - 1.
                    signal(NoOfSigTonePts + j + (i - 1) * NoOfSigTonePts_PlusISI - 1) = SigISI(j)
                Next
            Next

            ' This is the silent channel; Double elements already start at 0, and assigning
            ' Nothing also stores 0.
            For j = 1 To NoOfSigPts
                signalNull(j) = Nothing
            Next

            ' The wave file name is relative, so the working directory is set first to put "#.wav"
            ' in the application root, where the buffer below reads it.
            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            ' Only 16 and 24 bit resolutions write a file; for any other value nothing is written
            ' here and the buffer loads whatever "#.wav" is already on disk.
            If InitialChoice.SoundCardResolution = 16 Then
                ' "L" or "l" puts the tone in the first channel argument; any other Ear value,
                ' including an empty one, sends it to the second channel.
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalToWaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate, "B")
                Else
                    ExtraFunctions.SaveSignalToWaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate, "B")
                End If
            End If
            If InitialChoice.SoundCardResolution = 24 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate)
                Else
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate)
                End If
            End If


            Dim WaveFile As String = "#.wav"

            ' The Priority cooperative level is set on this form's window before a buffer is
            ' created from the device.
            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            ' A static buffer holds the whole file; GlobalFocus and StickyFocus keep it audible
            ' when this window is not in front.
            Dim bufferDescription As BufferDescription = New BufferDescription()
            With bufferDescription
                .ControlPositionNotify = True
                .CanGetCurrentPosition = True
                .StaticBuffer = True
                .LocateInSoftware = False
                .StickyFocus = True
                .GlobalFocus = True
                .ControlPan = True
            End With

            ' Loads the freshly written "#.wav" into a new secondary buffer, replacing the field's
            ' previous reference.
            SignalBuffer = New Microsoft.DirectX.DirectSound.SecondaryBuffer(WaveFile, bufferDescription, SoundDevice)
            ' Playback starts one byte into the buffer rather than at zero.
            SignalBuffer.SetCurrentPosition(1)
            If Not (SignalBuffer Is Nothing) Then
                ' Priority 0 and flags 0 play the buffer once without looping.
                SignalBuffer.Play(0, 0)
            End If
            ' Busy-waits on the UI thread until playback ends, so the click handler returns only
            ' after the sound stops, with the form disabled meanwhile.
            While SignalBuffer.Status.Playing = True
                Me.Enabled = False
            End While
            ' The form is re-enabled before the buffer is released; the next click creates a new
            ' buffer.
            Me.Enabled = True
            SignalBuffer.Dispose()
        End If

        ' Same pipeline as above, but each tone is a harmonic complex built by
        ' DortatecDemoSigGenSinglePieceHarmonic.
        If DortatecDemoComboBox.Text = "Harmonic complexes" Then
            Dim TheFreq As Double = 1800

            TFS1.sig_dur_total = 4 * TFS1.sig_dur_TFS1 + 3 * TFS1.InnerISI

            Dim NoOfSigPts As Integer = Int(InitialChoice.SamplingRate * TFS1.sig_dur_total)

            Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * InitialChoice.SamplingRate)
            Dim Sig(NoOfSigTonePts) As Double
            Dim NoOfSigTonePts_PlusISI As Integer = Int(InitialChoice.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI))
            Dim SigISI(NoOfSigTonePts_PlusISI) As Double
            Dim NoOfISIsPts As Integer = Int(InitialChoice.SamplingRate * TFS1.InnerISI)

            Dim signal(NoOfSigPts) As Double
            Dim signalNull(NoOfSigPts) As Double

            Sig = DortatecDemoSigGenSinglePieceHarmonic(TheFreq)
            For j = 1 To NoOfSigTonePts
                signal(j) = Sig(j)
            Next

            For i = 1 To 3
                Sig = DortatecDemoSigGenSinglePieceHarmonic(TheFreq)
                For j = 1 To NoOfSigTonePts
                    SigISI(j + NoOfISIsPts) = Sig(j)
                Next
                For j = i To NoOfSigTonePts_PlusISI
                    signal(NoOfSigTonePts + j + (i - 1) * NoOfSigTonePts_PlusISI - 1) = SigISI(j)
                Next
            Next

            For j = 1 To NoOfSigPts
                signalNull(j) = Nothing
            Next

            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            If InitialChoice.SoundCardResolution = 16 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalToWaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate, "B")
                Else
                    ExtraFunctions.SaveSignalToWaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate, "B")
                End If
            End If
            If InitialChoice.SoundCardResolution = 24 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate)
                Else
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate)
                End If
            End If


            Dim WaveFile As String = "#.wav"

            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            Dim bufferDescription As BufferDescription = New BufferDescription()
            With bufferDescription
                .ControlPositionNotify = True
                .CanGetCurrentPosition = True
                .StaticBuffer = True
                .LocateInSoftware = False
                .StickyFocus = True
                .GlobalFocus = True
                .ControlPan = True
            End With

            SignalBuffer = New Microsoft.DirectX.DirectSound.SecondaryBuffer(WaveFile, bufferDescription, SoundDevice)
            SignalBuffer.SetCurrentPosition(1)
            If Not (SignalBuffer Is Nothing) Then
                SignalBuffer.Play(0, 0)
            End If
            While SignalBuffer.Status.Playing = True
                Me.Enabled = False
            End While
            Me.Enabled = True
            SignalBuffer.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Plays four tones alternating between two frequencies, for both stimulus types; the assembly,
    ''' file writing and playback otherwise match DortatecDemoButton1_Click.
    ''' </summary>
    Private Sub DortatecDemoButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DortatecDemoButton2.Click
        If DortatecDemoComboBox.Text = "Sinusoidal tones" Then
            Dim TheFreqMinuSD As Double = 1800
            Dim TheFreqPlusSD As Double = 1900

            TFS1.sig_dur_total = 4 * TFS1.sig_dur_TFS1 + 3 * TFS1.InnerISI

            Dim NoOfSigPts As Integer = Int(InitialChoice.SamplingRate * TFS1.sig_dur_total)

            Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * InitialChoice.SamplingRate)
            Dim Sig(NoOfSigTonePts) As Double
            Dim NoOfSigTonePts_PlusISI As Integer = Int(InitialChoice.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI))
            Dim SigISI(NoOfSigTonePts_PlusISI) As Double
            Dim NoOfISIsPts As Integer = Int(InitialChoice.SamplingRate * TFS1.InnerISI)

            Dim signal(NoOfSigPts) As Double
            Dim signalNull(NoOfSigPts) As Double

            Sig = DortatecDemoSigGenSinglePiece(TheFreqMinuSD)
            For j = 1 To NoOfSigTonePts
                signal(j) = Sig(j)
            Next

            For i = 1 To 3
                ' The first tone, placed above, is 1800 Hz; i=1 and i=3 take 1900 Hz and i=2 takes
                ' 1800 Hz, giving 1800, 1900, 1800, 1900.
                If i = 2 Then
                    Sig = DortatecDemoSigGenSinglePiece(TheFreqMinuSD)
                Else
                    Sig = DortatecDemoSigGenSinglePiece(TheFreqPlusSD)
                End If
                For j = 1 To NoOfSigTonePts
                    SigISI(j + NoOfISIsPts) = Sig(j)
                Next
                For j = i To NoOfSigTonePts_PlusISI
                    signal(NoOfSigTonePts + j + (i - 1) * NoOfSigTonePts_PlusISI - 1) = SigISI(j)
                Next
            Next

            For j = 1 To NoOfSigPts
                signalNull(j) = Nothing
            Next

            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            If InitialChoice.SoundCardResolution = 16 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalToWaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate, "B")
                Else
                    ExtraFunctions.SaveSignalToWaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate, "B")
                End If
            End If
            If InitialChoice.SoundCardResolution = 24 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate)
                Else
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate)
                End If
            End If

            Dim WaveFile As String = "#.wav"

            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            Dim bufferDescription As BufferDescription = New BufferDescription()
            With bufferDescription
                .ControlPositionNotify = True
                .CanGetCurrentPosition = True
                .StaticBuffer = True
                .LocateInSoftware = False
                .StickyFocus = True
                .GlobalFocus = True
                .ControlPan = True
            End With

            SignalBuffer = New Microsoft.DirectX.DirectSound.SecondaryBuffer(WaveFile, bufferDescription, SoundDevice)
            SignalBuffer.SetCurrentPosition(1)
            If Not (SignalBuffer Is Nothing) Then
                SignalBuffer.Play(0, 0)
            End If
            While SignalBuffer.Status.Playing = True
                Me.Enabled = False
            End While
            Me.Enabled = True
            SignalBuffer.Dispose()
        End If
        ' Same alternation as the sine branch but with harmonic complexes: 1800/2000/2200 Hz
        ' alternating with 1900/2100/2300 Hz.
        If DortatecDemoComboBox.Text = "Harmonic complexes" Then
            Dim TheFreqMinuSD As Double = 1800
            Dim TheFreqPlusSD As Double = 1900

            TFS1.sig_dur_total = 4 * TFS1.sig_dur_TFS1 + 3 * TFS1.InnerISI

            Dim NoOfSigPts As Integer = Int(InitialChoice.SamplingRate * TFS1.sig_dur_total)

            Dim NoOfSigTonePts As Integer = Int(TFS1.sig_dur_TFS1 * InitialChoice.SamplingRate)
            Dim Sig(NoOfSigTonePts) As Double
            Dim NoOfSigTonePts_PlusISI As Integer = Int(InitialChoice.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI))
            Dim SigISI(NoOfSigTonePts_PlusISI) As Double
            Dim NoOfISIsPts As Integer = Int(InitialChoice.SamplingRate * TFS1.InnerISI)

            Dim signal(NoOfSigPts) As Double
            Dim signalNull(NoOfSigPts) As Double

            Sig = DortatecDemoSigGenSinglePieceHarmonic(TheFreqMinuSD)
            For j = 1 To NoOfSigTonePts
                signal(j) = Sig(j)
            Next

            For i = 1 To 3
                If i = 2 Then
                    Sig = DortatecDemoSigGenSinglePieceHarmonic(TheFreqMinuSD)
                Else
                    Sig = DortatecDemoSigGenSinglePieceHarmonic(TheFreqPlusSD)
                End If
                For j = 1 To NoOfSigTonePts
                    SigISI(j + NoOfISIsPts) = Sig(j)
                Next
                For j = i To NoOfSigTonePts_PlusISI
                    signal(NoOfSigTonePts + j + (i - 1) * NoOfSigTonePts_PlusISI - 1) = SigISI(j)
                Next
            Next

            For j = 1 To NoOfSigPts
                signalNull(j) = Nothing
            Next

            System.IO.Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
            If InitialChoice.SoundCardResolution = 16 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalToWaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate, "B")
                Else
                    ExtraFunctions.SaveSignalToWaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate, "B")
                End If
            End If
            If InitialChoice.SoundCardResolution = 24 Then
                If InitialChoice.Ear = "L" Or InitialChoice.Ear = "l" Then
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signal, signalNull, "#.wav", InitialChoice.SamplingRate)
                Else
                    ExtraFunctions.SaveSignalTo24BIT_WaveFile(signalNull, signal, "#.wav", InitialChoice.SamplingRate)
                End If
            End If

            Dim WaveFile As String = "#.wav"

            SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
            Dim bufferDescription As BufferDescription = New BufferDescription()
            With bufferDescription
                .ControlPositionNotify = True
                .CanGetCurrentPosition = True
                .StaticBuffer = True
                .LocateInSoftware = False
                .StickyFocus = True
                .GlobalFocus = True
                .ControlPan = True
            End With

            SignalBuffer = New Microsoft.DirectX.DirectSound.SecondaryBuffer(WaveFile, bufferDescription, SoundDevice)
            SignalBuffer.SetCurrentPosition(1)
            If Not (SignalBuffer Is Nothing) Then
                SignalBuffer.Play(0, 0)
            End If
            While SignalBuffer.Status.Playing = True
                Me.Enabled = False
            End While
            Me.Enabled = True
            SignalBuffer.Dispose()
        End If

    End Sub

    ''' <summary>
    ''' Builds one tone of TFS1.sig_dur_TFS1 seconds, applies the TFS1.TFS1Ramps ramp through
    ''' Hanning, then passes Normalize_RMS the target InitialChoice.UZero * 10^(70/20), about 3162.3
    ''' times UZero. The parameter has no As clause, so it is Object and the arithmetic below is
    ''' late-bound.
    ''' </summary>
    Private Function DortatecDemoSigGenSinglePiece(ByVal DortatecDemoSineFreqency) As Double()
        Dim DefaultLevel As Double = 70

        ' The length matches NoOfSigTonePts in the callers, so their copies of indices
        ' 1..NoOfSigTonePts stay in range. Example: 48000 Hz and 0.25 s give an upper bound of
        ' 12000.
        Dim Sig(Int(InitialChoice.SamplingRate * TFS1.sig_dur_TFS1)) As Double
        For i = 1 To Sig.Length - 1
            ' Sample i has phase 2*pi*f*i/rate; index 0 is skipped and stays 0. At 1800 Hz and
            ' 48000 Hz one period spans 48000/1800, about 26.7 samples.
            Sig(i) = Math.Sin((2 * Math.PI * DortatecDemoSineFreqency * i) / InitialChoice.SamplingRate)
        Next

        'Ramping
        Sig = ExtraFunctions.Hanning(InitialChoice.SamplingRate, Sig, TFS1.TFS1Ramps)

        'Calibration
        Sig = ExtraFunctions.Normalize_RMS(Sig, InitialChoice.UZero * 10 ^ (DefaultLevel / 20))

        'Return
        Return Sig
    End Function

    ''' <summary>
    ''' Works like DortatecDemoSigGenSinglePiece but sums three unit sines; the ramp and level
    ''' target are identical, so both stimulus types are scaled against the same reference.
    ''' </summary>
    Private Function DortatecDemoSigGenSinglePieceHarmonic(ByVal DortatecDemoSineFreqency) As Double()
        Dim DefaultLevel As Double = 70

        Dim Sig(Int(InitialChoice.SamplingRate * TFS1.sig_dur_TFS1)) As Double
        For i = 1 To Sig.Length - 1
            ' The components sit at f, f+200 and f+400 Hz, so 1800 gives 1800, 2000 and 2200 Hz;
            ' the sum of three unit sines can peak at 3 before calibration.
            Sig(i) = Math.Sin((2 * Math.PI * DortatecDemoSineFreqency * i) / InitialChoice.SamplingRate) + Math.Sin((2 * Math.PI * (DortatecDemoSineFreqency + 200) * i) / InitialChoice.SamplingRate) + Math.Sin((2 * Math.PI * (DortatecDemoSineFreqency + 400) * i) / InitialChoice.SamplingRate)
        Next

        'Ramping
        Sig = ExtraFunctions.Hanning(InitialChoice.SamplingRate, Sig, TFS1.TFS1Ramps)

        'Calibration
        Sig = ExtraFunctions.Normalize_RMS(Sig, InitialChoice.UZero * 10 ^ (DefaultLevel / 20))

        'Return
        Return Sig
    End Function

    ''' <summary>
    ''' Each new selection hands focus back to the Back button, as on load.
    ''' </summary>
    Private Sub DortatecDemoComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DortatecDemoComboBox.SelectedIndexChanged
        DortatecDemoButtonBack.Select()
    End Sub
End Class
