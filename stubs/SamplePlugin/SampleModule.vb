' Part of the sample plugin that stands in for third-party plugins (see SampleInformation.vb).
Imports System.IO
Imports OM.Plugin
Imports OM.PluginService

Namespace SamplePlugin
    ''' <summary>
    ''' The plugin's start-up class. It keeps the manager's host and the host's latest new-version
    ''' notice for this plugin; the other modules read both.
    ''' </summary>
    Public Class SampleModule
        Implements IModule

        Friend Shared PluginHost As PluginHost
        Friend Shared News As PluginDetailsResponse

        ''' <summary>The manager inits the modules of enabled plugins at each new-version check, so the plugin hooks its handlers here too.</summary>
        Public Sub Init(ByVal host As PluginHost, ByVal pluginID As String) Implements IModule.Init
            PluginHost = host
            AddHandlers()
        End Sub

        ''' <summary>Hooks the host's new-version notices once, however often it is called.</summary>
        Public Sub AddHandlers() Implements IModule.AddHandlers
            RemoveHandler PluginHost.NewVersionAvailable, AddressOf OnNewVersionAvailable
            AddHandler PluginHost.NewVersionAvailable, AddressOf OnNewVersionAvailable
        End Sub

        Private Shared Sub OnNewVersionAvailable(ByVal details As PluginDetailsResponse)
            If details.PluginName = Name Then News = details
        End Sub

        ''' <summary>The assembly's name, "OM.Sample", as the update server names the plugin.</summary>
        Friend Shared ReadOnly Property Name As String
            Get
                Return GetType(SampleModule).Assembly.GetName().Name
            End Get
        End Property

        ''' <summary>The plugin's folder, Plugins/OM.Sample beside the manager.</summary>
        Friend Shared ReadOnly Property Folder As String
            Get
                Return Path.GetDirectoryName(GetType(SampleModule).Assembly.Location)
            End Get
        End Property

        ''' <summary>A setting of sample.ini (lines "key=True"); False when not set.</summary>
        Friend Shared Function GetSetting(ByVal key As String) As Boolean
            Dim file As String = Path.Combine(Folder, "sample.ini")
            Return IO.File.Exists(file) AndAlso IO.File.ReadAllLines(file).Contains(key & "=True")
        End Function

        Friend Shared Sub SetSetting(ByVal key As String, ByVal value As Boolean)
            Dim file As String = Path.Combine(Folder, "sample.ini")
            Dim lines As New List(Of String)
            If IO.File.Exists(file) Then lines.AddRange(IO.File.ReadAllLines(file).Where(Function(l) Not l.StartsWith(key & "=")))
            lines.Add(key & "=" & value.ToString())
            IO.File.WriteAllLines(file, lines)
        End Sub
    End Class
End Namespace
