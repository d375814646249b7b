' Stand-in for System.Data.OleDb with the Microsoft Jet 4.0 provider (Mono's OleDb is not implemented):
' the members the program calls, handing on to SQLite through Mono.Data.Sqlite (SqliteStandIn.vb).
' "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=<file>" names the database file, an SQLite file.
Imports SqliteStandIn

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection

        Public Property ConnectionString As String
        Friend Db As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Db = SqliteStandIn.Store.Open(SqliteStandIn.Store.DataSource(ConnectionString), True)
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Return
            Db.Dispose()
            Db = Nothing
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New(CommandText As String, Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is closed.")
            Return SqliteStandIn.Store.Execute(Connection.Db, CommandText, Dialect.Jet, Parameters.Values)
        End Function
    End Class

    ''' <summary>The values of the command's ? placeholders, in order (Jet binds them by position, not by name).</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ParameterName As String, Value As Object)
            Values.Add(Value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Sub New(SelectCommandText As String, SelectConnectionString As String)
            SelectCommand = New OleDbCommand(SelectCommandText, New OleDbConnection(SelectConnectionString))
        End Sub

        ''' <summary>Adds the query's rows to the table; opens and closes the connection if it is closed.</summary>
        Public Function Fill(DataTable As DataTable) As Integer
            Dim C = SelectCommand.Connection, Opened = C.Db Is Nothing
            If Opened Then C.Open()
            Try
                Return SqliteStandIn.Store.Fill(C.Db, SelectCommand.CommandText, Dialect.Jet, DataTable, SelectCommand.Parameters.Values)
            Finally
                If Opened Then C.Close()
            End Try
        End Function
    End Class

End Namespace
