Module ModConnection
  Public CSCON As CSClient
  Public CSCONNECTED As Boolean = False
  Public Function ServerIP(ip As String) As String
    ' "host:5222" gives "host"; with no colon the whole string is returned.
    Return ip.Split(":")(0)
  End Function

  ''' <summary>
  ''' "host:5222" gives "5222"; with no colon the result is empty.
  ''' </summary>
  Public Function ServerPort(ip As String) As String
    Dim serverportno As String = String.Empty
    Dim dt() As String = ip.Split(":")
    If dt.Length > 1 Then
      serverportno = dt(1)
    End If
    Return serverportno
  End Function

  Public Sub ConnectToServer()
    Try
      ' Does nothing if a client already exists. No status handler is attached, so a client made
      ' here gets no retry or keep-alive from CSConnection.
      If CSCON Is Nothing Then
        CSCON = New CSClient()
        CSCON.Connect()
      End If
    Catch ex As Exception
    End Try
  End Sub
End Module
