Namespace OM.Packet.protocol.client

    ''' <summary>
    ''' The "type" attribute of a message: the XML message types plus "info", the type of the
    ''' manager's own control messages (e.g. the keep-alive).
    ''' </summary>
    Public Enum MessageType
        normal
        chat
        [error]
        groupchat
        headline
        info
    End Enum

End Namespace
