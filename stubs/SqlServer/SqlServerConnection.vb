'==========================================================================================
'   Stand-in for Microsoft SQL Server: the connection (System.Data.SqlClient.SqlConnection).
'
'   Takes a SQL Server connection string (Data Source=host[,port];Initial Catalog=db;
'   User ID=..;Password=..) and opens the PostgreSQL database of that name through Npgsql.
'==========================================================================================

Namespace SqlServer

    Public Class SqlServerConnection
        Inherits DbConnection

        Private m_ConnectionString As String = ""
        Private m_Npgsql As NpgsqlConnection
        Private m_Tx As SqlServerTransaction

        ''' <summary>Column names (lower case) per database table, read once from the catalog.</summary>
        Private Shared ReadOnly s_Columns As New ConcurrentDictionary(Of String, ICollection(Of String))

        Public Overrides Property ConnectionString() As String
            Get
                Return m_ConnectionString
            End Get
            Set(ByVal value As String)
                m_ConnectionString = If(value, "")
            End Set
        End Property

        Public Overrides ReadOnly Property Database() As String
            Get
                Return Setting("Initial Catalog", "Database")
            End Get
        End Property

        Public Overrides ReadOnly Property DataSource() As String
            Get
                Return Setting("Data Source", "Server", "Address", "Addr", "Network Address")
            End Get
        End Property

        Public Overrides ReadOnly Property ServerVersion() As String
            Get
                ' A closed connection gives an empty string here, whereas SqlConnection throws
                ' InvalidOperationException.
                If m_Npgsql Is Nothing Then Return ""
                Return m_Npgsql.ServerVersion
            End Get
        End Property

        Public Overrides ReadOnly Property State() As ConnectionState
            Get
                If m_Npgsql Is Nothing Then Return ConnectionState.Closed
                Return m_Npgsql.State
            End Get
        End Property

        Friend ReadOnly Property Npgsql() As NpgsqlConnection
            Get
                Return m_Npgsql
            End Get
        End Property

        ''' <summary>The transaction open on this connection, if any.</summary>
        Friend Property ActiveTransaction() As SqlServerTransaction
            Get
                Return m_Tx
            End Get
            Set(ByVal value As SqlServerTransaction)
                m_Tx = value
            End Set
        End Property

        Private Function Setting(ByVal ParamArray keys() As String) As String
            Dim b As New DbConnectionStringBuilder
            b.ConnectionString = m_ConnectionString
            For Each k As String In keys
                Dim v As Object = Nothing
                If b.TryGetValue(k, v) Then Return CStr(v)
            Next
            Return ""
        End Function

        ''' <summary>SQL Server connection string -> Npgsql connection string.</summary>
        Private Function NpgsqlConnectionString() As String
            Dim pg As New NpgsqlConnectionStringBuilder
            Dim host As String = DataSource.Trim()
            If host.StartsWith("tcp:", StringComparison.OrdinalIgnoreCase) Then host = host.Substring(4)
            If host.Contains(",") Then
                pg.Port = CInt(host.Substring(host.IndexOf(","c) + 1).Trim())
                host = host.Substring(0, host.IndexOf(","c))
            End If
            ' The instance name after a backslash is dropped, and the port stays Npgsql's default
            ' unless a comma gives one, whereas SqlConnection locates the named instance.
            If host.Contains("\") Then host = host.Substring(0, host.IndexOf("\"c))
            If host = "" OrElse host = "." OrElse host.Equals("(local)", StringComparison.OrdinalIgnoreCase) Then host = "127.0.0.1"
            pg.Host = host
            pg.Database = Database
            pg.Username = Setting("User ID", "UID", "User")
            pg.Password = Setting("Password", "PWD")
            Dim timeout As String = Setting("Connect Timeout", "Connection Timeout", "Timeout")
            ' Connect Timeout=0 becomes 1 second here, whereas SqlConnection takes 0 as no limit.
            If timeout <> "" Then pg.Timeout = Math.Min(1024, Math.Max(1, CInt(timeout)))
            pg.Enlist = False
            pg.ApplicationName = "SqlServer stand-in"
            Return pg.ConnectionString
        End Function

        Public Overrides Sub Open()
            ' Opening a connection that is already open does nothing here, whereas SqlConnection
            ' throws InvalidOperationException.
            If State = ConnectionState.Open Then Return
            Try
                m_Npgsql = New NpgsqlConnection(NpgsqlConnectionString())
                m_Npgsql.Open()
            Catch ex As Exception
                m_Npgsql = Nothing
                Throw SqlServerException.From(ex)
            End Try
        End Sub

        Public Overrides Sub Close()
            If m_Tx IsNot Nothing Then
                Try
                    m_Tx.Rollback()
                Catch
                End Try
            End If
            m_Tx = Nothing
            If m_Npgsql IsNot Nothing Then
                m_Npgsql.Close()
                m_Npgsql.Dispose()
                m_Npgsql = Nothing
            End If
        End Sub

        Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
            ' This always throws, whereas SqlConnection switches the open connection to the named
            ' database.
            Throw New NotSupportedException("ChangeDatabase")
        End Sub

        Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
            If m_Tx IsNot Nothing Then Throw New InvalidOperationException("A transaction is already open on this connection.")
            Dim level As IsolationLevel = If(isolationLevel = IsolationLevel.Unspecified, IsolationLevel.ReadCommitted, isolationLevel)
            m_Tx = New SqlServerTransaction(Me, m_Npgsql.BeginTransaction(level))
            Return m_Tx
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Dim cmd As New SqlServerCommand
            cmd.Connection = Me
            Return cmd
        End Function

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then Close()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>Column names of a table (lower case), for the UPDATE/DELETE join rewrite.</summary>
        Friend Function ColumnsOf(ByVal table As String) As ICollection(Of String)
            Dim key As String = Database.ToLowerInvariant() & "." & table.ToLowerInvariant()
            Dim cols As ICollection(Of String) = Nothing
            If s_Columns.TryGetValue(key, cols) Then Return cols
            Dim list As New HashSet(Of String)
            Using cmd As New NpgsqlCommand("SELECT column_name FROM information_schema.columns WHERE table_schema = current_schema() AND table_name = @t", m_Npgsql)
                cmd.Parameters.AddWithValue("t", If(table.StartsWith(""""), table.Trim(""""c), table.ToLowerInvariant()))
                Using r As NpgsqlDataReader = cmd.ExecuteReader()
                    While r.Read()
                        list.Add(r.GetString(0))
                    End While
                End Using
            End Using
            If list.Count > 0 Then s_Columns(key) = list
            Return list
        End Function

    End Class

    ''' <summary>Stand-in for SqlTransaction: a PostgreSQL transaction.</summary>
    Public Class SqlServerTransaction
        Inherits DbTransaction

        Private ReadOnly m_Conn As SqlServerConnection
        Private m_Npgsql As NpgsqlTransaction

        Friend Sub New(ByVal conn As SqlServerConnection, ByVal tx As NpgsqlTransaction)
            m_Conn = conn
            m_Npgsql = tx
        End Sub

        Friend ReadOnly Property Npgsql() As NpgsqlTransaction
            Get
                Return m_Npgsql
            End Get
        End Property

        Protected Overrides ReadOnly Property DbConnection() As DbConnection
            Get
                Return m_Conn
            End Get
        End Property

        Public Overrides ReadOnly Property IsolationLevel() As IsolationLevel
            Get
                Return m_Npgsql.IsolationLevel
            End Get
        End Property

        Public Overrides Sub Commit()
            Try
                m_Npgsql.Commit()
            Catch ex As Exception
                Throw SqlServerException.From(ex)
            Finally
                Finish()
            End Try
        End Sub

        Public Overrides Sub Rollback()
            Try
                m_Npgsql.Rollback()
            Catch ex As Exception
                Throw SqlServerException.From(ex)
            Finally
                Finish()
            End Try
        End Sub

        Private Sub Finish()
            If m_Conn.ActiveTransaction Is Me Then m_Conn.ActiveTransaction = Nothing
            m_Npgsql.Dispose()
        End Sub

    End Class

End Namespace
