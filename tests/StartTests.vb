''' <summary>
''' Checks that Start loads the saved figures into InitialChoice and rebuilds a missing database
''' file. Also checks that a system sound switched on in the registry draws a warning, setting and
''' clearing a real per-user registry value around the call.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartReadsTheSavedFiguresAndMakesTheDefaultDatabase()
        ' Removed first, so the later File.Exists check proves that Start made the file.
        File.Delete(Path.Combine(Root, "TFS_DataBase.mdb"))
        Forms.InitialChoice.Close()
        Start()
        Assert.Equal(Root, Forms.InitialChoice.ApplicationRootDir)
        Assert.Equal(100.0, Forms.InitialChoice.HeadphonesEmits)
        Assert.Equal(2.0, Forms.InitialChoice.Voltage)
        Assert.Equal(0.00002, Forms.InitialChoice.UZero, 10)
        Assert.Equal(90.97, Forms.InitialChoice.MaxLevelForSine, 2)
        Assert.True(File.Exists(Path.Combine(Root, "TFS_DataBase.mdb")))
    End Sub

    <Fact>
    Public Sub SystemSoundsThatAreOnAreReported()
        Dim Key As String = "HKEY_CURRENT_USER\AppEvents\Schemes\Apps\.Default\MailBeep\.Current"
        ' The key's default value names the sound file, and a non-empty name is what the warning
        ' looks for.
        My.Computer.Registry.SetValue(Key, "", "ding.wav")
        Try
            Dim Text As String = Messages(Sub() Forms.ExtraFunctions.TurnOffSystemSounds())
            Assert.Contains("Please turn off system sounds", Text)
        Finally
            My.Computer.Registry.SetValue(Key, "", "")
            ' The message is followed by Application.Exit, whose quit is taken here so that it
            ' does not end the next message box at once.
            Application.DoEvents()
        End Try
    End Sub

End Class
