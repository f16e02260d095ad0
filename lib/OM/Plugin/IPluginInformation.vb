Imports System.Drawing

Namespace OM.Plugin
    ''' <summary>
    ''' What the plugin list shows for a plugin. Every plugin assembly has one class implementing it;
    ''' PluginServices.ReadPlugins lists only assemblies that have one.
    ''' </summary>
    Public Interface IPluginInformation
        ''' <summary>Matched against the Title of the enabled plugins stored in the database.</summary>
        ReadOnly Property Title As String
        ReadOnly Property TitleWithCaption As String
        ReadOnly Property Description As String
        ReadOnly Property Logo As Image
        ReadOnly Property URL As String
        ''' <summary>The installed version; PluginHost compares it with the vendor's list.</summary>
        ReadOnly Property Version As String
        ReadOnly Property ShowConfig As Boolean
    End Interface
End Namespace
