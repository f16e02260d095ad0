Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Sends manager commands to the link server's web API at http://localhost:&lt;WebAPIPort&gt;/:
''' POST api/authenticate with AuthenticationMember (JSON) answers an AuthStatus with a token;
''' POST api/command with AccessApiArgs (JSON), the token in an "Authorization: Bearer" header,
''' answers the reply text. The token is asked for before the first command. Undelivered commands
''' are kept for MissingSend as with SocketClient.
''' </summary>
Public Class ApiClient
    Implements IClient

    Private Const TIMEOUT_MS As Integer = 10000
    Private _userName As String
    Private _password As String
    Private _token As String

    Public Sub Init(ByVal username As String, ByVal password As String) Implements IClient.Init
        _userName = username
        _password = password
        _token = Nothing
    End Sub

    Public Function Connect() As Boolean Implements IClient.Connect
        Try
            Dim reply As String = Post("api/authenticate", JsonConvert.SerializeObject(New AuthenticationMember With {.UserName = _userName, .Password = _password}))
            Dim status As AuthStatus = JsonConvert.DeserializeObject(Of AuthStatus)(reply)
            If status IsNot Nothing AndAlso status.Successeded Then
                _token = status.Token
                Return True
            End If
        Catch ex As Exception
            Func.AppendFile("ApiClient.Connect", ex)
        End Try
        Return False
    End Function

    Public Function Send(ByVal apiArgs As AccessApiArgs) As String Implements IClient.Send
        Try
            If String.IsNullOrEmpty(_token) Then Connect()
            Return Post("api/command", JsonConvert.SerializeObject(apiArgs))
        Catch ex As WebException When ex.Response Is Nothing OrElse CType(ex.Response, HttpWebResponse).StatusCode = HttpStatusCode.Unauthorized
            ' The web API is not running, or no longer knows the token (it restarted): kept for
            ' MissingSend, which asks for a new token first.
            _token = Nothing
            SocketClient.KeepMissing(apiArgs)
        Catch ex As Exception
            Func.AppendFile("ApiClient.Send " & apiArgs.Type, ex)
        End Try
        Return Nothing
    End Function

    Public Function IsApiClient() As Boolean Implements IClient.IsApiClient
        Return True
    End Function

    Public Sub MissingSend() Implements IClient.MissingSend
        SocketClient.SendMissing()
    End Sub

    Private Function Post(ByVal path As String, ByVal json As String) As String
        Dim request As HttpWebRequest = CType(WebRequest.Create(String.Format("http://localhost:{0}/{1}", SocketClient.GetPort(), path)), HttpWebRequest)
        request.Method = "POST"
        request.ContentType = "application/json"
        request.Timeout = TIMEOUT_MS
        If Not String.IsNullOrEmpty(_token) Then request.Headers(HttpRequestHeader.Authorization) = "Bearer " & _token
        Dim body As Byte() = Encoding.UTF8.GetBytes(json)
        request.ContentLength = body.Length
        Using stream As Stream = request.GetRequestStream()
            stream.Write(body, 0, body.Length)
        End Using
        Using response As WebResponse = request.GetResponse()
            Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                Return reader.ReadToEnd()
            End Using
        End Using
    End Function

End Class
