Namespace OM.Packet.protocol.iq

    ''' <summary>
    ''' A &lt;vCard&gt; element; its children (NICKNAME, HOSTIP, ...) carry the user's details.
    ''' </summary>
    Public Class Vcard
        Inherits Element

        Public Sub New()
            MyBase.New("vCard")
        End Sub

    End Class

End Namespace
