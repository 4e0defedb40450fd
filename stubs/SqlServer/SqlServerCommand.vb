'==========================================================================================
'   Stand-in for Microsoft SQL Server: the command (System.Data.SqlClient.SqlCommand).
'
'   Runs T-SQL text on PostgreSQL: TSqlRewriter turns it into PostgreSQL statements, which run
'   one by one on the connection. As on SQL Server, an error inside a transaction undoes only
'   the failing statement (a savepoint around each command), and errors come out as
'   SqlServerException with the SQL Server error number. Result sets are read whole and
'   handed back with the column names spelt as in the T-SQL text (PostgreSQL folds unquoted
'   names to lower case): an alias or a name that the text writes keeps the text's spelling,
'   a column that only "*" brings is given in upper case like the schema, an expression
'   without a name gets no name (the adapter calls it Column1 ...).
'==========================================================================================

Namespace SqlServer

    Public Class SqlServerCommand
        Inherits DbCommand

        Private m_Conn As SqlServerConnection
        Private m_Tx As DbTransaction
        Private m_Text As String = ""
        Private m_Timeout As Integer = 30
        Private m_Type As CommandType = CommandType.Text
        Private ReadOnly m_Params As NpgsqlParameterCollection = New NpgsqlCommand().Parameters
        ' statements (as rewritten) whose UNION string columns are cast to the number type of another branch
        Private Shared ReadOnly m_UnionCast As New ConcurrentDictionary(Of String, String)

        Public Overrides Property CommandText() As String
            Get
                Return m_Text
            End Get
            Set(ByVal value As String)
                m_Text = If(value, "")
            End Set
        End Property

        Public Overrides Property CommandTimeout() As Integer
            Get
                Return m_Timeout
            End Get
            Set(ByVal value As Integer)
                m_Timeout = value
            End Set
        End Property

        Public Overrides Property CommandType() As CommandType
            Get
                Return m_Type
            End Get
            Set(ByVal value As CommandType)
                If value <> CommandType.Text Then Throw New NotSupportedException("CommandType " & value.ToString())
                m_Type = value
            End Set
        End Property

        Public Overrides Property DesignTimeVisible() As Boolean

        Public Overrides Property UpdatedRowSource() As UpdateRowSource

        Protected Overrides Property DbConnection() As DbConnection
            Get
                Return m_Conn
            End Get
            Set(ByVal value As DbConnection)
                m_Conn = DirectCast(value, SqlServerConnection)
            End Set
        End Property

        Protected Overrides Property DbTransaction() As DbTransaction
            Get
                Return m_Tx
            End Get
            Set(ByVal value As DbTransaction)
                m_Tx = value
            End Set
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection() As DbParameterCollection
            Get
                Return m_Params
            End Get
        End Property

        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New NpgsqlParameter
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Dim affected As Integer
            Run(affected)
            Return affected
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim affected As Integer
            For Each t As DataTable In Run(affected)
                If t.Rows.Count > 0 AndAlso t.Columns.Count > 0 Then Return t.Rows(0)(0)
            Next
            Return Nothing
        End Function

        Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
            Dim affected As Integer
            Dim tables As List(Of DataTable) = Run(affected)
            If tables.Count = 0 Then tables.Add(New DataTable)
            Return New DataTableReader(tables.ToArray())
        End Function

        ''' <summary>Runs the command text; returns its result sets.</summary>
        Private Function Run(ByRef affected As Integer) As List(Of DataTable)
            If m_Conn Is Nothing OrElse m_Conn.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim npg As NpgsqlConnection = m_Conn.Npgsql
            Dim tx As NpgsqlTransaction = Nothing
            If m_Conn.ActiveTransaction IsNot Nothing Then tx = m_Conn.ActiveTransaction.Npgsql
            Dim ownTx As NpgsqlTransaction = Nothing
            Dim tables As New List(Of DataTable)
            affected = 0

            Dim statements As List(Of PgStatement)
            Try
                statements = New TSqlRewriter(AddressOf m_Conn.ColumnsOf).Rewrite(m_Text)
            Catch ex As Exception
                Throw SqlServerException.From(ex)
            End Try
            Dim names As Dictionary(Of String, String) = TSqlRewriter.Spellings(m_Text)
            For Each st As PgStatement In statements
                If m_UnionCast.ContainsKey(st.Text) Then st.Text = m_UnionCast(st.Text)
            Next
            Dim current As PgStatement = Nothing

            Dim needLock As Boolean = statements.Exists(Function(s) s.LockTables.Count > 0)
            If tx Is Nothing AndAlso needLock Then
                ' a table lock outside a transaction lasts for the statement, as on SQL Server
                ownTx = npg.BeginTransaction()
            ElseIf tx IsNot Nothing Then
                tx.Save("sqlsrv__stmt")
            End If
            Try
                For Each st As PgStatement In statements
                    current = st
                    If st.LockTables.Count > 0 Then
                        Using lk As New NpgsqlCommand("LOCK TABLE " & String.Join(", ", st.LockTables) & " IN SHARE ROW EXCLUSIVE MODE", npg, If(ownTx, tx))
                            lk.CommandTimeout = m_Timeout
                            lk.ExecuteNonQuery()
                        End Using
                    End If
                    Using cmd As New NpgsqlCommand(st.Text, npg, If(ownTx, tx))
                        cmd.CommandTimeout = m_Timeout
                        For Each p As NpgsqlParameter In m_Params
                            cmd.Parameters.Add(p.Clone())
                        Next
                        Using r As NpgsqlDataReader = cmd.ExecuteReader()
                            Do
                                If r.FieldCount > 0 Then tables.Add(Load(r, names))
                            Loop While r.NextResult()
                            If st.Verb = "INSERT" OrElse st.Verb = "UPDATE" OrElse st.Verb = "DELETE" Then
                                affected += Math.Max(0, r.RecordsAffected)
                            End If
                        End Using
                    End Using
                Next
                If ownTx IsNot Nothing Then ownTx.Commit()
                If tx IsNot Nothing Then tx.Release("sqlsrv__stmt")
            Catch ex As Exception
                Try
                    If ownTx IsNot Nothing Then ownTx.Rollback()
                    If tx IsNot Nothing Then
                        tx.Rollback("sqlsrv__stmt")
                        tx.Release("sqlsrv__stmt")
                    End If
                Catch
                End Try
                ' a UNION of a number and a string column: run again with the strings cast
                If CastUnionColumns(ex, npg, tx, current) Then Return Run(affected)
                Throw SqlServerException.From(ex)
            Finally
                If ownTx IsNot Nothing Then ownTx.Dispose()
            End Try
            Return tables
        End Function

        ''' <summary>
        ''' SQL Server gives a UNION column that is a number in one branch and a string in another
        ''' the number type and converts the strings; PostgreSQL refuses (42804). Reads the column
        ''' types of each branch of the failed statement and has its string columns cast to the
        ''' number type. False when the error is another one or nothing is to change.
        ''' </summary>
        Private Function CastUnionColumns(ByVal ex As Exception, ByVal npg As NpgsqlConnection, ByVal tx As NpgsqlTransaction, ByVal st As PgStatement) As Boolean
            Dim pe As PostgresException = TryCast(ex, PostgresException)
            If pe Is Nothing OrElse pe.SqlState <> "42804" OrElse st Is Nothing Then Return False
            Try
                Dim branches As List(Of String) = TSqlRewriter.SetOpBranches(st.Text)
                If branches Is Nothing Then Return False
                Dim types As New List(Of List(Of String))
                If tx IsNot Nothing Then tx.Save("sqlsrv__types")
                Try
                    For Each b As String In branches
                        Dim cols As New List(Of String)
                        Using cmd As New NpgsqlCommand(b, npg, tx)
                            For Each p As NpgsqlParameter In m_Params
                                cmd.Parameters.Add(p.Clone())
                            Next
                            Using r As NpgsqlDataReader = cmd.ExecuteReader(CommandBehavior.SchemaOnly)
                                For i As Integer = 0 To r.FieldCount - 1
                                    cols.Add(r.GetDataTypeName(i))
                                Next
                            End Using
                        End Using
                        types.Add(cols)
                    Next
                    If tx IsNot Nothing Then tx.Release("sqlsrv__types")
                Catch
                    If tx IsNot Nothing Then tx.Rollback("sqlsrv__types") : tx.Release("sqlsrv__types")
                    Return False
                End Try
                Dim text As String = TSqlRewriter.CastUnionColumns(st.Text, types)
                If text Is Nothing Then Return False
                Dim key As String = st.Text
                For Each kv As KeyValuePair(Of String, String) In m_UnionCast
                    If kv.Value = st.Text Then key = kv.Key
                Next
                m_UnionCast(key) = text
                Return True
            Catch
                Return False
            End Try
        End Function

        ''' <summary>Reads one result set into a table, naming the columns as SQL Server would.</summary>
        Private Function Load(ByVal r As NpgsqlDataReader, ByVal names As Dictionary(Of String, String)) As DataTable
            Dim t As New DataTable
            For i As Integer = 0 To r.FieldCount - 1
                Dim pgName As String = r.GetName(i)
                Dim nm As String = Nothing
                If Not names.TryGetValue(pgName.ToLowerInvariant(), nm) Then
                    If pgName = "?column?" OrElse Regex.IsMatch(m_Text, "\b" & Regex.Escape(pgName) & "\s*\(", RegexOptions.IgnoreCase) Then
                        nm = ""
                    Else
                        nm = pgName.ToUpperInvariant()
                    End If
                End If
                If nm <> "" AndAlso t.Columns.Contains(nm) Then
                    Dim k As Integer = 1
                    While t.Columns.Contains(nm & k.ToString())
                        k += 1
                    End While
                    nm = nm & k.ToString()
                End If
                t.Columns.Add(nm, r.GetFieldType(i))
            Next
            Dim values(r.FieldCount - 1) As Object
            t.BeginLoadData()
            While r.Read()
                r.GetValues(values)
                t.LoadDataRow(values, True)
            End While
            t.EndLoadData()
            Return t
        End Function

    End Class

End Namespace
