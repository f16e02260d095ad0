Namespace OM.PluginService.Model
    ''' <summary>One plugin's latest version in a PluginVersionResponse.</summary>
    Public Class PluginVersion
        ''' <summary>The plugin's assembly file name without extension, for example "OM.Drive".</summary>
        Public Property PluginName As String
        Public Property Version As String
        ''' <summary>The text shown in the plugin's row when its version differs.</summary>
        Public Property Message As String
    End Class
End Namespace
