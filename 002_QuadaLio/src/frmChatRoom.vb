' Edits a chat room in a dialog with two grids: every user of the company on one side and the
' room's members on the other. Load fills the user grid from gLS, then LoadChatRoom reads the room
' whose ID is held in the form's Tag and moves its members across with their roles. Users move
' between the grids through the add and remove labels, and a context menu promotes or demotes
' them. OK runs SaveChatRoom, which validates the input and stores the photo, the room and the
' member list through gLS. That save also sets _roomKey and _removingUser, which btnOk_Click then
' passes to WebAPIClient.UpdateChatRoom.
Imports OM.OMLSDB
Imports OM.OMCommon
Public Class frmChatRoom
    Inherits System.Windows.Forms.Form

#Region "Class Variables"

    ''' <summary>
    ''' Image-and-text column inserted at index 0 of the user grid in Load; each cast of column 0 to
    ''' TextAndImageCell relies on this column being there.
    ''' </summary>
    Private _du As TextAndImageColumn
    ''' <summary>
    ''' Same column type, inserted at index 0 of the member grid.
    ''' </summary>
    Private _duc As TextAndImageColumn
    ''' <summary>
    ''' Set during a save to the member row count, converted to text.
    ''' </summary>
    Public CHAT_ROOM_USER_COUNT As String
    ''' <summary>
    ''' Set during a save to True when any member row has role "O", and to False otherwise.
    ''' </summary>
    Public OWNER_AVAILABLE As Boolean
    ''' <summary>
    ''' Room key of the last save; btnOk_Click reads it after SaveChatRoom succeeds.
    ''' </summary>
    Private _roomKey As String
    ''' <summary>
    ''' Comma-separated UserKeys of users who were stored as members but are no longer in the grid;
    ''' empty for a new room or when nobody was dropped.
    ''' </summary>
    Private _removingUser As String
#End Region

#Region "Load"
    ''' <summary>
    ''' Adds an extended window style bit to the parameters used when the window handle is created,
    ''' so it applies to the form from its first paint.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Builds both grids, fills the user grid, then lets LoadChatRoom move the existing members
    ''' across; the sorts run last, so both lists end up ordered by name whatever order the rows
    ''' were added in.
    ''' </summary>
    Private Sub frmChatRoom_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ControlDoubleBuffered(dgvGUsers, True)
        ControlDoubleBuffered(dgvGroupusers, True)
        'user
        dgvGUsers.CellBorderStyle = DataGridViewCellBorderStyle.None
        dgvGUsers.ShowCellToolTips = False
        dgvGUsers.AllowUserToAddRows = False
        ' Column 0 must be a TextAndImageColumn before any row is added, because every row's first
        ' cell is later cast to TextAndImageCell.
        _du = New TextAndImageColumn
        _du.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        _du.ReadOnly = True
        _du.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvGUsers.Columns.Insert(0, _du)
        'chatroom
        dgvGroupusers.CellBorderStyle = DataGridViewCellBorderStyle.None
        dgvGroupusers.ShowCellToolTips = False
        dgvGroupusers.AllowUserToAddRows = False
        _duc = New TextAndImageColumn
        _duc.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
        _duc.ReadOnly = True
        _duc.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvGroupusers.Columns.Insert(0, _duc)
        Try
            'get user list
            Dim lu As OM.OMLSDB.DTO.User()
            lu = gLS.GetUserList(COMPANY_ID)
            For Each u As OM.OMLSDB.DTO.User In lu
                'dgvGUsers
                Dim rowidx As Integer
                ' Index of the row about to be added, taken before Add; with AllowUserToAddRows
                ' off, no placeholder row sits at the end.
                rowidx = dgvGUsers.Rows.Count
                dgvGUsers.Rows.Add(New String() {u.DisplayName})
                dgvGUsers.Rows(rowidx).Height = 20
                dgvGUsers.RowTemplate.Height = 20
                dgvGUsers(0, rowidx).ReadOnly = True
                Dim ic As TextAndImageCell = CType(dgvGUsers(0, rowidx), TextAndImageCell)
                ic.Image = GetGenderImage(u.Gender)
                ic.UserId = u.UserID
                ic.UserKey = u.UserKey
                ' Users with no stored key get one built from their ID, e.g. UserID 42 gives "42@
                ' "; AddChatRoomToDB later writes this key into the member string.
                If String.IsNullOrEmpty(ic.UserKey) Then
                    ic.UserKey = String.Format("{0}@ ", u.UserID)
                End If
                ic.Gender = u.Gender
            Next

            ' Must run after the loop, because it finds members by matching UserId against the
            ' rows just added.
            LoadChatRoom()
            dgvGUsers.Sort(New ListViewSorter())
            dgvGroupusers.Sort(New ListViewSorter())
            txtCusGroup.Select()
        Catch ex As Exception
            AppendFile("frmChatRoom_Load", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes sure the photo folders exist and empties the temp folder, where the photo picker saves
    ''' cropped images before a save; an IO failure here is swallowed, so loading carries on.
    ''' </summary>
    Private Sub CreatePhotoDir()
        Try
            If Not System.IO.Directory.Exists(CHATROOM_PHOTO_PATH) Then
                System.IO.Directory.CreateDirectory(CHATROOM_PHOTO_PATH)
            End If
            If Not System.IO.Directory.Exists(CHATROOM_PHOTO_SMALL_PATH) Then
                System.IO.Directory.CreateDirectory(CHATROOM_PHOTO_SMALL_PATH)
            End If
            'clean temp directory
            If System.IO.Directory.Exists(System.IO.Path.Combine(CHATROOM_PHOTO_PATH, "temp")) Then
                System.IO.Directory.Delete(System.IO.Path.Combine(CHATROOM_PHOTO_PATH, "temp"), True)
            End If
            If Not System.IO.Directory.Exists(System.IO.Path.Combine(CHATROOM_PHOTO_PATH, "temp")) Then
                System.IO.Directory.CreateDirectory(System.IO.Path.Combine(CHATROOM_PHOTO_PATH, "temp"))
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Loads the room whose ID is in the form's Tag and fills in its name, options, key label and
    ''' photo. It then moves each user row whose UserId is a member from the user grid into the
    ''' member grid, with that member's role image.
    ''' </summary>
    Public Sub LoadChatRoom()
        Try
            CreatePhotoDir()
            Dim chatRoomID As Integer
            ' Tag holds the room ID as text; a missing or non-numeric Tag leaves chatRoomID at 0.
            Integer.TryParse(Tag, chatRoomID)
            Dim r As OM.OMLSDB.DTO.ChatRoom = gLS.GetChatRoomByRoomID(chatRoomID)
            If r IsNot Nothing Then
                txtCusGroup.Text = r.RoomName
                ' Unset options default to leaving being allowed and chat being open to everyone.
                If Not r.LeaveRoom.HasValue Then
                    r.LeaveRoom = True
                End If
                If Not r.AdminOnlyChat.HasValue Then
                    r.AdminOnlyChat = False
                End If
                chkLeaveRoom.Checked = r.LeaveRoom
                chkAdminOnlyChat.Checked = r.AdminOnlyChat
                lblChatroomID.Visible = True
                lblChatroomID.Text = r.RoomKey
                ' The photo is shown only if its file is already in the local photo folder;
                ' otherwise the placeholder caption stays visible.
                If r.PhotoKey IsNot Nothing AndAlso Not String.IsNullOrEmpty(r.PhotoKey) Then
                    Dim photoFile As String = IO.Path.Combine(CHATROOM_PHOTO_PATH, r.PhotoKey)
                    If IO.File.Exists(photoFile) Then
                        picbChatRoomPhoto.Image = ImageHandler.ImageFromStream(photoFile)
                        lblPhotoCaption.Visible = False
                        picDeleteUPhoto.Visible = True
                    End If
                End If
            End If
            Dim clu As List(Of OM.OMLSDB.DTO.ChatRoomUser) = r.ChatRoomUserList
            Dim cu As OM.OMLSDB.DTO.ChatRoomUser = Nothing
            If clu IsNot Nothing Then
                ' Walks backwards so RemoveAt(i) only shifts rows that were already visited.
                For i As Integer = dgvGUsers.Rows.Count - 1 To 0 Step -1
                    Dim ua As TextAndImageCell = CType(dgvGUsers(0, i), TextAndImageCell)
                    cu = clu.Where(Function(u) u.UserID = ua.UserId).FirstOrDefault()
                    If cu IsNot Nothing Then
                        dgvGUsers.Rows.RemoveAt(i)
                        Dim rowIdx As Integer = dgvGroupusers.Rows.Count
                        ' The member row takes its display name from gLS by ID, but its key and
                        ' gender come from the user row being removed.
                        dgvGroupusers.Rows.Add(New String() {gLS.GetUserDisplayName(CType(cu.UserID, Long))})

                        dgvGroupusers.Rows(rowIdx).Height = 20
                        dgvGroupusers.RowTemplate.Height = 20
                        dgvGroupusers(0, rowIdx).ReadOnly = True
                        With CType(dgvGroupusers(0, rowIdx), TextAndImageCell)
                            .Image = GetRoleImage(cu.Role, ua.Gender)
                            .UserId = cu.UserID
                            .UserKey = ua.UserKey
                            .Gender = ua.Gender
                            .Role = cu.Role
                        End With
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Checks, in order, for a non-empty name, a name no other room uses, and at least one member.
    ''' At the first failure it shows a message and returns False; otherwise it saves and returns
    ''' True. An exception from the save is logged and shown, and the function returns the default
    ''' False.
    ''' </summary>
    Private Function SaveChatRoom() As Boolean
        Try
            Dim chatRoomID As Integer
            Integer.TryParse(Tag, chatRoomID)
            If txtCusGroup.Text.Trim.Equals("") Then
                MsgBox("Please enter chat room name", MsgBoxStyle.OkOnly, "Output Messenger")
                txtCusGroup.Focus()
            ElseIf ChatRoomExists(txtCusGroup.Text, chatRoomID) Then
                MsgBox("Chat Room already exists", MsgBoxStyle.OkOnly, "Output Messenger")
                txtCusGroup.Focus()
            ElseIf dgvGroupusers.Rows.Count = 0 Then
                MsgBox("Please select users", MsgBoxStyle.OkOnly, "Output Messenger")
            Else
                AddChatRoomToDB(chatRoomID)
                Return True
            End If
            Return False
        Catch ex As Exception
            AppendFile("frmChatRoom.SaveChatRoom", ex)
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Builds a name from the current month, day, 12-hour hour, minute and second, giving C
    ''' followed by ten digits and .jpg; the name has no year and no AM/PM part.
    ''' </summary>
    Private Function GenerateChatRoomPhotoKey() As String
        Try
            Return String.Format("C{0}.jpg", Format(Now, "MMddhhmmss"))
        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Works out the room's photo key for the save from two markers in the UI.
    ''' picbChatRoomPhoto.Tag holds the temp path of a newly picked image, and picDeleteUPhoto.Tag
    ''' is True after a delete click. With neither set, the stored key is kept; a delete removes the
    ''' old files and returns an empty key; a new image replaces the old files and returns a fresh
    ''' key.
    ''' </summary>
    Private Function UpdateRoomPhoto(chatRoomID As Integer) As String
        Dim photoKey As String = String.Empty
        Try
            Dim hasPhoto As Boolean = False
            Dim deleted As Boolean
            ' The stored key is looked up by the room key shown in the label, which is only filled
            ' for an existing room.
            photoKey = gLS.GetChatRoomPhotoKey(lblChatroomID.Text)
            ' Unset Tags count as empty and False, so before any photo action hasPhoto stays
            ' False.
            If String.IsNullOrEmpty(picbChatRoomPhoto.Tag) Then
                If Convert.ToBoolean(picDeleteUPhoto.Tag) Then
                    hasPhoto = True
                    deleted = True
                End If
            Else
                hasPhoto = True
            End If

            'file exist and (new file or delete)
            If hasPhoto Then
                If Not String.IsNullOrEmpty(photoKey) Then
                    ' The shown image is disposed before its files are deleted.
                    ClearChatRoomPhoto()
                    OM.OMCommon.Func.DeleteFile(IO.Path.Combine(CHATROOM_PHOTO_PATH, photoKey))
                    OM.OMCommon.Func.DeleteFile(IO.Path.Combine(CHATROOM_PHOTO_SMALL_PATH, photoKey))
                End If
                If deleted Then
                    photoKey = String.Empty
                    ' A new room has no stored photo to remove, so the server call is skipped.
                    If chatRoomID > 0 Then
                        gLS.DeleteChatRoomPhoto(lblChatroomID.Text)
                    End If
                Else
                    photoKey = GenerateChatRoomPhotoKey()
                    If IO.File.Exists(picbChatRoomPhoto.Tag) Then
                        Dim big_photoFile As String = IO.Path.Combine(CHATROOM_PHOTO_PATH, photoKey)
                        OM.OMCommon.Func.DeleteFile(big_photoFile)
                        ' The big file is made from the picked temp image and the 38 by 38
                        ' thumbnail from the big file; the temp file is deleted afterwards.
                        ImageHandler.Resize(picbChatRoomPhoto.Tag, PROFILE_BIG_SIZE, PROFILE_BIG_SIZE, big_photoFile)

                        Dim small_photoFile As String = IO.Path.Combine(CHATROOM_PHOTO_SMALL_PATH, photoKey)
                        OM.OMCommon.Func.DeleteFile(small_photoFile)
                        ImageHandler.Resize(big_photoFile, 38, 38, small_photoFile)
                        OM.OMCommon.Func.DeleteFile(picbChatRoomPhoto.Tag)
                    End If
                End If
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try

        Return photoKey
    End Function

    ''' <summary>
    ''' Saves the room first and then its member list through gLS. The photo comes first so its key
    ''' goes into the room record. The room's returned ID then replaces chatRoomID and the form's
    ''' Tag, so a second OK updates the room instead of creating another one.
    ''' </summary>
    Private Sub AddChatRoomToDB(chatRoomID As Integer)
        Try
            Dim cr As New OM.OMLSDB.DTO.ChatRoom
            Dim SbUID As New System.Text.StringBuilder
            Dim roomKey As String
            Dim isNew As Boolean
            Dim photoKey As String
            photoKey = UpdateRoomPhoto(chatRoomID)
            _removingUser = String.Empty

            ' An existing room keeps its key; a new room gets a time-based key from CreateRoomKey.
            If chatRoomID > 0 Then
                roomKey = gLS.GetChatRoomByRoomID(chatRoomID).RoomKey
            Else
                roomKey = CreateRoomKey()
                isNew = True
            End If
            'do insertion
            _roomKey = roomKey

            cr = New OM.OMLSDB.DTO.ChatRoom() With {.ChatRoomID = chatRoomID, .RoomName = txtCusGroup.Text.Trim(), _
                                                 .RoomKey = roomKey, .UpdatedDate = Now, .PhotoKey = photoKey, _
                                                 .LeaveRoom = chkLeaveRoom.Checked, .AdminOnlyChat = chkAdminOnlyChat.Checked, _
                                                 .CompanyID = CType(COMPANY_ID, Long)}
            cr = gLS.AddChatRoom(cr)
            ' If the stored record comes back with a different photo key, the key just computed is
            ' written separately.
            If cr.PhotoKey <> photoKey Then
                gLS.UpdateChatRoomPhotoKey(cr.RoomKey, photoKey)
            End If
            chatRoomID = cr.ChatRoomID
            'set tag
            Tag = cr.ChatRoomID
            Dim SbUNames As New System.Text.StringBuilder
            Dim SbUIDs As New System.Text.StringBuilder
            OWNER_AVAILABLE = False
            ' Builds three lists from the member rows: "id|key|role;" entries for gLS, display
            ' names, and IDs. E.g. users 5 (key "5@ ", role O) and 7 (key k7, role M) give "5|5@
            ' |O;7|k7|M" once the trailing separator is removed, and the IDs give "5,7".
            For Each row As DataGridViewRow In dgvGroupusers.Rows
                Dim ic As TextAndImageCell = CType(dgvGroupusers(0, row.Index), TextAndImageCell)
                If ic.Role = "O" Then
                    OWNER_AVAILABLE = True
                End If
                SbUID.AppendFormat("{0}|{1}|{2};", ic.UserId, ic.UserKey, ic.Role)
                SbUNames.AppendFormat("{0}, ", ic.Value)
                SbUIDs.AppendFormat("{0},", ic.UserId)
            Next
            CHAT_ROOM_USER_COUNT = dgvGroupusers.Rows.Count
            If SbUID.Length > 1 Then
                SbUID.Remove(SbUID.Length - 1, 1)
            End If
            If SbUIDs.Length > 1 Then
                SbUIDs.Remove(SbUIDs.Length - 1, 1)
                'find removing user
                If Not isNew Then
                    Dim clu As List(Of OM.OMLSDB.DTO.ChatRoomUser) = gLS.GetChatRoomUser(roomKey)
                    Dim ArrUIDs As String() = SbUIDs.ToString.Split(",")
                    Dim SbRemovingUser As New System.Text.StringBuilder
                    For Each rc As OM.OMLSDB.DTO.ChatRoomUser In clu
                        ' The numeric ID is compared as text against the split ID strings.
                        If Not ArrUIDs.Contains(rc.UserID.Value) Then
                            SbRemovingUser.AppendFormat("{0},", rc.UserKey)
                        End If
                    Next
                    If SbRemovingUser.Length > 1 Then
                        SbRemovingUser.Remove(SbRemovingUser.Length - 1, 1)
                        _removingUser = SbRemovingUser.ToString
                    End If
                End If
            End If
            ' The whole member string is sent in one call, with the room ID that AddChatRoom
            ' returned.
            gLS.AddChatRoomUser(chatRoomID, SbUID.ToString())
            If SbUNames.Length > 2 Then
                SbUNames.Remove(SbUNames.Length - 2, 2)
            End If
        Catch ex As Exception
            ' SaveChatRoom shows the error and keeps the dialog open.
            Throw
        End Try
    End Sub

    Private Shared Sub RemoveRemainingUser(roomKey As String, users As String)
        Dim clu As List(Of OM.OMLSDB.DTO.ChatRoomUser) = gLS.GetChatRoomUser(roomKey)
        Dim ArrUIDs As String() = users.ToString.Split(",")
        Try
            For Each rc As OM.OMLSDB.DTO.ChatRoomUser In clu
                If Not ArrUIDs.Contains(rc.UserID.Value) Then
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "Move Group items"
    ''' <summary>
    ''' Moves each selected user row into the member grid with role "M" and its matching image, then
    ''' clears the selection in the member grid.
    ''' </summary>
    Private Sub MoveItemsToGroupUsers()
        Try
            For Each item As DataGridViewRow In dgvGUsers.SelectedRows
                ' The row is removed from the source grid before being added to the other, because
                ' a DataGridView row can belong to only one grid at a time. After Add, item.Index
                ' is its index in dgvGroupusers. It is unselected first: Mono refuses that on a row
                ' in no grid.
                item.Selected = False
                dgvGUsers.Rows.Remove(item)
                dgvGroupusers.Rows.Add(item)
                SetRoleToListItem(item.Index, "M")
            Next
            dgvGroupusers.ClearSelection()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Sends the selected member rows back to the user grid and resets their role to "M", so a
    ''' promoted user loses admin when removed.
    ''' </summary>
    Private Sub MoveItemsToUsers()
        Try
            For Each item As DataGridViewRow In dgvGroupusers.SelectedRows
                dgvGroupusers.Rows.RemoveAt(item.Index)
                dgvGUsers.Rows.Add(item)
                SetRoleToListItem(dgvGUsers, item.Index, "M")
            Next
            dgvGroupusers.ClearSelection()
        Catch ex As Exception

        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Returns the "MALE" image from the small image list.
    ''' </summary>
    Private Function GetGenderImage(gender As String) As Drawing.Image
        Return ListViewSmallImageList.Images("MALE")
    End Function

    ''' <summary>
    ''' Roles "O" and "A" get the MALE_MANAGER image and any other role the plain MALE image; on an
    ''' error the result is Nothing.
    ''' </summary>
    Private Function GetRoleImage(role As String, gender As String) As Image
        Try
            Dim prefix As String = "MALE"
            Select Case role
                Case "O", "A"
                    Return ListViewSmallImageList.Images(String.Format("{0}_MANAGER", prefix))
                Case Else
                    Return ListViewSmallImageList.Images(prefix)
            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

#Region "Helper method"

    ''' <summary>
    ''' True when gLS reports a room with this name for the given ID; gid defaults to -1 when it is
    ''' omitted.
    ''' </summary>
    Private Function ChatRoomExists(ByVal gname As String,
                        Optional ByVal gid As Integer = -1) As Boolean
        If gLS.CheckChatRoom(gid, gname) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the first item whose text matches exactly, case included, or Nothing when none
    ''' matches or the lookup throws.
    ''' </summary>
    Private Function FinditemInListview(ByVal lsv As ListView,
                                        ByVal str As String) As ListViewItem

        Try
            For Each itm As ListViewItem In lsv.Items
                If itm.Text.Equals(str) Then
                    Return itm
                End If
            Next
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Fourteen digits from year to second on a 24-hour clock, formatted with the invariant
    ''' culture, followed by a fixed domain suffix.
    ''' </summary>
    Public Function CreateRoomKey() As String
        Return String.Format("{0}@conference.com", Now.ToString("yyyyMMddHHmmss", System.Globalization.CultureInfo.InvariantCulture))
    End Function

    ' Sorts the grid rows by the text of the first cell.
    Class ListViewSorter
        Implements IComparer
        ''' <summary>
        ''' Compares the lower-cased texts of column 0 with the VB string operators and returns 1,
        ''' -1 or 0; both grids use it when sorting after rows are added or moved.
        ''' </summary>
        Public Function Compare(ByVal x As Object,
                                ByVal y As Object) As Integer Implements IComparer.Compare
            Try
                Dim r1 = CType(x, DataGridViewRow)
                Dim r2 = CType(y, DataGridViewRow)

                Dim strName1 As String = CType(r1.Cells(0), TextAndImageCell).Value.ToString().ToLower()
                Dim strName2 As String = CType(r2.Cells(0), TextAndImageCell).Value.ToString().ToLower()

                If strName1 = strName2 Then
                    Return 0
                ElseIf strName1 > strName2 Then
                    Return 1
                ElseIf strName1 < strName2 Then
                    Return -1
                End If
            Catch ex As Exception
                AppendFile(ex)
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Shortcut that applies the role to a row of the member grid.
    ''' </summary>
    Private Sub SetRoleToListItem(ByVal row As Integer, ByVal role As String)
        Try
            SetRoleToListItem(dgvGroupusers, row, role)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets the role and its image on column 0 of the given row, then repaints the grid so the
    ''' custom painter shows the new image.
    ''' </summary>
    Private Sub SetRoleToListItem(ByVal dGrid As DataGridView, ByVal row As Integer, ByVal role As String)
        Try
            Dim ic As TextAndImageCell = CType(dGrid(0, row), TextAndImageCell)
            ic.Image = GetRoleImage(role, ic.Gender)
            ic.Role = role
            dGrid.Refresh()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

#End Region

#Region "Chatroom Datagrid events"

    ''' <summary>
    ''' On a right-click on a named member, shows the role menu 40 pixels right of the cell's left
    ''' edge. Admins and owners see only the demote item and members only the promote item; any
    ''' other role shows no menu.
    ''' </summary>
    Private Sub dgvGroupusers_CellMouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles dgvGroupusers.CellMouseDown
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                Dim r As Rectangle = dgvGroupusers.GetCellDisplayRectangle(0, e.RowIndex, True)

                If Not CType(dgvGroupusers(0, e.RowIndex), TextAndImageCell).Value.ToString.Equals("") Then
                    Select Case CType(dgvGroupusers(0, e.RowIndex), TextAndImageCell).Role
                        Case "A", "O"
                            mnuAdmin.Visible = False
                            mnuremoveadmin.Visible = True
                            mnuSetAdmin.Show(dgvGroupusers, r.Left + 40, r.Top)
                        Case "M"
                            mnuAdmin.Visible = True
                            mnuremoveadmin.Visible = False
                            mnuSetAdmin.Show(dgvGroupusers, r.Left + 40, r.Top)
                    End Select
                End If
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Draws the cell's image at offset 2,1 and its text 16 pixels to the right, white on selected
    ''' rows and black otherwise, in the user grid's font for both grids.
    ''' </summary>
    Private Sub RenderCellText(color1 As Color, color2 As Color, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs, dgv As DataGridView, search As Boolean)
        Try
            Dim str = e.FormattedValue.ToString()
            Dim tc As TextAndImageCell = CType(dgv(e.ColumnIndex, e.RowIndex), TextAndImageCell)
            e.Graphics.DrawImageUnscaled(tc.Image, e.CellBounds.X + 2, e.CellBounds.Y + 1)
            Dim p As New Point(e.CellBounds.X + 16, e.CellBounds.Y + 2)
            Dim c As Color
            If tc.Selected Then
                c = Color.White
            Else
                c = Color.Black
            End If
            TextRenderer.DrawText(e.Graphics, str, dgvGUsers.Font, p, c)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Paints background, border and selection as usual but leaves out the content, then draws the
    ''' image and text itself; setting Handled stops the default paint from drawing over them.
    ''' </summary>
    Private Sub dgvGroupusers_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvGroupusers.CellPainting
        Try
            e.Paint(e.CellBounds, (DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground))
            RenderCellText(Color.Black, Color.Gray, e, sender, False)
            e.Handled = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Same custom painting for the user grid.
    ''' </summary>
    Private Sub dgvGUsers_CellPainting(sender As Object, e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles dgvGUsers.CellPainting
        Try
            e.Paint(e.CellBounds, (DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground))
            RenderCellText(Color.Black, Color.Gray, e, sender, False)
            e.Handled = True
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Jumps to the first user whose name starts with the pressed key's character, ignoring case,
    ''' and scrolls that row to the top; e.g. key A has code 65, so Chr gives "A". The Ctrl key on
    ''' its own is skipped so it does not clear the selection; any other key clears it, even when no
    ''' name matches.
    ''' </summary>
    Private Sub dgvGUsers_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvGUsers.KeyDown
        Try
            If e.KeyCode <> Keys.ControlKey Then
                dgvGUsers.ClearSelection()
                Dim r As DataGridViewRow
                r = dgvGUsers.Rows.Cast(Of DataGridViewRow).Where(Function(row) row.Cells(0).Value.ToString().StartsWith(UCase(Chr(e.KeyCode)), StringComparison.OrdinalIgnoreCase)).FirstOrDefault()
                If r Is Nothing Then
                    Exit Sub
                End If
                r.Selected = True
                dgvGUsers.FirstDisplayedScrollingRowIndex = r.Index
                dgvGUsers.Refresh()
            End If
        Catch ex As Exception
            AppendFile("dgvGUsers_KeyDown", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Promotes every selected member to "A", not only the row that was right-clicked.
    ''' </summary>
    Private Sub mnuAdmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAdmin.Click

        Try
            For Each item As DataGridViewRow In dgvGroupusers.SelectedRows
                SetRoleToListItem(item.Index, "A")
            Next
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Sets every selected member to "M", owners included.
    ''' </summary>
    Private Sub mnuremoveadmin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuremoveadmin.Click
        Try
            For Each item As DataGridViewRow In dgvGroupusers.SelectedRows
                SetRoleToListItem(item.Index, "M")
            Next
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Re-sorts the member grid, because added rows are appended at the end.
    ''' </summary>
    Private Sub lblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdd.Click
        Try
            MoveItemsToGroupUsers()
            dgvGroupusers.Sort(New ListViewSorter())
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub lblRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblRemove.Click
        Try
            MoveItemsToUsers()
            dgvGUsers.Sort(New ListViewSorter())
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            MoveItemsToGroupUsers()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            MoveItemsToUsers()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' SaveChatRoom must succeed first, because it sets the _roomKey and _removingUser that
    ''' UpdateChatRoom uses. If it fails, the cursor is restored and the dialog stays open;
    ''' exceptions are logged without closing the dialog.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Cursor = Cursors.WaitCursor
            If SaveChatRoom() Then
                WebAPIClient.UpdateChatRoom(_roomKey, _removingUser)
                Cursor = Cursors.Default
                DialogResult = Windows.Forms.DialogResult.OK
                Close()
            Else
                Cursor = Cursors.Default
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

#End Region

#Region "Room ID"
    ''' <summary>
    ''' Copies the room key to the clipboard and changes the tooltip to confirm the copy.
    ''' </summary>
    Private Sub lblChatroomID_Click(sender As Object, e As EventArgs) Handles lblChatroomID.Click
        Clipboard.SetText(lblChatroomID.Text)
        ToolTip1.SetToolTip(lblChatroomID, "Copied")
    End Sub

    Private Sub lblChatroomID_MouseHover(sender As Object, e As EventArgs) Handles lblChatroomID.MouseHover
        ToolTip1.SetToolTip(lblChatroomID, lblChatroomID.Text)
    End Sub

#End Region

#Region "Chat room Photo"
    ''' <summary>
    ''' After a file is picked and cropped in frmPhoto, saves the crop into the temp photo folder
    ''' under the picked file's name and shows it. It also marks the photo as pending:
    ''' picbChatRoomPhoto.Tag gets the temp path and the delete flag is reset to False, and
    ''' UpdateRoomPhoto reads both at save.
    ''' </summary>
    Private Sub picbUserPhoto_Click(sender As Object, e As EventArgs) Handles lblPhotoCaption.Click, picbChatRoomPhoto.Click
        Try
            Dim ofd As New OpenFileDialog
            ofd.Filter = "Picture files|*.jpg;*.bmp;*.gif|All Files|*.*"
            ofd.Title = "Select file to send"
            ofd.RestoreDirectory = True
            If ofd.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim objFrmPhoto As New frmPhoto
                objFrmPhoto.File_Name = ofd.FileName
                If objFrmPhoto.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    'save photo to file
                    Dim photoFile As String = IO.Path.Combine(IO.Path.Combine(CHATROOM_PHOTO_PATH, "temp"), IO.Path.GetFileName(ofd.FileName))
                    objFrmPhoto.m_CroppedBm.Save(photoFile)
                    objFrmPhoto.m_CroppedBm.Dispose()
                    ClearChatRoomPhoto()
                    picbChatRoomPhoto.Image = ImageHandler.ImageFromStream(photoFile)
                    picbChatRoomPhoto.Tag = photoFile
                    lblPhotoCaption.Visible = False
                    picDeleteUPhoto.Visible = True
                    picDeleteUPhoto.Tag = False
                End If
                objFrmPhoto.CloseMe()
                objFrmPhoto = Nothing
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Disposes the shown image before dropping it, so its resources are released before a
    ''' replacement or a file deletion; does nothing when no image is shown.
    ''' </summary>
    Private Sub ClearChatRoomPhoto()
        Try
            If picbChatRoomPhoto.Image Is Nothing Then
                Exit Sub
            End If
            picbChatRoomPhoto.Image.Dispose()
            picbChatRoomPhoto.Image = Nothing
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Marks the photo for removal: an empty picture Tag together with a delete flag of True makes
    ''' UpdateRoomPhoto delete the files and clear the key at save, and nothing is deleted before
    ''' then.
    ''' </summary>
    Private Sub picDeleteUPhoto_Click(sender As Object, e As EventArgs) Handles picDeleteUPhoto.Click
        Try
            ClearChatRoomPhoto()
            picbChatRoomPhoto.Tag = String.Empty
            lblPhotoCaption.Visible = True
            picDeleteUPhoto.Visible = False
            picDeleteUPhoto.Tag = True
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

    
End Class
