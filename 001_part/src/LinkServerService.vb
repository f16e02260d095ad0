' Runs the server as a Windows service. Main hooks a process-wide handler for unhandled
' exceptions, then hands a LinkServerService instance to the service control manager. On start,
' the service switches the current directory to the executable's folder, then creates and starts a
' main object, which OnStop and OnShutdown later stop or reset. AppendFile appends timestamped
' lines to a log named after the product in the current directory, so where it writes depends on
' whether OnStart has already changed that directory.
Imports System.ServiceProcess
Imports System.Configuration.Install
Imports System.IO
Imports System.ComponentModel
Imports System.Text


Public Class LinkServerService
    Inherits System.ServiceProcess.ServiceBase

    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Set only in OnStart, and it stays Nothing if start fails before then, which is why
    ''' OnShutdown checks it.
    ''' </summary>
    Private _m As main

    Public Sub New()

        MyBase.New()

        InitializeComponent()

    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    <MTAThread()> _
    Shared Sub Main()

        ' The handler is registered before Run so failures on any thread while the service runs
        ' still reach the log.
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf Application_UnhandledException

        System.ServiceProcess.ServiceBase.Run(New System.ServiceProcess.ServiceBase() {New LinkServerService})

    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        '
        'LinkServerService
        '
        Me.AutoLog = False
        Me.CanShutdown = True
        Me.ServiceName = "Service1"

    End Sub

    Private Shared Sub Application_UnhandledException(ByVal sender As Object, _
                    ByVal args As UnhandledExceptionEventArgs)
        ' DirectCast assumes the thrown object is an Exception and fails for any other type.
        Dim e As Exception = DirectCast(args.ExceptionObject, Exception)


        Dim sb As New StringBuilder()
        sb.Append(e.Message).Append(vbCrLf)
        sb.Append(e.Source).Append(vbCrLf)
        sb.Append(e.StackTrace)
        If Not e.InnerException Is Nothing Then
            sb.Append(vbCrLf).Append(e.InnerException)
        End If
        AppendFile("*** Application_UnhandledException: " + sb.ToString())

    End Sub

    Shared Sub AppendFile(ByVal s As String)

        ' Every error while writing the log is swallowed, so logging never throws out of the
        ' exception handler or the service callbacks.
        Try
            Dim filename = Path.Combine(CurDir(), [String].Format("{0}.log", My.Application.Info.ProductName))
            Using f As New FileStream(filename, FileMode.Append, FileAccess.Write)
                Using writer As New StreamWriter(f)
                    writer.BaseStream.Seek(0, SeekOrigin.[End])
                    writer.WriteLine(Now & My.Application.Info.ProductName + ":" + s)
                End Using
            End Using
        Catch ex As Exception
        End Try
    End Sub

    Protected Overrides Sub OnStart(ByVal args() As String)

        Try
            Try
                ' Asks the control manager for 30000 ms more start time, and ignores the call
                ' where it is not implemented.
                Me.RequestAdditionalTime(30000)
            Catch ex As NotImplementedException
            End Try

            ' set the current directory to the same directory as the application,
            ' rather than to 'c:\winnt\system32'.
            System.IO.Directory.SetCurrentDirectory(Me.GetMyDir())

            _m = New main
            _m.Start()

        Catch ex As Exception
            LinkServerService.AppendFile("LinkServerService-OnStart: " + ex.ToString())
            ' Rethrows after logging so the control manager sees the start as failed.
            Throw
        End Try

    End Sub
    Protected Overrides Sub OnStop()
        Try

            LinkServerService.AppendFile("LinkServerService-OnStop-EndListen")
            ' Any exception while stopping is ignored, so OnStop returns normally.
            _m.StopServer()

        Catch ex As Exception
        End Try

    End Sub

    Protected Overrides Sub OnShutdown()
        Try

            MyBase.OnShutdown()

            If Not _m Is Nothing Then
                _m.Reset()
            End If
        Catch ex As Exception
        End Try

    End Sub


    Public Function GetMyDir() As String
        Dim p As Process
        Try
            p = System.Diagnostics.Process.GetCurrentProcess()
            ' Uses the executing assembly's file location, so the result is the folder that holds
            ' the service executable.
            Dim fi As New FileInfo(System.Reflection.Assembly.GetExecutingAssembly().Location)
            Return fi.Directory.FullName
        Finally
            p = Nothing
        End Try
    End Function

End Class

<RunInstaller(True)> _
Public Class LinkServerServiceInstaller
    Inherits Installer

    Public Sub New()
        Dim process_installer As _
            New ServiceProcessInstaller()
        ' The service is installed to run as LocalSystem and to start automatically.
        Dim s As New ServiceInstaller()
        '
        process_installer.Account = ServiceAccount.LocalSystem
        '
        s.StartType = ServiceStartMode.Automatic

        s.ServiceName = "OutputMessengerServer"
        s.Description = "Output Messenger Server"
        '
        Me.Installers.Add(s)
        Me.Installers.Add(process_installer)
    End Sub
End Class

Public Interface IResolver
    Function Resolve(Of T)() As T
End Interface
