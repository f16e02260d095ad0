Namespace OM.Plugin
    ''' <summary>Told when a plugin without download module is enabled or disabled.</summary>
    Public Interface IPluginAction
        Sub EnablePlugin()
        Sub DisablePlugin()
    End Interface
End Namespace
