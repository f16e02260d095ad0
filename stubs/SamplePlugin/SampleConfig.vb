' Part of the sample plugin that stands in for third-party plugins (see SampleInformation.vb).
Imports System.Windows.Forms
Imports OM.Plugin

Namespace SamplePlugin
    ''' <summary>Opens the plugin's configuration; its "Disable plugin" asks the manager to disable it.</summary>
    Public Class SampleConfig
        Implements IConfigModule

        Public Event OnDisablePlugin(ByVal configModule As IConfigModule) Implements IConfigModule.OnDisablePlugin

        ''' <summary>The manager calls this for plugins without download module; the sample enables itself as its download module does.</summary>
        Public Sub EnablePlugin() Implements IConfigModule.EnablePlugin
            SampleModule.SetSetting("Enabled", True)
        End Sub

        Public Sub OpenConfig() Implements IConfigModule.OpenConfig
            Using f As New SampleConfiguration()
                If f.ShowDialog() = DialogResult.Abort Then RaiseEvent OnDisablePlugin(Me)
            End Using
        End Sub
    End Class
End Namespace
