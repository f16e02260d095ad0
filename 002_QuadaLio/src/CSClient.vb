Imports System.Threading
Imports OM.Packet
Imports OM.Packet.protocol.client
Imports OM.Packet.protocol.iq
Imports OM.OMCommon
Imports OM.OMSockets

''' <summary>
''' Client for the contact server. Status, message and vCard events are raised from socket or
''' thread-pool threads, so Windows Forms handlers must marshal to the UI thread themselves.
''' </summary>
Public Class CSClient
  Inherits CSBaseConnection
  Public Event ContactServer_StatusChange(s As ConnectionStatus, details As String)
  Public Event VCardEvent(info As VCardInfo)
  Public Event OnMessage(m As Message) ' to process all the incoming message

  Public Overrides Function Connect() As Boolean
    RaiseEvent ContactServer_StatusChange(ConnectionStatus.CONNECTING, "")
    If Not MyBase.Connect() Then
      RaiseEvent ContactServer_StatusChange(ConnectionStatus.CONNECTION_FAILED, "")
      Return False
    End If
    Return True
  End Function

  Protected Sub RaiseContactServerStatusChange(s As ConnectionStatus, details As String)
    RaiseEvent ContactServer_StatusChange(s, details)
  End Sub

  Protected Overrides Sub ServerConnected(sender As Object)
    RaiseEvent ContactServer_StatusChange(ConnectionStatus.CONNECTED, "")
    ' Greeting sent as soon as the socket connects. The server's first reply goes to
    ' ProcessAnonymousData, where flag 31 marks a successful login.
    Send(StringToBytes(Convert.ToChar(30) & "^MGR"))
  End Sub

  Public Overrides Sub Send(b() As Byte)
    ' With no connection, the bytes are dropped without an error.
    If _userConnection IsNot Nothing Then
      _userConnection.Send(b)
    End If
  End Sub

  Public Overrides Sub Send(el As protocol.Element)
    Send(StringToBytes(el.ToString()))
  End Sub

  Protected Overrides Sub OnStreamStart(sender As OMConnection, e As protocol.Node)

  End Sub

  Protected Overrides Sub OnStreamError(sender As OMConnection, ex As Exception)

  End Sub

  Protected Overrides Sub OnStreamEnd(sender As OMConnection, e As protocol.Node)

  End Sub

  Protected Overrides Sub OnStreamElement(sender As OMConnection, e As protocol.Node)
    Try
      ' Each element is handled on a pool thread. The order of OnMessage and VCardEvent is
      ' therefore not kept across elements.
      ThreadPool.QueueUserWorkItem(AddressOf ProcessData, e)
    Catch ex As Exception
      Func.AppendFile(ex)
    End Try
  End Sub

  Public Sub ProcessStreamElement(e As protocol.Node)
    ' Lets callers feed in elements parsed elsewhere; sender is passed as Nothing.
    OnStreamElement(Nothing, e)
  End Sub

  Protected Overrides Sub OnReceived_Anonymous(s As OMConnection, b() As Byte)
    ' The cast assumes _userConnection is an XmppConnection; any other type throws here, before
    ' the reply is read.
    CType(_userConnection, XmppConnection).StartPushStream()

    ProcessAnonymousData(b)
  End Sub

  Protected Overrides Sub OnServerErrorConnecttion(s As Object, e As EventArgs)
    CSCONNECTED = False
    ' e must be a SocketAsyncEventArgs, or this cast throws.
    RaiseEvent ContactServer_StatusChange(ConnectionStatus.CONNECTION_FAILED, CType(e, System.Net.Sockets.SocketAsyncEventArgs).SocketError.ToString())
  End Sub

  Protected Overrides Sub OnReceived(s As OMConnection, b() As Byte)

  End Sub

  Protected Overrides Sub onDisconnected(s As OMConnection, e As EventArgs)
    CSCONNECTED = False
    RaiseEvent ContactServer_StatusChange(ConnectionStatus.DISCONNECTED, "")
  End Sub

  Private Sub ProcessData(e As protocol.Node)
    Try
      ' Matches the exact runtime type, so subclasses of these packets fall through unhandled.
      Select Case e.GetType()
        Case GetType(IQ), GetType(VcardIq)
          Dim iqPacket As IQ = TryCast(e, IQ)
          ' Only IQs that carry a Vcard child become records; other IQs are ignored.
          If iqPacket.SelectSingleElement(Of Vcard)() IsNot Nothing Then
            Dim viq As VcardIq = New VcardIq(iqPacket)
            ProcessVCard(viq)
          End If
        Case GetType(Message)
          Dim m As Message = TryCast(e, Message)
          RaiseEvent OnMessage(m)
      End Select
    Catch ex As Exception
      AppendFile("ProcessData", ex)
    End Try
  End Sub

  Private Sub ProcessVCard(viq As VcardIq)
    Try
      Dim Displayname As String = ReadVCardElement(viq, VCardKeys.NICKNAME)
      Dim Role As String = ReadVCardElement(viq, VCardKeys.ROLE)
      Dim Username As String = ReadVCardElement(viq, VCardKeys.USERNAME)
      Dim UserDomainname As String = ReadVCardElement(viq, VCardKeys.HOSTNAME)
      Dim HostIP As String = ReadVCardElement(viq, VCardKeys.HOSTIP)
      Dim OS As String = ReadVCardElement(viq, VCardKeys.OS)
      Dim RAM As String = ReadVCardElement(viq, VCardKeys.RAM)
      Dim Processor As String = ReadVCardElement(viq, VCardKeys.PROCESSOR)
      Dim OSBit As String = ReadVCardElement(viq, VCardKeys.OSBIT)
      Dim SystemDrive As String = ReadVCardElement(viq, VCardKeys.SYSTEMDRIVE)
      Dim NoOfRunningProcess As String = ReadVCardElement(viq, VCardKeys.RUNNINGPROCESS)
      Dim Version As String = ReadVCardElement(viq, VCardKeys.VERSION)

      Dim vinfo As VCardInfo = New VCardInfo()
      vinfo.Displayname = Displayname
      vinfo.UserDomainname = UserDomainname
      vinfo.Username = Username
      vinfo.HostIP = HostIP
      vinfo.OS = OS
      vinfo.RAM = RAM
      vinfo.Processor = Processor
      vinfo.SystemDrive = SystemDrive
      vinfo.NoOfRunningProcess = NoOfRunningProcess
      vinfo.Version = Version
      vinfo.OSBit = OSBit

      ' A card without ROLE is reported with role "U".
      If String.IsNullOrEmpty(Role) Then
        Role = "U"
      End If
      vinfo.Role = Role
      RaiseEvent VCardEvent(vinfo)
    Catch ex As Exception
      AppendFile("ProcessVCard", ex)
    End Try
  End Sub

  ''' <summary>
  ''' Returns String.Empty when the element is absent or reading it throws.
  ''' </summary>
  Private Function ReadVCardElement(viq As VcardIq, key As String) As String
    Dim s As String = String.Empty
    Try
      If viq.Vcard.SelectSingleElement(key) IsNot Nothing Then
        s = viq.Vcard.SelectSingleElement(key).Value
      End If
    Catch ex As Exception
      AppendFile("ReadVCardElement", ex)
    End Try
    Return s
  End Function

  Public Sub ProcessAnonymousData(bdata As Byte())
    Dim data As String
    Dim flag As Short
    Dim dataArray() As String
    Try
      ' No data means the server sent nothing usable, so the connection is closed.
      If bdata Is Nothing Then
        CloseConnection()
        Exit Sub
      End If

      data = BytesToString(bdata)
      ' The first character's code is the flag, and the rest is the payload. Example: Chr(31) &
      ' "a^b;c" gives flag 31 and data "a^b", because only the text before the first ";" is kept.
      flag = Convert.ToInt32(Convert.ToChar(Left(data, 1)))
      data = data.Substring(1)

      dataArray = data.Split(";")
      data = dataArray(0)

      Select Case flag
        Case 31
          'login successful
          Dim dt() As String = data.Split("^")
          CSCONNECTED = True
          Authenticated = True
          If _userConnection IsNot Nothing Then
            _userConnection.Authenticated = True
          End If
          RaiseEvent ContactServer_StatusChange(ConnectionStatus.SUCCESS, "")
          WebAPIClient.ProcessMissingCall()
        ' Any flag other than 31 is treated as a failed login and drops the connection.
        Case Else
          CSCONNECTED = False
          CloseConnection()
      End Select
    Catch ex As Exception
      AppendFile("ProcessAnonymousData-CSConnection", ex)
    End Try
  End Sub


  Private Class CSMessage
    Public flag As UInt16
    Public dest As String
    Public data() As Byte
    Public decryptData() As Byte
  End Class
End Class
