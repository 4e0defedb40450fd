'==========================================================================================
'   Stand-in for Microsoft SQL Server: the server error (System.Data.SqlClient.SqlException).
'
'   Carries the SQL Server error number for the PostgreSQL error that occurred, so that code
'   written for SQL Server tells them apart by Number (2627/2601 duplicate key, 1222 lock
'   request time out, ...).
'==========================================================================================

Namespace SqlServer

    <Serializable>
    Public Class SqlServerException
        Inherits DbException

        Private ReadOnly m_Number As Integer

        Public Sub New(ByVal number As Integer, ByVal message As String, ByVal inner As Exception)
            MyBase.New(message, inner)
            m_Number = number
        End Sub

        ''' <summary>SQL Server error number.</summary>
        Public ReadOnly Property Number() As Integer
            Get
                Return m_Number
            End Get
        End Property

        ''' <summary>Maps a PostgreSQL/Npgsql error to the SQL Server error of the same kind.</summary>
        Friend Shared Function From(ByVal ex As Exception) As SqlServerException
            Dim pe As PostgresException = TryCast(ex, PostgresException)
            If pe Is Nothing Then
                If TypeOf ex Is SqlServerException Then Return DirectCast(ex, SqlServerException)
                Dim inner As Exception = ex
                While inner IsNot Nothing
                    If TypeOf inner Is TimeoutException Then Return New SqlServerException(-2, "Timeout expired. " & ex.Message, ex)
                    inner = inner.InnerException
                End While
                Return New SqlServerException(53, ex.Message, ex)
            End If
            Dim n As Integer
            Select Case pe.SqlState
                Case "23505" : n = If(pe.ConstraintName IsNot Nothing AndAlso pe.ConstraintName.EndsWith("_pkey"), 2627, 2601)
                Case "55P03" : n = 1222     ' Lock request time out period exceeded.
                Case "40P01" : n = 1205     ' deadlock victim
                Case "57014" : n = -2       ' timeout (statement cancelled)
                Case "23502" : n = 515      ' cannot insert NULL
                Case "23503" : n = 547      ' constraint conflict
                Case "22001" : n = 8152     ' string or binary data would be truncated
                Case "22P02", "22007", "22008" : n = 245   ' conversion failed
                Case "22003" : n = 8115     ' arithmetic overflow
                Case "22012" : n = 8134     ' divide by zero
                Case "42P01" : n = 208      ' invalid object name
                Case "42703" : n = 207      ' invalid column name
                Case "42883" : n = 195      ' not a recognized function
                Case "42601" : n = 102      ' incorrect syntax
                Case "28P01", "28000" : n = 18456   ' login failed
                Case "3D000" : n = 4060     ' cannot open database
                Case Else : n = 50000
            End Select
            Return New SqlServerException(n, pe.MessageText & " (" & pe.SqlState & ")", ex)
        End Function

    End Class

End Namespace
