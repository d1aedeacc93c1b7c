Imports System.IO
''' <summary>
''' Start form. It holds the settings that the other forms read through its default instance,
''' reads the saved headphone figures and database name, and leads to TFS1, TFSLF and Settings.
''' </summary>
Public Class InitialChoice

    Public SamplingRate As Integer = 48000
    Public SoundCardResolution As Integer = 16
    Public SoundCardName As String = ""
    Public OSName As String = ""

    Public ApplicationRootDir As String
    Public DataBaseFileName As String
    Public NewDataBaseFulLocalization As String

    Public HeadphonesEmits, Voltage, UZero As Double
    Public MeasuredVoltage As Double = 1.0
    Public MaxLevelForSine As Double
    Public HeadphonesEmitsHasChanged, VoltageHasChanged, CF_Factor, Student As Boolean

    Public Ear As String = "R"
    Public SignalType As String = "S"
    Public BandwidthType As String
    Public Bandwidth, RandomLevelRangeForNoiseBands As Double
    Public DeviationType As String = "CON"
    Public FMRate, FMStartingDeviation As Double
    Public LevelRoving As Double

    Public AMexperiment As Boolean
    Public ModulationType As String = "LINmod"
    Public AMRate, AMDepth, CarrierFrequencyOfAM As Double

    Public TFS1PracticeButtonPressed, BINPracticingButtonPressed As Boolean
    ''' <summary>
    ''' "FrequencyIsAnAdaptive" when the TFSLF tone frequency is the adaptive parameter.
    ''' </summary>
    Public LORRATOChristian As String = ""
    Public CorectResposesType2_temp As Integer

    Private Sub InitialChoice_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ExtraFunctions.DecimalPointShapeChange()

        ' Every saved file, the databases and "#.wav" live in the program's folder.
        ApplicationRootDir = Application.StartupPath
        Directory.SetCurrentDirectory(ApplicationRootDir)

        HeadphonesEmits = 95
        If File.Exists(ApplicationRootDir + "\" + "Headphones.txt") Then
            HeadphonesEmits = Convert.ToDouble(File.ReadAllText(ApplicationRootDir + "\" + "Headphones.txt"))
        End If
        Voltage = 1.0
        If File.Exists(ApplicationRootDir + "\" + "Voltage.txt") Then
            Voltage = Convert.ToDouble(File.ReadAllText(ApplicationRootDir + "\" + "Voltage.txt"))
        End If
        DataBaseFileName = "TFS_DataBase.mdb"
        If File.Exists(ApplicationRootDir + "\" + "DataBase.txt") Then
            DataBaseFileName = File.ReadAllLines(ApplicationRootDir + "\" + "DataBase.txt")(0)
        End If

        UZero = ExtraFunctions.U_Zero(Voltage, HeadphonesEmits)
        ' The level of a full-scale sine (RMS 0.7071) under this UZero.
        MaxLevelForSine = ExtraFunctions.LevelCalc(0.7071, UZero)

        ' As an installation would, the database named is made where it is missing.
        NewDataBaseFulLocalization = ApplicationRootDir + "\" + DataBaseFileName
        If Not File.Exists(NewDataBaseFulLocalization) Then
            TFS_ACCESS.AccessDataBaseCreation()
        End If

        ExtraFunctions.TurnOffSystemSounds()

    End Sub

    Private Sub LeftEarRadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LeftEarRadioButton.CheckedChanged
        If LeftEarRadioButton.Checked Then Ear = "L" Else Ear = "R"
    End Sub

    Private Sub AMCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AMCheckBox.CheckedChanged
        AMexperiment = AMCheckBox.Checked
    End Sub

    Private Sub FrequencyAdaptiveCheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FrequencyAdaptiveCheckBox.CheckedChanged
        If FrequencyAdaptiveCheckBox.Checked Then LORRATOChristian = "FrequencyIsAnAdaptive" Else LORRATOChristian = ""
    End Sub

    Private Sub TFS1Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TFS1Button.Click
        Me.Hide()
        TFS1.Show()
    End Sub

    Private Sub TFSLFButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TFSLFButton.Click
        Me.Hide()
        BIN_MAIN.Show()
    End Sub

    Private Sub SettingsButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SettingsButton.Click
        Me.Hide()
        Settings.Show()
    End Sub

    Private Sub QuitButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles QuitButton.Click
        Application.Exit()
    End Sub

End Class
