Namespace OM.Plugin
    ''' <summary>Where the service's files are and the port it listens on (OutputServices).</summary>
    Public Class ApacheAttributes
        Public Property PathApache As String
        Public Property WebPort As String
    End Class
End Namespace
