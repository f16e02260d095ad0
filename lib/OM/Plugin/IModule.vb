Namespace OM.Plugin
    ''' <summary>
    ''' A plugin's start-up class. The manager hands it its host and the plugin's ID (the encrypted
    ''' assembly file name, PluginHelper.GetPluginID), then lets it hook its handlers.
    ''' </summary>
    Public Interface IModule
        Sub Init(ByVal host As PluginHost, ByVal pluginID As String)
        Sub AddHandlers()
    End Interface
End Namespace
