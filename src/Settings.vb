' Lets the user check the headphones output level in dB SPL and the RMS voltage it was measured
' at, and pick or create an Access .mdb database in the application root, before calibration
' starts. All values live in the InitialChoice form: Settings_Load fills the boxes from it and
' from Headphones.txt, and the MouseLeave handlers parse the boxes back into it. The two number
' boxes stay read-only until hovered, and leaving a box commits its value and compares it with the
' saved file to enable or disable Back. The database choice is written to DataBase.txt. Calibrate
' validates both boxes, computes UZero and hands over to the Calibration form.
Imports System.IO
Public Class Settings

    ''' <summary>
    ''' Set by the new-name box's TextChanged handler and checked by its MouseLeave handler, so a
    ''' name is only processed after something was typed.
    ''' </summary>
    Public NewDBFilenameTextChanged As Boolean = False

    Public Sub Settings_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        HeadphonesEmitsTextBox.Text = Convert.ToString(InitialChoice.HeadphonesEmits)
        VoltageTextBox.Text = Convert.ToString(InitialChoice.Voltage)
        ' The boxes stay locked until the pointer hovers over them; the hover handlers unlock
        ' them, and the MouseLeave handlers lock them again and commit the value.
        HeadphonesEmitsTextBox.ReadOnly = True
        VoltageTextBox.ReadOnly = True
        SettingsHelpLabel.Text = "The displayed numbers were previously stored on your hard drive during the installation or were entered by you. Make sure that they are correct."



        ' *************  this part displays avalable MS Access data bases

        Dim i As Integer
        Dim PathParts As String()
        Dim DB_filenames As String()


        ' Later relative paths depend on this current directory: the trial file for a new database
        ' name and DataBase.txt.
        Directory.SetCurrentDirectory(InitialChoice.ApplicationRootDir)
        ' GetFiles returns full paths, which the loop below cuts down to bare file names for the
        ' list.
        DB_filenames = Directory.GetFiles(Directory.GetCurrentDirectory, "*.mdb")

        For i = 0 To (DB_filenames.Length - 1)

            ' Keeps only the text after the last directory separator, e.g. "dir\x.mdb" gives "x.mdb".
            PathParts = Split(DB_filenames(i), Path.DirectorySeparatorChar, -1)
            Console.WriteLine(PathParts(PathParts.Length - 1))
            DBComboBox.Items.Add(Trim(PathParts(PathParts.Length - 1)))


        Next i
        ' The stored name is shown even when it is not among the files found.
        DBComboBox.Text = InitialChoice.DataBaseFileName

        DBComboBox.SelectedItem = InitialChoice.DataBaseFileName
        ' "new file" is added after the real files and after the selection, so it is always the
        ' last entry.
        DBComboBox.Items.Add("new file")

        BackButton.Select()

        ' *************  this part displays avalable MS Access data bases

        If InitialChoice.CF_Factor = True Then
            HeadphonesEmitsTextBox.Text = "119"
            InitialChoice.HeadphonesEmits = Convert.ToDouble(HeadphonesEmitsTextBox.Text)

        Else

            If System.IO.File.Exists(InitialChoice.ApplicationRootDir + "\" + "Headphones.txt") = True Then
                Dim SavedValue As String
                SavedValue = System.IO.File.ReadAllText(InitialChoice.ApplicationRootDir + "\" + "Headphones.txt")
                HeadphonesEmitsTextBox.Text = Convert.ToDouble(SavedValue).ToString()

           
            Else
                'Default
                HeadphonesEmitsTextBox.Text = "95"
            End If

            ' Both branches finish by storing the shown level in InitialChoice.HeadphonesEmits, so
            ' the form and the shared state agree after loading.
            InitialChoice.HeadphonesEmits = Convert.ToDouble(HeadphonesEmitsTextBox.Text)

        End If

 

    End Sub

    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BackButton.Click
        ' The settings form is closed, not hidden, so the main form is shown again with focus on
        ' its Quit button.
        Me.Close()
        InitialChoice.Show()
        InitialChoice.QuitButton.Select()
    End Sub

    Private Sub DBComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles DBComboBox.SelectionChangeCommitted

        ' Committing any database choice disables Back; only the two MouseLeave handlers of the
        ' number boxes enable it again, when a value matches its saved file.
        BackButton.Enabled = False
        ' Choosing "new file" shows the name entry and locks the list and Calibrate until a name
        ' is accepted.
        If DBComboBox.SelectedItem = "new file" Then
            NewDBFilenameLabel.Visible = True
            NewDBFilenameTextBox.Visible = True
            NewDBFilenameTextBox.Text = ""
            DBComboBox.Enabled = False
            CalibrateButton.Enabled = False

       Else

            NewDBFilenameLabel.Visible = False
            NewDBFilenameTextBox.Visible = False

        End If

        ' For "new file" this stores the text "new file" itself, which stays in DataBase.txt until
        ' a new name is accepted.
        InitialChoice.DataBaseFileName = DBComboBox.SelectedItem

        Dim lines(1) As String

        lines(0) = InitialChoice.DataBaseFileName

        File.WriteAllLines(Directory.GetCurrentDirectory + "\" + "DataBase.txt", lines)


        BackButton.Select()


    End Sub

    Public Sub NewDBFilenameTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles NewDBFilenameTextBox.MouseLeave


        Dim NewName As String
        Dim ListedFile As String
        Dim NameParts As String()

        Dim fs As FileStream
        Dim i As Integer

        SettingsHelpLabel.Text = ""
        NewName = ""
        ' Runs only once the TextChanged handler has set the flag, so hovering over the empty box
        ' and leaving does nothing.
        If NewDBFilenameTextChanged = True Then
            Try
                NewName = NewDBFilenameTextBox.Text
                If NewName.Length = 0 Then
                    ' An empty name is rejected by forcing a conversion exception, which lands in
                    ' the Catch below.
                    Convert.ToDouble(" ")
                End If


                ' check if such name already exists

                ListedFile = ""
                ' The list includes "new file", so that text is rejected as a name too.
                For i = 0 To (DBComboBox.Items.Count - 1)

                    ListedFile = DBComboBox.Items(i)
                    If String.Compare(NewName + ".mdb", ListedFile, True) = 0 Or String.Compare(NewName, ListedFile, True) = 0 Then
                        ' Same deliberate throw: a name that matches a listed file, as typed or
                        ' once ".mdb" is appended and in any letter case, is rejected through the
                        ' Catch.
                        Convert.ToDouble(" ")
                    End If

                Next

                ' check if such name already exists


                NameParts = Split(NewName, ".")

                ' The check is case-sensitive: "test" becomes "test.mdb", "a.old" becomes
                ' "a.old.mdb" and "a.MDB" becomes "a.MDB.mdb".
                If NameParts.Length < 2 OrElse NameParts(NameParts.Length - 1) <> "mdb" Then

                    NewName = NewName + ".mdb"

                End If

                ' Creating and deleting an empty file in the current directory tests that the name
                ' is a valid file name; an invalid one throws into the Catch.
                fs = System.IO.File.Create(NewName)
                fs.Close()
                File.Delete(NewName)
                ' The database is made before the name is listed or saved, so a failure here
                ' leaves the screen as it was for another try.
                InitialChoice.NewDataBaseFulLocalization = InitialChoice.ApplicationRootDir + "\" + NewName
                TFS_ACCESS.AccessDataBaseCreation()
                NewDBFilenameTextBox.Visible = False
                NewDBFilenameLabel.Visible = False
                ' The accepted name joins the list after "new file", is selected and is saved to
                ' DataBase.txt, as a normal selection would be.
                DBComboBox.Items.Add(NewName)
                DBComboBox.SelectedItem = NewName
                DBComboBox.Text = NewName


                InitialChoice.DataBaseFileName = NewName
                Dim lines(1) As String
                lines(0) = InitialChoice.DataBaseFileName
                File.WriteAllLines(Directory.GetCurrentDirectory + "\" + "DataBase.txt", lines)
                ' The list and Calibrate are unlocked again; Back stays disabled.
                DBComboBox.Enabled = True
                CalibrateButton.Enabled = True

            Catch ex As Exception
                ' Any failure above clears the box and keeps the name entry open for another try.
                NewDBFilenameTextBox.Text = ""
                MsgBox("Wrong or existing .mdb file name entered. " + vbCrLf + "             Press OK  and Try again", MsgBoxStyle.OkOnly, "TFS TESTS warning message")

            End Try

        End If

    End Sub

    Public Sub CalibrateButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CalibrateButton.Click

        ' The chosen name and its full path are stored before validation, so they are kept even if
        ' validation fails.
        InitialChoice.DataBaseFileName = DBComboBox.SelectedItem
        InitialChoice.NewDataBaseFulLocalization = InitialChoice.ApplicationRootDir + "\" + InitialChoice.DataBaseFileName

        ' UZero is computed and the Calibration form opened only when both boxes parse as numbers.
        If SettingInputDataValidation() = True Then
            InitialChoice.UZero = ExtraFunctions.U_Zero(InitialChoice.Voltage, InitialChoice.HeadphonesEmits)
            ' The InitialChoice values were last set by the MouseLeave handlers, so the boxes are
            ' rewritten to show exactly what U_Zero used.
            VoltageTextBox.Text = Convert.ToString(InitialChoice.Voltage)
            HeadphonesEmitsTextBox.Text = Convert.ToString(InitialChoice.HeadphonesEmits)

            Dim calibration_gui As New Calibration

            ' The form is hidden, not closed, while the Calibration form is shown.
            Me.Hide()

            calibration_gui.Show()

        End If

    End Sub

    Public Sub HeadphonesEmitsTextBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles HeadphonesEmitsTextBox.MouseHover
        HeadphonesEmitsTextBox.ReadOnly = False
        SettingsHelpLabel.Text = "Enter the number of decibels that can be obtained from the headphones for (usually) 1 or 10 V rms of input voltage."
    End Sub

    ''' <summary>
    ''' Also runs when the sampling rate label is clicked.
    ''' </summary>
    Public Sub HeadphonesEmitsTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles HeadphonesEmitsTextBox.MouseLeave, SamplingRateLabel.Click


        HeadphonesEmitsTextBox.ReadOnly = True
        SettingsHelpLabel.Text = ""

        Try

            InitialChoice.HeadphonesEmits = Convert.ToDouble(HeadphonesEmitsTextBox.Text)
            ' The bounds are inclusive: 0 and 150 pass without a question, 151 asks for
            ' confirmation, and answering No clears the box and skips the parse handling.
            If InitialChoice.HeadphonesEmits < 0.0 Or InitialChoice.HeadphonesEmits > 150.0 Then
                Dim Confirmation As MsgBoxResult
                Confirmation = MsgBox("Headphones Emits = " + HeadphonesEmitsTextBox.Text + "dB SPL ???", MsgBoxStyle.YesNo, "TFS TESTS warning message")

                If Confirmation = MsgBoxResult.No Then
                    HeadphonesEmitsTextBox.Text = ""
                    GoTo 1000
                End If

            End If


        Catch ex As Exception

            ' Text that is not a number is cleared, so the comparison below fails and reports it.
            HeadphonesEmitsTextBox.Text = ""

        End Try

1000:

        ' The box is compared with Headphones.txt: with the file holding 95, a box of 95 enables
        ' Back, while 100 disables it and sets HeadphonesEmitsHasChanged. An empty box or a
        ' missing file makes the conversion throw and show the message.
        Try
            Dim SavedValue As String = ""
            If System.IO.File.Exists(InitialChoice.ApplicationRootDir + "\" + "Headphones.txt") = True Then
                SavedValue = System.IO.File.ReadAllText(InitialChoice.ApplicationRootDir + "\" + "Headphones.txt")
            End If

            ' Exactly one of the two tests holds for parsed values; the changed flag is only ever
            ' set to True here.
            If Convert.ToDouble(HeadphonesEmitsTextBox.Text) <> Convert.ToDouble(SavedValue) Then
                BackButton.Enabled = False
                InitialChoice.HeadphonesEmitsHasChanged = True
            End If
            If Convert.ToDouble(HeadphonesEmitsTextBox.Text) = Convert.ToDouble(SavedValue) Then
                BackButton.Enabled = True
            End If



        Catch ex As Exception
            MsgBox("Enter correct numeric value", MsgBoxStyle.YesNo, "TFS warning message")

        End Try

    End Sub

    Private Sub VoltageTextBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles VoltageTextBox.MouseHover
        VoltageTextBox.ReadOnly = False
        SettingsHelpLabel.Text = "Enter the number of volts (RMS) for which the just entered number of decibels on was obtained."
    End Sub

    Private Sub VoltageTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles VoltageTextBox.MouseLeave
        VoltageTextBox.ReadOnly = True
        SettingsHelpLabel.Text = ""
        Try

            ' Works like the headphones handler, with a 0 to 10 V range and Voltage.txt as the
            ' saved value.
            InitialChoice.Voltage = Convert.ToDouble(VoltageTextBox.Text)
            If InitialChoice.Voltage < 0.0 Or InitialChoice.Voltage > 10.0 Then
                Dim Confirmation As MsgBoxResult
                Confirmation = MsgBox("Is the enterd voltage of " + VoltageTextBox.Text + " V rms correct ?", MsgBoxStyle.YesNo, "TFS TESTS warning message")

                If Confirmation = MsgBoxResult.No Then
                    VoltageTextBox.Text = ""
                    GoTo 1000
                End If

            End If

        Catch ex As Exception
            VoltageTextBox.Text = ""

        End Try

1000:

        Try
            Dim SavedValue As String = ""
            If System.IO.File.Exists(InitialChoice.ApplicationRootDir + "\" + "Voltage.txt") = True Then
                SavedValue = System.IO.File.ReadAllText(InitialChoice.ApplicationRootDir + "\" + "Voltage.txt")
            End If
            ' With Voltage.txt holding 1, a box of 1 enables Back; 10 disables it and sets
            ' VoltageHasChanged.
            If Convert.ToDouble(VoltageTextBox.Text) <> Convert.ToDouble(SavedValue) Then
                BackButton.Enabled = False
                InitialChoice.VoltageHasChanged = True
            End If
            If Convert.ToDouble(VoltageTextBox.Text) = Convert.ToDouble(SavedValue) Then
                BackButton.Enabled = True
            End If

        Catch ex As Exception
            MsgBox("Enter correct numeric value", MsgBoxStyle.YesNo, "TFS warning message")

        End Try
    End Sub

    Private Sub SamplingRateTextBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles SamplingRateTextBox.MouseHover
        SettingsHelpLabel.Text = "Sampling rate (frequency) has been fixed. The 48 kHz is available for all PC sound cards."
    End Sub

    Private Sub SamplingRateTextBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles SamplingRateTextBox.MouseLeave
        SettingsHelpLabel.Text = ""
    End Sub

    Private Sub CalibrateButton_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles CalibrateButton.MouseHover
        SettingsHelpLabel.Text = "Press this button to proceed with calibration. Make sure that all fields contain proper numbers. Entered numbers will be saved on your hard drive."
    End Sub

    Private Sub CalibrateButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles CalibrateButton.MouseLeave
        SettingsHelpLabel.Text = ""
    End Sub

    Private Sub Settings_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.MouseLeave
        SettingsHelpLabel.Text = "The displayed numbers/names were previously stored on your hard drive during installation or were entered by you. Make sure that they are correct."
    End Sub

    Private Sub Settings_MouseHover(ByVal sender As Object, ByVal e As EventArgs)
        SettingsHelpLabel.Text = ""
    End Sub

    Private Sub HeadphonesEmitsLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles HeadphonesEmitsLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub
    Private Sub dBSPLLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles dBSPLLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub
    Private Sub ForLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ForLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub
    Private Sub VRMSLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles VRMSLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub
    Private Sub SamplingRateLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles SamplingRateLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub

    Private Sub HzLabel_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles HzLabel.MouseEnter
        SettingsHelpLabel.Text = ""

    End Sub

    ''' <summary>
    ''' Checks only that both boxes parse as numbers; ranges were already confirmed on MouseLeave.
    ''' The first failure shows the message and returns False.
    ''' </summary>
    Public Function SettingInputDataValidation() As Boolean

        Try
            Convert.ToDouble(HeadphonesEmitsTextBox.Text)
            Convert.ToDouble(VoltageTextBox.Text)

        Catch ex As Exception

            MsgBox("Check the data in two available fields and press Continue button", MsgBoxStyle.YesNo, "TFS TESTS warning message")
            Return False

        End Try
        Return True
    End Function

    Private Sub NewDBFilenameTextBox_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NewDBFilenameTextBox.TextChanged
        NewDBFilenameTextChanged = True
    End Sub

    Private Sub DBComboBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles DBComboBox.MouseHover
        SettingsHelpLabel.Text = "The default database is TFS_DataBase.mdb. You may create a new one using 'new file' option. New database will be used until you will change it again."
    End Sub

    Private Sub DBComboBox_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles DBComboBox.MouseLeave
        SettingsHelpLabel.Text = ""

    End Sub

    Private Sub NewDBFilenameTextBox_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles NewDBFilenameTextBox.MouseHover
        SettingsHelpLabel.Text = "Enter a name of a new MS ACCESS database. Extension is added automatically."
    End Sub

    Private Sub BackButton_MouseHover(ByVal sender As Object, ByVal e As EventArgs) Handles BackButton.MouseHover
        SettingsHelpLabel.Text = "Press this button if you do not want to proceed with calibration."
    End Sub

    Private Sub BackButton_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles BackButton.MouseLeave
        SettingsHelpLabel.Text = ""

    End Sub
End Class
