Imports System.IO
Imports Microsoft.DirectX.DirectSound
''' <summary>
''' Saves the headphone figures entered in Settings, plays a full-scale 1 kHz calibration tone and
''' takes the voltage measured across the headphones while it plays.
''' </summary>
Public Class Calibration

    Public SoundDevice = New Device()
    Public SignalBuffer As SecondaryBuffer
    ''' <summary>
    ''' Length of the calibration tone in seconds.
    ''' </summary>
    Const ToneDuration As Double = 3.0

    Private Sub Calibration_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        File.WriteAllText(InitialChoice.ApplicationRootDir + "\" + "Headphones.txt", Convert.ToString(InitialChoice.HeadphonesEmits))
        File.WriteAllText(InitialChoice.ApplicationRootDir + "\" + "Voltage.txt", Convert.ToString(InitialChoice.Voltage))
        InitialChoice.MaxLevelForSine = ExtraFunctions.LevelCalc(0.7071, InitialChoice.UZero)
        MeasuredVoltageTextBox.Text = Convert.ToString(InitialChoice.MeasuredVoltage)
    End Sub

    Private Sub PlayButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PlayButton.Click
        Dim Tone(CInt(Int(ToneDuration * InitialChoice.SamplingRate))) As Double
        For i = 1 To Tone.Length - 1
            Tone(i) = Math.Sin(2 * Math.PI * 1000 * i / InitialChoice.SamplingRate)
        Next

        ' SaveSignalTo24BIT_WaveFile writes both channels for exactly this name.
        Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
        Dim WaveFile As String = Directory.GetCurrentDirectory() & "\Calibration_Tone_24B.wav"
        ExtraFunctions.SaveSignalTo24BIT_WaveFile(Tone, Tone, WaveFile, InitialChoice.SamplingRate)

        SoundDevice.SetCooperativeLevel(Me.Handle, CooperativeLevel.Priority)
        SignalBuffer = New SecondaryBuffer(WaveFile, New BufferDescription(), SoundDevice)
        SignalBuffer.Play(0, BufferPlayFlags.Default)
        While SignalBuffer.Status.Playing = True
            Me.Enabled = False
        End While
        Me.Enabled = True
    End Sub

    Public Sub MeasuredVoltageTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MeasuredVoltageTextBox.MouseLeave
        Try
            InitialChoice.MeasuredVoltage = Convert.ToDouble(MeasuredVoltageTextBox.Text)
        Catch ex As Exception
            MeasuredVoltageTextBox.Text = Convert.ToString(InitialChoice.MeasuredVoltage)
            MsgBox("Enter correct numeric value", MsgBoxStyle.OkOnly, "TFS warning message")
        End Try
    End Sub

    Private Sub BackButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackButton.Click
        Me.Close()
        InitialChoice.Show()
    End Sub

End Class
