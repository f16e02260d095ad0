Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Threading
Imports BELREDOR.OMSockets
Imports Newtonsoft.Json
Imports OM.OMLSDB
Imports OM.OMLSDB.DTO
Imports OM.Packet.protocol
Imports OM.Packet.protocol.client
Imports OM.Packet.protocol.iq

''' <summary>
''' The link server that the service runs: started by LinkServerService.OnStart, stopped by OnStop
''' and reset on shutdown. It reads the manager's options (QuadaLio.ConfigOpt) and database (LSDb)
''' in its folder, holds the users and networks it serves, and listens on every address:
''' - contact server (option "ContactServer" host:port, port 14130): a server manager logs in with
'''   Chr(30) &amp; "^MGR", gets Chr(31) &amp; host &amp; "^MGR", then an XML element stream: the server
'''   status (message cmd 254, smtype "serverstatus") and the chat clients' vCards;
''' - client port (option "ApplicationPort", 14121): a chat client logs in with Chr(30) &amp; login
'''   &amp; "^USR", gets Chr(31) &amp; display name &amp; "^" &amp; role, and answers the vCard question;
''' - Web API (option "WebAPIPort", 14125): one JSON line (AccessApiArgs) in and one reply line out,
'''   from this machine only; or HTTP: POST /api/authenticate, POST /api/command (Bearer token).
''' It lets chat clients in (as active users, from the networks the Networks page allows when its
''' switch, option "IPRange", is on), writes their Online and Offline lines to the daily status
''' files, tells the managers its status and asks the clients for their details. Every command
''' (notice) is logged and answered; those that change nothing it holds are left to the messaging
''' server it stands in for: message relay and chat logs, device details, client updates and
''' screenshots, the web admin and browser client on the web port.
''' </summary>
Public Class main

    Private ReadOnly _lock As New Object()
    Private ReadOnly _managers As New List(Of ServerConnection)
    Private ReadOnly _clients As New List(Of ServerConnection)
    Private ReadOnly _tokens As New HashSet(Of String)
    Private _contactListener, _clientListener, _apiListener As TcpListener
    Private _clientPort As Integer
    Private _db As LSDb
    Private _companyID As Integer
    Private _users As User() = {}
    Private _networks As IPRange() = {}
    Private _webSslError As String = String.Empty
    Private _apiSslError As String = String.Empty

    ''' <summary>
    ''' Loads what the server serves and opens the listeners; the connections run on their own
    ''' threads, so this returns at once. A port that cannot be opened is logged.
    ''' </summary>
    Public Sub Start()
        Log("main.Start")
        Try
            OpenDatabase()
            _companyID = _db.GetFirstCompanyID()
            For Each type As String In {"updateuser", "networks"}
                Reload(type)
            Next
            LoadCertificates()
            Dim contact As String = QuadaLio.ConfigOpt.GetOption("ContactServer", "")
            _contactListener = Listen(PortOf(If(contact.Contains(":"), contact.Split(":"c)(1), ""), 14130), AddressOf AcceptManager)
            _clientPort = PortOf(QuadaLio.ConfigOpt.GetOption("ApplicationPort", ""), 14121)
            _clientListener = Listen(_clientPort, AddressOf AcceptClient)
            _apiListener = Listen(PortOf(QuadaLio.ConfigOpt.GetOption("WebAPIPort", ""), 14125), AddressOf AcceptApi)
        Catch ex As Exception
            Log("main.Start: " & ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Tells the managers the server stops, then closes the listeners and every connection.
    ''' </summary>
    Public Sub StopServer()
        Log("main.StopServer")
        Try
            PushStatus("Stopped")
            For Each l As TcpListener In {_contactListener, _clientListener, _apiListener}
                If l IsNot Nothing Then l.Stop()
            Next
            For Each c As ServerConnection In Snapshot(_managers).Concat(Snapshot(_clients))
                c.Close()
            Next
            SyncLock _lock
                _tokens.Clear()
            End SyncLock
        Catch ex As Exception
            Log("main.StopServer: " & ex.ToString())
        End Try
    End Sub

    Public Sub Reset()
        StopServer()
    End Sub

    Private Shared ReadOnly _logLock As New Object()

    ''' <summary>
    ''' LinkServerService.AppendFile drops a line written while another thread has the log open,
    ''' so the server's threads write one at a time.
    ''' </summary>
    Private Shared Sub Log(ByVal s As String)
        SyncLock _logLock
            LinkServerService.AppendFile(s)
        End SyncLock
    End Sub

#Region "Options, database, certificates"

    Private Shared Function PortOf(ByVal text As String, ByVal defaultPort As Integer) As Integer
        Dim port As Integer
        If Integer.TryParse(text, port) AndAlso port > 0 Then Return port
        Return defaultPort
    End Function

    ''' <summary>The database the manager uses (option "DatabaseType", as modCommon.OpenDBConnection reads it).</summary>
    Private Sub OpenDatabase()
        Dim opt As Func(Of String, String) = Function(name) QuadaLio.ConfigOpt.GetOption(name, "")
        Dim d As New OM.OMLSDB.Provider.InstallService
        Select Case QuadaLio.ConfigOpt.GetOption("DatabaseType", "D")
            Case "D"
                d.Initialize(OM.OMLSDB.Provider.ProviderEnum.SQLite)
                _db = New LSDb(Config.GetSQLitePath)
            Case "C"
                d.Initialize(OM.OMLSDB.Provider.ProviderEnum.SQLiteWithCE)
                _db = New LSDb(Config.GetSqlCePath)
            Case "M"
                d.Initialize(OM.OMLSDB.Provider.ProviderEnum.MySQL)
                Dim arr As String() = opt("MySQLConnection").Split(":"c)
                _db = New LSDb(arr(0), If(arr.Length > 1, arr(1), ""), opt("MySQLDatabase"), opt("MySQLUsername"), QuadaLio.modSettingEnc.DecryptStr(opt("MySQLPassw"), "OM"))
            Case Else
                d.Initialize(OM.OMLSDB.Provider.ProviderEnum.SQLServer)
                _db = New LSDb(opt("SQLConnection"), opt("Database"), opt("Username"), QuadaLio.modSettingEnc.DecryptStr(opt("Passw"), "OM"))
        End Select
    End Sub

    ''' <summary>
    ''' Reloads what a notice of this type changed; returns what was loaded (for the log), or
    ''' Nothing for a notice that changes nothing the server holds.
    ''' </summary>
    Private Function Reload(ByVal type As String) As String
        Select Case type
            Case "updateuser", "deleteuser", "updatead"
                _users = _db.GetUserList(_companyID)
                ' Clients of deleted or deactivated users are disconnected.
                For Each c As ServerConnection In Snapshot(_clients)
                    If Not _users.Any(Function(u) u.Active AndAlso u.UserID = c.User.UserID) Then c.Close()
                Next
                Return _users.Length & " users"
            Case "networks"
                QuadaLio.ConfigOpt.Reload()
                _networks = _db.GetIPRangeListWithUsers(_companyID)
                Return String.Format("{0} networks, restriction {1}", _networks.Length, Restricted())
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Loads the web server's certificate (settings "US" on, thumbprint "ST") and the Web API's
    ''' (big type "APISSLCertificate"); what goes wrong is kept for the status.
    ''' </summary>
    Private Sub LoadCertificates()
        Dim us As Settings = _db.GetSettings(_companyID, "US")
        Dim st As Settings = _db.GetSettings(_companyID, "ST")
        Dim api As Settings = _db.GetSettingsByBigType(_companyID, "APISSLCertificate")
        _webSslError = If(us IsNot Nothing AndAlso String.Equals(us.Value, "True", StringComparison.OrdinalIgnoreCase), CertificateError(If(st Is Nothing, "", st.Value)), "")
        _apiSslError = CertificateError(If(api Is Nothing, "", api.Value))
        If _webSslError.Length > 0 Then Log("SSL error (web): " & _webSslError)
        If _apiSslError.Length > 0 Then Log("SSL error (Web API): " & _apiSslError)
    End Sub

    ''' <summary>
    ''' Empty when the certificate loads (or none is set). A thumbprint names a certificate with its
    ''' private key in the machine's store; " " is the built-in one, the custom certificate file of
    ''' the Configuration page (option "Certificate" C).
    ''' </summary>
    Private Shared Function CertificateError(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then Return String.Empty
        Try
            If value.Trim().Length = 0 Then
                If QuadaLio.ConfigOpt.GetOption("Certificate", "D") <> "C" Then Return "The built-in certificate is not installed on this server."
                Using New X509Certificate2(QuadaLio.ConfigOpt.GetOption("CustomCertificate", ""), QuadaLio.modSettingEnc.DecryptStr(QuadaLio.ConfigOpt.GetOption("CustomCertificatePassw", ""), "OM"))
                End Using
                Return String.Empty
            End If
            Dim store As New X509Store(StoreName.My, StoreLocation.LocalMachine)
            store.Open(OpenFlags.ReadOnly)
            Try
                Dim found As X509Certificate2Collection = store.Certificates.Find(X509FindType.FindByThumbprint, value, False)
                If found.Count = 0 Then Return String.Format("The certificate {0} was not found in the machine's certificate store.", value)
                If Not found(0).HasPrivateKey Then Return String.Format("The certificate {0} has no private key.", value)
            Finally
                store.Close()
            End Try
        Catch ex As Exception
            Return ex.Message
        End Try
        Return String.Empty
    End Function

#End Region

#Region "Listeners and connections"

    Private Function Listen(ByVal port As Integer, ByVal accept As Action(Of Socket)) As TcpListener
        Try
            Dim l As New TcpListener(IPAddress.Any, port)
            l.Start()
            Dim t As New Thread(Sub() AcceptLoop(l, accept)) With {.IsBackground = True, .Name = "main listener " & port}
            t.Start()
            Log("main: listening on port " & port)
            Return l
        Catch ex As Exception
            Log(String.Format("main: port {0}: {1}", port, ex.Message))
            Return Nothing
        End Try
    End Function

    Private Shared Sub AcceptLoop(ByVal l As TcpListener, ByVal accept As Action(Of Socket))
        Try
            Do
                accept(l.AcceptSocket())
            Loop
        Catch ex As Exception
            ' Stop ends the wait for the next connection with an exception.
        End Try
    End Sub

    Private Sub AcceptManager(ByVal s As Socket)
        Accept(s, "^MGR", _managers)
    End Sub

    Private Sub AcceptClient(ByVal s As Socket)
        Accept(s, "^USR", _clients)
    End Sub

    Private Sub Accept(ByVal s As Socket, ByVal kind As String, ByVal list As List(Of ServerConnection))
        Dim c As New ServerConnection With {.Network = NetworkOf(CType(s.RemoteEndPoint, IPEndPoint).Address)}
        AddHandler c.Received, Sub(conn As OMConnection, b As Byte()) Login(c, Encoding.UTF8.GetString(b), kind, list)
        AddHandler c.StreamElement, AddressOf OnElement
        AddHandler c.Disconnected, Sub(conn As OMConnection, e As EventArgs)
                                       Dim removed As Boolean
                                       SyncLock _lock
                                           removed = list.Remove(c)
                                       End SyncLock
                                       If removed AndAlso c.User IsNot Nothing Then WriteStatus(c, "Offline")
                                   End Sub
        c.Start(s)
    End Sub

    ''' <summary>
    ''' The first data of a connection is its greeting. A manager is always let in; a chat client
    ''' only as an active user, and while the network switch is on only from an authorized network
    ''' or as a user "Other Networks" allows. Anything else is logged and the connection closed.
    ''' </summary>
    Private Sub Login(ByVal c As ServerConnection, ByVal greeting As String, ByVal kind As String, ByVal list As List(Of ServerConnection))
        Dim reply As String = Nothing
        If greeting.StartsWith(ChrW(30)) AndAlso greeting.EndsWith(kind) Then
            Dim login As String = greeting.Substring(1, greeting.Length - 1 - kind.Length)
            If kind = "^MGR" Then
                reply = Dns.GetHostName() & kind
            Else
                c.User = _users.FirstOrDefault(Function(u) u.Active AndAlso String.Equals(u.LoginName, login, StringComparison.OrdinalIgnoreCase))
                Dim n As IPRange = c.Network
                If c.User IsNot Nothing AndAlso Restricted() AndAlso (n Is Nothing OrElse
                        (n.Type = "O" AndAlso n.UserType = "U" AndAlso Not n.IPRangeUserList.Any(Function(u) u.UserID = c.User.UserID))) Then c.User = Nothing
                If c.User IsNot Nothing Then reply = c.User.DisplayName & "^" & If(c.User.Role = "A" OrElse c.User.Role = "M", c.User.Role, "U")
            End If
        End If
        If reply Is Nothing Then
            Log("login refused: " & greeting.Replace(ChrW(30), ""))
            c.Close()
            Exit Sub
        End If
        c.Send(Encoding.UTF8.GetBytes(ChrW(31) & reply))
        c.StartPushStream()
        SyncLock _lock
            list.Add(c)
        End SyncLock
        If c.User IsNot Nothing Then WriteStatus(c, "Online")
        Log("login: " & greeting.Replace(ChrW(30), ""))
    End Sub

    ''' <summary>The network switch of the Networks page (option "IPRange", on unless stored off).</summary>
    Private Shared Function Restricted() As Boolean
        Return String.Equals(QuadaLio.ConfigOpt.GetOption("IPRange", "True"), "True", StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    ''' The first authorized network (Type "R") whose entries hold the address: an address, a range
    ''' "from - to" or an IPv6 address, separated by ";". Else "Other Networks" (Type "O").
    ''' </summary>
    Private Function NetworkOf(ByVal address As IPAddress) As IPRange
        Dim a As Byte() = address.GetAddressBytes()
        For Each n As IPRange In _networks.Where(Function(x) x.Type = "R")
            For Each entry As String In If(n.Value, "").Split(";"c)
                Dim ends As String() = entry.Split("-"c)
                Dim first, last As IPAddress
                If IPAddress.TryParse(ends(0).Trim(), first) AndAlso IPAddress.TryParse(ends(ends.Length - 1).Trim(), last) AndAlso
                        CompareBytes(a, first.GetAddressBytes()) >= 0 AndAlso CompareBytes(a, last.GetAddressBytes()) <= 0 Then Return n
            Next
        Next
        Return _networks.FirstOrDefault(Function(x) x.Type = "O")
    End Function

    ''' <summary>Compares two addresses byte by byte; one of another family never falls in a range.</summary>
    Private Shared Function CompareBytes(ByVal x As Byte(), ByVal y As Byte()) As Integer
        If x.Length <> y.Length Then Return Integer.MinValue
        For i As Integer = 0 To x.Length - 1
            If x(i) <> y(i) Then Return x(i).CompareTo(y(i))
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Appends a chat client's status line to today's file in LSDb.StatusFolder, in the layout the
    ''' manager reads: UserID,StatusDate,DisplayName,Status,Network,DeviceID,IsMobile.
    ''' </summary>
    Private Sub WriteStatus(ByVal c As ServerConnection, ByVal status As String)
        Try
            Dim fields As String() = {CStr(c.User.UserID), Now.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture), c.User.DisplayName, status, If(c.Network Is Nothing, "", c.Network.Name), "", "0"}
            Dim line As String = String.Join(",", fields.Select(Function(f) If(f, "").Replace("&", "&#38;").Replace(",", "&#44;")).ToArray()) & vbCrLf
            Dim folder As String = LSDb.StatusFolder()
            SyncLock _lock
                Directory.CreateDirectory(folder)
                File.AppendAllText(Path.Combine(folder, Now.ToString("yyyyMMdd") & ".csv"), line)
            End SyncLock
        Catch ex As Exception
            Log("main.WriteStatus: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A chat client's vCard answer goes on to every manager; a manager's keep-alive needs no answer.
    ''' </summary>
    Private Sub OnElement(ByVal sender As OMConnection, ByVal e As Node)
        Dim viq As VcardIq = TryCast(e, VcardIq)
        If viq IsNot Nothing AndAlso CType(sender, ServerConnection).User IsNot Nothing AndAlso viq.GetAttribute("type") = "result" Then
            Push(viq)
        End If
    End Sub

    Private Function Snapshot(ByVal list As List(Of ServerConnection)) As ServerConnection()
        SyncLock _lock
            Return list.ToArray()
        End SyncLock
    End Function

    Private Sub Push(ByVal el As Element)
        Dim b As Byte() = Encoding.UTF8.GetBytes(el.ToString())
        For Each m As ServerConnection In Snapshot(_managers)
            m.Send(b)
        Next
    End Sub

    ''' <summary>
    ''' Body: status &lt;D&gt; chat clients online &lt;D&gt; web SSL error &lt;D&gt; Web API SSL error (line breaks as "\r\n").
    ''' </summary>
    Private Sub PushStatus(ByVal status As String)
        Dim m As New Message()
        m.Type = MessageType.info
        m.SetAttribute("cmd", 254)
        m.SetAttribute("smtype", "serverstatus")
        m.Body = String.Join("<D>", status, Snapshot(_clients).Length, _webSslError.Replace(vbCrLf, "\r\n"), _apiSslError.Replace(vbCrLf, "\r\n"))
        Push(m)
    End Sub

#End Region

#Region "Commands"

    ''' <summary>
    ''' Acts on a command of the manager and logs it; returns the reply (one line).
    ''' </summary>
    Friend Function Execute(ByVal a As QuadaLio.AccessApiArgs) As String
        Dim result As String = Nothing
        Try
            ' Arg1 is the manager's company, except for the remote-server commands (a plugin ID).
            Dim company As Integer
            If Not a.Type.Contains("remoteserver") AndAlso Integer.TryParse(a.Arg1, company) Then _companyID = company
            Select Case a.Type
                Case "serverstatus"
                    PushStatus("Running")
                    result = String.Format("{0}:{1}", Dns.GetHostName(), _clientPort)
                Case "userinfo"
                    Dim clients As ServerConnection() = Snapshot(_clients)
                    Dim ask As Byte() = Encoding.UTF8.GetBytes("<iq type=""get"" id=""userinfo""><vCard /></iq>")
                    For Each c As ServerConnection In clients
                        c.Send(ask)
                    Next
                    result = clients.Length & " clients asked"
                Case "restartwebapi", "restartwebapionly"
                    QuadaLio.ConfigOpt.Reload()
                    LoadCertificates()
                    ' The listener is opened again only when the port changed.
                    Dim port As Integer = PortOf(QuadaLio.ConfigOpt.GetOption("WebAPIPort", ""), 14125)
                    If _apiListener Is Nothing OrElse CType(_apiListener.LocalEndpoint, IPEndPoint).Port <> port Then
                        If _apiListener IsNot Nothing Then _apiListener.Stop()
                        _apiListener = Listen(port, AddressOf AcceptApi)
                    End If
                    PushStatus("Running")
                    result = "Web API restarted" & If(_apiSslError.Length > 0, ", SSL error: " & _apiSslError, "")
                Case Else
                    result = Reload(a.Type)
            End Select
        Catch ex As Exception
            result = "Err: " & ex.Message
        End Try
        Log(String.Format("notice {0} ({1}|{2}|{3}): {4}", a.Type, a.Arg1, Left(a.Arg2, 100), a.Arg3, If(result, "logged")))
        Return If(result, "OK").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function

    Private Sub AcceptApi(ByVal s As Socket)
        Dim t As New Thread(Sub() HandleApi(s)) With {.IsBackground = True, .Name = "main Web API request"}
        t.Start()
    End Sub

    ''' <summary>
    ''' One request per connection: an HTTP request, or one JSON command line from this machine.
    ''' </summary>
    Private Sub HandleApi(ByVal s As Socket)
        Try
            Dim remote As IPAddress = CType(s.RemoteEndPoint, IPEndPoint).Address
            Using stream As New NetworkStream(s, True)
                stream.ReadTimeout = 10000
                Dim line As String = ReadLine(stream)
                If line.StartsWith("POST ") OrElse line.StartsWith("GET ") Then
                    HandleHttp(stream, line, remote)
                ElseIf IPAddress.IsLoopback(remote) Then
                    Write(stream, Execute(JsonConvert.DeserializeObject(Of QuadaLio.AccessApiArgs)(line)) & vbLf)
                End If
            End Using
        Catch ex As Exception
            Log("main.HandleApi: " & ex.Message)
        End Try
    End Sub

    Private Sub HandleHttp(ByVal stream As Stream, ByVal requestLine As String, ByVal remote As IPAddress)
        Dim headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim h As String = ReadLine(stream)
        While h.Length > 0
            If h.IndexOf(":"c) > 0 Then headers(h.Substring(0, h.IndexOf(":"c)).Trim()) = h.Substring(h.IndexOf(":"c) + 1).Trim()
            h = ReadLine(stream)
        End While
        Dim value As String = Nothing
        If headers.TryGetValue("Expect", value) AndAlso value.StartsWith("100") Then Write(stream, "HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
        Dim body(If(headers.TryGetValue("Content-Length", value), CInt(value), 0) - 1) As Byte
        Dim n As Integer
        While n < body.Length
            Dim r As Integer = stream.Read(body, n, body.Length - n)
            If r <= 0 Then Exit While
            n += r
        End While
        Dim json As String = Encoding.UTF8.GetString(body, 0, n)
        Dim status As String = "200 OK"
        Dim reply As String = String.Empty
        Select Case requestLine.Split(" "c)(1)
            Case "/api/authenticate"
                reply = JsonConvert.SerializeObject(Authenticate(JsonConvert.DeserializeObject(Of QuadaLio.AuthenticationMember)(json), remote))
            Case "/api/command"
                Dim known As Boolean
                If headers.TryGetValue("Authorization", value) AndAlso value.StartsWith("Bearer ") Then
                    SyncLock _lock
                        known = _tokens.Contains(value.Substring(7))
                    End SyncLock
                End If
                If known Then reply = Execute(JsonConvert.DeserializeObject(Of QuadaLio.AccessApiArgs)(json)) Else status = "401 Unauthorized"
            Case Else
                status = "404 Not Found"
        End Select
        Dim b As Byte() = Encoding.UTF8.GetBytes(reply)
        Write(stream, String.Format("HTTP/1.1 {0}{1}Content-Type: application/json; charset=utf-8{1}Content-Length: {2}{1}Connection: close{1}{1}", status, vbCrLf, b.Length))
        stream.Write(b, 0, b.Length)
    End Sub

    ''' <summary>
    ''' A token for the manager on this machine (no user name) or for an API key (its name and key).
    ''' </summary>
    Private Function Authenticate(ByVal m As QuadaLio.AuthenticationMember, ByVal remote As IPAddress) As QuadaLio.AuthStatus
        Dim ok As Boolean
        If String.IsNullOrEmpty(m.UserName) Then
            ok = IPAddress.IsLoopback(remote)
        Else
            ok = _db.GetAPIList(_companyID).Any(Function(k) k.Name = m.UserName AndAlso k.Apikey = m.Password)
        End If
        Dim status As New QuadaLio.AuthStatus With {.Successeded = ok}
        If ok Then
            status.Token = Guid.NewGuid().ToString("N")
            SyncLock _lock
                _tokens.Add(status.Token)
            End SyncLock
        End If
        Log(String.Format("authenticate {0} from {1}: {2}", If(m.UserName, "(manager)"), remote, ok))
        Return status
    End Function

    Private Shared Function ReadLine(ByVal stream As Stream) As String
        Dim b As New List(Of Byte)
        Dim c As Integer = stream.ReadByte()
        While c >= 0 AndAlso c <> 10
            If c <> 13 Then b.Add(CByte(c))
            c = stream.ReadByte()
        End While
        Return Encoding.UTF8.GetString(b.ToArray())
    End Function

    Private Shared Sub Write(ByVal stream As Stream, ByVal text As String)
        Dim b As Byte() = Encoding.UTF8.GetBytes(text)
        stream.Write(b, 0, b.Length)
    End Sub

#End Region

End Class
