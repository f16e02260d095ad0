Namespace OM.PluginService
    ''' <summary>
    ''' One plugin assembly found by PluginServices.ReadPlugins: its path and the full names of its
    ''' classes for each plugin interface (Nothing where it has none), ready for CreateInstance.
    ''' </summary>
    Public Class PluginPathInfo
        Public Property AssemblyPath As String
        Public Property IInformationClassName As String
        Public Property IModuleClassName As String
        Public Property IDownloadModuleClassName As String
        Public Property INotificationModuleClassName As String
        Public Property IConfigModuleClassName As String
        Public Property IPluginActionClassName As String
        Public Property IDisplayModuleClassName As String
        ''' <summary>The plugin's subclass of OM.Plugin.Configuration.</summary>
        Public Property ConfigurationClassName As String
    End Class
End Namespace
