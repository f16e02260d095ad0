' Edits one API key record (name, comments, template text, generated key and permission flags),
' with the record's ID held in the form's Tag. LoadAPI ticks checkboxes from the stored record,
' and each tick runs a CheckedChanged handler into SavePermissions, so the Permissions string is
' rebuilt from the boxes. While loading, _isLoaded keeps ToggleNotificationTab from acting. On OK,
' the name is validated, SaveAPI checks for a duplicate name and for at least one permission, and
' AddAPIToDB stores the record and puts the returned ID into Tag.
Imports OM

Public Class frmAPI
    ''' <summary>
    ''' Comma-terminated list of the ticked permissions, for example "A,B,", kept in step by
    ''' SavePermissions and sent as is to the store.
    ''' </summary>
    Private Permissions As String = String.Empty
    ''' <summary>
    ''' Set only by the second constructor and copied into the DTO's IsDefault on every save.
    ''' </summary>
    Private _isDefault As Boolean
    ''' <summary>
    ''' False while LoadAPI fills the checkboxes, so the CheckedChanged handlers it fires do not
    ''' show or hide the notification tab until all boxes are set.
    ''' </summary>
    Private _isLoaded As Boolean
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
    Public Sub New(ByVal isDefault As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _isDefault = isDefault
    End Sub
    ''' <summary>
    ''' Builds a key of length characters, each picked by a coin flip: either a digit from 48 plus
    ''' 0..9, or an uppercase letter from 65 plus 0..25. For example, a flip of 0 followed by a draw
    ''' of 7 gives ChrW(55), "7", while a flip of 1 followed by a draw of 3 gives ChrW(68), "D". On
    ''' an exception it logs and returns Nothing.
    ''' </summary>
    Private Function GetUniqueID(Optional length As Integer = 32) As String
        Try
            Using rdm As New System.Security.Cryptography.RNGCryptoServiceProvider()
                Dim result(length - 1) As Char
                Dim list1_hi As Short = 48
                Dim list2_lo As Short = 65
                For i As Integer = 0 To length - 1
                    If NextSecure(rdm, 2) = 0 Then
                        result(i) = ChrW(NextSecure(rdm, 10) + list1_hi)
                    Else
                        result(i) = ChrW(NextSecure(rdm, 26) + list2_lo)
                    End If
                Next
                Return New String(result)
            End Using
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function
    ''' <summary>
    ''' Returns a value from 0 to maxValue - 1 by taking four random bytes as an unsigned 32-bit
    ''' number modulo maxValue. maxValue must be positive, since zero would divide by zero.
    ''' </summary>
    Private Shared Function NextSecure(rng As System.Security.Cryptography.RandomNumberGenerator, maxValue As Integer) As Integer
        Dim bytes(3) As Byte
        rng.GetBytes(bytes)
        Return CInt(BitConverter.ToUInt32(bytes, 0) Mod CUInt(maxValue))
    End Function
    Private Sub btnGenerateKey_Click(sender As Object, e As EventArgs) Handles btnGenerateKey.Click
        Try
            ' If GetUniqueID failed and returned Nothing, the TextBox shows an empty string.
            txtAPIkey.Text = GetUniqueID()
        Catch ex As Exception
            AppendFile("btnGenerateKey_Click", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Public so the owner can reload after setting Tag. A Tag that does not parse leaves apiID at
    ''' 0.
    ''' </summary>
    Public Sub LoadAPI()
        Try
            Dim apiID As Long
            Long.TryParse(Me.Tag, apiID)

            Dim dtoAPI As OMLSDB.DTO.API = gLS.GetAPIByID(apiID)
            ' Cleared before the checkboxes are set, because each Checked = True below fires its
            ' CheckedChanged handler, which appends to Permissions and would otherwise toggle the
            ' tab part-way through.
            _isLoaded = False
            If dtoAPI IsNot Nothing Then
                txtName.Text = dtoAPI.Name
                txtComments.Text = dtoAPI.Comments
                ' The same comments go into both editors, so whichever one ToggleNotificationTab
                ' shows holds the current text.
                txtTabCmments.Text = dtoAPI.Comments
                txtAPIkey.Text = dtoAPI.Apikey
                txtTabTemplate.Text = dtoAPI.Template
                ' A stored list such as "A,B," splits into "A", "B" and a trailing empty entry,
                ' which the check below skips.
                Dim permissionArray() As String = Split(dtoAPI.Permissions, ",")
                For Each permission In permissionArray
                    If Not permission.Equals("") Then
                        ' Setting Checked fires a handler only when the state changes, so a box
                        ' that was already ticked adds nothing to Permissions again.
                        Select Case permission
                            Case OMLSDB.DTO.APIPermissionType.CreateUser
                                chkCreateUser.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.UpdateUser
                                chkUpdateUser.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.DeleteUser
                                chkDeleteUser.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetUser
                                chkGetUser.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetAllUsers
                                chkGetAllUsers.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetUserStaus
                                chkGetUserStatus.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.PersonalMessage
                                chkPersonalMessage.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.CreateGroup
                                chkCreateGroup.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.UpdateGroup
                                chkUpdateGroup.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.DeleteGroup
                                chkDeleteGroup.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetGroup
                                chkGetGroup.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetAllGroups
                                chkGetAllGroups.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.CreateChatRoom
                                chkCreateChatRoom.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.UpdateChatRoom
                                chkUpdateChatRoom.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.DeleteChatRoom
                                chkDeleteChatroom.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetChatRoom
                                chkGetChatRoom.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetAllChatRooms
                                chkGetAllChatRooms.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetChatRoomLogMessage
                                chkChatRoomLog.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.SendNotification
                                chkSendNotification.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.CreateTask
                                chkCreateTask.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.UpdateTask
                                chkUpdateTask.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.DeleteTask
                                chkDeleteTask.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetTask
                                chkGetTask.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.GetAllTasks
                                chkGetAllTasks.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.CreateReminder
                                chkCreateReminder.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.SnoozeReminder
                                chkSnoozeReminder.Checked = True
                            Case OMLSDB.DTO.APIPermissionType.CreateLeave
                                chkCreateLeave.Checked = True
                        End Select
                    End If
                Next
            End If
            ' Now that every box is set, one call settles the tab for the final set of
            ' permissions.
            _isLoaded = True
            ToggleNotificationTab()
        Catch ex As Exception
            AppendFile("LoadAPI", ex)
            ' Set here too, so later checkbox clicks still update the tab after a failed load.
            _isLoaded = True
        End Try
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim bError As Boolean = False
        Try
            ' Trim makes a name of only spaces count as missing. The error provider marks the box,
            ' and clearing it with "" removes an earlier mark.
            If Trim(txtName.Text).Length = 0 Then
                errP.SetError(txtName, "Required!")
                bError = True
            Else
                errP.SetError(txtName, "")
            End If
            If bError Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' On failure the form stays open for correction. The cursor reset below runs on every
            ' path that gets past validation.
            If SaveAPI() Then
                Me.DialogResult = DialogResult.OK
                Me.Close()
            End If
        Catch ex As Exception
            AppendFile("btnOk_Click", ex)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns False when the name is already used, when no permission is ticked, or when any step
    ''' throws, since a caught exception leaves the Boolean result at its default.
    ''' </summary>
    Private Function SaveAPI() As Boolean
        Try
            Dim apikeyID = txtAPIkey.Text
            ' APIExists rethrows after logging, so a failed lookup ends here in the catch and the
            ' save is refused.
            If APIExists(txtName.Text.Trim) Then
                MsgBox("Name already exists", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Output Messenger")
                txtName.Focus()
                Return False
            End If
            ' Permissions is empty only when no checkbox is ticked, because every entry ends with
            ' a comma.
            If Permissions.Trim.Equals("") Then
                MsgBox("Please select Permissions", MsgBoxStyle.OkOnly + MsgBoxStyle.DefaultButton1, "Output Messenger")
                txtName.Focus()
                Return False
            End If
            ' AddAPIToDB reads txtComments, so text typed into the notification tab has to be
            ' copied back first.
            If tabNotification.Visible Then
                txtComments.Text = txtTabCmments.Text
            End If
            Return AddAPIToDB(apikeyID)
        Catch ex As Exception
            AppendFile("SaveAPI", ex)
        End Try

    End Function

    ''' <summary>
    ''' Sends the form's fields to gLS.AddAPI, passing the Tag ID (0 if it does not parse), and
    ''' keeps the ID it returns. Errors are shown in a message box and return False.
    ''' </summary>
    Private Function AddAPIToDB(ByVal apikey1 As String) As Boolean
        Try
            Dim dtoAPI As New OMLSDB.DTO.API()
            Dim sbSQL As New System.Text.StringBuilder
            Dim apiID As Long
            Long.TryParse(Me.Tag, apiID)
            dtoAPI = New OMLSDB.DTO.API With {
                .ApikeyID = apiID,
                .Apikey = apikey1,
                .Name = txtName.Text.Trim,
                .Permissions = Permissions,
                .Comments = txtComments.Text.Trim,
                .CompanyID = COMPANY_ID,
                .IsDefault = _isDefault,
                .Template = txtTabTemplate.Text
            }
            dtoAPI = gLS.AddAPI(dtoAPI)
            ' Keeping the returned ID in Tag means a later save or APIExists call from this form
            ' uses that record's ID.
            Me.Tag = dtoAPI.ApikeyID
            Return True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Adds one extended window style bit to the styles the base form asks for, leaving the others
    ''' as they are.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim cp As CreateParams = MyBase.CreateParams
            cp.ExStyle = cp.ExStyle Or &H2000000
            Return cp
        End Get
    End Property
    ''' <summary>
    ''' When ticked, perm plus a comma is appended. When cleared, every occurrence of perm plus a
    ''' comma is removed. After each change the notification tab is re-evaluated.
    ''' </summary>
    Private Sub SavePermissions(chk As CheckBox, perm As String)
        Try
            If chk.Checked Then
                Permissions = Permissions & perm & ","
            Else
                Permissions = Permissions.Replace(perm & ",", "")
            End If
            ToggleNotificationTab()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Passes the current record ID along with the name to gLS.CheckAPIExists. It rethrows after
    ''' logging so the caller can refuse the save.
    ''' </summary>
    Private Function APIExists(ByVal apiName As String) As Boolean
        Try
            Dim apiID As Long
            Long.TryParse(Me.Tag, apiID)
            If gLS.CheckAPIExists(apiID, apiName) Then Return True
            Return False
        Catch ex As Exception
            AppendFile(ex)
            Throw
        End Try

    End Function
#Region "User"
    ''' <summary>
    ''' This handler, and the Send Notification one, wrap SavePermissions in their own handler. The
    ''' others rely on the try block inside SavePermissions.
    ''' </summary>
    Private Sub chkCreateUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateUser.CheckedChanged
        Try
            SavePermissions(chkCreateUser, OMLSDB.DTO.APIPermissionType.CreateUser)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub chkUpdateUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdateUser.CheckedChanged
        SavePermissions(chkUpdateUser, OMLSDB.DTO.APIPermissionType.UpdateUser)
    End Sub
    Private Sub chkDeleteUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteUser.CheckedChanged
        SavePermissions(chkDeleteUser, OMLSDB.DTO.APIPermissionType.DeleteUser)
    End Sub
    Private Sub chkGetUser_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetUser.CheckedChanged
        SavePermissions(chkGetUser, OMLSDB.DTO.APIPermissionType.GetUser)
    End Sub
    Private Sub chkGetAllUsers_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetAllUsers.CheckedChanged
        SavePermissions(chkGetAllUsers, OMLSDB.DTO.APIPermissionType.GetAllUsers)
    End Sub
    Private Sub chkGetUserStatus_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetUserStatus.CheckedChanged
        SavePermissions(chkGetUserStatus, OMLSDB.DTO.APIPermissionType.GetUserStaus)
    End Sub
    Private Sub chkPersonalMessage_CheckedChanged(sender As Object, e As EventArgs) Handles chkPersonalMessage.CheckedChanged
        SavePermissions(chkPersonalMessage, OMLSDB.DTO.APIPermissionType.PersonalMessage)
    End Sub
#End Region
#Region "Group"
    Private Sub chkCreateGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateGroup.CheckedChanged
        SavePermissions(chkCreateGroup, OMLSDB.DTO.APIPermissionType.CreateGroup)
    End Sub
    Private Sub chkUpdateGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdateGroup.CheckedChanged
        SavePermissions(chkUpdateGroup, OMLSDB.DTO.APIPermissionType.UpdateGroup)
    End Sub
    Private Sub chkDeleteGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteGroup.CheckedChanged
        SavePermissions(chkDeleteGroup, OMLSDB.DTO.APIPermissionType.DeleteGroup)
    End Sub
    Private Sub chkGetGroup_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetGroup.CheckedChanged
        SavePermissions(chkGetGroup, OMLSDB.DTO.APIPermissionType.GetGroup)
    End Sub
    Private Sub chkGetAllGroups_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetAllGroups.CheckedChanged
        SavePermissions(chkGetAllGroups, OMLSDB.DTO.APIPermissionType.GetAllGroups)
    End Sub
#End Region
#Region "Chat Room"
    Private Sub chkCreateChatRoom_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateChatRoom.CheckedChanged
        SavePermissions(chkCreateChatRoom, OMLSDB.DTO.APIPermissionType.CreateChatRoom)
    End Sub
    Private Sub chkUpdateChatRoom_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdateChatRoom.CheckedChanged
        SavePermissions(chkUpdateChatRoom, OMLSDB.DTO.APIPermissionType.UpdateChatRoom)
    End Sub
    Private Sub chkDeleteChatroom_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteChatroom.CheckedChanged
        SavePermissions(chkDeleteChatroom, OMLSDB.DTO.APIPermissionType.DeleteChatRoom)
    End Sub
    Private Sub chkGetChatRoom_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetChatRoom.CheckedChanged
        SavePermissions(chkGetChatRoom, OMLSDB.DTO.APIPermissionType.GetChatRoom)
    End Sub
    Private Sub chkGetAllChatRooms_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetAllChatRooms.CheckedChanged
        SavePermissions(chkGetAllChatRooms, OMLSDB.DTO.APIPermissionType.GetAllChatRooms)
    End Sub
    Private Sub chkChatRoomLog_CheckedChanged(sender As Object, e As EventArgs) Handles chkChatRoomLog.CheckedChanged
        SavePermissions(chkChatRoomLog, OMLSDB.DTO.APIPermissionType.GetChatRoomLogMessage)
    End Sub
#End Region
#Region "Notification"
    Private Sub chkSendNotification_CheckedChanged(sender As Object, e As EventArgs) Handles chkSendNotification.CheckedChanged
        Try
            SavePermissions(chkSendNotification, OMLSDB.DTO.APIPermissionType.SendNotification)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Shows the notification tab only when exactly one permission is ticked and Send Notification
    ''' is ticked, so that one must be it. Otherwise it hides a visible tab. Each switch copies the
    ''' comments into the editor being shown.
    ''' </summary>
    Private Sub ToggleNotificationTab()
        Try
            If Not _isLoaded Then Exit Sub
            Dim arrPermission As String()
            arrPermission = New String() {}
            If Not String.IsNullOrEmpty(Permissions) Then
                ' Drops the trailing comma before splitting. "X," gives one entry and "X,Y," gives
                ' two, while an empty Permissions keeps the zero-length array.
                arrPermission = Split(Permissions.Substring(0, Permissions.Length - 1), ",")
            End If
            If arrPermission.Length = 1 AndAlso chkSendNotification.Checked Then
                tabNotification.Visible = True
                txtComments.Visible = False
                txtTabCmments.Text = txtComments.Text
            ElseIf tabNotification.Visible Then
                tabNotification.Visible = False
                txtComments.Visible = True
                txtComments.Text = txtTabCmments.Text
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region
#Region "Task"
    Private Sub chkCreateTask_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateTask.CheckedChanged
        SavePermissions(chkCreateTask, OMLSDB.DTO.APIPermissionType.CreateTask)
    End Sub
    Private Sub chkUpdateTask_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpdateTask.CheckedChanged
        SavePermissions(chkUpdateTask, OMLSDB.DTO.APIPermissionType.UpdateTask)
    End Sub
    Private Sub chkDeleteTask_CheckedChanged(sender As Object, e As EventArgs) Handles chkDeleteTask.CheckedChanged
        SavePermissions(chkDeleteTask, OMLSDB.DTO.APIPermissionType.DeleteTask)
    End Sub
    Private Sub chkGetTask_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetTask.CheckedChanged
        SavePermissions(chkGetTask, OMLSDB.DTO.APIPermissionType.GetTask)
    End Sub
    Private Sub chkGetAllTasks_CheckedChanged(sender As Object, e As EventArgs) Handles chkGetAllTasks.CheckedChanged
        SavePermissions(chkGetAllTasks, OMLSDB.DTO.APIPermissionType.GetAllTasks)
    End Sub
#End Region
#Region "Reminder"
    Private Sub chkCreateReminder_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateReminder.CheckedChanged
        SavePermissions(chkCreateReminder, OMLSDB.DTO.APIPermissionType.CreateReminder)
    End Sub
    Private Sub chkSnoozeReminder_CheckedChanged(sender As Object, e As EventArgs) Handles chkSnoozeReminder.CheckedChanged
        SavePermissions(chkSnoozeReminder, OMLSDB.DTO.APIPermissionType.SnoozeReminder)
    End Sub
#End Region
#Region "Leave"
    Private Sub chkCreateLeave_CheckedChanged(sender As Object, e As EventArgs) Handles chkCreateLeave.CheckedChanged
        SavePermissions(chkCreateLeave, OMLSDB.DTO.APIPermissionType.CreateLeave)
    End Sub
#End Region
    Private Sub txtAPIkey_KeyDown(sender As Object, e As KeyEventArgs)
        ' block the keypress
        e.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Focus set during Load happens before the form is visible, which is why Shown sets it again.
    ''' </summary>
    Private Sub frmAPI_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadAPI()
            txtName.Focus()
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub
    Private Sub frmAPI_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        txtName.Focus()
    End Sub

    ''' <summary>
    ''' Gives a new record a key as soon as the user leaves the name box. A loaded record already
    ''' has a key and keeps it.
    ''' </summary>
    Private Sub txtName_LostFocus(sender As Object, e As EventArgs) Handles txtName.LostFocus
        If String.IsNullOrEmpty(txtAPIkey.Text) Then
            ' Called directly with Nothing arguments, which the handler does not use.
            btnGenerateKey_Click(Nothing, Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Clicking the key selects it and copies it to the clipboard. The "Copied" tooltip shows at
    ''' once, and ToolTipTimer removes it on its next tick.
    ''' </summary>
    Private Sub txtAPIkey_Click(sender As Object, e As EventArgs) Handles txtAPIkey.Click
        txtAPIkey.SelectAll()
        Clipboard.SetText(txtAPIkey.Text)
        ToolTip1.InitialDelay = 0
        ToolTip1.SetToolTip(txtAPIkey, "Copied")
        ToolTipTimer.Start()
    End Sub

    Private Sub ToolTipTimer_Tick(sender As Object, e As EventArgs) Handles ToolTipTimer.Tick
        ' Stopped first so the tooltip is cleared once per click and not on every later interval.
        ToolTipTimer.Stop()
        ToolTip1.RemoveAll()
    End Sub

End Class
