Imports System.Linq
Imports System.Reflection
Imports ServiceControl

''' <summary>
''' The General page and the link server service run from it: Start Service, Stop Service, Save &amp;
''' Restart Server and "QuadaLio.exe uninstall", through the service-control stand-in.
''' </summary>
Public Class ServiceControlTests

    Private Const Server As String = "OutputMessengerServer"

    Private Shared ReadOnly Property ServiceLog As String
        Get
            Return Path.Combine(TestEnv.ProgramDir, "OMServerService.log")
        End Get
    End Property

    ''' <summary>Opens the manager on its General page (Tools, General) with the link server not installed.</summary>
    Private Shared Function OpenGeneral() As QuadaLio.Main
        ServiceControlManager.Remove(Server)
        File.Delete(ServiceLog)
        Dim f = TestEnv.StartManager()
        f.ServicesToolStripMenuItem.PerformClick()
        TestEnv.Pump()
        Return f
    End Function

    Private Shared Function ServerRow(ByVal f As QuadaLio.Main) As ListViewItem
        Return f.lstView.Items(Server)
    End Function

    <Fact>
    Public Sub GeneralPageListsServicesPushRowsAndUpdateNotification()
        Using f = OpenGeneral()
            Try
                Assert.Equal({Server, "OutputMessengerVoIP"}, f.lstView.Items.Cast(Of ListViewItem)().Select(Function(x) x.Name).ToArray())
                Assert.Equal("", ServerRow(f).SubItems(1).Text)
                Assert.Equal("SERVICE_S", ServerRow(f).ImageKey)
                ' Properties follows the selection, also after a deselection.
                ServerRow(f).Selected = True : ServerRow(f).Selected = False : ServerRow(f).Selected = True
                Assert.True(f.mnuServiceProperties.Enabled)
                Assert.True(f.pnlMobileAppNotification.Top >= f.lstView.Bottom, "the push rows lie under the services list")

                Dim push = f.lstMobileAppNotification.Items.Cast(Of ListViewItem)()
                Dim deadline = Now.AddSeconds(20)
                While push.Any(Function(x) x.SubItems(1).Text = "Checking") AndAlso Now < deadline
                    TestEnv.Pump()
                End While
                Assert.All(push, Sub(x)
                                     Assert.Equal("Stopped", x.SubItems(1).Text)
                                     Assert.NotEqual("", x.SubItems(2).Text)
                                 End Sub)

                f.chkUpdateNotification.Checked = False
                Assert.Equal("False", QuadaLio.ConfigOpt.GetOption("UpdateNotification", "True"))
            Finally
                f.chkUpdateNotification.Checked = True
                f.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub StartServiceRunsLinkServerAndShowsRunningAfterManagerRestart()
        Try
            Using f = OpenGeneral()
                f.tsbRun.PerformClick()
                Assert.Equal("Running", ServerRow(f).SubItems(1).Text)
                f.Close()
            End Using
            Assert.Equal(ServiceControlManager.Running, ServiceControlManager.GetStatus(Server))
            Assert.Contains("main.Start", File.ReadAllText(ServiceLog))

            Using f = TestEnv.StartManager()
                f.ServicesToolStripMenuItem.PerformClick()
                Assert.Equal("Running", ServerRow(f).SubItems(1).Text)
                Assert.False(f.tsbRun.Enabled)
                Assert.True(f.tsbStop.Enabled)
                f.Close()
            End Using
        Finally
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub StopServiceEndsLinkServerThroughOnStop()
        Try
            Using f = OpenGeneral()
                f.tsbRun.PerformClick()
                f.tsbStop.PerformClick()
                Assert.Equal("", ServerRow(f).SubItems(1).Text)
                Assert.Equal("SERVICE_S", ServerRow(f).ImageKey)
                f.Close()
            End Using
            Assert.False(ServiceControlManager.IsInstalled(Server))
            Dim log = File.ReadAllText(ServiceLog)
            Assert.True(log.IndexOf("OnStop") < log.IndexOf("main.StopServer"), log)
        Finally
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub SaveAndRestartServerStopsAndStartsLinkServer()
        Try
            Using f = OpenGeneral()
                f.tsbRun.PerformClick()
                f.LinkServerToolStripMenuItem.PerformClick()
                ' btnLSSave is a label: it is clicked as the mouse does.
                GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f.btnLSSave, {EventArgs.Empty})
                f.Close()
            End Using
            Assert.Equal(ServiceControlManager.Running, ServiceControlManager.GetStatus(Server))
            Dim log = File.ReadAllText(ServiceLog)
            Dim stopAt = log.IndexOf("main.StopServer")
            Assert.True(stopAt > 0 AndAlso log.IndexOf("main.Start", stopAt + 1) > stopAt, log)
        Finally
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub UninstallArgumentStopsRunningServiceAndCloses()
        Try
            Using f = OpenGeneral()
                f.tsbRun.PerformClick()
                f.Close()
            End Using
            Dim info As New ProcessStartInfo("mono", "QuadaLio.exe uninstall") With {.WorkingDirectory = TestEnv.ProgramDir, .UseShellExecute = False}
            Using p = Process.Start(info)
                Assert.True(p.WaitForExit(60000), "the manager did not close")
            End Using
            Assert.False(ServiceControlManager.IsInstalled(Server))
            Assert.Contains("main.StopServer", File.ReadAllText(ServiceLog))
        Finally
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub SecondStartWhileRunningKeepsTheRunningService()
        Try
            Using f = OpenGeneral(), other = TestEnv.StartManager()
                ' The second window still shows the service as not started, so its Start stays enabled.
                other.ServicesToolStripMenuItem.PerformClick()
                f.tsbRun.PerformClick()
                other.tsbRun.PerformClick()
                Assert.Equal("Running", ServerRow(other).SubItems(1).Text)
                other.Close()
                f.Close()
            End Using
            Assert.Equal(ServiceControlManager.Running, ServiceControlManager.GetStatus(Server))
            Dim log = File.ReadAllText(ServiceLog)
            Assert.Equal(log.IndexOf("main.Start"), log.LastIndexOf("main.Start"))
        Finally
            ServiceControlManager.Remove(Server)
        End Try
    End Sub

    <Fact>
    Public Sub StartWithServiceExeMissingShowsNotInstalledMessage()
        Dim exe = Path.Combine(TestEnv.ProgramDir, "OMServerService.exe")
        Dim message As String = Nothing
        File.Move(exe, exe & ".away")
        Try
            Using f = OpenGeneral()
                OnNextMessageBox(Sub(text) message = text)
                f.tsbRun.PerformClick()
                Assert.Equal("", ServerRow(f).SubItems(1).Text)
                f.Close()
            End Using
            Assert.StartsWith("This application is not properly installed!", message)
            Assert.Contains(exe, message)
            Assert.False(ServiceControlManager.IsInstalled(Server))
        Finally
            File.Move(exe & ".away", exe)
        End Try
    End Sub

End Class
