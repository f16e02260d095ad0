Namespace OM.Plugin
    ''' <summary>Where the service's files are and the port it listens on (OutputServices).</summary>
    Public Class OboAttributes
        Public Property OboPath As String
        Public Property OboPort As String
    End Class
End Namespace
