Namespace OM.OMLSDB

    ''' <summary>Prepares a SQLite database as the destination of data moved from MySQL.</summary>
    Public Class MigrateMySQLData

        ''' <summary>Creates the tables in the SQLite database of connStr (a SQLite connection string).</summary>
        Public Sub New(ByVal connStr As String)
            LSDb.CreateSchema(connStr)
        End Sub

    End Class

End Namespace
