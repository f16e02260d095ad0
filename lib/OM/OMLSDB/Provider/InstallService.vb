Namespace OM.OMLSDB.Provider

    ''' <summary>Records which database provider the program runs on.</summary>
    Public Class InstallService

        Friend Shared Property Current As ProviderEnum = ProviderEnum.SQLite

        Public Sub Initialize(ByVal p As ProviderEnum)
            Current = p
        End Sub

    End Class

End Namespace
