' Handles the main form's actions for Windows services, chat rooms, API keys and the plugin tab.
' One shared list view (lstView) holds every view, and its Tag names the view now shown:
' "SERVICE", "CHATROOM", "API" and so on. The refresh button dispatches on that Tag. In the
' services view, each item's Tag is a row index into the m_services table. Starting or stopping
' row 0 also drives the helper servers and rows 2 and 3. The chat room view is paged through the
' user paging state, and its last-updated date is read from the newest log file in each room's
' folder.
Imports OM
Imports OM.ComboObject
Imports OM.Structure
Imports OM.OMCommon
Imports OM.OMLS
Imports OM.OMLS.DTO
Imports OM.OMCommon.Constants
Imports System.Linq
Imports System.Reflection
Imports System.Dynamic
Imports System.Collections.Generic
Imports System.Text
Imports OM.OMCommon.Func
Imports OM.OMPacket.TOM
Imports System.DirectoryServices
Imports System.DirectoryServices.AccountManagement
Imports System.Security.Principal
Imports System.Collections
Imports System.Data
Imports Newtonsoft.Json
Imports OM.OMLSDB.DTO
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.StartPanel
Imports OM.OMCommon.Constants.File
Imports ICSharpCode
Imports PluginService = OM.Plugin.Service
Imports System.IO
Imports OM.PluginService
Imports OM.Plugin
Imports System.Web
Imports OM.DirectSupportDB
Imports elan = QuadaLio.EncryptLegacyAccessKey
Imports Microsoft.Win32
Imports QuadaLio.RESTfulClient
Imports System.Text.RegularExpressions
Imports OM.FileReader
Imports OM.APIManager

Partial Public Class Main
    Inherits Form


    ''' <summary>
    ''' Reloads whichever view lstView.Tag names. The status text is refreshed for every tag except
    ''' "LS", so tags with no Case, such as "CHATROOM", still get RefreshStatusText.
    ''' </summary>
    Private Sub tsbRefresh_Click(sender As Object, e As EventArgs) Handles tsbRefresh.Click
        Try
            Dim _refreshCount As Boolean = True
            Select Case lstView.Tag
                Case "SERVICE"
                    LoadServices(True)
                Case "GROUP"
                    LoadGroups()
                Case "USER"
                    LoadUsers()
                Case "LS"
                    LoadLS()
                    _refreshCount = False
            End Select

            If (_refreshCount = True) Then
                RefreshStatusText()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Switches to the services view first when another view is shown, so that the selected item's
    ''' Tag is a row index into m_services. The second Try runs even after the first one fails or
    ''' leaves early. It restores the cursor and selection state, but it refreshes the status only
    ''' when the license check passed.
    ''' </summary>
    Private Sub mnuServiceStart_Click(sender As Object, e As EventArgs) Handles mnuServiceStart.Click
        Dim _refreshCount As Boolean = False

        Try

            If lstView.Tag <> "SERVICE" Then LoadServices(False)
            If Not HaveSelectedItems() Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim iCnt As Integer = lstView.SelectedItems.Item(0).Tag

            If CheckVersionLicense() = False Then
                ' Exit Try jumps to the cleanup block below with _refreshCount still False, so
                ' nothing is installed and the status text is not refreshed.
                Exit Try
            Else
                _refreshCount = True
            End If

            InstallToWindowsService(iCnt)
            ' Only the service in row 0 (matched by name in column 0) brings up the Apache, MySQL
            ' and Obo helper servers and resets the connection timeout count.
            If m_services(iCnt, 0) = m_services(0, 0) Then
                Dim apache As Boolean
                Dim mysql As Boolean
                Dim obo As Boolean

                ' The three flags are passed ByRef and are filled by NeededPluginsServices. Each
                ' helper server starts only if its flag comes back True.
                PluginHelper.NeededPluginsServices(apache, mysql, obo)

                Dim outputService As New OM.Plugin.OutputServices()

                If apache = True Then
                    outputService.StartApacheServer()

                End If

                If mysql = True Then
                    outputService.StartMySQLServer()
                End If

                If obo = True Then
                    outputService.StartOboServer()
                End If

                LoadServices(True)
                CSConnection.ResetConnectionTimeoutCount()
            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try

        Try
            lstView_ItemSelectionChanged(Nothing, Nothing)
            Me.Cursor = Cursors.Default
            If _refreshCount Then
                RefreshStatusText()
            End If
            ResetRefreshTimerInterval(2)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the service command line from one m_services row. By default the executable is column
    ''' 4 joined to the application's folder, with no arguments. When column 5 is "True", column 4
    ''' is used as it stands, column 6 is appended right after the quoted path, and column 7 is the
    ''' password. Example: column 4 "svc.exe" with column 5 not "True" gives "&lt;app
    ''' folder&gt;\svc.exe" in quotes and no arguments.
    ''' </summary>
    Private Sub InstallToWindowsService(ByVal iCnt As Short)

        Try
            Dim fi As String = Path.Combine(Path.GetDirectoryName(Application.ExecutablePath), m_services(iCnt, 4))
            Dim param As String = String.Empty
            Dim pwd As String = String.Empty
            If m_services(iCnt, 5) = "True" Then
                fi = m_services(iCnt, 4)
                param = m_services(iCnt, 6)
                pwd = m_services(iCnt, 7)
            End If

            ' Column 7 may hold Nothing, so the password is forced to an empty string before it
            ' reaches InstallService.
            If pwd Is Nothing Then pwd = String.Empty

            ' Items is indexed here by key (the service name in column 0). When no item has that
            ' key the result is Nothing, which is why each later use checks lv.
            Dim lv As ListViewItem = lstView.Items(m_services(iCnt, 0))


            'create service
            Try
                ' Throwing sends control to the Catch below, so a missing executable gets the same
                ' uninstall, icon reset and message box as a failed install.
                If Not System.IO.File.Exists(fi) Then
                    Throw (New Exception("This application is not properly installed!" & vbCrLf & vbCrLf & "The following file is missing:" & vbCrLf & fi & vbCrLf & vbCrLf & "Please reinstall!"))

                End If
                ' A failed license check leaves the inner Try silently, with no install and no
                ' message.
                If CheckVersionLicense() = False Then
                    Exit Try
                End If

                If PluginService.InstallService(m_services(iCnt, 0), m_services(iCnt, 1), m_services(iCnt, 2), String.Format("""{0}""", fi) & param, pwd) = True Then
                    If Not lv Is Nothing Then
                        lv.SubItems(1).Text = "Running"
                        lv.ImageKey = "SERVICE"
                    End If
                End If
            Catch ex As Exception
                ' Removes whatever part of the service was already registered and shows the item
                ' as stopped ("SERVICE_S" icon, blank status), so the list matches the real state.
                PluginService.UninstallService(m_services(iCnt, 0))
                If Not lv Is Nothing Then
                    Try
                        lv.SubItems(1).Text = ""
                        lv.ImageKey = "SERVICE_S"
                    Catch ex1 As Exception
                        AppendFile(ex1)
                    End Try
                End If

                Dim strmessage As String = ex.Message
                ' When the service could not be started, the message gets a hint to run the
                ' program as administrator.
                If strmessage.Contains("Unable to start this service") Then
                    strmessage = strmessage + vbCrLf + "For permission related issues, Try running QuadaLio.exe by right click > Run as Administrator."
                End If
                MsgBox(strmessage, vbCritical)
            End Try
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Uninstalls the selected service and marks it stopped. For the row 0 service it also
    ''' uninstalls the services in rows 2 and 3, then reloads the list. Errors in the uninstall are
    ''' logged and shown, but the cursor, selection state and status text are still reset
    ''' afterwards.
    ''' </summary>
    Private Sub mnuServiceStop_Click(sender As Object, e As EventArgs) Handles mnuServiceStop.Click
        Try
            If lstView.Tag <> "SERVICE" Then LoadServices(False)
            If Not HaveSelectedItems() Then
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor

            Try
                Dim iCnt As Integer = lstView.SelectedItems.Item(0).Tag

                PluginService.UninstallService(m_services(iCnt, 0))
                lstView.SelectedItems.Item(0).SubItems(1).Text = ""
                lstView.SelectedItems.Item(0).ImageKey = "SERVICE_S"
                If m_services(iCnt, 0) = m_services(0, 0) Then
                    PluginService.UninstallService(m_services(2, 0))
                    PluginService.UninstallService(m_services(3, 0))
                    LoadServices(True)
                End If
            Catch ex As Exception
                AppendFile(ex)
                MsgBox(ex.Message)
            End Try
            lstView_ItemSelectionChanged(Nothing, Nothing)
            Me.Cursor = Cursors.Default
            RefreshStatusText()
            ResetRefreshTimerInterval(2)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar Run button does exactly what the Start menu item does.
    ''' </summary>
    Private Sub tsbRun_Click(sender As Object, e As EventArgs) Handles tsbRun.Click
        Try
            mnuServiceStart_Click(Nothing, Nothing)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The toolbar Stop button does exactly what the Stop menu item does.
    ''' </summary>
    Private Sub tsbStop_Click(sender As Object, e As EventArgs) Handles tsbStop.Click
        Try
            mnuServiceStop_Click(Nothing, Nothing)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub AboutToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles AboutToolStripMenuItem.Click
        frmAbout.ShowDialog()
    End Sub

    Private Sub optLSPro_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    Private Sub LinkLabel1_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs)
        Try
            OpenLink("http://www.vendor.example/corporate.aspx")
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Turns the shared list view into the chat room view and fills one page of rooms. The query
    ''' uses the page index, sort column and order that ResetRoomPanel sets, and the filter text
    ''' from txtUserDisplayName. The page size comes from cboUserRows; if its text is not an
    ''' integer, TryParse leaves iMaxRows at 0.
    ''' </summary>
    Private Sub LoadChatRoom()
        Dim objItem As ListViewItem
        Try

            Cursor.Current = Cursors.WaitCursor

            ' The list is about to be cleared, so nothing is selected; only New is left enabled.
            mnuChaRoomNew.Enabled = True
            mnuChatRoomEdit.Enabled = False
            mnuChatRoomDelete.Enabled = False
            mnuChatRoomViewLog.Enabled = False

            ResetTBButtons()

            lstView.SuspendLayout()
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None

            lstView.Tag = "CHATROOM"
            lstView.ContextMenuStrip = cmsChatRoom

            lstView.Columns.Add("Chat Room Name", 200, HorizontalAlignment.Left)
            lstView.Columns.Add("Owner", 200, HorizontalAlignment.Left)
            lstView.Columns.Add("Members", 200, HorizontalAlignment.Left)
            lstView.Columns.Add("Last Updated", 200, HorizontalAlignment.Left)

            Dim iMaxRows As Integer
            Dim iPageCount As Integer

            Integer.TryParse(cboUserRows.Text, iMaxRows)
            ' The paging links are first reset with a page count of 0. They are set again below,
            ' after the query returns the real count through the ByRef iPageCount.
            SetPagingLinks(0, iMaxRows)

            Dim chatrooms As List(Of OMLSDB.DTO.ChatRoom) = gLS.GetChatRoomListWithUserCount(
                                                                           COMPANY_ID,
                                                                           _UsersPageIndex,
                                                                           iMaxRows,
                                                                           _UserSortName,
                                                                           _UserSortOrder,
                                                                           iPageCount,
                                                                           txtUserDisplayName.Text
                                                                           )

            ' The "LP" setting is a base folder. Each room's log folder is
            ' <base>\<COMPANY_ID>\<RoomKey>. If the setting is missing or empty, rows get no "Last
            ' Updated" sub-item at all.
            Dim roomsettings As Settings = gLS.GetSettings(COMPANY_ID, "LP")
            Dim companyPath As String = String.Empty
            If roomsettings IsNot Nothing AndAlso Not String.IsNullOrEmpty(roomsettings.Value) Then
                companyPath = Path.Combine(roomsettings.Value, COMPANY_ID)
            End If

            For Each room As OMLSDB.DTO.ChatRoom In chatrooms
                objItem = lstView.Items.Add(room.RoomName, "CHATROOM")
                ' The ChatRoomID stored in Tag is what the view log, edit and delete handlers read
                ' back.
                objItem.Tag = room.ChatRoomID
                objItem.SubItems.Add(room.OwnerName)
                objItem.SubItems.Add(room.UserCount)
                If Not String.IsNullOrEmpty(companyPath) Then
                    objItem.SubItems.Add(GetChatroomUpdatedDate(Path.Combine(companyPath, room.RoomKey)))
                End If
            Next
            If lstView.Items.Count > 0 Then
                lblExport.Visible = True
            End If

            SetPagingLinks(iPageCount, iMaxRows)

            DispCountByDb()

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        ' ResumeLayout sits outside the Try, so the list view resumes layout even after an error.
        lstView.ResumeLayout()
    End Sub



    ''' <summary>
    ''' Finds the room's newest log date. It keeps the files whose names start with a digit and
    ''' takes the one that sorts last by ordinal string order, so names must be the same width to
    ''' sort by value: "9.txt" sorts after "10.txt". Lines of that file are read from the end. The
    ''' first line whose text before its first comma parses through ConvertDateString gives the
    ''' result as yyyy-MM-dd, and lines that fail to parse are skipped. If there is no folder, no
    ''' matching file or no parsable line, the result is an empty string.
    ''' </summary>
    Private Function GetChatroomUpdatedDate(ByVal roomPath As String) As Object
        Dim file_date As String = String.Empty
        Try
            Dim dir_exist As Boolean = Directory.Exists(roomPath)
            If dir_exist Then
                Dim files As IEnumerable(Of String) = Directory.GetFiles(roomPath, "*", SearchOption.TopDirectoryOnly).Where(Function(f) Regex.IsMatch(Path.GetFileName(f), "^\d"))
                Dim files_name() As String = files.OrderByDescending(Function(f) f).ToArray()
                Dim files_name_count As Integer = files_name.Count()
                If files_name_count > 0 Then
                    Dim latest_file_name As String = files_name(0)
                    Dim reader As New ReverseLineReader(latest_file_name)
                    Dim lines As IEnumerator(Of String) = reader.GetEnumerator()

                    While lines.MoveNext()
                        Try
                            Dim date_string As String = lines.Current.Split(",")(0)
                            file_date = ConvertDateString(date_string).ToString("yyyy-MM-dd")
                            Exit While
                        Catch ex As Exception

                        End Try

                    End While
                End If
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
        Return file_date
    End Function

    ''' <summary>
    ''' Opens the selected room's log in a modeless, resizable CentralLog window, passing the
    ''' ChatRoomID from the item's Tag.
    ''' </summary>
    Private Sub mnuChatRoomViewLog_Click(sender As Object, e As EventArgs) Handles mnuChatRoomViewLog.Click
        Try

            If Not HaveSelectedItems() Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor

            Dim frmchatlog As New CentralLog(lstView.SelectedItems(0).Tag, True) With {
                .TopLevel = True,
                .Dock = DockStyle.Fill,
                .StartPosition = FormStartPosition.CenterScreen,
                .FormBorderStyle = FormBorderStyle.Sizable
            }

            frmchatlog.Show()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' ResetRoomPanel must run first, because it sets the sort, page and row-count state that
    ''' LoadChatRoom reads.
    ''' </summary>
    Private Sub btnChatRoom_Click(sender As Object, e As EventArgs) Handles btnChatRoom.Click
        Try
            Call ResetRoomPanel()
            LoadChatRoom()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Prepares the side panel and paging state for the chat room view. It sorts by room name
    ''' ascending, starts at page 1 and sets the total page count to 0.
    ''' </summary>
    Private Sub ResetRoomPanel()
        Try

            ResetButtons()

            pnlDepartmentSearch.Visible = False

            pnlSearchUsers.Visible = True
            pnlUsers.Controls.Add(pnlSearchUsers)
            ' Mono's Controls.Add leaves a present child in place, so it is sent back (docked after the header) here.
            pnlSearchUsers.SendToBack()

            _UserSortName = "RoomName"
            _UserSortOrder = "asc"
            _UsersPageIndex = 1
            _UsersTotalPages = 0

            ' _meLoad is held False only while SetDefaultCboRows runs, and is True afterwards.
            _meLoad = False
            SetDefaultCboRows()
            _meLoad = True

            AddMenuHeader(lblbtnChatroom.Text)
            lstView.MultiSelect = True
            lblAddNew.Visible = True
            btnChatRoom.Image = My.Resources.hash_w
            lblbtnChatroom.ForeColor = Color.White

            If Not lstView.Visible Then lstView.Visible = True
            If Not pnlUsers.Visible Then pnlUsers.Visible = True

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the room dialog with Tag 0. On OK it appends a row using the dialog's name and member
    ''' count, and whatever the dialog's Tag holds at that point becomes the item's Tag for later
    ''' edit and delete. The owner column starts blank.
    ''' </summary>
    Private Sub mnuNewChaRoom_Click(sender As Object, e As EventArgs) Handles mnuChaRoomNew.Click
        Try
            Dim objfrmChatRoom As New frmChatRoom
            Try
                Me.Cursor = Cursors.WaitCursor
                With objfrmChatRoom
                    .Tag = 0
                    .Text = "Add New Chat Room"
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        Dim lstItem As ListViewItem
                        lstItem = lstView.Items.Add(.txtCusGroup.Text, "CHATROOM")
                        lstItem.Tag = .Tag
                        lstItem.SubItems.Add("")
                        lstItem.SubItems.Add(.CHAT_ROOM_USER_COUNT)

                        DispCountByDb()
                    End If
                End With

            Catch ex As Exception
                AppendFile(ex)
                MsgBox(ex.Message)
            End Try
            Me.Cursor = Cursors.Default
            objfrmChatRoom = Nothing
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Passes the selected room's ID to the dialog through Tag. On OK it updates the name and
    ''' member count, and blanks the owner when the dialog reports none. The cursor is restored
    ''' outside the Try, so it happens on both success and failure.
    ''' </summary>
    Private Sub mnuEditChatRoom_Click(sender As Object, e As EventArgs) Handles mnuChatRoomEdit.Click
        Dim objForm As frmChatRoom
        Try
            If Not HaveSelectedItems() Then
                Exit Sub
            End If
            objForm = New frmChatRoom
            Me.Cursor = Cursors.WaitCursor
            With objForm
                .Tag = lstView.SelectedItems.Item(0).Tag
                .Text = "Edit Chat Room"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    With lstView.SelectedItems.Item(0)
                        .Text = objForm.txtCusGroup.Text
                        If Not (objForm.OWNER_AVAILABLE) Then
                            .SubItems(1).Text = String.Empty
                        End If
                        .SubItems(2).Text = objForm.CHAT_ROOM_USER_COUNT
                    End With
                End If
            End With

        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes each selected room after one confirmation. The room is fetched before deletion, so
    ''' its user keys, photo key and room key remain usable afterwards. Errors are shown in a
    ''' message box but are not passed to AppendFile.
    ''' </summary>
    Private Sub mnuChatRoomDelete_Click(sender As Object, e As EventArgs) Handles mnuChatRoomDelete.Click
        Try
            If lstView.Items.Count = 0 Then Exit Sub
            If lstView.SelectedItems.Count = 0 Then Exit Sub

            If MsgBox("Are you sure to delete this item(s) ?", MsgBoxStyle.YesNo,
               "ChatRoom") = MsgBoxResult.Yes Then

                For Each lst As ListViewItem In lstView.SelectedItems
                    Dim roomid As Long
                    Long.TryParse(lst.Tag, roomid)
                    Dim roomdata As OMLSDB.DTO.ChatRoom = gLS.GetChatRoomByRoomID(roomid)

                    ' User keys are joined with commas and the trailing comma is dropped: keys "a"
                    ' and "b" give "a,b," and then "a,b".
                    Dim room_users_key As New StringBuilder
                    If roomdata.ChatRoomUserList IsNot Nothing Then
                        For Each cu As OMLSDB.DTO.ChatRoomUser In roomdata.ChatRoomUserList
                            room_users_key.AppendFormat("{0},", cu.UserKey)
                        Next
                        If (room_users_key.Length > 1) Then
                            room_users_key.Remove(room_users_key.Length - 1, 1)
                        End If
                    End If

                    ' Only after the database delete succeeds are the two photo files removed, the
                    ' row dropped, the count redrawn and the web API told. The web API is told
                    ' only when the room had at least one user key.
                    If (gLS.DeleteChatRoomByRoomId(roomid, COMPANY_ID)) Then

                        If Not (String.IsNullOrEmpty(roomdata.PhotoKey)) Then
                            DeleteFile(Path.Combine(CHATROOM_PHOTO_PATH, roomdata.PhotoKey))
                            DeleteFile(Path.Combine(CHATROOM_PHOTO_SMALL_PATH, roomdata.PhotoKey))
                        End If

                        lst.Remove()
                        DispCountByDb()

                        If (room_users_key.Length > 0) Then
                            WebAPIClient.DeleteChatRoom(roomdata.RoomKey, room_users_key.ToString())
                        End If

                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the chat room view before clicking New, so the new row lands in the chat room
    ''' list.
    ''' </summary>
    Private Sub mnuFileNewChatroom_Click(sender As Object, e As EventArgs) Handles mnuFileNewChatroom.Click
        Try
            Call btnChatRoom_Click(Nothing, Nothing)
            mnuChaRoomNew.PerformClick()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Turns the shared list view into the API key view. ChangeAPIToCompany is called before
    ''' GetAPIList, and each row's Tag holds the ApikeyID.
    ''' </summary>
    Private Sub LoadAPI()
        Try
            Cursor.Current = Cursors.WaitCursor
            mnuAPINew.Enabled = True
            mnuAPIEdit.Enabled = False
            mnuAPIDelete.Enabled = False

            ResetTBButtons()

            lstView.SuspendLayout()
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None

            lstView.Tag = "API"
            lstView.ContextMenuStrip = cmsAPI

            lstView.Columns.Add("Name", 300, HorizontalAlignment.Left)
            lstView.Columns.Add("API Key", 400, HorizontalAlignment.Left)

            gLS.ChangeAPIToCompany(COMPANY_ID)

            Dim objListApi As OMLSDB.DTO.API() = gLS.GetAPIList(COMPANY_ID)

            For Each objApi As OMLSDB.DTO.API In objListApi

                Dim lst As ListViewItem = lstView.Items.Add(objApi.Name, "API")
                lst.Tag = objApi.ApikeyID
                lst.SubItems.Add(objApi.Apikey)

            Next

            DispCount(0)
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        lstView.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Hosts a new PluginList form inside pnlPluginlist as a non-top-level, fill-docked child.
    ''' </summary>
    Private Sub LoadPlugin()
        Try

            Cursor.Current = Cursors.WaitCursor

            If Not pnlPluginlist.Visible Then pnlPluginlist.Visible = True


            Dim objPlugin As New PluginList()

            objPlugin.TopLevel = False
            objPlugin.Dock = DockStyle.Fill

            pnlPluginlist.Controls.Add(objPlugin)

            objPlugin.Show()

            Cursor.Current = Cursors.Default
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Disposes any PluginList forms hosted in the plugin panel; any error while doing so is
    ''' swallowed.
    ''' </summary>
    Private Sub DisposePluginListControls()
        Try

            If pnlPluginlist.Controls.Count > 0 Then
                For Each cntrl As Control In pnlPluginlist.Controls
                    If cntrl.GetType.Equals(GetType(PluginList)) Then
                        cntrl.Dispose()
                    End If
                Next
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Builds the API tab. Page 1 gets the shared list view plus a fresh ApiSSLControl docked at
    ''' the top, after any earlier ApiSSLControl is disposed and the page is cleared.
    ''' </summary>
    Private Sub btnAPI_Click(sender As Object, e As EventArgs) Handles btnAPI.Click
        Try

            ResetButtons()

            lstView.MultiSelect = True
            btnAPI.Image = My.Resources.API_W
            lblbtnAPI.ForeColor = Color.White

            If Not TabAPI.Visible Then TabAPI.Visible = True

            Dim ctrl As Control
            Dim obj As ApiSSLControl
            For Each ctrl In TabAPI.TabPages(1).Controls
                If ctrl.GetType.Equals(GetType(ApiSSLControl)) Then
                    ctrl.Dispose()
                End If
            Next

            TabAPI.TabPages(1).Controls.Clear()
            lstView.Dock = DockStyle.Fill
            TabAPI.TabPages(1).Controls.Add(lstView)
            obj = New ApiSSLControl
            obj.Dock = DockStyle.Top
            TabAPI.TabPages(1).Controls.Add(obj)
            ' Bringing the fill-docked list view to the front makes it dock last, so it takes only
            ' the space left below the top-docked control.
            lstView.BringToFront()

            If Not (lstView.Visible) Then lstView.Visible = True


            If Not pnlUsers.Visible Then pnlUsers.Visible = True
            pnlUsers.Padding = New Padding(pnlUsers.Padding.Left, 10, pnlUsers.Padding.Right, pnlUsers.Padding.Bottom)

            LoadAPI()
            ' The Tag of tab page 0 marks a one-time step: the plugin panel is built and moved
            ' from Panel1 into the tab only on the first click. After that the Tag is "1" and the
            ' step is skipped.
            If TabAPI.TabPages(0).Tag Is Nothing Then
                LoadPlugin()
                Panel1.Controls.Remove(pnlPluginlist)
                TabAPI.TabPages(0).Controls.Add(pnlPluginlist)
                pnlPluginlist.BringToFront()
                TabAPI.TabPages(0).Tag = "1"
            End If


        Catch ex As Exception
            AppendFile("btnAPI_Click", ex)
        End Try
    End Sub

End Class
