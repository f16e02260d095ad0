Imports ServiceControl

Namespace OM.Plugin
    ''' <summary>
    ''' Installs and removes the manager's services. Under Mono there is no Windows service control
    ''' manager: the stand-in ServiceControl (stubs/ServiceControl) keeps and runs them.
    ''' </summary>
    Public Class Service
        ''' <summary>
        ''' Installs the service (or updates its record) and starts it unless it already runs. True when
        ''' it runs afterwards. path is the command line: the quoted program, then its arguments.
        ''' failureCommand is the program the manager runs when the service fails; the stand-in keeps it.
        ''' Throws when the program cannot be started.
        ''' </summary>
        Public Shared Function InstallService(ByVal name As String, ByVal displayName As String, ByVal description As String, ByVal path As String, ByVal failureCommand As String) As Boolean
            ServiceControlManager.Install(name, displayName, description, path, failureCommand)
            If ServiceControlManager.GetStatus(name) <> ServiceControlManager.Running Then
                ServiceControlManager.Start(name)
            End If
            Return ServiceControlManager.GetStatus(name) = ServiceControlManager.Running
        End Function

        ''' <summary>Stops and removes the service; a service not installed is left alone.</summary>
        Public Shared Sub UninstallService(ByVal name As String)
            ServiceControlManager.Remove(name)
        End Sub
    End Class
End Namespace
