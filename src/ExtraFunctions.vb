' Generates, shapes, measures and stores the stereo test signals, and holds a few timing and setup
' helpers. Most signal arrays are 1-based: slot 0 stays zero, or holds metadata as in WaveRead,
' where it carries the sample rate. AMSinglePieceGeneration and FMSinglePieceGeneration read
' settings from InitialChoice and TFS1. Each generates extra samples, runs them through
' FiltersAndFFT.Filtering with ResponseBox.Coeffs, drops the filter's start-up samples, ramps the
' ends with Hanning and scales the result in place with Normalize_RMS. The Make_AM_ functions join
' such pieces with silent gaps into one stimulus, and the Save functions write the arrays as WAV
' or raw double files.
Imports System.IO
Public Class ExtraFunctions
    ''' <summary>
    ''' Line break used to build the multi-line message in TurnOffSystemSounds.
    ''' </summary>
    Public Const CR As String = Microsoft.VisualBasic.vbCrLf '= ANSI_13 & ANSI_10
    ''' <summary>
    ''' Holds 29 slots; TurnOffSystemSounds fills 1 to 28 with one sound-event entry each and leaves
    ''' slot 0 unused. As an instance field, the values stay readable after that call.
    ''' </summary>
    Public REG(28) As String

    ''' <summary>
    ''' Sets both cultures of the calling thread only, so Double formatting and parsing on that
    ''' thread use '.' as the decimal separator whatever the user's regional settings are.
    ''' </summary>
    Public Sub DecimalPointShapeChange()
        Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
        Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo("en-US")
    End Sub
    ''' <summary>
    ''' Returns the largest absolute value in slots 1 to Length−1; slot 0 is never examined, which
    ''' suits the 1-based arrays. For {9, −3, 2} the result is 3. The array needs at least two
    ''' elements, because Values(1) is read before the loop.
    ''' </summary>
    Function FindMax(ByVal Values() As Double) As Double
        Dim max As Double
        Dim i As Long

        max = Math.Abs(Values(1))
        For i = 1 To Values.Length - 1
            If Math.Abs(Values(i)) > max Then max = Math.Abs(Values(i))
        Next i
        FindMax = max
    End Function
    ''' <summary>
    ''' Mirror of FindMax: returns the smallest absolute value in slots 1 onward and ignores slot 0,
    ''' so for {0, −3, 2} it gives 2.
    ''' </summary>
    Function FindMin(ByVal Values() As Double) As Double
        Dim min As Double
        Dim i As Long

        min = Math.Abs(Values(1))
        For i = 1 To Values.Length - 1
            If Math.Abs(Values(i)) < min Then min = Math.Abs(Values(i))
        Next i
        FindMin = min
    End Function

    'FIND HANNING WINDOW ENVELOPE
    Function Hanning(ByVal SamplingRate As Double, ByVal Signal() As Double, ByVal RAMPS As Double) As Double()
        Dim SampleCounter As Integer
        ' Ramp length in samples, rounded down to an even count so that NumSamps / 2 is a whole
        ' number. With 44100 Hz and RAMPS 0.02 s this gives 882 samples, that is 441 rising and
        ' 441 falling. With RAMPS 0 the two ramp loops run zero times and the envelope is 1
        ' everywhere. Signal is changed in place and the same array is returned, so callers that
        ' ignore the return value still get the windowed data.
        Dim NumSamps As Integer = CInt(2 * Int(SamplingRate * RAMPS / 2.0))
        Dim DurInSamps As Integer = Signal.Length - 1
        Dim Hann(DurInSamps) As Double
        'SIGNAL ENVELOPE
        For SampleCounter = 1 To CInt(NumSamps / 2)
            ' Rising half of a raised cosine over slots 1 to NumSamps/2; dividing by NumSamps − 1
            ' brings the last rising sample close to 1.
            Hann(SampleCounter) = 0.5 * (1.0 - Math.Cos(2.0 * Math.PI * SampleCounter / (NumSamps - 1)))
        Next SampleCounter
        ' Flat part: every sample between the two ramps keeps its full amplitude.
        For SampleCounter = CInt(NumSamps / 2 + 1) To CInt(DurInSamps - NumSamps / 2)
            Hann(SampleCounter) = 1.0
        Next SampleCounter
        ' Falling half: the cosine argument runs from NumSamps/2 + 1 up to NumSamps, so the gain
        ' drops from near 1 to near 0 at the last slot, DurInSamps.
        For SampleCounter = CInt(DurInSamps - NumSamps / 2 + 1) To DurInSamps
            Hann(SampleCounter) = 0.5 * (1.0 - Math.Cos(2.0 * Math.PI * (SampleCounter - (DurInSamps) + NumSamps) / ((NumSamps - 1))))
        Next SampleCounter
        ' THE ENVELOPE IS APPLIED HERE
        For SampleCounter = 1 To DurInSamps
            ' Slot 0 is left unscaled, since both the envelope and the signal are treated as
            ' 1-based.
            Signal(SampleCounter) = Signal(SampleCounter) * Hann(SampleCounter)
        Next SampleCounter
        Return Signal
    End Function

    ''' <summary>
    ''' RMSValue ten times UZero_o gives 20 dB, and RMSValue 0 gives negative infinity.
    ''' </summary>
    Function LevelCalc(ByVal RMSValue As Double, ByVal UZero_o As Double) As Double
        'FUCTION CALCULATES LEVEL IN dB (SL or SPL) of signal whose RMS value is RMSValue
        'with respect to zero value given in UZero_o
        LevelCalc = 20.0 * Math.Log10(RMSValue / UZero_o)
    End Function
    ''' <summary>
    ''' Inverse of LevelCalc: a level of 20 dB with Uzero_o 0.01 gives 0.01 × 10 = 0.1.
    ''' </summary>
    Function LevelToRMS(ByVal Level As Double, ByVal Uzero_o As Double) As Double
        LevelToRMS = Uzero_o * (10 ^ (Level / 20.0))
    End Function
    ''' <summary>
    ''' Reads the whole file as 8-byte doubles into slots 1 to N and leaves slot 0 zero. This
    ''' matches SaveBin, which writes slots 1 onward, so a save and reload keeps the layout. The
    ''' file length should be a multiple of 8, because N is rounded by CInt and each slot needs a
    ''' full ReadDouble. The count N is echoed to the console.
    ''' </summary>
    Function LoadBinWhole(ByVal filename As String) As Double()
        Dim i As Integer
        Dim NumVector As Integer
        Dim fs As FileStream = New FileStream(filename, FileMode.Open)
        Dim br As BinaryReader = New BinaryReader(fs)
        Dim f As FileInfo = My.Computer.FileSystem.GetFileInfo(filename)
        NumVector = CInt(f.Length / 8.0)
        Dim data(NumVector) As Double
        Console.WriteLine(NumVector)
        For i = 1 To NumVector
            data(i) = br.ReadDouble()
        Next
        br.Close()
        fs.Close()
        Return data
    End Function

    ''' <summary>
    ''' Change of base: Log2(8) = ln 8 / ln 2 = 3. Zero gives negative infinity and negative input
    ''' gives NaN.
    ''' </summary>
    Function Log2(ByVal x As Double) As Double

        Log2 = Math.Log(x) / Math.Log(2)

    End Function
    ''' <summary>
    ''' Scales every slot, slot 0 included, by N_RMS / RMS(Signal) in place. With a current RMS of
    ''' 0.5 and a target of 0.1 the factor is 0.2. An all-zero signal makes the factor infinite, so
    ''' the samples become NaN. The generators here call it for its side effect and ignore the
    ''' return value.
    ''' </summary>
    Function Normalize_RMS(ByVal Signal() As Double, ByVal N_RMS As Double) As Double()
        Dim i As Long
        Dim CurrentRMS As Double

        CurrentRMS = RMS(Signal)
        For i = 0 To Signal.Length - 1
            Signal(i) = Signal(i) * (N_RMS / CurrentRMS)
        Next i

        Return Signal
    End Function
    ''' <summary>
    ''' Scales in place so that the largest magnitude found by FindMax in slots 1 onward becomes
    ''' N_PEAK. Slot 0 is scaled as well.
    ''' </summary>
    Function Normalize_PEAK(ByVal Signal() As Double, ByVal N_PEAK As Double) As Double()
        Dim i As Long
        Dim currentPEAK As Double

        currentPEAK = FindMax(Signal)
        For i = 0 To Signal.Length - 1
            Signal(i) = Signal(i) * (N_PEAK / currentPEAK)
        Next i

        Return Signal
    End Function

    ''' <summary>
    ''' Looks for arguments that start with /input=, ignoring case. When several match, the last one
    ''' wins. The text after the prefix keeps its original case and is reported in a message box.
    ''' </summary>
    Private Sub ParseCommandLineArgs()
        Dim prefixText As String = "/input="
        Dim infileName As String = ""

        For Each argument As String In My.Application.CommandLineArgs
            If argument.ToLower().StartsWith(prefixText) Then
                'Get the text after the prefix text
                infileName = argument.Remove(0, prefixText.Length)
            End If
        Next

        If infileName = "" Then
            MsgBox("No input name")
        Else
            MsgBox("Input name: " & infileName)
        End If
    End Sub

    ''' <summary>
    ''' Busy-waits on the calling thread for duration milliseconds and always returns True.
    ''' </summary>
    Function pause(ByVal duration As Long) As Boolean
        Dim start_time As Long
        Dim curr_time As Long

        ' Make sure we don't cross midnight.
        Dim ticks_per_millisec As Long = 10000
        ' Date.Now.Ticks counts 100-ns units from year 1, so 1 ms is 10000 ticks and a 250 ms
        ' pause sets the deadline 2,500,000 ticks ahead. The count keeps rising across days, so
        ' the comparison stays valid.
        start_time = Date.Now.Ticks
        start_time = start_time + (duration * ticks_per_millisec)
        curr_time = Date.Now.Ticks

        ' Spins without sleeping, so the thread keeps a CPU core busy and cannot process window
        ' messages until the deadline passes.
        Do Until curr_time >= start_time
            curr_time = Date.Now.Ticks
        Loop
        pause = True
    End Function

    ''' <summary>
    ''' Waits using only the seconds field (0–59) of the clock, logs the start and end seconds to
    ''' the console and always returns True. The empty For loops only burn time between clock reads.
    ''' </summary>
    Function DelayInSeconds(ByVal Delay As Double) As Boolean
        Dim StartSecond As Integer
        Dim i, u, p As Integer

        ' Only the seconds-of-minute value is kept, so the result does not depend on which minute
        ' the wait starts in.
        StartSecond = Date.Now.Second
        Console.WriteLine("POCZĄTEK    " & CStr(Date.Now.Second))

        ' The wait fits before the minute wraps, so it ends once Second reaches StartSecond +
        ' Delay, for example start 10 and Delay 5 ends at second 15.
        If Delay + StartSecond < 60.0 Then
            Do While Date.Now.Second < (StartSecond + Delay)
                For i = 1 To 10000
                Next i
            Loop
        Else
            ' Wrap case: first wait until Second falls below StartSecond, which happens when the
            ' minute rolls over. With start 50 and Delay 15 this loop ends at second 0.
            Do While Date.Now.Second >= StartSecond
                For p = 1 To 10000
                Next p
            Loop

            ' Then wait for the remainder after the wrap: 50 + 15 − 60 = 5, so the wait ends at
            ' second 5.
            Do While Date.Now.Second < (Delay + StartSecond - 60.0)
                For u = 1 To 10000
                Next u

            Loop

        End If
        Console.WriteLine("KONIEC    " & CStr(Date.Now.Second))

        DelayInSeconds = True
    End Function

    ''' <summary>
    ''' Sums the squares of all slots but divides by Length − 1, the number of 1-based samples,
    ''' because slot 0 is expected to be zero. For {0, 3, 4} the mean square is (9 + 16) / 2 = 12.5,
    ''' giving about 3.54. A one-element array divides by zero.
    ''' </summary>
    Function RMS(ByVal Signal() As Double) As Double
        'FUNCTION COMPUTES ROOT MEAN SQUARE VALUE OF AN SIGNAL
        Dim i As Long
        RMS = 0
        For i = 0 To Signal.Length - 1
            RMS = RMS + (Signal(i) * Signal(i))
        Next i
        ' Math.Sqrt is applied after the division, so the function returns the root of the mean
        ' square, not of the sum.
        RMS = Math.Sqrt(RMS / (Signal.Length - 1))
    End Function
    ''' <summary>
    ''' Overwrites or creates the file and stores slots 1 to Length−1 as 8-byte little-endian
    ''' doubles, skipping slot 0. It returns True if no exception is thrown.
    ''' </summary>
    Function SaveBin(ByVal filename As String, ByVal data() As Double) As Boolean
        Dim fs As FileStream = New FileStream(filename, FileMode.Create)
        Dim bw As BinaryWriter = New BinaryWriter(fs)
        Dim i As Integer


        ' Starting at 1 pairs with LoadBinWhole, which refills slots 1 onward and leaves slot 0
        ' zero.
        For i = 1 To data.Length - 1
            bw.Write(data(i))
        Next

        bw.Close()
        fs.Close()
        SaveBin = True
    End Function

    ''' <summary>
    ''' Reads the current sound file for 28 Windows sound events. If any of them is set, it shows
    ''' instructions and asks the application to exit.
    ''' </summary>
    Public Sub TurnOffSystemSounds()
        Dim msg As String
        Dim NumberOfNonBlankRegistryEntries As Integer
        Dim i As Integer
        ' Registry.GetValue returns the default −1 when the value is missing, which CStr turns
        ' into "−1" and counts as set. It returns Nothing when the key itself is missing, which VB
        ' compares as equal to "" and treats as blank.
        REG(1) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\.default\.Current", "", -1))
        REG(2) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\AppGPFault\.Current", "", -1))
        REG(3) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\CCSelect\.Current", "", -1))
        REG(4) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\Close\.Current", "", -1))
        REG(5) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\CriticalBatteryAlarm\.Current", "", -1))
        REG(6) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\DeviceConnect\.Current", "", -1))
        REG(7) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\DeviceDisconnect\.Current", "", -1))
        REG(8) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\DeviceFail\.Current", "", -1))
        REG(9) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\LowBatteryAlarm\.Current", "", -1))
        REG(10) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\MailBeep\.Current", "", -1))
        REG(11) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\Maximize\.Current", "", -1))
        REG(12) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\MenuCommand\.Current", "", -1))
        REG(13) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\MenuPopup\.Current", "", -1))
        REG(14) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\Minimize\.Current", "", -1))
        REG(15) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\Open\.Current", "", -1))
        REG(16) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\PrintComplete\.Current", "", -1))
        REG(17) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\RestoreDown\.Current", "", -1))
        REG(18) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\RestoreUp\.Current", "", -1))
        REG(19) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\ShowBand\.Current", "", -1))
        REG(20) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemAsterisk\.Current", "", -1))
        REG(21) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemExclamation\.Current", "", -1))
        REG(22) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemExit\.Current", "", -1))
        REG(23) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemHand\.Current", "", -1))
        REG(24) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemNotification\.Current", "", -1))
        REG(25) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemQuestion\.Current", "", -1))
        REG(26) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\SystemStart\.Current", "", -1))
        REG(27) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\WindowsLogoff\.Current", "", -1))
        REG(28) = CStr(My.Computer.Registry.GetValue("HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\WindowsLogon\.Current", "", -1))

        'CHANGE ACCORDING TO THE WINDOWS OS
        If InitialChoice.OSName = "WIN8.1" Or InitialChoice.OSName = "WINDOWS 8" Or InitialChoice.OSName = "WINDOWS 10" Then
            REG(22) = ""
            REG(27) = ""
            REG(28) = ""
        End If

        ' Counts the entries that are neither empty nor Nothing; a single one is enough to trigger
        ' the message.
        For i = 1 To 28
            If REG(i) <> "" Then
                NumberOfNonBlankRegistryEntries = NumberOfNonBlankRegistryEntries + 1
            End If
        Next

        If NumberOfNonBlankRegistryEntries > 0 Then

            msg = "                      Please turn off system sounds." & CR & "Click on Start > control panel > Sounds and audio > Sounds." &
                  CR & "               Under 'Sound schemes' select 'No sounds'." & CR & "                           Then, restart TFS TESTS."


            MsgBox(msg)
            ' Application.Exit asks the message loops to close and then returns, so code after the
            ' call in the caller still runs.
            Windows.Forms.Application.Exit()

        End If

    End Sub
    ''' <summary>
    ''' Writes a 44-byte canonical header followed by interleaved 16-bit stereo PCM. Each frame
    ''' holds a FirstChannel sample and then a SecondChannel sample from slots 0 to Length−2. It
    ''' returns False when a sample overflows.
    ''' </summary>
    Function SaveSignalToWaveFile(ByVal FirstChannel() As Double,
                                  ByVal SecondChannel() As Double,
                                  ByVal filename As String,
                                  ByVal SamplingRate As Integer,
                                  ByVal Channel As String) As Boolean

        '====================================================================================
        '=================== wav header variable=============================================
        ' u  s  b   v a l u e
        '-------------------------------------------------------------------------------------
        'I8  1        'riff
        '===================================================================================
        Dim fs As FileStream = New FileStream(filename, FileMode.Create)
        ' BinaryWriter writes each ASCII Char as one byte and each Integer or Short in
        ' little-endian order, which is the layout a WAV header needs.
        Dim bw As BinaryWriter = New BinaryWriter(fs)
        Dim I As Integer

        bw.Write("R"c)
        bw.Write("I"c)
        bw.Write("F"c)
        bw.Write("F"c)

        ' RIFF size is everything after the first 8 bytes: data bytes + 36. For 44101 elements
        ' there are 44100 frames, 176400 data bytes and a RIFF size of 176436.
        bw.Write((FirstChannel.Length - 1) * 4 + 44 - 8)     'ile size minus 8 bytes  (.Write writes data in Lowend notatiom)
        bw.Write("W"c)
        bw.Write("A"c)
        bw.Write("V"c)
        bw.Write("E"c)


        bw.Write("f"c)
        bw.Write("m"c)
        bw.Write("t"c)
        bw.Write(" "c)
        ' After this chunk size comes one Integer, 65537 + 65536 = 131073 = 0x00020001. Written
        ' little-endian, it forms the two 16-bit fields format 1 (PCM) and 2 channels.
        bw.Write(16)        'chunk size
        '==================================================================

        'SET THE BIT DEPTH AND NUMBER OF CHANNELS HERE
        bw.Write(65537 + 65536)

        '==================================================================
        'SET THE SAMPLING RATE HERE
        bw.Write(SamplingRate)           'sampling rate
        ' Byte rate = sampling rate × 2 channels × 2 bytes, for example 44100 × 4 = 176400 bytes
        ' per second.
        bw.Write(4 * SamplingRate)       'byte rate
        ' Block align of 4 bytes per stereo frame, followed by 16 bits per sample.
        bw.Write(CShort(4))         'block allign  ) block align (c & bps)/8
        bw.Write(CShort(16))           '16 bit
        '=====================================================================
        bw.Write("d"c)
        bw.Write("a"c)
        bw.Write("t"c)
        bw.Write("a"c)
        ' Data chunk size: frames × 4 bytes, the same frame count used in the RIFF size.
        bw.Write((FirstChannel.Length - 1) * 4)
        'data size


        Try
            ' Samples must lie within about ±1, since CShort throws OverflowException beyond the
            ' Short range, which lands in the Catch and returns False. Slots 0..Length−2 are
            ' written, matching the Length−1 frames in the header, so SecondChannel needs at least
            ' that many elements.
            For I = 0 To FirstChannel.Length - 2
                'To increse/decrease voltage level the amplitude of the signal have to be increased/decreased here
                bw.Write(CShort(32767 * FirstChannel(I)))
                bw.Write(CShort(32767 * SecondChannel(I)))
            Next I

        Catch
            ' The header and any frames written before the overflow stay in the file, and Finally
            ' still closes both streams before False is returned.
            MsgBox("Level you requested cannot be acheived without increasing" & ControlChars.CrLf _
                   & "the maximum output voltage from your system", MsgBoxStyle.OkOnly, "TFS TESTS warning message")
            Return False
        Finally
            bw.Close()
            fs.Close()
        End Try
        Return True
    End Function
    ''' <summary>
    ''' Sorts ascending in place, slot 0 included, by comparing each slot with every later one and
    ''' swapping. It takes O(n²) steps and returns the same array. For {3, 1, 2}, i = 0 gives {1, 3,
    ''' 2} and i = 1 gives {1, 2, 3}.
    ''' </summary>
    Function SortNumbers(ByVal z() As Double) As Double()
        Dim i As Integer
        Dim k As Integer

        Dim temp As Double

        For i = 0 To z.Length - 1
            For k = i + 1 To z.Length - 1
                ' The swap keeps the smallest value seen so far in slot i, so after pass i slots 0
                ' to i are final.
                If z(i) > z(k) Then
                    temp = z(i)
                    z(i) = z(k)
                    z(k) = temp
                End If
            Next
        Next
        Return z
    End Function

    ''' <summary>
    ''' Reference value Head dB below Vol: Vol 1 and Head 20 give 0.1. LevelToRMS(Head, U_Zero(Vol,
    ''' Head)) returns Vol again.
    ''' </summary>
    Function U_Zero(ByVal Vol As Double, ByVal Head As Double) As Double
        U_Zero = Vol * (10.0 ^ (-1.0 * Head / 20.0))
    End Function
    ''' <summary>
    ''' Reads a WAV file that has a fixed 44-byte header, with the data chunk directly after a
    ''' 16-byte fmt chunk, and returns the 16-bit samples in slots 1 to N. Slot 0 holds the sampling
    ''' rate. Stereo samples stay interleaved. There is no Catch, so read errors reach the caller
    ''' after Finally closes the streams.
    ''' </summary>
    Function WaveRead(ByVal filename As String) As Integer()

        '====================================================================================
        '=================== wav header variable=============================================
        ' u  s  b   v a l u e
        '-------------------------------------------------------------------------------------
        'I8  1        'riff
        '===================================================================================

        Dim fs As FileStream = New FileStream(filename, FileMode.Open, FileAccess.Read)
        ' Reading goes strictly in sequence, so each Read call below consumes exactly one header
        ' field.
        Dim br As BinaryReader = New BinaryReader(fs)
        Dim dummy As Char
        Dim storage As Integer
        Dim i As Integer
        Dim NumberOfSamples As Integer
        Dim sampleRate As Integer

        Try
            ' Skips the 4-byte RIFF tag without checking it.
            For i = 0 To 3
                dummy = Chr(br.ReadByte)
            Next i

            storage = br.ReadInt32   'chunk size

            ' Skips 8 bytes: the WAVE tag and the fmt tag.
            For i = 0 To 7
                dummy = Chr(br.ReadByte)
            Next i

            storage = br.ReadInt32   'subchunk 1 size
            ' This Int32 covers two 16-bit fields, the audio format and the channel count, so the
            ' next read lands on the sampling rate.
            storage = br.ReadInt32   'audio format

            sampleRate = br.ReadInt32   'sampling rate in Hz (e.g. 48000)
            storage = br.ReadInt32   'byte rate

            ' Block align and bits per sample are 16-bit fields; they are read only to advance the
            ' stream.
            storage = br.ReadInt16   'block allign  ) block align (c & bps)/8
            storage = br.ReadInt16   'bits per sample

            ' Skips the data tag; a file with any other chunk at this point would be misread.
            For i = 0 To 3
                dummy = Chr(br.ReadByte)
            Next i


            ' The data size is in bytes and each sample is 2 bytes, so 176400 bytes give 88200
            ' values. For stereo this counts both channels.
            NumberOfSamples = CInt(br.ReadInt32 / 2.0)
            ' Sized N + 1 so that slot 0 can hold the sampling rate.
            Dim ReadData(NumberOfSamples) As Integer
            For i = 1 To NumberOfSamples
                ReadData(i) = br.ReadInt16()
            Next
            ' Written after the loop; slot 0 was not used by the sample loop.
            ReadData(0) = sampleRate
            Return ReadData
        Finally
            br.Close()
            fs.Close()
        End Try
    End Function
    ''' <summary>
    ''' Stores InitialChoice.SoundCardName as the entire contents of SoundCardFilename.txt under
    ''' ApplicationRootDir.
    ''' </summary>
    Public Sub SaveSouncCardName()
        Dim FullFileName As String
        ' The file is created if absent and overwritten if present.
        FullFileName = InitialChoice.ApplicationRootDir & "\SoundCardFilename.txt"
        File.WriteAllText(FullFileName, InitialChoice.SoundCardName)
    End Sub
    ''' <summary>
    ''' Builds one FM tone piece. It sums NumberOfComponents harmonics of TFS1.FundamentalFrequency,
    ''' each shifted up by Deviation Hz and frequency-modulated at InitialChoice.FMRate, then
    ''' filters it, trims it, windows it and scales it to the requested level.
    ''' </summary>
    Public Function FMSinglePieceGeneration(ByVal Deviation As Double) As Double()
        Dim i As Integer = 0
        Dim FMStartingPhase As Double
        Dim ComponCounter As Integer
        Dim TwoPi As Double = 2.0 * Math.PI
        Dim SamplingRate As Double = InitialChoice.SamplingRate
        Dim FundamentalFrequency As Double = TFS1.FundamentalFrequency
        Dim FrequencyShift As Double = Deviation
        ' Generates NumberOfCoefficients extra samples beyond the signal duration so that the
        ' filter's start-up part can be dropped later; 0.5 s at 44100 Hz with 512 coefficients
        ' gives 22562.
        Dim VectorLength As Integer = CInt(Int(TFS1.sig_dur_TFS1 * SamplingRate) + TFS1.NumberOfCoefficients)
        Dim FMSinglePiece_BeforeCutting(VectorLength) As Double
        ' After cutting, the array has slots 0 to VectorLength − NumberOfCoefficients, which is
        ' the signal duration in samples.
        Dim FMSinglePiece_AfterCutting(VectorLength - TFS1.NumberOfCoefficients) As Double
        Dim FMStartingDeviation As Double

        'SIGNAL GENERATION FOR TFS1
        For ComponCounter = 1 To TFS1.NumberOfComponents
            ' Phase choice is per component: random for R, π/2 for C. For any other value the
            ' phase keeps its previous value, which starts at 0.
            If TFS1.ComponentPhases = "R" Or TFS1.ComponentPhases = "r" Then
                FMStartingPhase = TwoPi * Rnd()
            End If
            If TFS1.ComponentPhases = "C" Or TFS1.ComponentPhases = "c" Then
                FMStartingPhase = Math.PI / 2.0
            End If
            ' CON uses the same peak deviation in Hz for every harmonic. REL scales it by harmonic
            ' frequency: 0.1 × 100 Hz × component 3 = 30 Hz. For any other type the previous value
            ' is kept.
            If InitialChoice.DeviationType.ToUpper = "CON" Then
                FMStartingDeviation = InitialChoice.FMStartingDeviation
            End If
            If InitialChoice.DeviationType.ToUpper = "REL" Then
                FMStartingDeviation = InitialChoice.FMStartingDeviation * FundamentalFrequency * ComponCounter
            End If
            ' Checked for each component, so several components above half the fundamental (50 Hz
            ' for 100 Hz) show several messages.
            If FMStartingDeviation > (0.5 * FundamentalFrequency) Then
                MsgBox("Bands may overlap!!. Decrease the FM deviation!")
            End If
            Dim t As Double
            For i = 1 To VectorLength
                ' Phase is 2π·f·t − (D / FMRate)·cos(2π·FMRate·t) + φ. Its rate of change gives
                ' the instantaneous frequency f + D·sin(2π·FMRate·t), so D is the peak deviation
                ' in Hz. Each component is added to the running sum in the same array.
                t = i / SamplingRate
                'NOTE FOLLOWING SIGNAL GENERATION IS FOR TFS1 not for TFTN
                'TFS1-CODE-------------------------------------------------------------------------
                FMSinglePiece_BeforeCutting(i) = FMSinglePiece_BeforeCutting(i) + Math.Sin(TwoPi * (FundamentalFrequency * ComponCounter + FrequencyShift) *
                            t - (FMStartingDeviation / InitialChoice.FMRate) * Math.Cos(TwoPi * InitialChoice.FMRate * t) + FMStartingPhase)
                'TFS1-CODE-------------------------------------------------------------------------
            Next


            ' After the first component the running sum holds only the fundamental, which is what
            ' these files capture. The fixed C:\ paths are overwritten on each call.
            If (ComponCounter = 1) And (InitialChoice.Student = True) And (Deviation > 0) Then
                SaveBin("C:\__FM_FundamentalComponent_NonZeroFrequencyShift.bin", FMSinglePiece_BeforeCutting)
            End If
            If (ComponCounter = 1) And (InitialChoice.Student = True) And (Deviation = 0) Then
                SaveBin("C:\__FM_FundamentalComponent_ZeroFrequencyShift.bin", FMSinglePiece_BeforeCutting)
            End If

        Next ComponCounter
        ' After the loop the array holds all components, before filtering and trimming.
        If (InitialChoice.Student = True) And (Deviation > 0) Then
            SaveBin("C:\__FMAllCOmponents_NonZeroFrequencyShift.bin", FMSinglePiece_BeforeCutting)
        End If
        If (InitialChoice.Student = True) And (Deviation = 0) Then
            SaveBin("C:\__FMAllCOmponents_ZeroFrequencyShift.bin", FMSinglePiece_BeforeCutting)
        End If
        ' Shaping is called each time before Filtering reads ResponseBox.Coeffs; the AM generator
        ' calls Filtering without it.
        ResponseBox.Shaping()
        ' The generated array is replaced by the filter output, which the trimming loop then reads
        ' from offset NumberOfCoefficients.
        FMSinglePiece_BeforeCutting = FiltersAndFFT.Filtering(FMSinglePiece_BeforeCutting, ResponseBox.Coeffs)
        'Cutting the transients should be done for each component
        'But that was not done in the old TFTN program 
        For i = 1 To FMSinglePiece_AfterCutting.Length - 1
            ' The filter output's first NumberOfCoefficients samples hold its start-up transient.
            ' The extra samples generated for that are dropped here, leaving VectorLength −
            ' NumberOfCoefficients slots after slot 0, which stays 0. Filtering must return at
            ' least VectorLength + 1 samples.
            FMSinglePiece_AfterCutting(i) = FMSinglePiece_BeforeCutting(i + TFS1.NumberOfCoefficients)
        Next

        'Hanning window applied for signal envelope
        Hanning(InitialChoice.SamplingRate, FMSinglePiece_AfterCutting, TFS1.TFS1Ramps)

        ' These files store the filtered array before trimming and windowing, because that is the
        ' array passed to SaveBin.
        If (InitialChoice.Student = True) And (Deviation > 0) Then
            SaveBin("c:\__fmallcomponents_nonzerofrequencyshift_afterfiltering.bin", FMSinglePiece_BeforeCutting)
        End If
        If (InitialChoice.Student = True) And (Deviation = 0) Then
            SaveBin("c:\__fmallcomponents_zerofrequencyshift_afterfiltering.bin", FMSinglePiece_BeforeCutting)
        End If


        ' Uniform in [−LevelRoving, +LevelRoving) dB since Rnd is in [0, 1); it is drawn on every
        ' call but used only in the practice branch.
        Dim LevelRovingFactor As Double = ((2 * Rnd()) - 1) * InitialChoice.LevelRoving

        'NORMALIZE TO SET RMS
        If InitialChoice.TFS1PracticeButtonPressed Then 'IF THE TRIAL PLAY OPTION IS CLICKED INPUT LEVEL CAN BE CONTROLLED
            ' Target level in dB minus the gain set by MeasuredVoltage minus 4 dB, converted to
            ' RMS against UZero. SignalLevel 60 and MeasuredVoltage 2 give 60 − 6.02 − 4 = 49.98
            ' dB before roving.
            Normalize_RMS(FMSinglePiece_AfterCutting, LevelToRMS(TFS1.SignalLevel + LevelRovingFactor - (20.0 * Math.Log10(InitialChoice.MeasuredVoltage)) - 4, InitialChoice.UZero))
        Else
            ' Same target without roving, so non-practice trials all come out at the same level.
            Normalize_RMS(FMSinglePiece_AfterCutting, LevelToRMS(TFS1.SignalLevel - (20.0 * Math.Log10(InitialChoice.MeasuredVoltage)) - 4, InitialChoice.UZero))
        End If

        ' The returned array is the trimmed, windowed and normalized piece, with slot 0 still 0.
        Return FMSinglePiece_AfterCutting

    End Function
    ''' <summary>
    ''' Same header layout as SaveSignalToWaveFile but with 24-bit samples, 6 bytes per stereo
    ''' frame. The filename decides which channels carry signal.
    ''' </summary>
    Function SaveSignalTo24BIT_WaveFile(ByVal FirstChannel() As Double,
                                        ByVal SecondChannel() As Double,
                                        ByVal filename As String,
                                        ByVal SamplingRate As Integer) As Boolean

        '====================================================================================
        '=================== wav header variable=============================================
        ' u  s  b   v a l u e
        '-------------------------------------------------------------------------------------
        'I8  1        'riff
        '===================================================================================
        Dim fs As FileStream = New FileStream(filename, FileMode.Create)
        ' File and writer are created before the Try, so Finally always closes them.
        Dim bw As BinaryWriter = New BinaryWriter(fs)
        ' T and S hold the high, middle and low bytes of each 24-bit sample for the two channels.
        Dim I, T4, T3, T2, T1, S4, S3, S2, S1 As Integer

        bw.Write("R"c)
        bw.Write("I"c)
        bw.Write("F"c)
        bw.Write("F"c)

        ' RIFF size = frames × 6 + 36; 44100 frames give 264636.
        bw.Write((FirstChannel.Length - 1) * 6 + 44 - 8)     'ile size minus 8 bytes  (.Write writes data in Lowend notatiom)
        bw.Write("W"c)
        bw.Write("A"c)
        bw.Write("V"c)
        bw.Write("E"c)


        bw.Write("f"c)
        bw.Write("m"c)
        bw.Write("t"c)
        bw.Write(" "c)
        bw.Write(16)        'chunk size
        '==================================================================

        'SET THE BIT DEPTH AND NUMBER OF CHANNELS HERE
        bw.Write(65537 + 65536)

        '==================================================================
        'SET THE SAMPLING RATE HERE
        bw.Write(SamplingRate)           'sampling rate
        ' Byte rate = rate × 2 channels × 3 bytes, for example 44100 × 6 = 264600. Then comes a
        ' block align of 6 bytes per frame and 24 bits.
        bw.Write(6 * SamplingRate)       'byte rate
        bw.Write(CShort(6))         'block allign  ) block align (c & bps)/8
        bw.Write(CShort(24))           '24 bit
        '=====================================================================
        bw.Write("d"c)
        bw.Write("a"c)
        bw.Write("t"c)
        bw.Write("a"c)
        bw.Write((FirstChannel.Length - 1) * 6)

        Try

            '=====================================================================================================================================
            'SET THE NUMBER OF CHANNELS AND IF THE SIGNAL IS APPLIED TO RIGHT OR LEFT CHANNEL

            If filename = Directory.GetCurrentDirectory() & "\AdditionalSignals\_AdditionalSignal.wav" Then

                ' Ear r puts FirstChannel in the first channel of each frame and zeros in the
                ' second; l puts zeros first and SecondChannel second. The filename must equal this
                ' path built from the current directory exactly.
                If InitialChoice.Ear = "r" Or InitialChoice.Ear = "R" Then
                    ' When Ear is neither r nor l, neither loop runs, so only the header is
                    ' written and the call still returns True.
                    For I = 0 To FirstChannel.Length - 2

                        ' Scales to 2^23 − 2 = 8388606 and truncates toward zero, so 0.5 becomes
                        ' 4194303 = 0x3FFFFF.
                        T1 = Fix(FirstChannel(I) * (2 ^ 23 - 2))
                        ' Negative values become 24-bit two's complement by adding 2^24: −1
                        ' becomes 16777215 = 0xFFFFFF.
                        If T1 < 0 Then T1 = CInt(2 ^ 24 - Math.Abs(T1))
                        ' T2 is the high byte, S1 the middle and S2 the low. For 0x3FFFFF, T2 =
                        ' 63, S1 = 255 and S2 = 255.
                        T2 = Fix(T1 / 2 ^ 16)
                        S1 = Fix((T1 - 65536 * T2) / 2 ^ 8)
                        S2 = T1 - 256 * S1 - 65536 * T2

                        'To increse/decrease signal level, the amplitude of the signal have to be increased/decreased here

                        bw.Write(CByte(S2))
                        ' Low, middle, high order gives the little-endian byte order that WAV
                        ' expects. A value outside 0–255 makes CByte throw and sends control to
                        ' the Catch.
                        bw.Write(CByte(S1))
                        bw.Write(CByte(T2))
                        bw.Write(CByte(0))
                        bw.Write(CByte(0))
                        bw.Write(CByte(0))
                    Next I
                End If

                ' The left branch takes its data from SecondChannel, not FirstChannel.
                If InitialChoice.Ear = "l" Or InitialChoice.Ear = "L" Then
                    For I = 0 To FirstChannel.Length - 2

                        bw.Write(CByte(0))
                        bw.Write(CByte(0))
                        bw.Write(CByte(0))
                        ' Same 24-bit split as for the first channel, written after three zero
                        ' bytes.
                        T3 = Fix(SecondChannel(I) * (2 ^ 23 - 2))
                        If T3 < 0 Then T3 = CInt(2 ^ 24 - Math.Abs(T3))
                        T4 = Fix(T3 / 2 ^ 16)
                        S3 = Fix((T3 - 65536 * T4) / 2 ^ 8)
                        S4 = T3 - 256 * S3 - 65536 * T4


                        'To increse/decrease signal level, the amplitude of the signal have to be increased/decreased here

                        bw.Write(CByte(S4))
                        bw.Write(CByte(S3))
                        bw.Write(CByte(T4))

                    Next I
                End If

                '**********************************************************************************
            ElseIf filename = Directory.GetCurrentDirectory() & "\Calibration_Tone_24B.wav" Then
                ' Both channels are written, FirstChannel first, as in the default branch.
                For I = 0 To FirstChannel.Length - 2

                    ' Each frame is written as the first channel's three bytes, low to high,
                    ' followed by the second channel's.
                    T1 = Fix(FirstChannel(I) * (2 ^ 23 - 2))
                    If T1 < 0 Then T1 = CInt(2 ^ 24 - Math.Abs(T1))
                    T2 = Fix(T1 / 2 ^ 16)
                    S1 = Fix((T1 - 65536 * T2) / 2 ^ 8)
                    S2 = T1 - 256 * S1 - 65536 * T2

                    bw.Write(CByte(S2))
                    bw.Write(CByte(S1))
                    bw.Write(CByte(T2))

                    T3 = Fix(SecondChannel(I) * (2 ^ 23 - 2))
                    If T3 < 0 Then T3 = CInt(2 ^ 24 - Math.Abs(T3))
                    T4 = Fix(T3 / 2 ^ 16)
                    S3 = Fix((T3 - 65536 * T4) / 2 ^ 8)
                    S4 = T3 - 256 * S3 - 65536 * T4

                    bw.Write(CByte(S4))
                    bw.Write(CByte(S3))
                    bw.Write(CByte(T4))
                Next I

            Else
                ' Default for any other filename: both channels, interleaved.
                For I = 0 To FirstChannel.Length - 2

                    ' Both channels are split before any byte is written, so an overflow in either
                    ' one stops the frame before it is written.
                    T1 = Fix(FirstChannel(I) * (2 ^ 23 - 2))
                    If T1 < 0 Then T1 = CInt(2 ^ 24 - Math.Abs(T1))
                    T2 = Fix(T1 / 2 ^ 16)
                    S1 = Fix((T1 - 65536 * T2) / 2 ^ 8)
                    S2 = T1 - 256 * S1 - 65536 * T2
                    T3 = Fix(SecondChannel(I) * (2 ^ 23 - 2))
                    If T3 < 0 Then T3 = CInt(2 ^ 24 - Math.Abs(T3))
                    T4 = Fix(T3 / 2 ^ 16)
                    S3 = Fix((T3 - 65536 * T4) / 2 ^ 8)
                    S4 = T3 - 256 * S3 - 65536 * T4
                    ' Frame order: first channel low, middle, high, then second channel low,
                    ' middle, high.
                    bw.Write(CByte(S2))
                    bw.Write(CByte(S1))
                    bw.Write(CByte(T2))
                    bw.Write(CByte(S4))
                    bw.Write(CByte(S3))
                    bw.Write(CByte(T4))
                Next I

            End If
            '=====================================================================================================================================
            Return True
        Catch
            ' A CByte overflow ends the loop, leaving a partial file.
            MsgBox("Level you requested cannot be acheived without increasing" & ControlChars.CrLf _
                   & "the maximum output voltage from your system", MsgBoxStyle.OkOnly, "TFS TESTS warning message")
            ' As in SaveSignalToWaveFile, this path reports failure with False.
            Return False
        Finally
            bw.Close()
            fs.Close()
        End Try

    End Function

    ''' <summary>
    ''' Builds one AM tone piece on a carrier at TFS1.LowestComponentInPassband shifted by Deviation
    ''' Hz. It filters the piece, trims off the filter start-up, windows it and scales it. The
    ''' parameter and return value are untyped, so the result comes back as Object.
    ''' </summary>
    Function AMSinglePieceGeneration(ByVal Deviation)
        Dim i As Integer = 0
        Dim StartingPhase As Double
        ' Writes the carrier into InitialChoice as a side effect, so other code reading
        ' CarrierFrequencyOfAM sees the value used here.
        InitialChoice.CarrierFrequencyOfAM = TFS1.LowestComponentInPassband
        Dim SamplingRate As Double = TFS1.SamplingRate
        Dim Carrier As Double = InitialChoice.CarrierFrequencyOfAM
        ' Deviation is added to the carrier in Hz; 0 gives the unshifted reference piece.
        Dim SignalAddedToCarrier As Double = CDbl(Deviation)
        'NEXT LINES ARE USED TO DETERMINE THE DURATION IN SAMPLES
        Dim VectorLength As Integer = CInt(Int(TFS1.sig_dur_TFS1 * SamplingRate) + TFS1.NumberOfCoefficients)
        Dim AMSinglePiece_BeforeCutting(VectorLength) As Double
        ' Sized to the signal duration in samples, so the trimming loop fills slots 1 to
        ' Int(duration × rate).
        Dim AMSinglePiece_AfterCutting(CInt(Int(TFS1.sig_dur_TFS1 * SamplingRate))) As Double


        'SIGNAL GENERATION FOR TFS1
        Carrier = InitialChoice.CarrierFrequencyOfAM


        ' The type names must match exactly, with this case. For any other value no loop runs and
        ' the generated array stays all zeros.
        If InitialChoice.ModulationType = "LINmod" Then
            For i = 1 To VectorLength ' Generate samples. 'TFTN code line
                'If AM type is LINmod then the signal is generated in a linear scale
                Dim t As Double = i / SamplingRate
                'NOTE FOLLOWING SIGNAL GENERATION IS FOR TFS1 not for TFTN
                'TFS1-CODE-------------------------------------------------------------------------
                AMSinglePiece_BeforeCutting(i) = (1 + InitialChoice.AMDepth * Math.Sin(2.0 * Math.PI * InitialChoice.AMRate * t)) *
                                  Math.Sin(2.0 * Math.PI * (Carrier + SignalAddedToCarrier) * t)
                'TFS1-CODE-------------------------------------------------------------------------
            Next i
        End If


        ' dB-scale AM: the exponent runs from 0 to −AMDepth/20, so the envelope swings between 1
        ' and 10^(−AMDepth/20). A depth of 6 gives a trough of about 0.5, a swing of AMDepth dB.
        If InitialChoice.ModulationType = "dBmod" Then
            'If AM type is dBmod then it is generated in dB scale

            StartingPhase = 2.0 * Math.PI * Rnd() 'CONSTANT [0,1]
            ' Time starts at 1/SamplingRate for slot 1, the same time base as the linear branch.
            For i = 1 To VectorLength ' Generate samples
                Dim t As Double = i / SamplingRate
                Dim AMy As Double
                'NOTE FOLLOWING SIGNAL GENERATION IS FOR TFS1 not for TFTN
                'TFS1-CODE-------------------------------------------------------------------------
                AMy = InitialChoice.AMDepth * (Math.Sin(2.0 * Math.PI * InitialChoice.AMRate * t) - 1.0) / 40.0
                ' Carrier phase starts at zero at t = 0 in both branches.
                AMSinglePiece_BeforeCutting(i) = (10.0 ^ (AMy)) * (Math.Sin(2.0 * Math.PI * (Carrier + SignalAddedToCarrier) * t))
                'TFS1-CODE-------------------------------------------------------------------------
            Next
        End If
        'FILTERING
        AMSinglePiece_BeforeCutting = FiltersAndFFT.Filtering(AMSinglePiece_BeforeCutting, ResponseBox.Coeffs)
        'Cutting the transients responsible for click between segments
        'Repeat it for all segments
        For i = 1 To AMSinglePiece_AfterCutting.Length - 1
            ' Sample i of the kept piece is filter output NumberOfCoefficients + i, which skips
            ' the start-up transient. The filter output needs at least VectorLength + 1 elements.
            AMSinglePiece_AfterCutting(i) = AMSinglePiece_BeforeCutting(TFS1.NumberOfCoefficients + i)
        Next

        'THE ENVELOPE IS APPLIED HERE
        'vvvvvvvvv
        Hanning(TFS1.SamplingRate, AMSinglePiece_AfterCutting, TFS1.TFS1Ramps)
        'LEVEL SCALING
        Normalize_RMS(AMSinglePiece_AfterCutting, InitialChoice.UZero * 10.0 ^ (TFS1.SignalLevel / 20.0))
        ' Target RMS is LevelToRMS(SignalLevel, UZero), with no MeasuredVoltage or roving
        ' correction as in the FM generator.
        Return AMSinglePiece_AfterCutting
    End Function

    ''' <summary>
    ''' Builds a four-segment AM stimulus. An undeviated segment comes first. Three more follow,
    ''' each preceded by a silent gap of InnerISI: deviated, undeviated, deviated.
    ''' </summary>
    Public Function Make_AM_SIStimulus(ByVal Deviation) As Double()

        Dim j, i As Integer
        ' The total length must cover the last write, Seg + 3 × SegISI − 1. With Seg 1000 and
        ' SegISI 1500 that is slot 5499; a shorter sig_dur_total throws IndexOutOfRangeException.
        Dim TotalStimulusLengthInSamps As Integer = CInt(Int(TFS1.SamplingRate * TFS1.sig_dur_total))
        ' Must equal the length returned by AMSinglePieceGeneration, Int(sig_dur_TFS1 ×
        ' SamplingRate) + 1 elements, so that slots 1 to Seg are filled.
        Dim SingleSegLengthInSamps As Integer = CInt(Int(TFS1.sig_dur_TFS1 * TFS1.SamplingRate))
        ' Rounded separately from the segment and gap, so SegISI can differ by one from Seg + ISI.
        Dim SingleSegAndISILengthInSamps As Integer = CInt(Int(TFS1.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI)))
        Dim ISIinSamps As Integer = CInt(Int(TFS1.SamplingRate * TFS1.InnerISI))
        Dim AMOneSegment(SingleSegLengthInSamps) As Double
        Dim AMOneSegmentAndISI(SingleSegAndISILengthInSamps) As Double
        Dim AMStimulus(TotalStimulusLengthInSamps) As Double

        ' The returned Object is assigned to a Double array through an implicit conversion.
        AMOneSegment = AMSinglePieceGeneration(0)
        For j = 1 To SingleSegLengthInSamps
            AMStimulus(j) = AMOneSegment(j)
        Next j

        'SINGLE INTERVAL
        'vvvvvvvvvvvvvvv
        For i = 1 To 3
            'IF IT IS FIRST REPETITION ADD AT FRONT OFF

            If i = 2 Then
                ' Each iteration calls the generator again, so random phases and filter state are
                ' fresh for every segment.
                AMOneSegment = AMSinglePieceGeneration(0) 'EVEN INTERVAL WITH NO DEVIATION
            Else
                'ODD INTERVAL WITH DEVIATION
                AMOneSegment = AMSinglePieceGeneration(Deviation)
            End If

            'Adding ISI between repetitions
            For j = 1 To SingleSegLengthInSamps
                ' The buffer is reused across iterations: slots ISI+1 to ISI+Seg are overwritten
                ' each time, and slots 1 to ISI are never written, so they stay zero as the gap.
                AMOneSegmentAndISI(j + ISIinSamps) = AMOneSegment(j)
            Next j
            'NOW PUT EVERYTHING TOGETHER
            '----------------------------
            For j = i To SingleSegAndISILengthInSamps
                ' Iteration i copies buffer slots i to SegISI into the stimulus from slot Seg + (i
                ' − 1) × SegISI + i − 1 onward. For i = 3 with Seg 1000 and SegISI 1500 that is
                ' slots 4002 to 5499.
                AMStimulus(SingleSegLengthInSamps + j + ((i - 1) * SingleSegAndISILengthInSamps) - 1) = AMOneSegmentAndISI(j)
            Next j

        Next i
        ' Slots past the last segment, if any, stay zero.
        Return AMStimulus
    End Function

    ''' <summary>
    ''' Same layout as Make_AM_SIStimulus, but all four segments are generated with zero deviation.
    ''' </summary>
    Public Function Make_AM_NoneSIStimulus(ByVal Deviation) As Double()

        Dim j, i As Integer
        Dim TotalStimulusLengthInSamps As Integer = CInt(Int(TFS1.SamplingRate * TFS1.sig_dur_total))
        Dim SingleSegLengthInSamps As Integer = CInt(Int(TFS1.sig_dur_TFS1 * TFS1.SamplingRate))
        Dim SingleSegAndISILengthInSamps As Integer = CInt(Int(TFS1.SamplingRate * (TFS1.sig_dur_TFS1 + TFS1.InnerISI)))
        Dim ISIinSamps As Integer = CInt(Int(TFS1.SamplingRate * TFS1.InnerISI))
        Dim AMOneSegment(SingleSegLengthInSamps) As Double
        Dim AMOneSegmentAndISI(SingleSegAndISILengthInSamps) As Double
        Dim AMStimulus(TotalStimulusLengthInSamps) As Double

        ' Only signal type S, in any case, fills the stimulus; any other type returns all zeros of
        ' length TotalStimulusLengthInSamps + 1.
        If InitialChoice.SignalType.ToUpper = "S" Then
            AMOneSegment = AMSinglePieceGeneration(0)

            For j = 1 To SingleSegLengthInSamps
                AMStimulus(j) = AMOneSegment(j)
            Next j
            'NONSIMULTANEOUS INTERVAL
            'vvvvvvvvvvvvvvvvvvvvvvvvv
            For i = 1 To 3

                'IF IT IS FIRST REPETITION ADD AT FRONT OFF
                AMOneSegment = AMSinglePieceGeneration(0) 'EVEN INTERVAL WITH NO DEVIATION

                For j = 1 To SingleSegLengthInSamps
                    AMOneSegmentAndISI(j + ISIinSamps) = AMOneSegment(j)
                Next j

                For j = i To SingleSegAndISILengthInSamps
                    AMStimulus(SingleSegLengthInSamps + j + ((i - 1) * SingleSegAndISILengthInSamps) - 1) = AMOneSegmentAndISI(j)
                Next j

            Next i

        End If

        ' The stimulus holds the first segment and then three gap-and-segment blocks at the
        ' offsets computed in Make_AM_SIStimulus.
        Return AMStimulus

    End Function

End Class
