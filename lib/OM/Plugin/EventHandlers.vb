Namespace OM.Plugin
    ''' <summary>
    ''' Events a plugin raises for every open plugin list row at once. Each row keeps only the calls
    ''' for its own assembly.
    ''' </summary>
    Public Class EventHandlers
        ''' <summary>A notification module's answer changed; the rows read it again.</summary>
        Public Shared Event NotificationChange(ByVal assemblyPath As String)

        Public Shared Sub RaiseNotificationChange(ByVal assemblyPath As String)
            RaiseEvent NotificationChange(assemblyPath)
        End Sub
    End Class
End Namespace
