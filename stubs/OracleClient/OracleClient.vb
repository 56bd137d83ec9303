' Stand-in for System.Data.OracleClient. The Oracle server can't be had here, so the members the
' program calls hand on to a SQLite file through Mono.Data.Sqlite; the connection string's
' Data Source names that file.
Imports Mono.Data.Sqlite

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend mcnn As New SqliteConnection
        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            ' A Windows path (backslashes) is turned into one this machine understands.
            mcnn.ConnectionString = ConnectionString.Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True"
            mcnn.Open()
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub
    End Class

    Public Class OracleCommand
        Friend mcmd As New SqliteCommand
        Public ReadOnly Property Parameters As New OracleParameterCollection(Me)

        Public Sub New(ByVal strSQL As String, ByVal cnn As OracleConnection)
            mcmd.CommandText = strSQL
            mcmd.Connection = cnn.mcnn
        End Sub

        Public Function ExecuteScalar() As Object
            Return mcmd.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return mcmd.ExecuteNonQuery()
        End Function
    End Class

    Public Class OracleParameterCollection
        Private mcmd As OracleCommand

        Friend Sub New(ByVal cmd As OracleCommand)
            mcmd = cmd
        End Sub

        Public Sub AddWithValue(ByVal strName As String, ByVal objValue As Object)
            mcmd.mcmd.Parameters.AddWithValue(strName, objValue)
        End Sub
    End Class

    Public Class OracleDataAdapter
        Private mcmd As OracleCommand

        Public Sub New(ByVal cmd As OracleCommand)
            mcmd = cmd
        End Sub

        Public Function Fill(ByVal dt As DataTable) As Integer
            Using da As New SqliteDataAdapter(mcmd.mcmd)
                Return da.Fill(dt)
            End Using
        End Function
    End Class

End Namespace
