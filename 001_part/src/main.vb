''' <summary>
''' The link server that the service runs: started by LinkServerService.OnStart, stopped by OnStop
''' and reset on shutdown.
''' </summary>
Public Class main

    Public Sub Start()
        LinkServerService.AppendFile("main.Start")
    End Sub

    Public Sub StopServer()
        LinkServerService.AppendFile("main.StopServer")
    End Sub

    Public Sub Reset()
        StopServer()
    End Sub

End Class
