Namespace OM.Plugin
    ''' <summary>
    ''' A plugin that tells of its own new versions. It raises EventHandlers.NotificationChange with its
    ''' assembly path when its answer changes.
    ''' </summary>
    Public Interface INotificationModule
        Function NewVersionAvailable() As Boolean
        Function NewVersionMessage() As String
    End Interface
End Namespace
