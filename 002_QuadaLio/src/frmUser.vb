Imports OM.OMLSDB.DTO

''' <summary>
''' Adds (Tag = 0) or edits (Tag = user ID) one user. After OK the Tag holds the user's ID and the
''' caller copies the fields to its list. An administrator's role cannot be changed here, so its
''' Manager box is disabled.
''' </summary>
Public Class frmUser
    Private _user As User
    Private _remoteUserID As Long

    Private Property UserID As Long
        Get
            Return Val(Tag)
        End Get
        Set(value As Long)
            Tag = value
        End Set
    End Property

    ''' <summary>
    ''' The ID the user has on a remote server, 0 for a local user.
    ''' </summary>
    Public Property RemoteUserID As Long
        Get
            Return _remoteUserID
        End Get
        Set(value As Long)
            _remoteUserID = value
        End Set
    End Property

    Public Sub LoadData()
        Try
            Dim groups As List(Of Group) = gLS.GetGroups(COMPANY_ID)
            ' GroupID 0 is "no department"; callers test SelectedValue > 0.
            groups.Insert(0, New Group With {.GroupID = 0, .GroupName = "-- Select --"})
            cboGroup.DisplayMember = "GroupName"
            cboGroup.ValueMember = "GroupID"
            cboGroup.DataSource = groups

            _user = Nothing
            If UserID > 0 Then _user = gLS.GetUser(UserID)
            If _user Is Nothing Then
                UserID = 0
                chkActive.Checked = True
                Return
            End If
            txtDisplayName.Text = _user.DisplayName
            txtLoginname.Text = _user.LoginName
            txtMobilePhone.Text = _user.MobilePhone
            cboGroup.SelectedValue = If(_user.GroupId, 0L)
            chkActive.Checked = _user.Active
            chkManager.Checked = _user.Role = "M"
            chkManager.Enabled = _user.Role <> "A"
            RemoteUserID = _user.RemoteUserID
        Catch ex As Exception
            Func.AppendFile("frmUser.LoadData", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empty names get the "Required!" mark as in the department dialog; the dialog stays open.
    ''' </summary>
    Private Function IsValid() As Boolean
        For Each txt As TextBox In {txtDisplayName, txtLoginname}
            errP.SetError(txt, If(txt.Text.Trim.Length = 0, "Required!", ""))
        Next
        If txtDisplayName.Text.Trim.Length = 0 OrElse txtLoginname.Text.Trim.Length = 0 Then Return False
        Dim login As String = txtLoginname.Text.Trim
        If gLS.GetUserList(COMPANY_ID).Any(Function(u) u.UserID <> UserID AndAlso String.Equals(u.LoginName, login, StringComparison.OrdinalIgnoreCase)) Then
            MsgBox("Login Name already exists!")
            txtLoginname.Focus()
            Return False
        End If
        Return True
    End Function

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            If Not IsValid() Then Return
            Cursor = Cursors.WaitCursor
            Dim u As User = If(_user, New User With {.Gender = "M", .Role = "U"})
            u.DisplayName = txtDisplayName.Text.Trim
            u.LoginName = txtLoginname.Text.Trim
            u.MobilePhone = txtMobilePhone.Text.Trim
            Dim groupID As Long = CLng(Val(cboGroup.SelectedValue))
            u.GroupId = If(groupID > 0, CType(groupID, Long?), Nothing)
            u.Active = chkActive.Checked
            If u.Role <> "A" Then u.Role = If(chkManager.Checked, "M", "U")

            If UserID = 0 Then
                UserID = gLS.AddUser(COMPANY_ID, u)
            Else
                gLS.UpdateUser(u)
            End If
            ' The server passes the change on to the connected clients.
            WebAPIClient.UpdateUser(CStr(UserID))
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Func.AppendFile("frmUser.Save", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
