Imports System.Net.Http
Imports Newtonsoft.Json
Imports BELREDOR
Imports BELREDOR.OMCommon
Public Class AuthenticationMember
    Public Property UserName As String
    Public Property Password As String
End Class
Public Class AuthStatus
    Public Property Successeded As Boolean
    Public Property Token As String
    Public Property CompanyID As Long?
    Public Property DisplayName As String
    Public Property Photo As String
    Public Property Role As String
End Class
''' <summary>
''' Static front end for all commands to the local server service. Every call goes through
''' AccessApi, which by default queues the send on the thread pool and returns Nothing.
''' </summary>
Public Class WebAPIClient
    Private Shared Token As String
    Public Shared UserName, Password As String
    Public Shared _missingApiCallList As List(Of AccessApiArgs)
    Public Shared _iClient As IClient
    ''' <summary>
    ''' The WebAPI option picks the HTTP client or the socket client. If anything throws, it is
    ''' logged and _iClient may stay as it was, or stay Nothing.
    ''' </summary>
    Public Shared Sub Init(Optional isConnect As Boolean = False)
        Try
            If ConfigOpt.GetOption("WebAPI", False) Then
                _iClient = New ApiClient()
            Else
                _iClient = New SocketClient()
            End If

            _iClient.Init(UserName, Password)
            If isConnect Then
                _iClient.Connect()
            Else

            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Replaces the shared client with a socket client for all later calls, not just this one.
    ''' </summary>
    Public Shared Sub ChangeToSocketAndSend(apiArgs As AccessApiArgs)
        Try
            _iClient = New SocketClient()
            If apiArgs IsNot Nothing Then
                Select Case apiArgs.Type
                    Case "serverstatus"
                        ' A serverstatus request carries the client kind in Arg2. It is refreshed
                        ' here so it describes the socket client that now sends it.
                        apiArgs.Arg2 = _iClient.IsApiClient()
                End Select
                _iClient.Send(apiArgs)
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Shared Function GetWebApiURL() As String
        Return String.Format("http://localhost:{0}/", ConfigOpt.GetOption("WebAPIPort", 14125))
    End Function

    Private Shared Function WepApiConnect(username As String, password As String) As Boolean

    End Function
    Public Shared Sub UpdateClient(filename As String, Optional isManual As Boolean = False)
        Try
            AccessApi("updateclient", COMPANY_ID, filename, CBit(isManual))
        Catch ex As Exception
        End Try
    End Sub
    Public Shared Sub DeleteClientSettings()
        Try
            AccessApi(WebApiType.ClientSettings, COMPANY_ID)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub UpdateSMTPSettings()
        Try
            AccessApi(WebApiType.SMTPSettings, COMPANY_ID)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub UpdateNetworks()
        Try
            AccessApi(WebApiType.Networks, COMPANY_ID)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub UpdateChatRoom(roomKey As String, romovingUsers As String)
        Try
            AccessApi(WebApiType.ChatRoomUpdate, COMPANY_ID, roomKey, romovingUsers)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub DeleteChatRoom(roomKey As String, users As String)
        Try
            AccessApi(WebApiType.ChatRoomDelete, COMPANY_ID, roomKey, users)
        Catch ex As Exception

        End Try
    End Sub
    Public Shared Sub UpdateUser(details As String)
        Try
            AccessApi(WebApiType.UpdateUser, COMPANY_ID, details)
        Catch ex As Exception
            AppendFile("UpdateUser", ex)
        End Try
    End Sub
    Public Shared Sub DeleteUser(userIDs As String)
        Try
            AccessApi(WebApiType.DeleteUser, COMPANY_ID, userIDs)
        Catch ex As Exception
            AppendFile("DeleteUser", ex)
        End Try
    End Sub
    Public Shared Sub RequestUserInformation()
        Try
            AccessApi(WebApiType.UserInformation, COMPANY_ID)
        Catch ex As Exception
            AppendFile("UpdateUser", ex)
        End Try
    End Sub
    Public Shared Sub SyncNotes(sharedUsers As String)
        Try
            AccessApi(WebApiType.SyncNotes, COMPANY_ID, sharedUsers)
        Catch ex As Exception
            AppendFile("UpdateGroup", ex)
        End Try
    End Sub
    Public Shared Sub UpdateGroup(details As String)
        Try
            AccessApi(WebApiType.UpdateGroup, COMPANY_ID, details)
        Catch ex As Exception
            AppendFile("UpdateGroup", ex)
        End Try
    End Sub
    Public Shared Sub ReconnectToPlugin(pluginID As String,
                                        isEnable As Boolean)
        Try
            AccessApi(WebApiType.ReconnectPlugin, COMPANY_ID, pluginID, isEnable)
        Catch ex As Exception
            AppendFile("UpdateUser", ex)
        End Try
    End Sub

    Public Shared Sub ReconnectRemoteServer(pluginID As String, newAccessKey As String, oldAccessKey As String, isOwner As Boolean)
        Try
            ' Unlike the company-scoped calls, Arg1 is the plugin ID. Both keys travel in one
            ' argument, e.g. "abc^^def", so a key containing "^^" would make the pair ambiguous.
            AccessApi(WebApiType.ReconnectRemoteServer, pluginID, String.Format("{0}^^{1}", newAccessKey, oldAccessKey), CBit(isOwner))
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Public Shared Sub SendRemoteServerDetails(pluginID As String, remoteServerID As Long, isOwner As Boolean)
        Try
            AccessApi(WebApiType.SendRemoteServerDetails, pluginID, remoteServerID, CBit(isOwner))
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Public Shared Sub RefreshRemoteServerDetails(pluginID As String, accessKey As String, isOwner As Boolean)
        Try
            AccessApi(WebApiType.RefreshRemoteServerDetails, pluginID, accessKey, CBit(isOwner))
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Public Shared Sub DeleteRemoteServer(pluginID As String, remoteServerID As Long, accessKey As String)
        Try
            AccessApi(WebApiType.DeleteRemoteServer, pluginID, remoteServerID, accessKey)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Public Shared Sub ClientScreenshot(pluginID As String, users As Long())
        Try
            ' The users are joined with commas, e.g. {3, 7} gives "3,7"; an empty array sends "".
            AccessApi(WebApiType.ClientScreenshot, COMPANY_ID, String.Join(",", users), pluginID)
        Catch ex As Exception
            AppendFile("ClientScreenshot", ex)
        End Try
    End Sub
    Public Shared Sub UpdatePlugin(pluginName As String)
        Try
            AccessApi(WebApiType.UpdatePlugin, COMPANY_ID, pluginName)
        Catch ex As Exception
            AppendFile("UpdateUser", ex)
        End Try
    End Sub
    Public Shared Sub RestartWebApiOnly()
        Try

            AccessApi(WebApiType.RestartWebApiOnly, COMPANY_ID)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Public Shared Function GetServerStatus() As String
        ' This call is synchronous and returns the server's reply. It needs Init to have set
        ' _iClient, because IsApiClient is evaluated outside any Try.
        Return AccessApi(WebApiType.ServerStatus, COMPANY_ID, _iClient.IsApiClient, threadCall:=False)
    End Function

    ''' <summary>
    ''' Init reads the WebAPI option. When the web API is off, the client is rebuilt before sending;
    ''' when it is on, the restart goes over the current client and the client is rebuilt
    ''' afterwards.
    ''' </summary>
    Public Shared Sub RestartWebApi(isWebApi As Boolean, isSSL As Boolean)
        If isWebApi = False Then
            Init()
        End If
        AccessApi(WebApiType.RestartWebApi, COMPANY_ID, CBit(isSSL))
        If isWebApi Then
            Init()
        End If
    End Sub
    ''' <summary>
    ''' Only a failure to queue is caught here. Errors during the send are logged in
    ''' ResponseAccessApi, and the reply is discarded.
    ''' </summary>
    Private Shared Sub ThreadAccessApi(apiArgs As AccessApiArgs)
        Try
            Threading.ThreadPool.QueueUserWorkItem(AddressOf ResponseAccessApi, apiArgs)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns Nothing if Send throws.
    ''' </summary>
    Private Shared Function ResponseAccessApi(apiArgs As AccessApiArgs) As String
        Dim response As String = Nothing
        Try
            ' _iClient is read when the work item runs, not when it was queued, so a later Init or
            ' ChangeToSocketAndSend changes which client sends calls still waiting in the queue.
            response = _iClient.Send(apiArgs)
        Catch ex As Exception
            AppendFile(ex)
        End Try
        Return response
    End Function
    ''' <summary>
    ''' All arguments are strings, so Boolean and Long values passed by callers are converted to
    ''' text. With threadCall True the result is always Nothing.
    ''' </summary>
    Public Shared Function AccessApi(type As String, Optional arg1 As String = "", Optional arg2 As String = "", Optional arg3 As String = "", Optional threadCall As Boolean = True) As String
        Dim apiArgs As New AccessApiArgs With {.Type = type, .Arg1 = arg1, .Arg2 = arg2, .Arg3 = arg3}
        If threadCall Then
            ThreadAccessApi(apiArgs)
        Else
            Return ResponseAccessApi(apiArgs)
        End If
    End Function
    Public Shared Sub ProcessMissingCall()
        Try
            _iClient.MissingSend()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
End Class
Public Class AccessApiArgs
    Public Property Type As String
    Public Property Arg1 As String
    Public Property Arg2 As String
    Public Property Arg3 As String
    Public Property Arg4 As String
End Class
''' <summary>
''' These values are the command names sent to the server. Renaming one stops the server from
''' matching that command.
''' </summary>
Public Class WebApiType
    Public Const UpdateClient = "updateclient"
    Public Const ClientSettings = "clientsettings"
    Public Const ChatRoomUpdate = "chatroomupdate"
    Public Const ChatRoomDelete = "chatroomdelete"
    Public Const UpdateUser = "updateuser"
    Public Const DeleteUser = "deleteuser"
    Public Const UpdateGroup = "updategroup"
    Public Const ServerStatus = "serverstatus"
    Public Const UserInformation = "userinfo"
    Public Const SyncNotes = "syncnotes"
    Public Const ReconnectPlugin = "reconnectplugin"
    Public Const ClientScreenshot = "clientscreenshot"
    Public Const UpdatePlugin = "updateplugin"
    Public Const SMTPSettings = "smtpsettings"
    Public Const Networks = "networks"
    Public Const RestartWebApi = "restartwebapi"
    Public Const RestartWebApiOnly = "restartwebapionly"
    Public Const UpdateActiveDirectory = "updatead"
    Public Const UpdateArchive = "updatearchive"

    Public Const ReconnectRemoteServer = "reconnectremoteserver"
    Public Const SendRemoteServerDetails = "sendremoteserverdetails"
    Public Const RefreshRemoteServerDetails = "refreshremoteserverdetails"
    Public Const RefreshNotificationRemoteServer = "refreshnotificationremoteserver"
    Public Const DeleteRemoteServer = "deleteremoteserver"
End Class
