' Stand-in for System.Data.OleDb.OleDbConnection over the Jet provider, with OleDbTransaction and
' OleDbSchemaGuid: the Data Source of the connection string names the database file, which is opened
' as a SQLite database through Mono.Data.Sqlite (an empty file is an empty database). Provider, User
' Id and Password are accepted and not used.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        ''' <summary>
        ''' A new random Guid each run, unlike the real field, which holds the fixed GUID of the OLE
        ''' DB Tables rowset.
        ''' </summary>
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public NotInheritable Class OleDbTransaction
        Inherits DbTransaction

        Private ReadOnly _connection As OleDbConnection
        Private ReadOnly _sqlite As SqliteTransaction

        Friend Sub New(ByVal connection As OleDbConnection, ByVal sqlite As SqliteTransaction)
            _connection = connection
            _sqlite = sqlite
        End Sub

        Protected Overrides ReadOnly Property DbConnection() As DbConnection
            Get
                Return _connection
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return _sqlite.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            _sqlite.Commit()
        End Sub

        Public Overrides Sub Rollback()
            _sqlite.Rollback()
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Inherits DbConnection

        Private _connectionString As String
        Private _sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            _connectionString = connectionString
        End Sub

        Public Overrides Property ConnectionString() As String
            Get
                Return _connectionString
            End Get
            Set(ByVal value As String)
                _connectionString = value
            End Set
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Dim builder As New DbConnectionStringBuilder()
                builder.ConnectionString = _connectionString
                If builder.ContainsKey("Data Source") Then Return CStr(builder("Data Source"))
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return String.Empty
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                ' Gives the SQLite library's version, not the Jet provider's version that the real
                ' property reports.
                Return Sqlite.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If _sqlite Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        ''' <summary>
        ''' The open SQLite connection that commands run on.
        ''' </summary>
        Friend ReadOnly Property Sqlite() As SqliteConnection
            Get
                If _sqlite Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
                Return _sqlite
            End Get
        End Property

        ''' <summary>
        ''' Like Jet, refuses a file that does not exist and a second Open.
        ''' </summary>
        Public Overrides Sub Open()
            If _sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = DataSource.Replace("\"c, IO.Path.DirectorySeparatorChar)
            builder.FailIfMissing = True
            Dim connection As New SqliteConnection(builder.ConnectionString)
            connection.Open()
            _sqlite = connection
        End Sub

        Public Overrides Sub Close()
            If _sqlite IsNot Nothing Then
                _sqlite.Dispose()
                _sqlite = Nothing
            End If
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(String.Empty, Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function

        ''' <summary>
        ''' Like Jet, one transaction at a time; the commands on this connection run inside it.
        ''' </summary>
        Public Shadows Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(Me, Sqlite.BeginTransaction())
        End Function

        ''' <summary>
        ''' The requested isolation level is ignored here, whereas the real connection passes it on
        ''' to the provider.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            Return BeginTransaction()
        End Function

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            Throw New NotSupportedException()
        End Sub

        ''' <summary>
        ''' Lists the tables (TABLE_CATALOG, TABLE_SCHEMA, TABLE_NAME, TABLE_TYPE) that match the
        ''' restrictions given in that order; Nothing matches all. Names match in any case, as in
        ''' Jet. SQLite's own tables are of type SYSTEM TABLE.
        ''' </summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            ' Only the Tables rowset exists in this stub, while the real method also serves
            ' columns, indexes, keys and the other OleDbSchemaGuid rowsets.
            If schema <> OleDbSchemaGuid.Tables Then Throw New ArgumentException("Only OleDbSchemaGuid.Tables is available.")
            Dim table As New DataTable("Tables")
            For Each column As String In New String() {"TABLE_CATALOG", "TABLE_SCHEMA", "TABLE_NAME", "TABLE_TYPE"}
                table.Columns.Add(column, GetType(String))
            Next

            Using command As SqliteCommand = Sqlite.CreateCommand()
                command.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') ORDER BY name"
                Using reader As SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim name As String = reader.GetString(0)
                        Dim tableType As String = "TABLE"
                        If name.StartsWith("sqlite_", StringComparison.OrdinalIgnoreCase) Then
                            tableType = "SYSTEM TABLE"
                        ElseIf reader.GetString(1) = "view" Then
                            tableType = "VIEW"
                        End If
                        Dim values As Object() = {DBNull.Value, DBNull.Value, name, tableType}
                        Dim matches As Boolean = True
                        ' A restrictions argument of Nothing throws here, while the real method
                        ' takes Nothing as no restrictions; callers must pass an array such as
                        ' {Nothing, Nothing, Nothing, "TABLE"}.
                        For i As Integer = 0 To Math.Min(restrictions.Length, values.Length) - 1
                            If restrictions(i) IsNot Nothing AndAlso Not String.Equals(restrictions(i).ToString(), values(i).ToString(), StringComparison.OrdinalIgnoreCase) Then matches = False
                        Next
                        If matches Then table.Rows.Add(values)
                    End While
                End Using
            End Using
            Return table
        End Function
    End Class

End Namespace
