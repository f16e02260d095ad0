Imports System.Net.Sockets
Imports OM.OMLSDB.DTO

''' <summary>
''' A connection the link server accepted: a server manager on the contact-server port, or a chat
''' client (with its User) on the client port.
''' </summary>
Public Class ServerConnection
    Inherits OM.OMSockets.XmppConnection

    ''' <summary>The chat client's user; Nothing for a manager.</summary>
    Public Property User As User

    ''' <summary>The network (IPRanges row) the connection's address falls in; Nothing when none.</summary>
    Public Property Network As IPRange

    ''' <summary>Starts receiving from the accepted socket; called once the handlers are attached.</summary>
    Public Sub Start(ByVal s As Socket)
        StartReceiving(s)
    End Sub

End Class
