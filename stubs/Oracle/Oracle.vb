' Stand-in for the Oracle data provider (Oracle.DataAccess.Client) and for the Oracle server itself:
' the members the program calls, handing on to SQLite through Mono.Data.Sqlite (../OleDb/SqliteStandIn.vb).
' A connection's "Data Source" (and "User Id", the schema) names a database kept as a file in the folder
' that the environment variable SWM_ORACLE_DATA names, by default the folder "Oracle" beside the program.
Imports SqliteStandIn

Namespace Global.Oracle.DataAccess.Client

    Public Class OracleConnection
        Public Property ConnectionString As String
        Friend Db As Mono.Data.Sqlite.SqliteConnection

        Public Sub New(ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        ''' <summary>The file that holds the schema this connection names.</summary>
        Friend Function File() As String
            Dim Folder = Environment.GetEnvironmentVariable("SWM_ORACLE_DATA")
            If String.IsNullOrEmpty(Folder) Then Folder = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Oracle")
            Dim Name = Store.DataSource(ConnectionString), User = ""
            For Each Part In ConnectionString.Split(";"c)
                Dim K = Part.IndexOf("="c)
                If K > 0 AndAlso Part.Substring(0, K).Trim().Equals("User Id", StringComparison.OrdinalIgnoreCase) Then User = Part.Substring(K + 1).Trim()
            Next
            If User <> "" Then Name &= " " & User.ToUpperInvariant()
            For Each C In IO.Path.GetInvalidFileNameChars().Concat({":"c, "\"c, "/"c})
                Name = Name.Replace(C, "_"c)
            Next
            IO.Directory.CreateDirectory(Folder)
            Return IO.Path.Combine(Folder, Name & ".db")
        End Function

        Public Sub Open()
            If Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Db = Store.Open(File(), False)
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Return
            Db.Dispose()
            Db = Nothing
        End Sub
    End Class

    Public Class OracleCommand
        Public Property CommandText As String
        Public Property Connection As OracleConnection
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Sub New(CommandText As String, Connection As OracleConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("Connection must be open for this operation")
            Return Store.Execute(Connection.Db, CommandText, Dialect.Oracle, Parameters.Values)
        End Function
    End Class

    ''' <summary>The values of the command's :name placeholders, in order (bound by position, as BindByName False does).</summary>
    Public Class OracleParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub Add(ParameterName As String, Value As Object)
            Values.Add(Value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OracleDataAdapter
        Public Property SelectCommand As OracleCommand

        Public Sub New(SelectCommandText As String, SelectConnectionString As String)
            SelectCommand = New OracleCommand(SelectCommandText, New OracleConnection(SelectConnectionString))
        End Sub

        ''' <summary>Adds the query's rows to the table; opens and closes the connection if it is closed.</summary>
        Public Function Fill(DataTable As DataTable) As Integer
            Dim C = SelectCommand.Connection, Opened = C.Db Is Nothing
            If Opened Then C.Open()
            Try
                Return Store.Fill(C.Db, SelectCommand.CommandText, Dialect.Oracle, DataTable, SelectCommand.Parameters.Values)
            Finally
                If Opened Then C.Close()
            End Try
        End Function
    End Class

End Namespace
