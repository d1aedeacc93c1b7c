Imports Mono.Data.Sqlite

''' <summary>
''' Settings and Calibration, driven from the start form.
''' </summary>
Public Class SettingsTests

    ''' <summary>
    ''' Opens Settings through the start form's button and returns the visible instance.
    ''' </summary>
    Private Function OpenSettings() As Settings
        Start()
        Forms.InitialChoice.SettingsButton.PerformClick()
        Return Opened(Of Settings)()
    End Function

    Private Function NewName(ByVal Box As Settings, ByVal Name As String) As String
        ' Setting the text twice makes sure it changes even when the same name was typed last
        ' time; raising MouseLeave then submits the name and collects any message texts.
        Box.NewDBFilenameTextBox.Text = Name + " "
        Box.NewDBFilenameTextBox.Text = Name
        Return Messages(Sub() Raise(Box.NewDBFilenameTextBox, "MouseLeave"))
    End Function

    <Fact>
    Public Sub NewDatabaseIsListedAndStoredWhileEmptyAndExistingNamesAreRefused()
        ' Deleting the file first keeps "Mine" a new name every time the test runs.
        File.Delete(Path.Combine(Root, "Mine.mdb"))
        Dim Box As Settings = OpenSettings()
        ' The list holds the existing database and ends with the "new file" choice.
        Assert.Contains("TFS_DataBase.mdb", Box.DBComboBox.Items.Cast(Of String))
        Assert.Equal("new file", Box.DBComboBox.Items(Box.DBComboBox.Items.Count - 1))

        Box.DBComboBox.SelectedItem = "new file"
        Raise(Box.DBComboBox, "SelectionChangeCommitted")
        Assert.True(Box.NewDBFilenameTextBox.Visible)
        ' An empty name, an existing name with or without ".mdb", and an existing name in a
        ' different case are all refused.
        Assert.Contains("Wrong or existing .mdb file name", NewName(Box, ""))
        Assert.Contains("Wrong or existing .mdb file name", NewName(Box, "TFS_DataBase"))
        Assert.Contains("Wrong or existing .mdb file name", NewName(Box, "TFS_DataBase.mdb"))
        Assert.Contains("Wrong or existing .mdb file name", NewName(Box, "tfs_database"))
        ' A name that no database can be made under is neither listed nor saved, and the box
        ' stays for another name.
        Assert.Contains("Wrong or existing .mdb file name", NewName(Box, "a=b"))
        Assert.True(Box.NewDBFilenameTextBox.Visible)
        Assert.DoesNotContain("a=b.mdb", Box.DBComboBox.Items.Cast(Of String))
        ' Calibrate stays disabled while the name box waits for a name.
        Assert.False(Box.CalibrateButton.Enabled)

        ' An accepted name opens no message, and the assertions below check that it is selected,
        ' written to DataBase.txt, made the program's database, and given an empty TFS_BIN_TYPE2
        ' table.
        Assert.Equal("", NewName(Box, "Mine"))
        Assert.Equal("Mine.mdb", Box.DBComboBox.SelectedItem)
        Assert.Equal("Mine.mdb", File.ReadAllLines(Path.Combine(Root, "DataBase.txt"))(0))
        Assert.Equal("Mine.mdb", Forms.InitialChoice.DataBaseFileName)
        Using Conn As New SqliteConnection("Data Source=" + Path.Combine(Root, "Mine.mdb"))
            Conn.Open()
            Assert.Equal(0L, New SqliteCommand("SELECT COUNT(*) FROM TFS_BIN_TYPE2", Conn).ExecuteScalar())
        End Using

        ' Switching back to TFS_DataBase.mdb keeps later tests writing to the usual database.
        Box.DBComboBox.SelectedItem = "TFS_DataBase.mdb"
        Raise(Box.DBComboBox, "SelectionChangeCommitted")
        Box.Close()
    End Sub

    <Fact>
    Public Sub CalibrationSavesTheFiguresPlaysTheToneAndTakesTheMeasuredVoltage()
        Dim Box As Settings = OpenSettings()
        Box.HeadphonesEmitsTextBox.Text = "104"
        ' A changed figure disables Back until calibration is done.
        Raise(Box.HeadphonesEmitsTextBox, "MouseLeave")
        Assert.False(Box.BackButton.Enabled)
        Box.CalibrateButton.PerformClick()

        Dim Cal As Calibration = Opened(Of Calibration)()
        Assert.False(Box.Visible)
        Assert.Equal("104", File.ReadAllText(Path.Combine(Root, "Headphones.txt")))
        ' The voltage stays at the 2 that Start wrote.
        Assert.Equal("2", File.ReadAllText(Path.Combine(Root, "Voltage.txt")))
        ' MaxLevelForSine is the level of a sine of peak 1 (RMS 0.7071) against the reference
        ' built from 2 and 104.
        Assert.Equal(Forms.ExtraFunctions.LevelCalc(0.7071, Forms.ExtraFunctions.U_Zero(2, 104)), Forms.InitialChoice.MaxLevelForSine, 9)

        Cal.PlayButton.PerformClick()
        Dim Tone() As Byte = File.ReadAllBytes(Path.Combine(Root, "Calibration_Tone_24B.wav"))
        ' A 44-byte header plus three seconds at 48 kHz with six bytes a frame.
        Assert.Equal(44 + 3 * 48000 * 6, Tone.Length)
        Assert.Equal(24S, BitConverter.ToInt16(Tone, 34))
        ' A quarter period of 1 kHz in: full scale on both channels.
        Assert.Equal(Tone.Skip(44 + 12 * 6).Take(3), Tone.Skip(47 + 12 * 6).Take(3))
        ' Little-endian 254, 255, 127 is 0x7FFFFE, which is 8388606, the same full scale the
        ' 24-bit writer uses.
        Assert.Equal({254, 255, 127}, Tone.Skip(44 + 12 * 6).Take(3).Select(Function(b) CInt(b)))

        Cal.MeasuredVoltageTextBox.Text = "0.8"
        Raise(Cal.MeasuredVoltageTextBox, "MouseLeave")
        Assert.Equal(0.8, Forms.InitialChoice.MeasuredVoltage)
        Cal.MeasuredVoltageTextBox.Text = "abc"
        Assert.Contains("Enter correct numeric value", Messages(Sub() Raise(Cal.MeasuredVoltageTextBox, "MouseLeave")))
        ' Text that is not a number is refused, and the last good voltage is kept.
        Assert.Equal(0.8, Forms.InitialChoice.MeasuredVoltage)
        ' Resetting the voltage keeps later tests from seeing 0.8.
        Forms.InitialChoice.MeasuredVoltage = 1.0

        ' Back returns to the start form and disposes Calibration.
        Cal.BackButton.PerformClick()
        Assert.True(Forms.InitialChoice.Visible)
        Assert.True(Cal.IsDisposed)
    End Sub

End Class
