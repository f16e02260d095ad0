Imports System.Text
Imports BELREDOR.OMSockets
Imports OM.Packet.protocol

Namespace BELREDOR.OMUser

    ''' <summary>
    ''' A user of a connection: setConnection attaches it to the connection's events, which reach
    ''' the Overridable On* methods (raised on the connection's threads).
    ''' </summary>
    Public MustInherit Class XUser

        Protected _userConnection As OMConnection

        Public Property Authenticated As Boolean

        ''' <summary>
        ''' Makes c the user's connection. A previous connection is detached and closed, so its
        ''' late events no longer reach this user.
        ''' </summary>
        Public Sub setConnection(ByVal c As OMConnection)
            Dim old As OMConnection = _userConnection
            If old IsNot Nothing Then
                RemoveHandler old.Received, AddressOf OnReceived
                RemoveHandler old.Disconnected, AddressOf onDisconnected
                RemoveHandler old.StreamStart, AddressOf OnStreamStart
                RemoveHandler old.StreamElement, AddressOf OnStreamElement
                RemoveHandler old.StreamEnd, AddressOf OnStreamEnd
                RemoveHandler old.StreamError, AddressOf OnStreamError
                old.Close()
            End If
            _userConnection = c
            If c IsNot Nothing Then
                AddHandler c.Received, AddressOf OnReceived
                AddHandler c.Disconnected, AddressOf onDisconnected
                AddHandler c.StreamStart, AddressOf OnStreamStart
                AddHandler c.StreamElement, AddressOf OnStreamElement
                AddHandler c.StreamEnd, AddressOf OnStreamEnd
                AddHandler c.StreamError, AddressOf OnStreamError
            End If
        End Sub

        Public Sub CloseConnection()
            Authenticated = False
            If _userConnection IsNot Nothing Then
                _userConnection.Close()
            End If
        End Sub

        Public Overridable Sub Send(ByVal b As Byte())
            If _userConnection IsNot Nothing Then
                _userConnection.Send(b)
            End If
        End Sub

        Public Overridable Sub Send(ByVal el As Element)
            Send(Encoding.UTF8.GetBytes(el.ToString()))
        End Sub

        ' The handlers below do nothing here; a user overrides those it needs.

        Protected Overridable Sub OnStreamStart(ByVal sender As OMConnection, ByVal e As Node)
        End Sub

        Protected Overridable Sub OnStreamError(ByVal sender As OMConnection, ByVal ex As Exception)
        End Sub

        Protected Overridable Sub OnStreamEnd(ByVal sender As OMConnection, ByVal e As Node)
        End Sub

        Protected Overridable Sub OnStreamElement(ByVal sender As OMConnection, ByVal e As Node)
        End Sub

        Protected Overridable Sub OnReceived(ByVal s As OMConnection, ByVal b As Byte())
        End Sub

        Protected Overridable Sub onDisconnected(ByVal s As OMConnection, ByVal e As EventArgs)
        End Sub

    End Class

End Namespace
