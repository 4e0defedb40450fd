'==========================================================================================
'   Stand-in for Microsoft SQL Server: the ADO.NET provider factory (the part of
'   System.Data.SqlClient that Com01 reaches through DbProviderFactory).
'
'   The database behind it is PostgreSQL (Npgsql). Com01 loads this class by the name that
'   Reg\MainDB.udl gives in Provider= and takes its static Instance.
'==========================================================================================

Namespace SqlServer

    Public NotInheritable Class SqlServerFactory
        Inherits DbProviderFactory

        Public Shared ReadOnly Instance As New SqlServerFactory

        Private Sub New()
        End Sub

        Public Overrides Function CreateConnection() As DbConnection
            Return New SqlServerConnection
        End Function

        Public Overrides Function CreateCommand() As DbCommand
            Return New SqlServerCommand
        End Function

        Public Overrides Function CreateDataAdapter() As DbDataAdapter
            Return New SqlServerDataAdapter
        End Function

        Public Overrides Function CreateParameter() As DbParameter
            Return New NpgsqlParameter
        End Function

    End Class

    ''' <summary>Plain data adapter over SqlServerCommand (Fill reads the command's reader).</summary>
    Public NotInheritable Class SqlServerDataAdapter
        Inherits DbDataAdapter
    End Class

End Namespace
