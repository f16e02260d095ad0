' Stands in for the third-party plugins the server manager hosts (assemblies under its Plugins folder
' that implement the OM.Plugin interfaces), which can't be had here. OM.Sample has an information,
' start-up (IModule), download and config module and a Configuration form:
'   Download / Update now  fetch the newest OM.Sample package the update server lists (GET api/pluginversions,
'                          then files/OM.Sample_plugin_<version>.zip) into Program/ with progress;
'                          the installed version is Program/version.txt. The update server is the
'                          manager's option "UpdateServer" (ConfigOpt.xml), http://127.0.0.1:14190/ by default.
'   New versions           the host's NewVersionAvailable notice for OM.Sample, kept until the next download.
'   Config                 which services it needs (NeedApache, NeedMySQL, NeedObo), "API settings" asks the
'                          host to open the default API, "Disable plugin"; kept in sample.ini.
' Its notification module is a plugin of its own, OM.SampleNotice (stubs/SampleNoticePlugin): the manager's
' list gives a plugin with a notification module neither Download nor Update now.
Imports System.Drawing
Imports System.IO
Imports System.Xml.Linq
Imports OM.Plugin

Namespace SamplePlugin
    Public Class SampleInformation
        Implements IPluginInformation

        Public ReadOnly Property Title As String Implements IPluginInformation.Title
            Get
                Return "Sample Plugin"
            End Get
        End Property

        Public ReadOnly Property TitleWithCaption As String Implements IPluginInformation.TitleWithCaption
            Get
                Return "Sample Plugin - stands in for third-party plugins"
            End Get
        End Property

        Public ReadOnly Property Description As String Implements IPluginInformation.Description
            Get
                Return "Downloads its program from the update server, tells of its new versions and asks for the services it is configured to need."
            End Get
        End Property

        Public ReadOnly Property Logo As Image Implements IPluginInformation.Logo
            Get
                Dim bmp As New Bitmap(48, 48)
                Using g As Graphics = Graphics.FromImage(bmp), f As New Font(FontFamily.GenericSansSerif, 20, FontStyle.Bold)
                    g.Clear(Color.SteelBlue)
                    g.DrawString("S", f, Brushes.White, 10, 8)
                End Using
                Return bmp
            End Get
        End Property

        ''' <summary>The update server's list of plugin versions.</summary>
        Public ReadOnly Property URL As String Implements IPluginInformation.URL
            Get
                Return Server() & "api/pluginversions"
            End Get
        End Property

        ''' <summary>The downloaded program's version; before a download, the plugin's own.</summary>
        Public ReadOnly Property Version As String Implements IPluginInformation.Version
            Get
                Dim file As String = Path.Combine(SampleModule.Folder, "Program", "version.txt")
                If IO.File.Exists(file) Then Return IO.File.ReadAllText(file).Trim()
                Return GetType(SampleInformation).Assembly.GetName().Version.ToString(2)
            End Get
        End Property

        Public ReadOnly Property ShowConfig As Boolean Implements IPluginInformation.ShowConfig
            Get
                Return True
            End Get
        End Property

        ''' <summary>The manager's update server, ending in "/".</summary>
        Friend Shared Function Server() As String
            Dim url As String = Nothing
            Dim file As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ConfigOpt.xml")
            If IO.File.Exists(file) Then
                url = XDocument.Load(file).Descendants("Option").Where(Function(x) x.@Name = "UpdateServer").Select(Function(x) x.@Value).FirstOrDefault()
            End If
            If String.IsNullOrEmpty(url) Then url = "http://127.0.0.1:14190/"
            Return If(url.EndsWith("/"), url, url & "/")
        End Function
    End Class
End Namespace
