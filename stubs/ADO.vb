' Stand-in for the ADOX and ADODB COM libraries: Access's database engine cannot be had here.
' The members that TFS_ACCESS calls hand the SQL, with its parameters, on to SQLite through
' Mono.Data.Sqlite; the file named after "Data Source=" is an SQLite file.
Imports Mono.Data.Sqlite

Namespace Global.ADOX
    Public Class Catalog
        ''' <summary>
        ''' Makes the empty database file.
        ''' </summary>
        Public Sub Create(ByVal ConnectionString As String)
            Dim conn As New ADODB.Connection()
            conn.Open(ConnectionString)
            conn.Close()
        End Sub
    End Class
End Namespace

Namespace Global.ADODB

    Public Enum DataTypeEnum
        adVariant = 12
    End Enum

    Public Enum ParameterDirectionEnum
        adParamInput = 1
    End Enum

    Public Class Connection
        Friend Sqlite As SqliteConnection

        Public Sub Open(ByVal ConnectionString As String)
            ' Access takes Windows paths; the SQLite library opens the name as it stands.
            Dim file As String = ConnectionString.Substring(ConnectionString.IndexOf("Data Source=") + 12).Split(";"c)(0)
            file = file.Replace("\"c, IO.Path.DirectorySeparatorChar)
            Sqlite = New SqliteConnection("Data Source=" & file & ";Version=3")
            Sqlite.Open()
        End Sub

        Public Sub Execute(ByVal CommandText As String)
            Using cmd As New SqliteCommand(CommandText, Sqlite)
                cmd.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class Parameter
        Public Value As Object
    End Class

    Public Class ParameterList
        Inherits List(Of Parameter)
        Public Sub Append(ByVal p As Parameter)
            Add(p)
        End Sub
    End Class

    Public Class Command
        Public ActiveConnection As Connection
        Public CommandText As String
        Public ReadOnly Parameters As New ParameterList()

        Public Function CreateParameter(ByVal Name As String, ByVal Type As DataTypeEnum, ByVal Direction As ParameterDirectionEnum,
                                        ByVal Size As Integer, ByVal Value As Object) As Parameter
            Return New Parameter With {.Value = Value}
        End Function

        ''' <summary>
        ''' The "?" marks take the appended parameters in order.
        ''' </summary>
        Public Sub Execute()
            Using cmd As New SqliteCommand(CommandText, ActiveConnection.Sqlite)
                For Each p As Parameter In Parameters
                    cmd.Parameters.Add(New SqliteParameter() With {.Value = p.Value})
                Next
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class

End Namespace
