Namespace OM.Plugin
    ''' <summary>A plugin that shows a web page (the drive plugin's address, PluginHelper.GetDrivePath).</summary>
    Public Interface IDisplayModule
        Function GetDetails() As DisplayDetails
    End Interface
End Namespace
