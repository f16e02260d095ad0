' Stands in for a chat client of the link server (the chat clients are another program). It logs
' in on the server's client port (option "ApplicationPort", 14121) as a user: Chr(30) & login &
' "^USR"; the server answers Chr(31) & display name & "^" & role. When the server asks for its
' vCard (<iq type="get"><vCard /></iq>, the manager's "Online Users' Information"), it answers with
' this machine's real details.
' Run: mono ChatClient.exe login [host] [port]   (host 127.0.0.1 and port 14121 by default)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Security
Imports System.Text
Imports System.Threading
Imports BELREDOR.OMLS.OMClientSockets
Imports BELREDOR.OMSockets
Imports OM.Packet.protocol
Imports OM.Packet.protocol.iq

Namespace ChatClient
    Public Class StandInClient
        Private ReadOnly _login As String
        Private ReadOnly _socket As New XmppClientSocket()
        Private ReadOnly _answered As New ManualResetEvent(False)
        Private ReadOnly _closed As New ManualResetEvent(False)
        Private _displayName As String
        Private _role As String

        Public Shared Sub Main(ByVal args As String())
            If args.Length = 0 Then
                Console.WriteLine("mono ChatClient.exe login [host] [port]")
                Exit Sub
            End If
            Dim c As New StandInClient(args(0))
            If Not c.Connect(If(args.Length > 1, args(1), "127.0.0.1"), If(args.Length > 2, CInt(args(2)), 14121)) Then
                Console.WriteLine("The server refused the login or could not be reached.")
                Exit Sub
            End If
            Console.WriteLine("Logged in as {0} (role {1}); Ctrl+C ends.", c._displayName, c._role)
            c._closed.WaitOne()
            Console.WriteLine("The server closed the connection.")
        End Sub

        Public Sub New(ByVal login As String)
            _login = login
            AddHandler _socket.Connected, Sub(s) _socket.Send(Encoding.UTF8.GetBytes(ChrW(30) & _login & "^USR"))
            AddHandler _socket.ErrorConnection, Sub(s, e) _answered.Set()
            AddHandler _socket.Received_Anonymous, AddressOf OnReply
            AddHandler _socket.StreamElement, AddressOf OnElement
            AddHandler _socket.Disconnected, Sub(s, e)
                                                 _answered.Set()
                                                 _closed.Set()
                                             End Sub
        End Sub

        ''' <summary>True once the server has let the user in (waits up to 10 seconds).</summary>
        Public Function Connect(ByVal host As String, ByVal port As Integer) As Boolean
            _socket.Connect(host, port, Nothing)
            Return _answered.WaitOne(10000) AndAlso _displayName IsNot Nothing
        End Function

        Public Sub Close()
            _socket.Close()
        End Sub

        Private Sub OnReply(ByVal s As OMConnection, ByVal b As Byte())
            Dim reply As String = Encoding.UTF8.GetString(b)
            If reply.StartsWith(ChrW(31)) AndAlso reply.Contains("^") Then
                _displayName = reply.Substring(1, reply.LastIndexOf("^"c) - 1)
                _role = reply.Substring(reply.LastIndexOf("^"c) + 1)
                _socket.StartPushStream()
            Else
                _socket.Close()
            End If
            _answered.Set()
        End Sub

        Private Sub OnElement(ByVal sender As OMConnection, ByVal e As Node)
            Dim iq As VcardIq = TryCast(e, VcardIq)
            If iq Is Nothing OrElse iq.GetAttribute("type") <> "get" Then Exit Sub
            Dim sb As New StringBuilder()
            sb.AppendFormat("<iq type=""result"" id=""{0}""><vCard>", SecurityElement.Escape(iq.GetAttribute("id")))
            For Each kv As KeyValuePair(Of String, String) In Details()
                sb.AppendFormat("<{0}>{1}</{0}>", kv.Key, SecurityElement.Escape(kv.Value))
            Next
            _socket.Send(Encoding.UTF8.GetBytes(sb.Append("</vCard></iq>").ToString()))
        End Sub

        ''' <summary>This machine's details, under the vCard names the manager reads.</summary>
        Private Function Details() As Dictionary(Of String, String)
            Dim ram As Double = Val(FileValue("/proc/meminfo", "MemTotal", ":"c)) / 1024 / 1024
            Dim os As String = FileValue("/etc/os-release", "PRETTY_NAME", "="c)
            Return New Dictionary(Of String, String) From {
                {"NICKNAME", _displayName}, {"ROLE", _role}, {"USERNAME", Environment.UserName},
                {"HOSTNAME", Dns.GetHostName()}, {"HOSTIP", HostIP()},
                {"OS", If(os.Length > 0, os, Environment.OSVersion.VersionString)},
                {"RAM", If(ram > 0, ram.ToString("0.0") & " GB", "")},
                {"PROCESSOR", FileValue("/proc/cpuinfo", "model name", ":"c)},
                {"OSBIT", If(Environment.Is64BitOperatingSystem, "64-bit", "32-bit")},
                {"SYSTEMDRIVE", Path.GetPathRoot(Path.GetTempPath())},
                {"RUNNINGPROCESS", CStr(Process.GetProcesses().Length)},
                {"VERSION", GetType(StandInClient).Assembly.GetName().Version.ToString()}}
        End Function

        Private Shared Function HostIP() As String
            Dim ip As IPAddress = Dns.GetHostAddresses(Dns.GetHostName()).FirstOrDefault(Function(a) a.AddressFamily = AddressFamily.InterNetwork AndAlso Not IPAddress.IsLoopback(a))
            Return If(ip Is Nothing, IPAddress.Loopback.ToString(), ip.ToString())
        End Function

        ''' <summary>The value after the separator on the first line of the file that names the key; "" when none.</summary>
        Private Shared Function FileValue(ByVal file As String, ByVal key As String, ByVal separator As Char) As String
            If Not IO.File.Exists(file) Then Return String.Empty
            For Each line As String In IO.File.ReadLines(file)
                Dim i As Integer = line.IndexOf(separator)
                If i > 0 AndAlso line.Substring(0, i).Trim() = key Then Return line.Substring(i + 1).Trim().Trim(""""c)
            Next
            Return String.Empty
        End Function
    End Class
End Namespace
