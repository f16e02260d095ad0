Namespace OM.PluginService
    ''' <summary>
    ''' What PluginHost.NewVersionAvailable tells the plugin list rows about one plugin. IsNewVersion
    ''' is the text "True" when a new version is out.
    ''' </summary>
    Public Class PluginDetailsResponse
        Public Property AssemblyPath As String
        ''' <summary>The plugin's assembly file name without extension, for example "OM.Drive".</summary>
        Public Property PluginName As String
        Public Property IsNewVersion As String
        Public Property Message As String
    End Class
End Namespace
