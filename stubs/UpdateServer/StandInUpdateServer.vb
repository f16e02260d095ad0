' Stands in for the vendor's web service that the server manager asks for versions, downloads and
' licence details (the manager's option "UpdateServer", http://127.0.0.1:14190/ by default), which
' these machines can't reach. A small HTTP server on loopback that answers from a local releases folder:
'   GET /api/versions        latest server and client versions, the server's release date, download
'                            and notes addresses (JSON, the manager's ClientServerVersionResponse);
'                            TN (users turned inactive) when the manager reports its licence expired
'   GET /files/<name>        a file of the releases folder (release notes .html as HTML)
'   GET /api/pluginversions  latest plugin versions (JSON, {"Plugins":[{PluginName, Version, Message}]})
'   Every licence question (api/licensedetails, api/applecertificate) is refused: 403.
' The releases folder holds the packages, their version in the name:
'   <name>_server_<version>.zip        server setup, a zip holding <name>_server_<version>.exe
'   <name>_server_<version>_x64.zip    its 64-bit build (without it, the one above is given for both)
'   <name>_wpatch_<version>.zip        client patch ([_x64] likewise, only when present)
'   <plugin>_plugin_<version>.zip      a plugin's latest build
'   <package name>.html                the release notes of that package, when present
' The server's release date is its package file's date; with no package of a kind, version 0.0.0.0.
' Run: mono UpdateServer.exe [releases folder] [port]   (./releases and 14190 by default)
Imports System.IO
Imports System.Net
Imports System.Text
Imports System.Web.Script.Serialization

Namespace UpdateServer
    Public Class StandInUpdateServer

        Private Class Package
            Public Name, Prefix, Kind As String
            Public Version As Version
            Public X64 As Boolean
        End Class

        Private Shared _folder As String

        Public Shared Sub Main(ByVal args As String())
            _folder = Path.GetFullPath(If(args.Length > 0, args(0), "releases"))
            Dim port As Integer = If(args.Length > 1, CInt(args(1)), 14190)
            Dim listener As New HttpListener()
            listener.Prefixes.Add(String.Format("http://127.0.0.1:{0}/", port))
            listener.Start()
            Console.WriteLine("Serving {0} on http://127.0.0.1:{1}/", _folder, port)
            Do
                Dim ctx As HttpListenerContext = listener.GetContext()
                Try
                    Answer(ctx)
                Catch ex As Exception
                    Console.WriteLine(ex.Message)
                End Try
                ctx.Response.Close()
            Loop
        End Sub

        Private Shared Sub Answer(ByVal ctx As HttpListenerContext)
            Dim url As Uri = ctx.Request.Url
            Dim p As String = url.AbsolutePath.TrimStart("/"c)
            Console.WriteLine("{0} {1}", ctx.Request.HttpMethod, url.PathAndQuery)
            Dim base As String = url.GetLeftPart(UriPartial.Authority) & "/files/"
            Dim all As List(Of Package) = Packages()
            Select Case p.ToLowerInvariant()
                Case "api/versions"
                    Dim server = Newest(all, "server"), client = Newest(all, "wpatch")
                    Send(ctx, 200, "application/json", New JavaScriptSerializer().Serialize(New Dictionary(Of String, Object) From {
                        {"ServerVersion", VersionOf(server)}, {"ServerPath", Address(base, server)},
                        {"Server64BitPath", Address(base, If(Build64(all, server), server))}, {"Server_Notes_Path", Notes(base, server)},
                        {"ServerReleaseDate", If(server Is Nothing, "", File.GetLastWriteTime(Path.Combine(_folder, server.Name)).ToString("yyyy-MM-dd"))},
                        {"ClientVersion", VersionOf(client)}, {"ClientPath", Address(base, client)},
                        {"Client64BitPath", Address(base, Build64(all, client))}, {"Client_Notes_Path", Notes(base, client)}, {"TN", ctx.Request.QueryString("expired") = "1"}}))
                Case "api/pluginversions"
                    Dim plugins = all.Where(Function(x) x.Kind = "plugin").GroupBy(Function(x) x.Prefix).Select(Function(g) Newest(g.ToList(), "plugin")).
                        Select(Function(x) New Dictionary(Of String, Object) From {{"PluginName", x.Prefix}, {"Version", x.Version.ToString()}, {"Message", String.Format("Version {0} available", x.Version)}})
                    Send(ctx, 200, "application/json", New JavaScriptSerializer().Serialize(New Dictionary(Of String, Object) From {{"Plugins", plugins.ToList()}}))
                Case "api/licensedetails", "api/applecertificate"
                    Send(ctx, 403, "text/plain", "Refused: no licence question is answered here.")
                Case Else
                    Dim name As String = Uri.UnescapeDataString(p.Substring(Math.Min(p.Length, 6)))
                    Dim file As String = Path.Combine(_folder, name)
                    If p.StartsWith("files/") AndAlso name = Path.GetFileName(name) AndAlso IO.File.Exists(file) Then
                        ctx.Response.ContentType = If(name.EndsWith(".html", StringComparison.OrdinalIgnoreCase), "text/html; charset=utf-8", "application/octet-stream")
                        Dim data As Byte() = IO.File.ReadAllBytes(file)
                        ctx.Response.ContentLength64 = data.Length
                        ctx.Response.OutputStream.Write(data, 0, data.Length)
                    Else
                        Send(ctx, 404, "text/plain", "Not found.")
                    End If
            End Select
        End Sub

        Private Shared Sub Send(ByVal ctx As HttpListenerContext, ByVal status As Integer, ByVal type As String, ByVal body As String)
            Dim data As Byte() = Encoding.UTF8.GetBytes(body)
            ctx.Response.StatusCode = status
            ctx.Response.ContentType = type & "; charset=utf-8"
            ctx.Response.ContentLength64 = data.Length
            ctx.Response.OutputStream.Write(data, 0, data.Length)
        End Sub

        ''' <summary>The zips of the releases folder named prefix_kind_version[_x64].zip.</summary>
        Private Shared Function Packages() As List(Of Package)
            Dim list As New List(Of Package)
            If Not Directory.Exists(_folder) Then Return list
            For Each f As String In Directory.GetFiles(_folder, "*.zip")
                Dim parts As String() = Path.GetFileNameWithoutExtension(f).Split("_"c)
                Dim v As Version = Nothing
                If parts.Length >= 3 AndAlso Version.TryParse(parts(2), v) Then
                    list.Add(New Package With {.Name = Path.GetFileName(f), .Prefix = parts(0), .Kind = parts(1).ToLowerInvariant(), .Version = v,
                                               .X64 = parts.Length > 3 AndAlso parts(3).ToLowerInvariant() = "x64"})
                End If
            Next
            Return list
        End Function

        Private Shared Function Newest(ByVal all As List(Of Package), ByVal kind As String) As Package
            Return all.Where(Function(x) x.Kind = kind AndAlso Not x.X64).OrderByDescending(Function(x) x.Version).FirstOrDefault()
        End Function

        Private Shared Function Build64(ByVal all As List(Of Package), ByVal p As Package) As Package
            If p Is Nothing Then Return Nothing
            Return all.FirstOrDefault(Function(x) x.X64 AndAlso x.Kind = p.Kind AndAlso x.Prefix = p.Prefix AndAlso x.Version = p.Version)
        End Function

        Private Shared Function VersionOf(ByVal p As Package) As String
            Return If(p Is Nothing, "0.0.0.0", p.Version.ToString())
        End Function

        Private Shared Function Address(ByVal base As String, ByVal p As Package) As String
            Return If(p Is Nothing, "", base & Uri.EscapeDataString(p.Name))
        End Function

        Private Shared Function Notes(ByVal base As String, ByVal p As Package) As String
            If p Is Nothing Then Return ""
            Dim name As String = Path.ChangeExtension(p.Name, ".html")
            Return If(File.Exists(Path.Combine(_folder, name)), base & Uri.EscapeDataString(name), "")
        End Function

    End Class
End Namespace
