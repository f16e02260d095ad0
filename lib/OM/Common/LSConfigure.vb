Namespace BELREDOR.OMLS.OMClientSockets

    ''' <summary>
    ''' Address of the contact server in use (host or IP, and port as text), set before connecting.
    ''' </summary>
    Public Class LSConfigure

        Public Shared Property ContactServer As String

        Public Shared Property ContactServerPort As String

    End Class

End Namespace
