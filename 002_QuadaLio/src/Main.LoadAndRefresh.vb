' Sets up the server manager form. On load it fills the m_services table (one row per Windows
' service, with columns for name, display name, description, port text and executable path),
' builds the data folders, opens the database if needed, reads ports and the licence, and reacts
' to command-line switches. It then shows either the services view or the link-server view and
' starts the status timer. The timer is one-shot: each run queues a background status query, and
' the answer is marshalled back to the UI thread and appended to the title. Keyboard shortcuts act
' on whichever list lstView.Tag names. Closing the form disposes plugin controls and stops the
' timer.
#Region " Imports "

Imports System.IO
Imports System.Threading
Imports System.Net.Mail
Imports System.ServiceProcess
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography.X509Certificates
Imports OM
Imports OM.Plugin
Imports OM.Device
Imports OM.OMCommon.Enums
Imports OM.OMCommon.GEnum
Imports OM.OMCommon.Cryption
Imports OM.OMCommon.DataType.User.Client
Imports OM.OMCommon.User.Client

#End Region

Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region " Variables "

    ''' <summary>
    ''' Title with the version suffix, saved once so that each status update rebuilds the title from
    ''' it and replaces the previous status instead of appending to it.
    ''' </summary>
    Private _text As String

#End Region

#Region " Methods "

    Private Sub Main_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Try

            Dim appPath As String = My.Application.Info.DirectoryPath

            ' Text still holds the designer title here, so the version is added exactly once,
            ' after two spaces.
            Me.Text = String.Format("{0}  (V{1})", Text, ToVersionString(My.Application.Info.Version))
            _text = Me.Text

            ' Column 3 (port text) of rows 0 and 1 is left empty here and filled later by
            ' LoadServicePorNos; rows 2 to 4 come from LoadPluginServices.
            m_services(0, 0) = "OutputMessengerServer"
            m_services(0, 1) = "Output Messenger Server"
            m_services(0, 2) = "Server for Output Messenger"
            m_services(0, 4) = "OMServerService.exe"

            m_services(1, 0) = "OutputMessengerVoIP"
            m_services(1, 1) = "Output Messenger VoIP"
            m_services(1, 2) = "VoIP of Output Messenger handles Voice, Video Chat & Desktop Sharing"
            m_services(1, 4) = "VoipServer\tt5prosvc.exe"

            ' PLUGIN_PATH must be assigned before LoadPluginServices runs, because that method
            ' builds its plugin info path from it.
            PHOTO_PATH = Path.Combine(appPath, "Client", "Profile", "Photos", CStr(COMPANY_ID))
            PHOTO_SMALL_PATH = Path.Combine(PHOTO_PATH, "Small")
            CHATROOM_PHOTO_PATH = Path.Combine(PHOTO_PATH, "ChatRoom")
            CHATROOM_PHOTO_SMALL_PATH = Path.Combine(CHATROOM_PHOTO_PATH, "Small")
            OFFLINE_PATH = Path.Combine(appPath, "OfflineMessages")
            TEMP_PATH = Path.GetTempPath()
            PLUGIN_PATH = Path.Combine(appPath, "Plugins")

            LoadPluginServices()
            CreateDir(PHOTO_SMALL_PATH)
            CreateDir(PLUGIN_PATH)
            CreateDir(_clientUpdatesPath)

            SetIPAddress()

            ' SetUserLimit later calls gLS.GetUsersCount, so a connection has to exist by then.
            If gLS Is Nothing Then OpenDBConnection()

            WebAPIClient.Init(False)
            LoadServicePorNos()
            WebBrowserVersionEmulation()

            ' The licence result is kept and used twice below: to choose the start view and to
            ' decide whether to refresh the status text.
            Dim isValid As Boolean = CheckVersionLicense()

            CheckSSLError()

            ' The executable path is also among these arguments. A switch beginning with
            ' "uninstall" matches, while "cu" must match exactly.
            For Each cmd As String In Environment.GetCommandLineArgs

                ' Loads the services without showing the normal view, selects each listed service,
                ' stops it through the menu handler, and then closes the form.
                If cmd.StartsWith("uninstall") Then

                    LoadServices(False)
                    For Each item In lstView.Items

                        Dim lvi As ListViewItem = DirectCast(item, ListViewItem)
                        lvi.Selected = True

                        mnuServiceStop_Click(Nothing, Nothing)

                    Next

                    Me.Close()

                ElseIf cmd.Equals("cu") Then

                    pnlClientManualUpdate.Tag = "cu"

                End If

            Next

            LoadEmailCronTime()
            LoadTwoWayAuthentication()

            ' The services view opens only when the licence is valid and a company name is set;
            ' otherwise the user is sent to link a server.
            If isValid And Not String.IsNullOrEmpty(GetCompanyName()) Then

                btnServices_Click(Nothing, Nothing)

            Else

                btnLinkServer_Click(Nothing, Nothing)

            End If

            If isValid Then RefreshStatusText()
            StartRefreshTimer()

            ' Reads the stored screen password from the per-user VB settings under this product
            ' name and decrypts it with key "OM". When nothing is stored, the Clear Password menu
            ' item is disabled.
            If String.IsNullOrEmpty(DecryptStr(GetSetting(Application.ProductName, "Screen", "Passw", ""), "OM")) Then

                ClearPasswordToolStripMenuItem.Enabled = False

            End If

            LoadGroupComboBox()

            ' Info: Form load is completed here.
            _meLoad = True
            ' Load contact server async...
            CSConnection.ConnectToContactServer()

            LoadVersions()
            SetWindowSize()
            AddHandlers()

            ' Comes after AddHandlers, which subscribes CheckNewVersionAvailable to this
            ' notification.
            MAIN_PLUGIN_HOST.RaiseNewVersionNotification()

            AddMenuHeader()
            SetUserLimit()

            ' Removes ServerManager.exe from the application folder on every load.
            OM.OMCommon.Func.DeleteFile(Path.Combine(appPath, "ServerManager.exe"))

        Catch ex As Exception
            AppendFile("Main_Load", ex)
        End Try

    End Sub

    Private Sub SetUserLimit()

        Try

            Dim limitUsers As Int16
            ' TryParse leaves 0 when the option is not a valid Int16 (for example "abc" or
            ' "40000"), and the next line turns that 0 into 200.
            Int16.TryParse(ConfigOpt.GetOption("UserLimit", "200"), limitUsers)

            If limitUsers = 0 Then limitUsers = 200
            ' Strictly greater than: with a limit of 200, 200 users is not over the limit, but 201
            ' users is.
            IS_MAX_USERS = gLS.GetUsersCount > limitUsers

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub AddHandlers()

        Try

            AddHandler MAIN_PLUGIN_HOST.NewVersionNotification, AddressOf CheckNewVersionAvailable
            AddHandler MAIN_PLUGIN_HOST.OpenDefaultApi, AddressOf OnOpenDefaultApi
            ' OnMessage is attached only if CSCON is already set at this point; otherwise no
            ' handler is added here.
            If CSCON IsNot Nothing Then AddHandler CSCON.OnMessage, AddressOf OnMessage

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub LoadPluginServices()

        Try

            Dim pluginInfoPath = Path.Combine(PLUGIN_PATH, "Output") ' Plugin info files path

            ' If reading any of the three settings throws, none of rows 2 to 4 are filled and the
            ' error is logged.
            Dim PO As New OutputServices
            Dim plgApache As ApacheAttributes = PO.GetApacheSettings
            Dim plgMySQL As MySQLAttributes = PO.GetMySQLSettings
            Dim plgOBO As OboAttributes = PO.GetOboSettings

            m_services(2, 0) = "OutputMessengerApache"
            m_services(2, 1) = "Output Messenger - Apache"
            m_services(2, 2) = "Apache/2.4.9 (Win32) PHlP/5.5.12"
            m_services(2, 3) = String.Format("TCP: {0}", plgApache.WebPort)
            m_services(2, 4) = Path.Combine(plgApache.PathApache, "bin\outputmessenger_httpd.exe")
            m_services(2, 5) = "True"
            m_services(2, 6) = " -k runservice"

            m_services(3, 0) = "OutputMessengerMySQL"
            m_services(3, 1) = "Output Messenger - MySQL"
            m_services(3, 2) = "Output Messenger - MySQL"
            m_services(3, 3) = String.Format("TCP: {0}", plgMySQL.SqlPort)
            m_services(3, 4) = Path.Combine(plgMySQL.PathMySQL, "bin\outputmessenger_mysqld.exe")
            m_services(3, 5) = "True"
            m_services(3, 6) = " OutputMessengerMySQL"
            ' Column 7 is set only for the MySQL row. The batch file path is wrapped in quotes so
            ' that folders containing spaces stay one argument.
            m_services(3, 7) = """" & Path.Combine(pluginInfoPath, "mysqlfail.bat") & """"

            m_services(4, 0) = "OutputMessengerOBO"
            m_services(4, 1) = "Output Messenger - OBO"
            m_services(4, 2) = "Output Messenger - OBO"
            m_services(4, 3) = String.Format("TCP: {0}", plgOBO.OboPort)
            m_services(4, 4) = Path.Combine(plgOBO.OboPath, "oboservice.exe")
            m_services(4, 5) = "True"

        Catch ex As Exception
            AppendFile("LoadPluginServices", ex)
        End Try

    End Sub

    Private Sub Main_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown

        Try

            ' Keys typed while renaming a display name, or while the list is hidden, never trigger
            ' list shortcuts.
            If txtUserDisplayName.Focused Then Exit Sub
            If Not lstView.Visible Then Exit Sub

            ' Ctrl combinations exit before the plain-key handling, so Ctrl+Delete or Ctrl+Enter
            ' does nothing.
            If e.Control Then

                Select Case e.KeyCode

                    Case Keys.N

                        ' The Tag names the list currently shown; any other value ignores the
                        ' shortcut.
                        Select Case lstView.Tag

                            Case "GROUP"

                                mnuGroupNew_Click(Nothing, Nothing)

                            Case "USER"

                                mnuUserNew_Click(Nothing, Nothing)

                            Case "CHATROOM"

                                mnuChaRoomNew.PerformClick()

                            Case "API"

                                mnuAPINew.PerformClick()

                        End Select

                    Case Keys.E
                        ' Ctrl+E and Enter both open the selected item through the double-click
                        ' handler.
                        lstView_DoubleClick(Nothing, Nothing)

                    Case Keys.V

                        If lstView.Tag = "CHATROOM" Then mnuChatRoomViewLog.PerformClick()

                End Select

                Exit Sub

            End If

            Select Case e.KeyCode

                Case Keys.Return
                    lstView_DoubleClick(Nothing, Nothing)

                Case Keys.Delete
                    Select Case lstView.Tag

                        Case "GROUP"

                            mnuGroupDelete_Click(Nothing, Nothing)

                        Case "USER"

                            mnuUserDelete_Click(Nothing, Nothing)

                        Case "CHATROOM"

                            mnuChatRoomDelete.PerformClick()

                        Case "API"

                            mnuAPIDelete.PerformClick()

                    End Select

            End Select

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

#Region " Ports "

    Private Sub LoadServicePorNos()

        Dim voipTcpPort As Integer, voipUdpPort As Integer

        Try

            Dim appPort As Int64
            ' A missing option, unparsable text or 0 all fall back to 14121; for example "15000"
            ' gives "TCP: 15000".
            Int64.TryParse(ConfigOpt.GetOption("ApplicationPort", CStr(14121)), appPort)
            If appPort = 0 Then appPort = 14121

            m_services(0, 3) = $"TCP: {appPort}"

            ' Both ports stay 0 when the VoIP config file is absent, which gives "TCP/UDP: 0".
            LoadVOIPServerPortNo(voipTcpPort, voipUdpPort)
            Dim ports As String

            ' 10333 and 10334 show as "TCP/UDP: 10333/10334"; equal ports show once, as "TCP/UDP:
            ' 10333".
            If voipTcpPort <> voipUdpPort Then
                ports = $"TCP/UDP: {voipTcpPort}/{voipUdpPort}"
            Else
                ports = $"TCP/UDP: {voipTcpPort}"
            End If
            m_services(1, 3) = ports

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub LoadVOIPServerPortNo(ByRef tcpPortNo As Integer, ByRef udpPortNo As Integer)

        Try

            Dim CONFIG = Path.Combine(My.Application.Info.DirectoryPath, "VoipServer", "tt5prosrv.xml")

            ' Any error leaves the ports as parsed so far. The exception is logged.
            If Not File.Exists(CONFIG) Then Return

            Dim doc As New Xml.XmlDocument
            doc.Load(CONFIG)

            Dim nodes As Xml.XmlNodeList

            nodes = doc.SelectNodes("/teamtalk/general/tcpport")
            ' When several nodes match, the last one decides. Integer.TryParse writes 0 on
            ' failure, so an unparsable last node resets the port to 0.
            For Each node As Xml.XmlNode In nodes
                Integer.TryParse(node.InnerText, tcpPortNo)
            Next

            nodes = doc.SelectNodes("/teamtalk/general/udpport")
            For Each node As Xml.XmlNode In nodes
                Integer.TryParse(node.InnerText, udpPortNo)
            Next

        Catch ex As Exception
            AppendFile("LoadVOIPServerPortNo", ex)
        End Try

    End Sub

#End Region

#Region " Closing "

    Private Sub Main_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try

            DisposeExtensionControls()
            DisposePluginListControls()
            ' Stopping the timer keeps further status queries from being queued after the form has
            ' closed.
            EndRefreshTimer()

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

#End Region

#Region " Timer "

    Private Sub StartRefreshTimer()

        Try

            ' Guards against a second timer; a new one is created only after EndRefreshTimer
            ' clears the field.
            If _refreshTimer IsNot Nothing Then Return

            _refreshTimer = New System.Timers.Timer
            _refreshTimer.Interval = _refreshInterval
            _refreshTimer.AutoReset = False 'raise the event once
            _refreshTimer.Enabled = True
            ' No SynchronizingObject is set, so Elapsed runs on a thread-pool thread and not on
            ' the UI thread.
            AddHandler _refreshTimer.Elapsed, AddressOf RefreshTimerElapsed

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub EndRefreshTimer()

        Try

            If _refreshTimer Is Nothing Then Return

            _refreshTimer.Enabled = False
            ' The field is cleared so that a later StartRefreshTimer can create a new timer.
            _refreshTimer = Nothing

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub RefreshTimerElapsed()

        Try

            ' Restores the normal interval and leaves the timer disabled, so the next run happens
            ' only when ResetRefreshTimerInterval enables it again.
            _refreshTimer.Interval = _refreshInterval
            _refreshTimer.Enabled = False

            UpdateStatus()

        Catch ex As Exception
            AppendFile("_refreshTimerElapsed", ex)
        End Try

    End Sub

    Public Sub ResetRefreshTimerInterval(Optional resetInterval As Int16 = 2)

        Try

            If _refreshTimer IsNot Nothing Then

                ' Converts seconds to milliseconds; the default of 2 gives 2000. Enabling the
                ' timer schedules one more single run.
                _refreshTimer.Interval = resetInterval * 1000
                _refreshTimer.Enabled = True

            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub UpdateStatus()

        Try

            If IsDisposed Then Exit Sub

            ' Moves the server query to the thread pool so that neither the timer thread nor the
            ' UI waits on it.
            ThreadPool.QueueUserWorkItem(AddressOf ThreadUpdateStatus)

        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub

    Private Sub ThreadUpdateStatus()

        ' Run only from thread
        Try

            If IsDisposed Then Exit Sub

            Dim status = WebAPIClient.GetServerStatus
            ' The status is handed on without a check; BeginInvokeUpdateStatus drops empty
            ' results.
            BeginInvokeUpdateStatus(status)

        Catch ex As Exception
            AppendFile("ThreadUpdateStatus", ex)
        End Try

    End Sub

    Private Sub BeginInvokeUpdateStatus(status As String)

        Try

            If IsDisposed OrElse String.IsNullOrEmpty(status) Then Exit Sub

            ' For example, status "Running" gives "<saved title> @ Running". The delegate is built
            ' from _text, so earlier statuses never pile up in the title.
            Dim err As MethodInvoker = Sub() Text = $"{_text} @ {status}" ' Set text when server responds

            ' BeginInvoke queues the title change on the UI thread without waiting, because this
            ' method is called from a pool thread.
            BeginInvoke(err)

        Catch ex As Exception
            AppendFile("UpdateStatus", ex)
        End Try

    End Sub

#End Region

#End Region

End Class
