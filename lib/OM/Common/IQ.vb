Namespace OM.Packet.protocol.client

    ''' <summary>
    ''' An &lt;iq&gt; element (query and answer, e.g. a user's vCard).
    ''' </summary>
    Public Class IQ
        Inherits Element

        Public Sub New()
            MyBase.New("iq")
        End Sub

    End Class

End Namespace
