Imports OM.PluginService.Model

Namespace OM.PluginService
    ''' <summary>
    ''' The vendor web service's answer to "which plugin versions are out" (OnlinePluginVersion),
    ''' for example {"Plugins":[{"PluginName":"OM.Drive","Version":"2.1","Message":"..."}]}.
    ''' </summary>
    Public Class PluginVersionResponse
        Public Property Plugins As New List(Of PluginVersion)
    End Class
End Namespace
