Namespace OM.Plugin
    ''' <summary>
    ''' A plugin whose program is downloaded, updated, enabled and disabled by the plugin itself. The
    ''' events report its progress to the plugin list; Completed ends each of the operations.
    ''' </summary>
    Public Interface IDownloadModule
        Event StatusChange(ByVal text As String)
        Event ErrorMessage(ByVal err As String)
        Event SetMaxProgressValue(ByVal val As Short)
        Event SetMinProgressValue(ByVal val As Short)
        Event SetProgressValue(ByVal val As Short)
        Event Completed()

        Sub Download()
        Sub UpdateNow()
        Sub EnablePlugin()
        Sub DisablePlugin()
        Function IsDownloaded() As Boolean
        Function NewVersionAvailable() As Boolean
        Function NewVersionMessage() As String

        ''' <summary>The web-server, MySQL and Obo services the plugin needs (see OutputServices).</summary>
        ReadOnly Property NeedApache As Boolean
        ReadOnly Property NeedMySQL As Boolean
        ReadOnly Property NeedObo As Boolean
    End Interface
End Namespace
