Imports BELREDOR
Imports BELREDOR.OMLS.OMClientSockets
Imports BELREDOR.OMLS.OMProxy
Imports BELREDOR.OMLSDB
Imports BELREDOR.OMSockets
Imports BELREDOR.OMUser

Public MustInherit Class CSBaseConnection : Inherits BELREDOR.OMUser.XUser
    Protected _received() As Byte
    ''' <summary>
    ''' Alternates between 1 and 2 on each Connect, so attempts switch between the primary and
    ''' backup contact server.
    ''' </summary>
    Protected ConnectingCounter As Int16 = 1

    Protected MustOverride Sub ServerConnected(ByVal s As Object)

    Protected MustOverride Sub OnReceived_Anonymous(s As BELREDOR.OMSockets.OMConnection, ByVal bF() As Byte)

    Protected MustOverride Sub OnServerErrorConnecttion(ByVal s As Object, ByVal e As EventArgs)

    Public Overridable Function Connect() As Boolean
        Try
            Dim _xClientSocket As New XmppClientSocket
            setConnection(_xClientSocket)

            ' The handlers are attached before connecting so that a quick Connected or
            ' ErrorConnection event is not missed.
            AddHandler _xClientSocket.Connected, AddressOf ServerConnected
            AddHandler _xClientSocket.Received_Anonymous, AddressOf OnReceived_Anonymous
            AddHandler _xClientSocket.ErrorConnection, AddressOf OnServerErrorConnecttion

            Dim contactServer As String
            If ConnectingCounter = 1 Then
                contactServer = ConfigOpt.GetOption("ContactServer", "")
                ConnectingCounter = 2
            Else
                ' The options are reloaded so an edited backup address is used. If ContactServer2
                ' is empty, the primary is tried again.
                ConfigOpt.Reload()
                contactServer = ConfigOpt.GetOption("ContactServer2", "")
                If String.IsNullOrEmpty(contactServer) Then
                    contactServer = ConfigOpt.GetOption("ContactServer", "")
                End If
                ConnectingCounter = 1
            End If

            LSConfigure.ContactServer = ModConnection.ServerIP(contactServer)
            LSConfigure.ContactServerPort = ModConnection.ServerPort(contactServer)

            ' An empty host falls back to the local IP and an empty port to 14130. Both are
            ' written back so LSConfigure holds the address actually used.
            Dim contactServerIP = If(String.IsNullOrEmpty(LSConfigure.ContactServer), modCommon.LOCAL_IP_ADDRESS, LSConfigure.ContactServer)
            Dim ContactServerPort = If(String.IsNullOrEmpty(LSConfigure.ContactServerPort), CStr(14130), LSConfigure.ContactServerPort)

            LSConfigure.ContactServer = contactServerIP
            LSConfigure.ContactServerPort = ContactServerPort


            ' A non-numeric port makes CInt throw, and the method returns False. True only means
            ' the attempt started; the outcome arrives through the events.
            _xClientSocket.Connect(contactServerIP, CInt(ContactServerPort), Nothing)

            Return True
        Catch
            Return False
        End Try

    End Function

End Class
