''' <summary>
''' The program's Access database: one table, TFS_BIN_TYPE2, holds the TFSLF method-of-limits
''' results.
''' </summary>
Module TFS_ACCESS

    ''' <summary>
    ''' The connection string stops at "Data Source=", so every caller appends a full database path
    ''' directly after it.
    ''' </summary>
    Private Const Provider As String = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source="

    ''' <summary>
    ''' Creates the database InitialChoice.NewDataBaseFulLocalization with its table.
    ''' </summary>
    Public Sub AccessDataBaseCreation()
        Dim Cat As New ADOX.Catalog
        ' The empty database file has to exist before the connection below can open it to add the
        ' table.
        Cat.Create(Provider + InitialChoice.NewDataBaseFulLocalization)

        Dim Conn As New ADODB.Connection
        Conn.Open(Provider + InitialChoice.NewDataBaseFulLocalization)
        ' This column order is the order in which the positional INSERT in
        ' WriteTFS_BIN_TYPE2_ResultsToDataBase fills the columns, so adding or moving a column
        ' means changing its Values array to match.
        Conn.Execute("CREATE TABLE TFS_BIN_TYPE2 (RunDate DATETIME, Client TEXT(50), ToneFrequency DOUBLE, " +
                     "SignalLevelInLeftEar DOUBLE, SignalLevelInRightEar DOUBLE, StimulusDuration DOUBLE, ISI DOUBLE, " +
                     "StartingPhaseShift DOUBLE, TotalTrials INTEGER, CorrectResponses INTEGER, PercentCorrect DOUBLE, " +
                     "OutFile TEXT(255), HeadphonesEmits DOUBLE, Voltage DOUBLE)")
        Conn.Close()
    End Sub

    ''' <summary>
    ''' Adds the finished method-of-limits run held on BIN_MAIN to the current database.
    ''' </summary>
    Public Sub WriteTFS_BIN_TYPE2_ResultsToDataBase()
        Dim Conn As New ADODB.Connection
        ' The row goes to the database named by DataBaseFileName under the application root, which
        ' is the currently selected database and not necessarily the one AccessDataBaseCreation
        ' last made.
        Conn.Open(Provider + InitialChoice.ApplicationRootDir + "\" + InitialChoice.DataBaseFileName)

        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = Conn
        ' Fourteen positional marks, one for each table column in order.
        Cmd.CommandText = "INSERT INTO TFS_BIN_TYPE2 VALUES (?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?, ?)"
        ' PercentCorrect is derived here: for example, 2 correct answers out of 3 trials give 2 ×
        ' 100.0 / 3 ≈ 66.67.
        Dim Values() As Object = {DateTime.Now, BIN_MAIN.Subject, BIN_MAIN.ToneFrequency, BIN_MAIN.SignalLevelInLeftEar,
                                  BIN_MAIN.SignalLevelInRightEar, BIN_MAIN.sig_dur_TFS_LF, BIN_MAIN.isi, BIN_MAIN.StartingPhaseShift,
                                  BIN_MAIN.TotalTrialNumberType2, BIN_MAIN.CorrectResponcesType2,
                                  BIN_MAIN.CorrectResponcesType2 * 100.0 / BIN_MAIN.TotalTrialNumberType2, BIN_MAIN.BIN_Nazwa_Type2,
                                  InitialChoice.HeadphonesEmits, InitialChoice.Voltage}
        For Each Value As Object In Values
            ' Parameters are matched to the "?" marks by position only, so the empty name and the
            ' size play no part.
            Cmd.Parameters.Append(Cmd.CreateParameter("", ADODB.DataTypeEnum.adVariant, ADODB.ParameterDirectionEnum.adParamInput, 255, Value))
        Next
        Cmd.Execute()
        Conn.Close()
    End Sub

End Module
