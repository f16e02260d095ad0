Imports System.Timers
Imports OM.Packet.protocol.client
Imports OM.OMCommon
''' <summary>
''' Shared retry and keep-alive state for the single CSCON client.
''' </summary>
Public Class CSConnection
  Private Shared _csTimer As Timer
  Private Shared _csNoOperationTimer As Timer
  Private Shared _enumConnectionStatus As ConnectionStatus
  Private Shared _CSStatus As String = String.Empty
  Private Shared _connectionTimeoutCount As Integer

  Public Shared Sub ConnectToContactServer()
    Try
      ' Already logged in: no new attempt.
      If CSCON IsNot Nothing AndAlso CSCON.Authenticated Then
        Exit Sub
      End If

      If CSCON Is Nothing Then
        CSCON = New CSClient()
        ' The handler is attached only when the client is created, so it is subscribed once.
        AddHandler CSCON.ContactServer_StatusChange, AddressOf ContactServer_StatusChange
      End If
      CSCON.Connect()
    Catch ex As Exception
      AppendFile("ConnectToContactServer", ex)
    End Try
  End Sub

  Public Shared Sub ReConnectToContactServer()
    Try
      ' Acts only after a failure or a disconnect. A pending retry and the keep-alive are stopped
      ' first so they don't run alongside this attempt.
      Select Case _enumConnectionStatus
        Case ConnectionStatus.DISCONNECTED, ConnectionStatus.CONNECTION_FAILED
          If CSCON Is Nothing Then
            ConnectToContactServer()
          Else
            CSTimerStop()
            CSStopNoOperationTimer()
            CSCON.Connect()
          End If
      End Select
    Catch ex As Exception
      AppendFile("ConnectToContactServer", ex)
    End Try
  End Sub

  Private Shared Sub ContactServer_StatusChange(s As ConnectionStatus, details As String)
    Try
      _enumConnectionStatus = s
      If String.IsNullOrEmpty(details) Then
        details = String.Empty
      End If
      Select Case s
        Case ConnectionStatus.CONNECTING
          _CSStatus = "Connecting"
        Case ConnectionStatus.CONNECTED
          _CSStatus = "Validating"
        Case ConnectionStatus.SUCCESS
          ' Next failure starts again at the 1 sec delay.
          ResetConnectionTimeoutCount()
          CSCON.Authenticated = True
          _CSStatus = "Connected"
          ' A pending retry is dropped (and cleared, so the next disconnect can schedule one).
          CSTimerStop()
          WebAPIClient.GetServerStatus()
          gMain.ResetRefreshTimerInterval(1)
          CSNoOperationTimerStart()
        Case ConnectionStatus.AUTHENTICATION_FAILED
          _CSStatus = details
        Case ConnectionStatus.CONNECTION_FAILED
          ' Also lets ConnectToContactServer try again instead of exiting early.
          CSCON.Authenticated = False ' just to disable sending operation
          _CSStatus = "Err: Unable to Connect"
          CSTimerStart()
        Case ConnectionStatus.DISCONNECTED
          CSCON.Authenticated = False
          ' InStr returns 0 when "Err" is absent. A disconnect that follows a failure keeps the
          ' error text and starts no second retry.
          If InStr(_CSStatus, "Err") = False Then
            _CSStatus = "Disconnected"
            CSTimerStart()
          End If
      End Select
      ' Shown in the main window's status strip ("Chat Server Connection: ...").
      If gMain IsNot Nothing AndAlso Not gMain.IsDisposed Then gMain.SetCSStatus(gMain, _CSStatus)
    Catch ex As Exception
      AppendFile("ContactServer_StatusChange: " & ex.Message)
      If ex.StackTrace IsNot Nothing Then
        AppendFile(ex.StackTrace.ToString())
      End If
    End Try
  End Sub

  Public Shared Sub ResetConnectionTimeoutCount()
    _connectionTimeoutCount = 0
  End Sub

  Private Shared Sub CSTimerStart()
    Try
      ' While a retry timer exists, no other is created, so repeated failures don't stack retries.
      If _csTimer IsNot Nothing Then
        Exit Sub
      End If

      _csTimer = New Timer()
      _csTimer.Enabled = True
      _csTimer.AutoReset = False
      Dim nextInterval As Integer = 60000
      _connectionTimeoutCount += 1

      '1 - 3 : 1 sec
      '4 - 6 : 3 sec
      '7 - 10: 10 sec
      '>10: 60 sec

      Select Case _connectionTimeoutCount
        Case 1 To 3
          nextInterval = 1000
        Case 4 To 6
          nextInterval = 3000
        Case 7 To 10
          nextInterval = 10000
        Case Else
          ' Held at 11 so the count can't grow past the 60 sec band.
          _connectionTimeoutCount = 11
      End Select

      _csTimer.Interval = nextInterval
      AddHandler _csTimer.Elapsed, AddressOf CSTimerElapsed
    Catch ex As Exception
      AppendFile(ex)
    End Try
  End Sub

  Private Shared Sub CSTimerStop()
    Try
      If _csTimer Is Nothing Then Exit Sub
      _csTimer.Stop()
      _csTimer.Enabled = False
      ' Cleared so CSTimerStart can schedule the next retry.
      _csTimer = Nothing
    Catch ex As Exception
      AppendFile("CSTimerElapsed: " & ex.Message)
    End Try
  End Sub

  Private Shared Sub CSTimerElapsed()
    Try
      ' Stopped first so a failure from this attempt can schedule a fresh retry.
      CSTimerStop()
      If CSCON IsNot Nothing Then
        CSCON.Connect()
      Else
        ConnectToContactServer()
      End If
    Catch ex As Exception
      AppendFile("CSTimerElapsed: " & ex.Message)
    End Try
  End Sub

  Private Shared Sub CSStopNoOperationTimer()
    Try
      If _csNoOperationTimer IsNot Nothing Then
        _csNoOperationTimer.Stop()
        _csNoOperationTimer.Enabled = False
      End If
    Catch ex As Exception
      AppendFile(ex)
    End Try
  End Sub

  Private Shared Sub CSNoOperationTimerStart()
    Try
      ' The old keep-alive is stopped before a new one replaces it.
      CSStopNoOperationTimer()
      _csNoOperationTimer = New Timer()
      _csNoOperationTimer.Enabled = True
      _csNoOperationTimer.AutoReset = True
      _csNoOperationTimer.Interval = 5 * 60 * 1000 'every 5 min
      AddHandler _csNoOperationTimer.Elapsed, AddressOf CSNoOperationTimerElapsed
    Catch ex As Exception
      AppendFile(ex)
    End Try
  End Sub

  Private Shared Sub CSNoOperationTimerElapsed()
    Try
      ' The timer keeps firing while disconnected and just skips sending.
      If Not CSCONNECTED Then
        Exit Sub
      End If
      Dim msg As New Message()
      msg.Type = MessageType.info
      msg.SetAttribute("mt", 5)
      msg.SetAttribute("cmd", 27)
      CSCON.Send(msg)
    Catch ex As Exception
      AppendFile(ex)
    End Try
  End Sub
End Class
