Namespace OM.OMLSDB.Provider

    Public Enum ProviderEnum
        SQLite
        SQLiteWithCE
        MySQL
        SQLServer
        SQLCe
        MSSql
    End Enum

End Namespace
