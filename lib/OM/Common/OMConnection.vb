Imports System.Net.Sockets
Imports System.Threading
Imports OM.OMCommon
Imports OM.Packet.protocol

Namespace BELREDOR.OMSockets

    ''' <summary>
    ''' A TCP connection: sends bytes and runs a receive loop on a background thread. What arrives
    ''' is raised as Received (subclasses may take it over, see OnDataReceived); the end of the
    ''' connection, whichever side closed it, is raised once as Disconnected. The Stream* events are
    ''' raised by connections that parse the data as an XML element stream (XmppConnection).
    ''' An XUser attaches itself to these events in setConnection.
    ''' </summary>
    Public Class OMConnection

        Public Event Received(ByVal s As OMConnection, ByVal b As Byte())
        Public Event Disconnected(ByVal s As OMConnection, ByVal e As EventArgs)
        Public Event StreamStart(ByVal sender As OMConnection, ByVal e As Node)
        Public Event StreamElement(ByVal sender As OMConnection, ByVal e As Node)
        Public Event StreamEnd(ByVal sender As OMConnection, ByVal e As Node)
        Public Event StreamError(ByVal sender As OMConnection, ByVal ex As Exception)

        Private _socket As Socket
        Private ReadOnly _sendLock As New Object()
        Private _closed As Boolean

        ''' <summary>
        ''' Set once the peer has accepted the login.
        ''' </summary>
        Public Property Authenticated As Boolean

        ''' <summary>
        ''' True after Close (or after the peer ended the connection).
        ''' </summary>
        Protected ReadOnly Property IsClosed As Boolean
            Get
                Return _closed
            End Get
        End Property

        ''' <summary>
        ''' Takes a connected socket and starts receiving from it.
        ''' </summary>
        Protected Sub StartReceiving(ByVal socket As Socket)
            _socket = socket
            Dim t As New Thread(AddressOf ReceiveLoop)
            t.IsBackground = True
            t.Name = "OMConnection receive"
            t.Start()
        End Sub

        Private Sub ReceiveLoop()
            Dim buffer(8191) As Byte
            Try
                Do
                    Dim n As Integer = _socket.Receive(buffer)
                    If n <= 0 Then Exit Do
                    Dim b(n - 1) As Byte
                    Array.Copy(buffer, b, n)
                    OnDataReceived(b)
                Loop
            Catch ex As Exception
                ' A socket closed on this side ends the loop with an exception; that is no error.
                If Not _closed Then AppendFile("OMConnection.ReceiveLoop", ex)
            End Try
            Close()
            RaiseEvent Disconnected(Me, EventArgs.Empty)
        End Sub

        ''' <summary>
        ''' Called on the receive thread for each block of received bytes.
        ''' </summary>
        Protected Overridable Sub OnDataReceived(ByVal b As Byte())
            RaiseEvent Received(Me, b)
        End Sub

        Public Sub Send(ByVal b As Byte())
            Try
                SyncLock _sendLock
                    _socket.Send(b)
                End SyncLock
            Catch ex As Exception
                AppendFile("OMConnection.Send", ex)
            End Try
        End Sub

        Public Overridable Sub Close()
            _closed = True
            Authenticated = False
            Try
                If _socket IsNot Nothing Then
                    If _socket.Connected Then _socket.Shutdown(SocketShutdown.Both)
                    _socket.Close()
                End If
            Catch
            End Try
        End Sub

        Protected Sub RaiseStreamStart(ByVal e As Node)
            RaiseEvent StreamStart(Me, e)
        End Sub

        Protected Sub RaiseStreamElement(ByVal e As Node)
            RaiseEvent StreamElement(Me, e)
        End Sub

        Protected Sub RaiseStreamEnd(ByVal e As Node)
            RaiseEvent StreamEnd(Me, e)
        End Sub

        Protected Sub RaiseStreamError(ByVal ex As Exception)
            RaiseEvent StreamError(Me, ex)
        End Sub

    End Class

End Namespace
