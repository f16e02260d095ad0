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
        Dim tag = Unique("")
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
    Public Sub StartListensOnEveryAddressReturnsPromptlyAndStopServerClosesTheListeners()
        UseLoopbackPorts()
        ' The address chat clients use; the manager's commands still come to 127.0.0.1.
        ConfigOpt.SetOption("ContactServer", "127.0.0.4:" & _contactPort)
        ConfigOpt.Store()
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
        Assert.Contains(" networks, restriction ", WebAPIClient.AccessApi(WebApiType.Networks, COMPANY_ID, threadCall:=False))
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

    Private Function LogsIn(ByVal login As String) As Boolean
        Dim c As New StandInClient(login)
        LogsIn = c.Connect("127.0.0.1", _clientPort)
        c.Close()
    End Function

    <Fact>
    Public Sub NetworkSwitchLetsClientsInOnlyFromAuthorizedNetworksOrAsOtherNetworksAllows()
        UseLoopbackPorts()
        Dim db As New LSDb(Config.GetSQLitePath())
        Dim login = Unique("net")
        Dim id = db.AddUser(COMPANY_ID, New User With {.LoginName = login, .DisplayName = login, .Role = "U", .Active = True})
        Dim other = db.GetIPRangeList(COMPANY_ID).Single(Function(r) r.Type = "O")
        Dim lan As New IPRange With {.CompanyID = COMPANY_ID, .Name = login, .Value = "10.0.0.1; 127.0.0.2 - 127.0.0.9", .Type = "R", .NetworkID = 2}
        lan.IPRangeID = db.AddIPRange(lan)
        other.UserType = "U"
        db.AddIPRange(other)
        ConfigOpt.SetOption("IPRange", True) : ConfigOpt.Store()
        Dim srv As New main()
        srv.Start()
        Dim notice = Sub() WebAPIClient.AccessApi(WebApiType.Networks, COMPANY_ID, threadCall:=False)
        Try
            Assert.False(LogsIn(login))
            db.AddIPRangeUser(other.IPRangeID, New Long() {id})
            notice()
            Assert.True(LogsIn(login))
            db.AddIPRangeUser(other.IPRangeID, Nothing)
            lan.Value = "10.0.0.1; 127.0.0.1 - 127.0.0.9"
            db.AddIPRange(lan)
            notice()
            Assert.True(LogsIn(login))
            db.DeleteIPRange(lan.IPRangeID)
            notice()
            Assert.False(LogsIn(login))
            ConfigOpt.SetOption("IPRange", False) : ConfigOpt.Store()
            notice()
            Assert.True(LogsIn(login))
        Finally
            srv.StopServer()
            other.UserType = "A"
            db.AddIPRange(other)
            db.DeleteIPRange(lan.IPRangeID)
            ConfigOpt.SetOption("IPRange", True) : ConfigOpt.Store()
        End Try
    End Sub

    <Fact>
    Public Sub ClientLoginAndLogoutGoToTheDailyStatusFileTheManagerReads()
        UseLoopbackPorts()
        Dim db As New LSDb(Config.GetSQLitePath())
        Dim login = Unique("st")
        Dim id = db.AddUser(COMPANY_ID, New User With {.LoginName = login, .DisplayName = "St, " & login, .Role = "U", .Active = True})
        Dim file = IO.Path.Combine(LSDb.StatusFolder(), Date.Today.ToString("yyyyMMdd") & ".csv")
        ' Read as the manager reads it, sharing the file with the server's appends.
        Dim lines = Function() If(IO.File.Exists(file), New OM.FileReader.ReverseLineReader(file).Reverse().Where(Function(l) l.StartsWith(id & ",")).ToArray(), {})
        Dim srv As New main()
        srv.Start()
        Try
            Assert.True(LogsIn(login))
            WaitFor(Function() lines().Length = 2, "Online and Offline lines")
            Dim other = db.GetIPRangeList(COMPANY_ID).Single(Function(r) r.Type = "O").Name
            Assert.Equal({"Online", "Offline"}, lines().Select(Function(l) l.Split(","c)(3)).ToArray())
            Assert.All(lines(), Sub(l) Assert.Matches("^" & id & ",[-0-9: ]+,St&#44; " & login & ",\w+," & System.Text.RegularExpressions.Regex.Escape(other) & ",,0$", l))
            db.UpdateLastLoggedInFromFile()
            Assert.Equal(Date.Today, db.GetUserList(COMPANY_ID).Single(Function(u) u.UserID = id).LastLoggedIn.Date)
        Finally
            srv.StopServer()
        End Try
    End Sub

End Class
