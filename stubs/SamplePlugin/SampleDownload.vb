' Part of the sample plugin that stands in for third-party plugins (see SampleInformation.vb).
Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Web.Script.Serialization
Imports OM.Plugin
Imports OM.PluginService

Namespace SamplePlugin
    ''' <summary>
    ''' Downloads the plugin's program from the update server on a worker thread, reporting its
    ''' progress, status and errors; Completed ends each operation.
    ''' </summary>
    Public Class SampleDownload
        Implements IDownloadModule

        Public Event StatusChange(ByVal text As String) Implements IDownloadModule.StatusChange
        Public Event ErrorMessage(ByVal err As String) Implements IDownloadModule.ErrorMessage
        Public Event SetMaxProgressValue(ByVal val As Short) Implements IDownloadModule.SetMaxProgressValue
        Public Event SetMinProgressValue(ByVal val As Short) Implements IDownloadModule.SetMinProgressValue
        Public Event SetProgressValue(ByVal val As Short) Implements IDownloadModule.SetProgressValue
        Public Event Completed() Implements IDownloadModule.Completed

        Public Sub Download() Implements IDownloadModule.Download
            ThreadPool.QueueUserWorkItem(Sub() Fetch())
        End Sub

        Public Sub UpdateNow() Implements IDownloadModule.UpdateNow
            ThreadPool.QueueUserWorkItem(Sub() Fetch())
        End Sub

        Public Sub EnablePlugin() Implements IDownloadModule.EnablePlugin
            SampleModule.SetSetting("Enabled", True)
            RaiseEvent Completed()
        End Sub

        Public Sub DisablePlugin() Implements IDownloadModule.DisablePlugin
            SampleModule.SetSetting("Enabled", False)
            RaiseEvent Completed()
        End Sub

        Public Function IsDownloaded() As Boolean Implements IDownloadModule.IsDownloaded
            Return File.Exists(Path.Combine(SampleModule.Folder, "Program", "version.txt"))
        End Function

        Public Function NewVersionAvailable() As Boolean Implements IDownloadModule.NewVersionAvailable
            Return SampleModule.News IsNot Nothing
        End Function

        Public Function NewVersionMessage() As String Implements IDownloadModule.NewVersionMessage
            Return If(SampleModule.News Is Nothing, String.Empty, SampleModule.News.Message)
        End Function

        Public ReadOnly Property NeedApache As Boolean Implements IDownloadModule.NeedApache
            Get
                Return SampleModule.GetSetting("NeedApache")
            End Get
        End Property

        Public ReadOnly Property NeedMySQL As Boolean Implements IDownloadModule.NeedMySQL
            Get
                Return SampleModule.GetSetting("NeedMySQL")
            End Get
        End Property

        Public ReadOnly Property NeedObo As Boolean Implements IDownloadModule.NeedObo
            Get
                Return SampleModule.GetSetting("NeedObo")
            End Get
        End Property

        ''' <summary>The newest package the update server lists, saved in Program/ with its version.</summary>
        Private Sub Fetch()
            Try
                Dim server As String = SampleInformation.Server()
                Dim latest As OM.PluginService.Model.PluginVersion
                Using client As New WebClient()
                    latest = New JavaScriptSerializer().Deserialize(Of PluginVersionResponse)(client.DownloadString(server & "api/pluginversions")).
                        Plugins.FirstOrDefault(Function(p) p.PluginName = SampleModule.Name)
                End Using
                If latest Is Nothing Then
                    RaiseEvent ErrorMessage("The update server has no package of this plugin.")
                    Return
                End If

                RaiseEvent StatusChange("Downloading version " & latest.Version & "...")
                Dim program As String = Path.Combine(SampleModule.Folder, "Program")
                Directory.CreateDirectory(program)
                Using response As WebResponse = WebRequest.Create(String.Format("{0}files/{1}_plugin_{2}.zip", server, SampleModule.Name, latest.Version)).GetResponse(),
                      input As Stream = response.GetResponseStream(), output As FileStream = File.Create(Path.Combine(program, SampleModule.Name & ".zip"))
                    RaiseEvent SetMinProgressValue(0)
                    RaiseEvent SetMaxProgressValue(100)
                    Dim buffer(4095) As Byte
                    Dim done As Long = 0
                    Dim n As Integer = input.Read(buffer, 0, buffer.Length)
                    While n > 0
                        output.Write(buffer, 0, n)
                        done += n
                        RaiseEvent SetProgressValue(CShort(done * 100 \ Math.Max(done, response.ContentLength)))
                        n = input.Read(buffer, 0, buffer.Length)
                    End While
                End Using
                File.WriteAllText(Path.Combine(program, "version.txt"), latest.Version)
                SampleModule.News = Nothing
                RaiseEvent Completed()
            Catch ex As Exception
                RaiseEvent ErrorMessage(ex.Message)
            End Try
        End Sub
    End Class
End Namespace
