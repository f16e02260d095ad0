Namespace OM.OMLSDB.DAO

    ''' <summary>Gives the namespace OM.OMLSDB.DAO, which files import, a member; it holds nothing.</summary>
    Friend Module DAONamespace
    End Module

End Namespace
