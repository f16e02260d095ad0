Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Sends manager commands to the link server over TCP on the WebAPI port (option WebAPIPort) of
''' this machine. One connection per command: the command goes out as one line of JSON
''' (AccessApiArgs: Type, Arg1..Arg4) and the server's answer is the one line it sends back.
''' A command that cannot be delivered (server not running) is kept and sent again by
''' MissingSend; server status questions are not kept and just give Nothing.
''' </summary>
Public Class SocketClient
    Implements IClient

    Private Const TIMEOUT_MS As Integer = 10000
    Private _userName As String
    Private _password As String

    Public Sub Init(ByVal username As String, ByVal password As String) Implements IClient.Init
        _userName = username
        _password = password
    End Sub

    ''' <summary>
    ''' True when the server accepts a connection.
    ''' </summary>
    Public Function Connect() As Boolean Implements IClient.Connect
        Try
            Using client As New TcpClient()
                client.Connect("127.0.0.1", GetPort())
                Return True
            End Using
        Catch ex As Exception
            Return False
        End Try
    End Function

    Public Function Send(ByVal apiArgs As AccessApiArgs) As String Implements IClient.Send
        Try
            Using client As New TcpClient()
                client.ReceiveTimeout = TIMEOUT_MS
                client.SendTimeout = TIMEOUT_MS
                client.Connect("127.0.0.1", GetPort())
                Using stream As NetworkStream = client.GetStream()
                    Dim writer As New StreamWriter(stream, New UTF8Encoding(False)) With {.NewLine = vbLf}
                    writer.WriteLine(JsonConvert.SerializeObject(apiArgs))
                    writer.Flush()
                    Return New StreamReader(stream, Encoding.UTF8).ReadLine()
                End Using
            End Using
        Catch ex As Exception When TypeOf ex Is SocketException OrElse TypeOf ex Is IOException
            ' The server is not running (or dropped the connection): kept for MissingSend.
            KeepMissing(apiArgs)
        Catch ex As Exception
            Func.AppendFile("SocketClient.Send " & apiArgs.Type, ex)
        End Try
        Return Nothing
    End Function

    Public Function IsApiClient() As Boolean Implements IClient.IsApiClient
        Return False
    End Function

    ''' <summary>
    ''' Sends the commands that could not be delivered before, oldest first.
    ''' </summary>
    Public Sub MissingSend() Implements IClient.MissingSend
        SendMissing()
    End Sub

    ''' <summary>
    ''' Sends the kept commands through the current client (also used by ApiClient).
    ''' </summary>
    Friend Shared Sub SendMissing()
        Dim pending As List(Of AccessApiArgs)
        SyncLock GetType(WebAPIClient)
            If WebAPIClient._missingApiCallList Is Nothing OrElse WebAPIClient._missingApiCallList.Count = 0 Then Exit Sub
            pending = WebAPIClient._missingApiCallList
            WebAPIClient._missingApiCallList = New List(Of AccessApiArgs)
        End SyncLock
        For Each apiArgs As AccessApiArgs In pending
            WebAPIClient._iClient.Send(apiArgs)
        Next
    End Sub

    ''' <summary>
    ''' Status questions are asked again anyway and are not kept.
    ''' </summary>
    Friend Shared Sub KeepMissing(ByVal apiArgs As AccessApiArgs)
        If apiArgs Is Nothing OrElse apiArgs.Type = WebApiType.ServerStatus Then Exit Sub
        SyncLock GetType(WebAPIClient)
            If WebAPIClient._missingApiCallList Is Nothing Then WebAPIClient._missingApiCallList = New List(Of AccessApiArgs)
            WebAPIClient._missingApiCallList.Add(apiArgs)
        End SyncLock
    End Sub

    Friend Shared Function GetPort() As Integer
        Dim port As Integer
        If Not Integer.TryParse(ConfigOpt.GetOption("WebAPIPort", modCommon.WEB_API_SERVER_PORT), port) Then port = modCommon.WEB_API_SERVER_PORT
        Return port
    End Function

End Class
