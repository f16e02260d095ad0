Imports System.Net
Imports System.Net.Sockets
Imports BELREDOR.OMSockets
Imports OM.OMSockets

Namespace BELREDOR.OMLS.OMClientSockets

    ''' <summary>
    ''' Client socket to the contact server. Connect is asynchronous: it ends in Connected or in
    ''' ErrorConnection (whose e is the SocketAsyncEventArgs with the SocketError). Until the
    ''' element stream is started, each received block is raised as Received_Anonymous (the
    ''' server's reply to the greeting; its first character is the flag, e.g. Chr(31) for a
    ''' successful login).
    ''' </summary>
    Public Class XmppClientSocket
        Inherits XmppConnection

        Public Event Connected(ByVal s As Object)
        Public Event Received_Anonymous(ByVal s As OMConnection, ByVal b As Byte())
        Public Event ErrorConnection(ByVal s As Object, ByVal e As EventArgs)

        Private _connectSocket As Socket

        ''' <summary>
        ''' Starts connecting to host:port and returns at once. state is kept as the UserToken of
        ''' the event args.
        ''' </summary>
        Public Sub Connect(ByVal host As String, ByVal port As Integer, ByVal state As Object)
            _connectSocket = New Socket(SocketType.Stream, ProtocolType.Tcp)
            Dim e As New SocketAsyncEventArgs()
            e.RemoteEndPoint = New DnsEndPoint(host, port)
            e.UserToken = state
            AddHandler e.Completed, AddressOf ConnectCompleted
            ' False means it finished synchronously and Completed will not be raised.
            If Not _connectSocket.ConnectAsync(e) Then
                ConnectCompleted(_connectSocket, e)
            End If
        End Sub

        Private Sub ConnectCompleted(ByVal sender As Object, ByVal e As SocketAsyncEventArgs)
            If e.SocketError = SocketError.Success Then
                StartReceiving(_connectSocket)
                RaiseEvent Connected(Me)
            Else
                _connectSocket.Close()
                RaiseEvent ErrorConnection(Me, e)
            End If
        End Sub

        Protected Overrides Sub OnDataReceived(ByVal b As Byte())
            If IsPushStream Then
                MyBase.OnDataReceived(b)
                Exit Sub
            End If
            ' The reply ends where the element stream begins, so XML that arrives in the same block
            ' is passed on after the handler (which starts the stream) has run.
            Dim xmlStart As Integer = Array.IndexOf(b, CByte(AscW("<"c)))
            If xmlStart <= 0 Then
                RaiseEvent Received_Anonymous(Me, b)
                Exit Sub
            End If
            Dim reply(xmlStart - 1) As Byte
            Array.Copy(b, reply, xmlStart)
            Dim rest(b.Length - xmlStart - 1) As Byte
            Array.Copy(b, xmlStart, rest, 0, rest.Length)
            RaiseEvent Received_Anonymous(Me, reply)
            MyBase.OnDataReceived(rest)
        End Sub

    End Class

End Namespace
