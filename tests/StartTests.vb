Imports System.Reflection
Imports QuadaLio

''' <summary>Both programs start: the manager's window and the service's OnStart.</summary>
Public Class StartTests

    <Fact>
    Public Sub ManagerOpensOnConfigurationPageWithTrialText()
        Dim log = Path.Combine(TestEnv.ProgramDir, "QuadaLio.log")
        Dim before = If(File.Exists(log), File.ReadAllText(log), "")
        Using f As New QuadaLio.Main()
            f.Show()
            Application.DoEvents()
            Assert.Equal("Trial Plan, 30 Days Remaining.", f.tStrip.Items("ToolStripLSProStatus").Text)
            f.Close()
        End Using
        Assert.Equal(before, If(File.Exists(log), File.ReadAllText(log), ""))
    End Sub

    <Fact>
    Public Sub ServiceOnStartReachesMainStartAndOnStopStopsIt()
        Dim log = Path.Combine(TestEnv.ProgramDir, "OMServerService.log")
        File.Delete(log)
        Dim svc As New LinkServerService()
        Dim flags = BindingFlags.NonPublic Or BindingFlags.Instance
        Dim cwd = Directory.GetCurrentDirectory()
        Try
            GetType(LinkServerService).GetMethod("OnStart", flags).Invoke(svc, New Object() {New String() {}})
            GetType(LinkServerService).GetMethod("OnStop", flags).Invoke(svc, Nothing)
        Finally
            Directory.SetCurrentDirectory(cwd)
        End Try
        Dim text = File.ReadAllText(log)
        Assert.Contains("main.Start", text)
        Assert.Contains("main.StopServer", text)
    End Sub

End Class
