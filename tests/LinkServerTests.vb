Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports ChatClient
Imports Newtonsoft.Json
Imports OM.OMLSDB
Imports OM.OMLSDB.DTO
Imports QuadaLio

''' <summary>
''' The link server (001's main) and the manager's connection to it: status, notices, online users,
''' listeners and the HTTP Web API. Each test points the ports at fresh loopback ports.
''' </summary>
Public Class LinkServerTests

    Private _contactPort, _clientPort, _apiPort As Integer

    ''' <summary>ContactServer, ApplicationPort and WebAPIPort on free loopback ports.</summary>
    Private Sub UseLoopbackPorts()
        Dim ports = TestEnv.UseLoopbackPorts()
        _contactPort = ports(0)
        _clientPort = ports(1)
        _apiPort = ports(2)
    End Sub

    <Fact>
    Public Sub ToolbarShowsServerStatusAndSslErrorFollowsStopAndReconnects()
        UseLoopbackPorts()
        Dim db As New LSDb(Config.GetSQLitePath())
        Dim company = db.GetFirstCompanyID()
        db.SaveSettings(New Settings With {.CompanyID = company, .Type = "US", .Value = "True"})
        db.SaveSettings(New Settings With {.CompanyID = company, .Type = "ST", .Value = "00112233445566778899AABBCCDDEEFF00112233"})
        Dim srv As New main()
        srv.Start()
        Dim f = OpenManager()
        Try
            Dim status = f.tStrip.Items("ToolStripLSStatus")
            Dim cs = f.tStrip.Items("ToolStripCSStatus")
            WaitFor(Function() status.Text = "Server Status: Running" AndAlso f.lblSSLStatus.Text = "SSL Error", "running status")
            Assert.Equal(Color.Red, f.lblSSLStatus.ForeColor)
            Assert.Contains("00112233445566778899AABBCCDDEEFF00112233 was not found", CStr(f.lblSSLStatus.Tag))
            WaitFor(Function() f.Text.EndsWith("@ " & Dns.GetHostName() & ":" & _clientPort), "status poll answer in the title")

            srv.StopServer()
            WaitFor(Function() status.Text = "Server Status: Stopped", "stopped status")
            WaitFor(Function() cs.Text = "Chat Server Connection: Err: Unable to Connect", "retry failure")

            srv = New main()
            srv.Start()
            WaitFor(Function() cs.Text = "Chat Server Connection: Connected" AndAlso status.Text = "Server Status: Running", "reconnect")
        Finally
            srv.StopServer()
            CloseManager(f)
            db.SaveSettings(New Settings With {.CompanyID = company, .Type = "US", .Value = "False"})
        End Try
    End Sub

    <Fact>
    Public Sub NoticeSentWhileServerIsDownIsDeliveredAfterLogin()
        UseLoopbackPorts()
        Dim f = OpenManager()
        Dim srv As New main()
        Try
            Dim groupID = CStr(New Random().Next(100000, 999999))
            WebAPIClient.UpdateGroup(groupID)
            WaitFor(Function()
                        SyncLock GetType(WebAPIClient)
                            Return WebAPIClient._missingApiCallList IsNot Nothing AndAlso WebAPIClient._missingApiCallList.Any(Function(a) a.Arg2 = groupID)
                        End SyncLock
                    End Function, "kept notice")
            srv.Start()
            CSConnection.ReConnectToContactServer()
            WaitFor(Function() ServerLog().Contains(String.Format("notice updategroup ({0}|{1}|): ", COMPANY_ID, groupID)), "delivered notice")
            WebAPIClient.UpdateNetworks()
            WaitFor(Function() ServerLog().Contains(String.Format("notice networks ({0}||): ", COMPANY_ID)), "networks notice")
        Finally
            srv.StopServer()
            CloseManager(f)
        End Try
    End Sub

    <Fact>
    Public Sub OnlineUsersInformationListsEachConnectedClient()
        UseLoopbackPorts()
        Dim db As New LSDb(Config.GetSQLitePath())
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        db.AddUser(COMPANY_ID, New User With {.LoginName = "ann" & tag, .DisplayName = "Ann " & tag, .Role = "A", .Active = True})
        db.AddUser(COMPANY_ID, New User With {.LoginName = "bob" & tag, .DisplayName = "Bob " & tag, .Role = "U", .Active = True})
        Dim srv As New main()
        srv.Start()
        Dim ann As New StandInClient("ann" & tag), bob As New StandInClient("BOB" & tag)
        Dim f = OpenManager()
        Try
            Assert.True(ann.Connect("127.0.0.1", _clientPort))
            Assert.True(bob.Connect("127.0.0.1", _clientPort))
            Assert.False(New StandInClient("nobody" & tag).Connect("127.0.0.1", _clientPort))
            WaitFor(Function() CSCON IsNot Nothing AndAlso CSCON.Authenticated, "manager login")
            Dim rows As New List(Of String())
            OnNextDialog(Of UserLog)(Sub(dlg)
                                         Dim sw = Stopwatch.StartNew()
                                         While dlg.dgvUserInformation.Rows.Count < 2 AndAlso sw.Elapsed.TotalSeconds < 20
                                             Application.DoEvents()
                                             Thread.Sleep(50)
                                         End While
                                         For Each r As DataGridViewRow In dlg.dgvUserInformation.Rows
                                             rows.Add(r.Cells.Cast(Of DataGridViewCell).Select(Function(c) If(TypeOf c.Value Is String, CStr(c.Value), If(c.Value Is Nothing, "", "image"))).ToArray())
                                         Next
                                         dlg.Close()
                                     End Sub)
            f.UserLogToolStripMenuItem.PerformClick()
            Assert.Equal({"Ann " & tag, "Bob " & tag}, rows.Select(Function(r) r(1)).OrderBy(Function(s) s).ToArray())
            For Each r In rows
                Assert.Equal("image", r(0))
                Assert.Equal(Dns.GetHostName(), r(4))
                Assert.Equal(Environment.UserName, r(5))
                Assert.Equal(If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit"), r(9))
                Assert.All({r(2), r(3), r(6), r(7), r(8)}, Sub(v) Assert.NotEmpty(v))
            Next
            Assert.Contains("login refused: nobody" & tag & "^USR", ServerLog())
        Finally
            ann.Close()
            bob.Close()
            srv.StopServer()
            CloseManager(f)
        End Try
    End Sub

    <Fact>
    Public Sub StartReturnsPromptlyAndStopServerClosesTheListeners()
        UseLoopbackPorts()
        Dim srv As New main()
        Dim sw = Stopwatch.StartNew()
        srv.Start()
        Assert.True(sw.ElapsedMilliseconds < 5000, "Start took " & sw.ElapsedMilliseconds & " ms")
        Dim ports = {_contactPort, _clientPort, _apiPort}
        For Each p In ports
            Using c As New TcpClient()
                c.Connect(IPAddress.Loopback, p)
            End Using
        Next
        srv.StopServer()
        For Each p In ports
            Assert.Throws(Of SocketException)(Sub()
                                                  Using c As New TcpClient()
                                                      c.Connect(IPAddress.Loopback, p)
                                                  End Using
                                              End Sub)
        Next
    End Sub

    <Fact>
    Public Sub WebApiOverHttpRunsCommandsOnlyWithItsToken()
        UseLoopbackPorts()
        Dim srv As New main()
        srv.Start()
        ConfigOpt.SetOption("WebAPI", True)
        ConfigOpt.Store()
        Try
            WebAPIClient.Init()
            Assert.IsType(Of ApiClient)(WebAPIClient._iClient)
            Assert.Equal(Dns.GetHostName() & ":" & _clientPort, WebAPIClient.GetServerStatus())
            Dim reply = WebAPIClient.AccessApi(WebApiType.Networks, COMPANY_ID, threadCall:=False)
            Assert.Contains(" networks, restriction ", reply)
            Assert.Contains("notice networks (" & COMPANY_ID & "||): " & reply, ServerLog())

            Dim req = CType(WebRequest.Create(String.Format("http://localhost:{0}/api/command", _apiPort)), HttpWebRequest)
            req.Method = "POST"
            Using s = req.GetRequestStream()
                Dim b = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(New AccessApiArgs With {.Type = "updateuser"}))
                s.Write(b, 0, b.Length)
            End Using
            Dim ex = Assert.Throws(Of WebException)(Sub() req.GetResponse())
            Assert.Equal(HttpStatusCode.Unauthorized, CType(ex.Response, HttpWebResponse).StatusCode)
        Finally
            ConfigOpt.SetOption("WebAPI", False)
            ConfigOpt.Store()
            WebAPIClient.Init()
            srv.StopServer()
        End Try
    End Sub

    <Fact>
    Public Sub DirectorySyncAddsOnlyUsersTheServerLacks()
        UseLoopbackPorts()
        Dim srv As New main()
        srv.Start()
        Dim tag = Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim users = JsonConvert.SerializeObject({New ImportUser With {.LoginName = "dir" & tag, .DisplayName = "Dir " & tag, .GroupName = "Dept " & tag}})
        Try
            Assert.StartsWith("1 directory users added", WebAPIClient.AccessApi(WebApiType.UpdateActiveDirectory, COMPANY_ID, users, "sync", threadCall:=False))
            Assert.StartsWith("0 directory users added", WebAPIClient.AccessApi(WebApiType.UpdateActiveDirectory, COMPANY_ID, users, "sync", threadCall:=False))
            Dim u = New LSDb(Config.GetSQLitePath()).GetUserList(COMPANY_ID).Single(Function(x) x.LoginName = "dir" & tag)
            Assert.Equal("Dept " & tag, u.GroupName)
        Finally
            srv.StopServer()
        End Try
    End Sub

End Class
