' Stands in for the Windows service control manager, which Mono on Linux does not have.
' It keeps each installed service (display name, description, command line, failure command) in a
' file "<name>.service" in one folder: the folder the environment variable OM_SCM_DIR names when
' set, else "ServiceControl" under the common application-data folder. It runs a service's program
' as a process, a .exe under mono-service with the exe's folder as working folder, any other
' program directly, keeps its process id in "<name>.pid" and answers the status from that process.
Imports System.IO

Namespace ServiceControl
    Public Class ServiceControlManager
        Public Const Running As String = "Running"
        Public Const Stopped As String = "Stopped"

        Public Shared Function Folder() As String
            Dim dir As String = Environment.GetEnvironmentVariable("OM_SCM_DIR")
            If String.IsNullOrEmpty(dir) Then
                dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "ServiceControl")
            End If
            Directory.CreateDirectory(dir)
            Return dir
        End Function

        Private Shared Function FileOf(ByVal name As String, ByVal extension As String) As String
            Return Path.Combine(Folder(), name & extension)
        End Function

        ''' <summary>Adds the service, or replaces the record of one installed under the same name.</summary>
        Public Shared Sub Install(ByVal name As String, ByVal displayName As String, ByVal description As String, ByVal commandLine As String, ByVal failureCommand As String)
            File.WriteAllLines(FileOf(name, ".service"), {displayName, description, commandLine, failureCommand})
        End Sub

        Public Shared Function IsInstalled(ByVal name As String) As Boolean
            Return File.Exists(FileOf(name, ".service"))
        End Function

        ''' <summary>The record's lines: display name, description, command line, failure command.</summary>
        Public Shared Function GetService(ByVal name As String) As String()
            If Not IsInstalled(name) Then Throw New InvalidOperationException(String.Format("Service {0} was not found.", name))
            Return File.ReadAllLines(FileOf(name, ".service"))
        End Function

        ''' <summary>Running while the process started for the service lives, else Stopped.</summary>
        Public Shared Function GetStatus(ByVal name As String) As String
            GetService(name)
            Return If(LiveProcess(name) Is Nothing, Stopped, Running)
        End Function

        ''' <summary>
        ''' Starts the command line ("program" arguments). Like the real manager it fails when the
        ''' program ends at once (within a second).
        ''' </summary>
        Public Shared Sub Start(ByVal name As String)
            Dim commandLine As String = GetService(name)(2).Trim()
            Dim program As String
            Dim arguments As String
            If commandLine.StartsWith("""") Then
                Dim endQuote As Integer = commandLine.IndexOf(""""c, 1)
                program = commandLine.Substring(1, endQuote - 1)
                arguments = commandLine.Substring(endQuote + 1).Trim()
            Else
                Dim space As Integer = commandLine.IndexOf(" "c)
                program = If(space < 0, commandLine, commandLine.Substring(0, space))
                arguments = If(space < 0, "", commandLine.Substring(space + 1).Trim())
            End If

            Dim folderOfProgram As String = Path.GetDirectoryName(Path.GetFullPath(program))
            Dim info As ProcessStartInfo
            If program.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then
                ' mono-service.exe (beside mscorlib) is called through mono, not through the
                ' mono-service script, which splits paths that hold spaces.
                Dim monoService As String = Path.Combine(Path.GetDirectoryName(GetType(Object).Assembly.Location), "mono-service.exe")
                info = New ProcessStartInfo("mono", String.Format("""{0}"" ""-d:{1}"" ""-l:{2}"" ""{3}"" {4}",
                                                                  monoService, folderOfProgram, FileOf(name, ".lock"), program, arguments))
            Else
                info = New ProcessStartInfo(program, arguments)
            End If
            info.UseShellExecute = False
            info.WorkingDirectory = folderOfProgram

            Dim p As Process = Process.Start(info)
            If p.WaitForExit(1000) Then
                Throw New InvalidOperationException(String.Format("Unable to start this service: {0} ended with exit code {1}.", name, p.ExitCode))
            End If
            File.WriteAllText(FileOf(name, ".pid"), p.Id.ToString())
        End Sub

        ''' <summary>Ends the service's process: SIGTERM first (mono-service then runs OnStop), killed after 20 seconds.</summary>
        Public Shared Sub [Stop](ByVal name As String)
            Dim p As Process = LiveProcess(name)
            If p IsNot Nothing Then
                Process.Start("kill", p.Id.ToString()).WaitForExit()
                ' Mono's WaitForExit does not wait for a process that another program started (the
                ' manager run with "uninstall" stops the service a former run started), so it polls.
                Dim deadline As Date = Now.AddSeconds(20)
                While Not p.HasExited AndAlso Now < deadline
                    Threading.Thread.Sleep(100)
                End While
                If Not p.HasExited Then p.Kill()
            End If
            File.Delete(FileOf(name, ".pid"))
        End Sub

        ''' <summary>Stops the service and forgets it; nothing happens for a name not installed.</summary>
        Public Shared Sub Remove(ByVal name As String)
            If Not IsInstalled(name) Then Return
            [Stop](name)
            File.Delete(FileOf(name, ".lock"))
            File.Delete(FileOf(name, ".service"))
        End Sub

        ''' <summary>The service's process while it runs, else Nothing.</summary>
        Private Shared Function LiveProcess(ByVal name As String) As Process
            Dim pidFile As String = FileOf(name, ".pid")
            If Not File.Exists(pidFile) Then Return Nothing
            Try
                Dim p As Process = Process.GetProcessById(CInt(File.ReadAllText(pidFile)))
                Return If(p.HasExited, Nothing, p)
            Catch ex As ArgumentException
                ' No process has that id any more.
                Return Nothing
            End Try
        End Function
    End Class
End Namespace
