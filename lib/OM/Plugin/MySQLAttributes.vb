Namespace OM.Plugin
    ''' <summary>Where the service's files are and the port it listens on (OutputServices).</summary>
    Public Class MySQLAttributes
        Public Property PathMySQL As String
        Public Property SqlPort As String
    End Class
End Namespace
