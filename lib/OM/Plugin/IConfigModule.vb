Namespace OM.Plugin
    ''' <summary>
    ''' A plugin that opens its own configuration. It raises OnDisablePlugin when the plugin must be
    ''' disabled from its configuration.
    ''' </summary>
    Public Interface IConfigModule
        Event OnDisablePlugin(ByVal configModule As IConfigModule)

        Sub EnablePlugin()
        Sub OpenConfig()
    End Interface
End Namespace
