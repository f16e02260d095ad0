Imports OM.PluginService
Imports OM.PluginService.Model

Namespace OM.Plugin
    ''' <summary>
    ''' The manager's one host object (Main.MAIN_PLUGIN_HOST). Plugins get it through IModule.Init;
    ''' the manager and the plugin list rows handle its events.
    ''' </summary>
    Public Class PluginHost
        ''' <summary>A plugin has a new version; every plugin list row gets it and keeps its own.</summary>
        Public Event NewVersionAvailable(ByVal details As PluginDetailsResponse)
        ''' <summary>The set of new versions may have changed; the manager updates its notice icon.</summary>
        Public Event NewVersionNotification()
        ''' <summary>A plugin asks the manager to open the default API's settings.</summary>
        Public Event OpenDefaultApi()

        ''' <summary>
        ''' Compares the vendor's version list with the installed plugins (matched by assembly file
        ''' name) and raises NewVersionAvailable for each plugin whose installed version differs.
        ''' Without a list (Nothing), each plugin with a notification module is told to read its
        ''' state again through EventHandlers.NotificationChange.
        ''' </summary>
        Public Sub RaiseCheckPluginUpdates(ByVal info As PluginVersionResponse)
            For Each pathInfo As PluginPathInfo In PluginServices.ReadPlugins(PluginServices.PluginFolder)
                If info Is Nothing Then
                    If Not String.IsNullOrEmpty(pathInfo.INotificationModuleClassName) Then
                        EventHandlers.RaiseNotificationChange(pathInfo.AssemblyPath)
                    End If
                    Continue For
                End If

                Dim name As String = IO.Path.GetFileNameWithoutExtension(pathInfo.AssemblyPath)
                Dim latest As PluginVersion = info.Plugins.FirstOrDefault(Function(p) String.Equals(p.PluginName, name, StringComparison.OrdinalIgnoreCase))
                If latest Is Nothing Then Continue For

                Dim installed = TryCast(PluginServices.CreateInstance(pathInfo.AssemblyPath, pathInfo.IInformationClassName), IPluginInformation)
                If installed Is Nothing OrElse installed.Version = latest.Version Then Continue For

                RaiseEvent NewVersionAvailable(New PluginDetailsResponse With {
                    .AssemblyPath = pathInfo.AssemblyPath,
                    .PluginName = name,
                    .IsNewVersion = "True",
                    .Message = latest.Message
                })
            Next
        End Sub

        Public Sub RaiseNewVersionNotification()
            RaiseEvent NewVersionNotification()
        End Sub

        ''' <summary>Only plugins raise this: the manager itself never does.</summary>
        Public Sub RaiseOpenDefaultApi()
            RaiseEvent OpenDefaultApi()
        End Sub
    End Class
End Namespace
