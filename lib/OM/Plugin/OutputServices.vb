Imports System.IO
Imports OM.PluginService

Namespace OM.Plugin
    ''' <summary>
    ''' The web-server (Apache), MySQL and Obo services that plugins need (IDownloadModule.NeedApache
    ''' etc.). Each one's files are under &lt;program folder&gt;/Plugins/Output/&lt;Apache|MySQL|Obo&gt;.
    ''' Their ports are read from Plugins/Output/ports.ini (lines "WebPort=..", "SqlPort=..",
    ''' "OboPort=..") when it is there, else the defaults below. Service names, programs and arguments
    ''' are the ones Main.LoadAndRefresh.vb LoadPluginServices lists, so the manager's service list finds them.
    ''' </summary>
    Public Class OutputServices
        Private Shared ReadOnly OutputFolder As String = Path.Combine(PluginServices.PluginFolder, "Output")

        Public Function GetApacheSettings() As ApacheAttributes
            ' 14123 is the manager's default web port (ConfigOpt "WebPort").
            Return New ApacheAttributes With {.PathApache = Path.Combine(OutputFolder, "Apache"), .WebPort = GetPort("WebPort", "14123")}
        End Function

        Public Function GetMySQLSettings() As MySQLAttributes
            Return New MySQLAttributes With {.PathMySQL = Path.Combine(OutputFolder, "MySQL"), .SqlPort = GetPort("SqlPort", "3306")}
        End Function

        Public Function GetOboSettings() As OboAttributes
            Return New OboAttributes With {.OboPath = Path.Combine(OutputFolder, "Obo"), .OboPort = GetPort("OboPort", "14127")}
        End Function

        Public Sub StartApacheServer()
            StartServer("OutputMessengerApache", "Apache", Path.Combine(GetApacheSettings().PathApache, "bin", "outputmessenger_httpd.exe"), " -k runservice", "")
        End Sub

        Public Sub StartMySQLServer()
            StartServer("OutputMessengerMySQL", "MySQL", Path.Combine(GetMySQLSettings().PathMySQL, "bin", "outputmessenger_mysqld.exe"), " OutputMessengerMySQL",
                        String.Format("""{0}""", Path.Combine(OutputFolder, "mysqlfail.bat")))
        End Sub

        Public Sub StartOboServer()
            StartServer("OutputMessengerOBO", "OBO", Path.Combine(GetOboSettings().OboPath, "oboservice.exe"), "", "")
        End Sub

        ''' <summary>Installs and starts the service when its program is there; otherwise nothing happens.</summary>
        Private Shared Sub StartServer(ByVal name As String, ByVal title As String, ByVal program As String, ByVal arguments As String, ByVal failureCommand As String)
            If Not File.Exists(program) Then Return
            Dim displayName As String = String.Format("Plugins - {0}", title)
            Service.InstallService(name, displayName, displayName, String.Format("""{0}""", program) & arguments, failureCommand)
        End Sub

        Private Shared Function GetPort(ByVal key As String, ByVal defaultPort As String) As String
            Dim settingsFile As String = Path.Combine(OutputFolder, "ports.ini")
            If File.Exists(settingsFile) Then
                For Each line As String In File.ReadAllLines(settingsFile)
                    Dim parts As String() = line.Split("="c)
                    If parts.Length = 2 AndAlso parts(0).Trim() = key Then Return parts(1).Trim()
                Next
            End If
            Return defaultPort
        End Function
    End Class
End Namespace
