Namespace OM.Packet.protocol.iq

    ''' <summary>
    ''' An IQ that carries a vCard. (Inside this namespace "IQ" would name the namespace itself,
    ''' hence the full name of the class.)
    ''' </summary>
    Public Class VcardIq
        Inherits OM.Packet.protocol.client.IQ

        ''' <summary>
        ''' Takes over the whole IQ (attributes and children).
        ''' </summary>
        Public Sub New(ByVal iq As OM.Packet.protocol.client.IQ)
            CopyFrom(iq)
        End Sub

        ''' <summary>
        ''' The vCard child, or Nothing.
        ''' </summary>
        Public ReadOnly Property Vcard As Vcard
            Get
                Return SelectSingleElement(Of Vcard)()
            End Get
        End Property

    End Class

End Namespace
