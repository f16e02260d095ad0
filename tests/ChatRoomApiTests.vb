Imports System.Drawing
Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports OM.OMLSDB.DTO
Imports QuadaLio
Imports Timer = System.Windows.Forms.Timer

''' <summary>Chat rooms (list, add, edit, delete, export), API keys and the API's SSL, driven through the manager's window.</summary>
Public Class ChatRoomApiTests

    Private Shared Function AddUser(ByVal name As String) As User
        Dim u As New User With {.DisplayName = name, .LoginName = name.ToLower(), .Role = "U", .Active = True, .Gender = "M"}
        gLS.AddUser(COMPANY_ID, u)
        Return u
    End Function

    ''' <summary>A room with members given as (user, role) and, when photo is set, its two photo files.</summary>
    Private Shared Function AddRoom(ByVal name As String, ByVal photo As Boolean, ParamArray members As Tuple(Of User, String)()) As ChatRoom
        Dim r = gLS.AddChatRoom(New ChatRoom With {.CompanyID = COMPANY_ID, .RoomName = name, .RoomKey = Unique("k") & "@conference.com",
                                                   .UpdatedDate = New Date(2020, 1, 2), .PhotoKey = If(photo, Unique("C") & ".jpg", Nothing)})
        gLS.AddChatRoomUser(r.ChatRoomID, String.Join(";", members.Select(Function(m) String.Format("{0}|{1}|{2}", m.Item1.UserID, m.Item1.UserKey, m.Item2))))
        If photo Then
            For Each folder In {CHATROOM_PHOTO_PATH, CHATROOM_PHOTO_SMALL_PATH}
                Directory.CreateDirectory(folder)
                Using bmp As New Bitmap(40, 40)
                    bmp.Save(Path.Combine(folder, r.PhotoKey))
                End Using
            Next
        End If
        Return gLS.GetChatRoomByRoomID(r.ChatRoomID)
    End Function

    Private Shared Function Row(ByVal f As QuadaLio.Main, ByVal text As String) As ListViewItem
        Return f.lstView.Items.Cast(Of ListViewItem).FirstOrDefault(Function(i) i.Text = text)
    End Function

    Private Shared Sub OpenRooms(ByVal f As QuadaLio.Main, ByVal search As String)
        Raise(f.btnChatRoom, "OnClick", EventArgs.Empty)
        f.txtUserDisplayName.Text = search
        Raise(f.txtUserDisplayName, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        For Each i As ListViewItem In f.lstView.Items
            i.Selected = True
        Next
        Pump()
    End Sub

    Private Shared Sub SelectGridRows(ByVal grid As DataGridView, ParamArray names As String())
        grid.ClearSelection()
        For Each r As DataGridViewRow In grid.Rows
            r.Selected = names.Contains(CStr(r.Cells(0).Value))
        Next
    End Sub

#Region "Chat rooms"

    <Fact>
    Public Sub ChatRoomsPageShowsOwnerMembersLastUpdatedAndPagesSearchesCounts()
        Dim f = StartManager()
        Dim prefix = Unique("Room")
        Dim ann = AddUser(Unique("Ann")), ben = AddUser(Unique("Ben"))
        Dim rooms As New List(Of ChatRoom) From {AddRoom(prefix & "A", False, Tuple.Create(ann, "O"), Tuple.Create(ben, "M"))}
        For i As Integer = 1 To 10
            rooms.Add(AddRoom(prefix & "B" & i.ToString("00"), False, Tuple.Create(ben, "M")))
        Next
        Dim a = rooms(0)
        Dim lp = gLS.GetSettings(COMPANY_ID, "LP")
        Dim logs = Path.Combine(Path.GetTempPath(), Unique("logs"))
        Dim roomLogs = Path.Combine(logs, CStr(COMPANY_ID), a.RoomKey)
        Directory.CreateDirectory(roomLogs)
        File.WriteAllText(Path.Combine(roomLogs, "202004.csv"), "2020-04-30 10:00:00,1,M,Ann,m1,old" & vbLf)
        File.WriteAllText(Path.Combine(roomLogs, "202005.csv"), "2020-05-01 10:00:00,1,M,Ann,m2,hi" & vbCrLf & "2020-05-06 09:30:00,2,M,Ben,m3,yo" & vbCrLf)
        gLS.SaveSettings(COMPANY_ID, "LP", logs, Nothing, Nothing)
        Try
            f.ChatRoomToolStripMenuItem.PerformClick()
            Assert.Equal({"Chat Room Name", "Owner", "Members", "Last Updated"}, f.lstView.Columns.Cast(Of ColumnHeader).Select(Function(c) c.Text).ToArray())
            Assert.True(f.lstView.Top >= f.pnlSearchUsers.Bottom, "the list lies under the search bar")
            f.cboUserRows.Text = "10"
            f.txtUserDisplayName.Text = prefix
            Raise(f.txtUserDisplayName, "OnKeyDown", New KeyEventArgs(Keys.Enter))
            Assert.Equal("Page 1 of 2", f.lblUsersPage.Text)
            Assert.Equal({prefix & "A", ann.DisplayName, "2", "2020-05-06"}, f.lstView.Items(0).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
            Assert.Equal(gLS.GetChatRoomsCount() & " Records", f.ToolStripStatusLabel.Text)
            Assert.True(f.lblExport.Visible)
            Raise(f.picNext, "OnClick", EventArgs.Empty)
            Assert.Equal({prefix & "B10", "", "1", ""}, f.lstView.Items.Cast(Of ListViewItem).Single().SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
        Finally
            gLS.SaveSettings(COMPANY_ID, "LP", If(lp Is Nothing, "", lp.Value), Nothing, Nothing)
            ' Other tests look for their rooms on the first page of the default size.
            rooms.ForEach(Sub(r) gLS.DeleteChatRoomByRoomId(r.ChatRoomID, COMPANY_ID))
            f.cboUserRows.Text = "50"
            f.Close()
        End Try
    End Sub

    <Fact>
    Public Sub NewChatRoomChecksNameThenSavesMembersAdminPhotoAndTellsServer()
        Dim f = StartManager()
        Dim taken = AddRoom(Unique("Taken"), False).RoomName
        Dim ann = AddUser(Unique("Ann")), ben = AddUser(Unique("Ben"))
        Dim name = Unique("New")
        Dim pic = Path.Combine(Path.GetTempPath(), Unique("pic") & ".jpg")
        Using bmp As New Bitmap(300, 200)
            bmp.Save(pic, Imaging.ImageFormat.Jpeg)
        End Using
        Dim seen As String = Nothing
        Dim sent = ServerCommands(Sub()
                                      OnNextDialog(Of frmChatRoom)(Sub(d)
                                                                       d.txtCusGroup.Text = taken.ToUpper()
                                                                       OnNextMessageBox(Sub(t) seen = t)
                                                                       d.btnOk.PerformClick()
                                                                       d.txtCusGroup.Text = name
                                                                       SelectGridRows(d.dgvGUsers, ann.DisplayName, ben.DisplayName)
                                                                       Raise(d.lblAdd, "OnClick", EventArgs.Empty)
                                                                       SelectGridRows(d.dgvGroupusers, ann.DisplayName)
                                                                       d.mnuAdmin.PerformClick()
                                                                       OnNextFileDialog(pic)
                                                                       OnNextDialog(Of frmPhoto)(Sub(p) p.btnOK.PerformClick())
                                                                       Raise(d.picbChatRoomPhoto, "OnClick", EventArgs.Empty)
                                                                       Dim unexpected = OnNextMessageBox(Sub(t) seen = t)
                                                                       d.btnOk.PerformClick()
                                                                       If d.Visible Then d.Close() ' a refused save would leave it open
                                                                       unexpected.Dispose()
                                                                   End Sub)
                                      f.mnuFileNewChatroom.PerformClick()
                                  End Sub, "chatroomupdate")
        Assert.Equal("Chat Room already exists", seen)
        Dim item = Row(f, name)
        Dim r = gLS.GetChatRoomByRoomID(item.Tag)
        Assert.Equal("2", item.SubItems(2).Text)
        Assert.Equal({ann.UserKey & "|A", ben.UserKey & "|M"}.OrderBy(Function(s) s), r.ChatRoomUserList.Select(Function(u) u.UserKey & "|" & u.Role).OrderBy(Function(s) s))
        Assert.True(File.Exists(Path.Combine(CHATROOM_PHOTO_PATH, r.PhotoKey)) AndAlso File.Exists(Path.Combine(CHATROOM_PHOTO_SMALL_PATH, r.PhotoKey)))
        Using img = Image.FromFile(Path.Combine(CHATROOM_PHOTO_SMALL_PATH, r.PhotoKey))
            Assert.Equal(New Size(38, 38), img.Size)
        End Using
        Assert.Contains("""Type"":""chatroomupdate"",""Arg1"":""0"",""Arg2"":""" & r.RoomKey & """", sent)
        f.Close()
    End Sub

    <Fact>
    Public Sub EditChatRoomByEnterRemovesMemberKeepsOthersDropsPhotoAndTellsServer()
        Dim f = StartManager()
        Dim ann = AddUser(Unique("Ann")), ben = AddUser(Unique("Ben"))
        Dim room = AddRoom(Unique("Edit"), True, Tuple.Create(ann, "O"), Tuple.Create(ben, "M"))
        OpenRooms(f, room.RoomName)
        Dim hadPhoto As Boolean
        Dim sent = ServerCommands(Sub()
                                      OnNextDialog(Of frmChatRoom)(Sub(d)
                                                                       hadPhoto = d.picbChatRoomPhoto.Image IsNot Nothing
                                                                       SelectGridRows(d.dgvGroupusers, ben.DisplayName)
                                                                       Raise(d.lblRemove, "OnClick", EventArgs.Empty)
                                                                       Raise(d.picDeleteUPhoto, "OnClick", EventArgs.Empty)
                                                                       d.btnOk.PerformClick()
                                                                       If d.Visible Then d.Close()
                                                                   End Sub)
                                      Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Enter))
                                  End Sub, "chatroomupdate")
        Assert.True(hadPhoto)
        Assert.Equal({room.RoomName, ann.DisplayName, "1"}, Row(f, room.RoomName).SubItems.Cast(Of ListViewItem.ListViewSubItem).Take(3).Select(Function(s) s.Text).ToArray())
        Dim r = gLS.GetChatRoomByRoomID(room.ChatRoomID)
        Assert.Equal(ann.UserKey & "|O", r.ChatRoomUserList.Single().UserKey & "|" & r.ChatRoomUserList.Single().Role)
        Assert.True(String.IsNullOrEmpty(r.PhotoKey))
        Assert.False(File.Exists(Path.Combine(CHATROOM_PHOTO_PATH, room.PhotoKey)) OrElse File.Exists(Path.Combine(CHATROOM_PHOTO_SMALL_PATH, room.PhotoKey)))
        Assert.Contains("""Arg2"":""" & room.RoomKey & """,""Arg3"":""" & ben.UserKey & """", sent)
        ' A room deleted meanwhile is not reported as saved: the error shows and the dialog stays open.
        Dim shown As String = Nothing, stayed As Boolean
        OpenRooms(f, room.RoomName)
        OnNextDialog(Of frmChatRoom)(Sub(d)
                                         gLS.DeleteChatRoomByRoomId(room.ChatRoomID, COMPANY_ID)
                                         Dim box = OnNextMessageBox(Sub(t) shown = t)
                                         d.btnOk.PerformClick()
                                         stayed = d.Visible
                                         d.Close()
                                         box.Dispose()
                                     End Sub)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Enter))
        Assert.True(stayed)
        Assert.False(String.IsNullOrEmpty(shown))
        f.Close()
    End Sub

    <Fact>
    Public Sub DeleteKeyDeletesChatRoomAndPhotoAfterConfirmationAndTellsServer()
        Dim f = StartManager()
        Dim ann = AddUser(Unique("Ann")), ben = AddUser(Unique("Ben"))
        Dim room = AddRoom(Unique("Del"), True, Tuple.Create(ann, "O"), Tuple.Create(ben, "M"))
        OpenRooms(f, room.RoomName)
        Dim seen As String = Nothing
        OnNextMessageBox(Sub(t) seen = t, DialogResult.No)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Equal("Are you sure to delete this item(s) ?", seen)
        Assert.NotNull(gLS.GetChatRoomByRoomID(room.ChatRoomID))
        Dim sent = ServerCommands(Sub()
                                      OnNextMessageBox(Sub(t) seen = t, DialogResult.Yes)
                                      Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Delete))
                                  End Sub, "chatroomdelete")
        Assert.Equal(0, f.lstView.Items.Count)
        Assert.Null(gLS.GetChatRoomByRoomID(room.ChatRoomID))
        Assert.False(File.Exists(Path.Combine(CHATROOM_PHOTO_PATH, room.PhotoKey)) OrElse File.Exists(Path.Combine(CHATROOM_PHOTO_SMALL_PATH, room.PhotoKey)))
        Dim memberKeys = String.Join(",", room.ChatRoomUserList.Select(Function(u) u.UserKey))
        Assert.Contains("""Type"":""chatroomdelete"",""Arg1"":""0"",""Arg2"":""" & room.RoomKey & """,""Arg3"":""" & memberKeys & """", sent)
        f.Close()
    End Sub

    <Fact>
    Public Sub ExportWritesEveryChatRoomWithItsMembersToTheNamedFile()
        Dim f = StartManager()
        Dim ann = AddUser(Unique("Ann")), ben = AddUser(Unique("Ben"))
        Dim room = AddRoom(Unique("Exp"), False, Tuple.Create(ann, "O"), Tuple.Create(ben, "M"))
        Dim bare = gLS.AddChatRoom(New ChatRoom With {.CompanyID = COMPANY_ID, .RoomName = Unique("Bare"), .RoomKey = Unique("k")})
        OpenRooms(f, room.RoomName)
        Dim csv = Path.Combine(Path.GetTempPath(), Unique("rooms") & ".csv")
        OnNextFileDialog(csv)
        Raise(f.lblExport, "OnClick", EventArgs.Empty)
        Dim lines = File.ReadAllLines(csv)
        Assert.Equal("Chat Room Name,Owner,Members Count,Last Updated,Members", lines(0))
        Dim members = String.Join(", ", {ann.DisplayName, ben.DisplayName}.OrderBy(Function(n) n, StringComparer.OrdinalIgnoreCase))
        Assert.Contains(String.Format("""{0}"",""{1}"",""2"",""2020-01-02"",""{2}""", room.RoomName, ann.DisplayName, members), lines)
        Assert.Contains(String.Format("""{0}"","""",""0"",""{1:yyyy-MM-dd}"",""""", bare.RoomName, Today), lines)
        Assert.Equal(gLS.GetChatRoomsCount() + 2, lines.Length)
        f.Close()
    End Sub

#End Region

#Region "API keys"

    Private Shared Sub OpenApiTab(ByVal f As QuadaLio.Main)
        Raise(f.btnAPI, "OnClick", EventArgs.Empty)
        f.TabAPI.SelectedIndex = 1
        Pump()
    End Sub

    <Fact>
    Public Sub NewApiNeedsUniqueNameAndPermissionsThenListsItsKey()
        Dim f = StartManager()
        Dim taken = Unique("Api")
        gLS.AddAPI(New API With {.CompanyID = COMPANY_ID, .Name = taken, .Apikey = "K", .Permissions = "0,"})
        OpenApiTab(f)
        Dim name = Unique("Api")
        Dim seen As New List(Of String)
        OnNextDialog(Of frmAPI)(Sub(d)
                                    d.txtName.Text = taken
                                    Raise(d.txtName, "OnLostFocus", EventArgs.Empty)
                                    OnNextMessageBox(AddressOf seen.Add)
                                    d.btnOk.PerformClick()
                                    d.txtName.Text = name
                                    OnNextMessageBox(AddressOf seen.Add)
                                    d.btnOk.PerformClick()
                                    d.chkGetUser.Checked = True
                                    d.chkCreateChatRoom.Checked = True
                                    d.txtComments.Text = "billing"
                                    d.btnOk.PerformClick()
                                    If d.Visible Then d.Close()
                                End Sub)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.N))
        Assert.Equal({"Name already exists", "Please select Permissions"}, seen.ToArray())
        Dim a = gLS.GetAPIList(COMPANY_ID).Single(Function(x) x.Name = name)
        Assert.Equal(32, a.Apikey.Length)
        Assert.Equal({name, a.Apikey}, Row(f, name).SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text).ToArray())
        Assert.Equal({"0,13,", "billing", "False"}, {a.Permissions, a.Comments, CStr(a.IsDefault)})
        f.Close()
    End Sub

    <Fact>
    Public Sub EditApiRegeneratesKeyShownInListKeepsTemplateAndDeleteRemovesIt()
        Dim f = StartManager()
        Dim name = Unique("Api")
        Dim id = gLS.AddAPI(New API With {.CompanyID = COMPANY_ID, .Name = name, .Apikey = "OLDKEY", .Permissions = "3,18,"}).ApikeyID
        OpenApiTab(f)
        Row(f, name).Selected = True
        Dim loaded, templateShown As Boolean
        OnNextDialog(Of frmAPI)(Sub(d)
                                    loaded = d.chkUpdateUser.Checked AndAlso d.chkSendNotification.Checked AndAlso d.txtAPIkey.Text = "OLDKEY" AndAlso Not d.tabNotification.Visible
                                    Raise(d.btnGenerateKey, "OnClick", EventArgs.Empty)
                                    d.chkUpdateUser.Checked = False
                                    templateShown = d.tabNotification.Visible
                                    d.txtTabTemplate.Text = "{""text"":""$msg""}"
                                    d.btnOk.PerformClick()
                                    If d.Visible Then d.Close()
                                End Sub)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Control Or Keys.E))
        Assert.True(loaded AndAlso templateShown)
        Dim a = gLS.GetAPIByID(id)
        Assert.NotEqual("OLDKEY", a.Apikey)
        Assert.Equal(a.Apikey, Row(f, name).SubItems(1).Text)
        Assert.Equal({"18,", "{""text"":""$msg""}"}, {a.Permissions, a.Template})
        OnNextMessageBox(Sub(t) Assert.NotNull(t), DialogResult.Yes)
        Raise(f, "OnKeyDown", New KeyEventArgs(Keys.Delete))
        Assert.Null(Row(f, name))
        Assert.Null(gLS.GetAPIByID(id))
        f.Close()
    End Sub

    <Fact>
    Public Sub PluginsDefaultApiIsCreatedOnceThenOpenedAgain()
        Dim f = StartManager()
        Dim name = Unique("Default")
        OnNextDialog(Of frmAPI)(Sub(d)
                                    d.txtName.Text = name
                                    Raise(d.btnGenerateKey, "OnClick", EventArgs.Empty)
                                    d.chkSendNotification.Checked = True
                                    d.btnOk.PerformClick()
                                End Sub)
        f.MAIN_PLUGIN_HOST.RaiseOpenDefaultApi()
        Dim id = gLS.GetDefaultApiId(COMPANY_ID)
        Assert.Equal(name, gLS.GetAPIByID(id).Name)
        Dim shown As String = Nothing
        OnNextDialog(Of frmAPI)(Sub(d)
                                    shown = d.txtName.Text
                                    d.btnCancel.PerformClick()
                                End Sub)
        f.MAIN_PLUGIN_HOST.RaiseOpenDefaultApi()
        Assert.Equal(name, shown)
        f.Close()
    End Sub

    <Fact>
    Public Sub ApiSslSwitchesOnWithBuiltInCertificateAndOffRestartingWebApi()
        Dim f = StartManager()
        gLS.SaveSettings(COMPANY_ID, Nothing, "Certificate not found", "ApiSSLError", Nothing)
        Try
            OpenApiTab(f)
            Dim ssl = f.TabAPI.TabPages(1).Controls.OfType(Of ApiSSLControl)().Single()
            Assert.Equal("Certificate not found", ssl.lblError.Text)
            Dim sent = ServerCommands(Sub()
                                          OnNextDialog(Of frmSSLSetting)(Sub(d)
                                                                             d.cboCertificates.SelectedValue = " "
                                                                             d.btnSave.PerformClick()
                                                                         End Sub)
                                          ssl.chkSSL.Checked = True
                                          ssl.btnSave.PerformClick()
                                      End Sub, "restartwebapi")
            Assert.Equal(" ", gLS.GetSettingsByBigType(COMPANY_ID, "APISSLCertificate").Value)
            Assert.True(IS_SSL_WEB_API)
            Assert.Contains("""Type"":""restartwebapi"",""Arg1"":""0"",""Arg2"":""1""", sent)
            Assert.Equal("", ssl.lblError.Text)
            sent = ServerCommands(Sub()
                                      ssl.chkSSL.Checked = False
                                      ssl.btnSave.PerformClick()
                                  End Sub, "restartwebapi")
            Assert.Equal("", gLS.GetSettingsByBigType(COMPANY_ID, "APISSLCertificate").Value)
            Assert.False(IS_SSL_WEB_API)
            Assert.Contains("""Type"":""restartwebapi"",""Arg1"":""0"",""Arg2"":""0""", sent)
        Finally
            gLS.SaveSettings(COMPANY_ID, Nothing, "", "ApiSSLError", Nothing)
            f.Close()
        End Try
    End Sub

#End Region

End Class
