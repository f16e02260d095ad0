Imports Newtonsoft.Json

''' <summary>
''' Latest plugin versions from the update server (GET api/pluginversions, JSON).
''' </summary>
Public Class OnlinePluginVersion

    Public Shared Function GetPluginVersions(ByVal companyName As String, ByVal lsKey As String) As OM.PluginService.PluginVersionResponse
        Try
            Dim json As String = OnlineServerClientVersion.HttpGet("api/pluginversions", "companyname", companyName, "lskey", lsKey,
                                                                   "version", My.Application.Info.Version.ToString())
            If String.IsNullOrEmpty(json) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of OM.PluginService.PluginVersionResponse)(json)
        Catch ex As Exception
            Func.AppendFile("GetPluginVersions", ex)
        End Try
        Return Nothing
    End Function

End Class
