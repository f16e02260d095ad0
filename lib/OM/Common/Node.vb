Namespace OM.Packet.protocol

    ''' <summary>
    ''' Base of the packet model: a node with a text value.
    ''' </summary>
    Public Class Node

        ''' <summary>
        ''' The text of the node (for an element: its text content, without child elements).
        ''' </summary>
        Public Property Value As String

    End Class

End Namespace
