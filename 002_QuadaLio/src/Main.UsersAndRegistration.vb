' Backs the main form's user list, user and client-settings dialogs, file logging and the license
' and server settings panel. btnUsers_Click resets the user panel, binds the group filter and then
' loads users. The edit, delete and log handlers act on the selected rows of lstView, whose Tag
' holds each user ID; deletes go to gLS first and are then reported to WebAPIClient. LoadLS fills
' the settings panel from the registry, ConfigOpt and gLS. It then calls SetRegistrationInfo,
' which picks a key validator from the key's prefix and places the purchase or upgrade link
' beneath the registration label.
Imports System.Text
Imports System.IO
Imports System.Deployment.Application

Imports OM
Imports OM.Packet.PacketStruct

Imports Newtonsoft.Json
Imports Microsoft.Win32
Imports OM.OMLSDB
Imports System.ServiceProcess
Imports OM.OMLSDB.DTO
Imports System.Text.RegularExpressions
Imports Group = OM.OMLSDB.DTO.Group
Imports System.Net.Mail
Imports OM.OMLS
Imports OM.PluginService
Imports System.Threading
Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates
Imports System.IO.Compression

Imports Google
Imports Google.Apis
Imports Google.Apis.Auth

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the first selected row is edited, even with several selected. On OK the row is updated
    ''' in place from the dialog's controls rather than by reloading the list. The cursor reset
    ''' after the Try also runs when an exception was caught.
    ''' </summary>
    Private Sub mnuUserEdit_Click(sender As Object, e As System.EventArgs) Handles mnuUserEdit.Click
        Try
            If HaveSelectedItems() = False Then Return
            Dim frmU As New frmUser
            Me.Cursor = Cursors.WaitCursor

            With frmU
                .Tag = Me.lstView.SelectedItems(0).Tag
                .Text = "Edit User"
                .LoadData()
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim li As ListViewItem = Me.lstView.SelectedItems(0)
                    li.Text = .txtDisplayName.Text
                    ' The gender argument is always "M". The role letter is "A" when the manager
                    ' box is disabled, otherwise "M" if it is checked and "U" if not.
                    li.ImageKey = GetGenderKey("M", IIf(.chkManager.Enabled, IIf(.chkManager.Checked, "M", "U"), "A"), .RemoteUserID)
                    ' Column 1 shows the dialog's Tag, which was seeded from the row's Tag before
                    ' LoadData ran.
                    li.SubItems(1).Text = .Tag
                    li.SubItems(2).Text = .txtLoginname.Text
                    ' A group value of 0 or less leaves the group column blank instead of showing
                    ' the combo's text.
                    li.SubItems(3).Text = IIf(.cboGroup.SelectedValue > 0, .cboGroup.Text, "")
                    li.SubItems(4).Text = .txtMobilePhone.Text
                    UpdateUserActiveBackColor(li, .chkActive.Checked)
                End If
            End With
        Catch ex As Exception
            Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Rows are removed from the list as they are collected, before the server calls run. If a
    ''' later call throws, those rows are already gone from the view and only a message box reports
    ''' the failure.
    ''' </summary>
    Private Sub mnuUserDelete_Click(sender As System.Object, e As System.EventArgs) Handles mnuUserDelete.Click
        Try
            If lstView.Items.Count = 0 Then
                Exit Sub
            End If

            If lstView.SelectedItems.Count = 0 Then
                Exit Sub
            End If

            If MsgBox("Are you sure to delete this item(s) ?", vbYesNo, "Delete") = MsgBoxResult.Yes Then
                Dim arrayID As New List(Of Long)

                For Each li As ListViewItem In lstView.SelectedItems
                    ' Rows whose ImageKey is "ADMIN" are silently skipped, so they stay in the
                    ' list and are never deleted.
                    If li.ImageKey.Equals("ADMIN") Then
                        Continue For
                    End If
                    arrayID.Add(li.Tag)
                    li.Remove()
                Next

                If arrayID.Count > 0 Then
                    Dim deletedUsersID As String() = arrayID.Select(Function(x) x.ToString()).ToArray()
                    ' The user records are fetched before DeleteUser runs, so their keys can still
                    ' be read for the web notification afterwards.
                    Dim users() As OM.OMLSDB.DTO.User = gLS.GetUserList(deletedUsersID)
                    Dim user As OM.OMLSDB.DTO.User
                    Dim userKey As String
                    Dim sb As New StringBuilder()
                    gLS.DeleteUser(arrayID)
                    For Each user In users
                        userKey = user.UserKey
                        ' A user without a UserKey is sent as the ID, an "@" and a trailing space.
                        ' For example, ID 5 becomes "5@ ".
                        If String.IsNullOrEmpty(userKey) Then
                            userKey = String.Format("{0}@ ", user.UserID)
                        End If
                        ' Keys are joined by "^" and the trailing separator is trimmed below. For
                        ' example, keys "a" and "5@ " produce "a^5@ ".
                        sb.Append(userKey).Append("^")
                    Next

                    If sb.Length > 0 Then
                        sb.Remove(sb.Length - 1, 1)
                        WebAPIClient.DeleteUser(sb.ToString())
                    End If
                End If

                ' The count is refreshed after any confirmed delete, even when every selected row
                ' was an admin and nothing was removed.
                DispCountByDb()

            End If

        Catch ex As Exception
            Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Embeds a CentralLog for the first selected user inside pnlExtension as a non-top-level child
    ''' filling the panel. Errors here are only logged, with no message box.
    ''' </summary>
    Private Sub mnuUserLog_Click(sender As System.Object, e As System.EventArgs) Handles mnuUserLog.Click
        Try
            If HaveSelectedItems() = False Then Return
            ResetButtons()
            If pnlExtension.Visible = False Then pnlExtension.Visible = True
            Dim frmC As New CentralLog(Me.lstView.SelectedItems(0).Tag, False)
            frmC.TopLevel = False
            frmC.Dock = DockStyle.Fill
            Me.pnlExtension.Controls.Add(frmC)
            frmC.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    Private Sub LoadGroupComboBox()
        Try
            Dim listGroup As List(Of Group) = gLS.GetGroups(COMPANY_ID)
            ' The placeholder gets GroupID 0, which sits below every real group at index 0.
            listGroup.Insert(0, New Group With {.GroupID = 0, .GroupName = "-- Select --"})
            ' Tag reads "loading" only while DataSource is being assigned. If that assignment
            ' throws, Tag is left as "loading".
            Me.cboGroupName.Tag = "loading"
            Me.cboGroupName.DisplayMember = "GroupName"
            Me.cboGroupName.ValueMember = "GroupId"
            Me.cboGroupName.DataSource = listGroup
            Me.cboGroupName.Tag = ""
        Catch ex As Exception
            Func.AppendFile("LoadGroupComboBox", ex)
        End Try
    End Sub

    Private Sub btnUsers_Click(sender As System.Object, e As System.EventArgs) Handles btnUsers.Click
        Try
            ' Order matters: the panel and paging state are reset and the groups bound before
            ' LoadUsers runs.
            ResetUserPanel()
            AddMenuHeader(Me.lblBtnUsers.Text)
            LoadGroupComboBox()
            LoadUsers()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub mnuFileNewUser_Click(sender As System.Object, e As System.EventArgs) Handles mnuFileNewUser.Click
        Try
            ' Reuses the users button handler so the list is showing before the new-user handler
            ' runs.
            btnUsers_Click(Nothing, Nothing)
            mnuUserNew_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ResetUserPanel()
        Try

            ResetButtons()

            Me.pnlSearchUsers.Visible = True
            Me.lblAddNew.Visible = True
            Me.pnlDepartmentSearch.Visible = True

            Me.pnlUsers.Controls.Add(Me.pnlSearchUsers)
            ' Mono's Controls.Add leaves a present child in place, so it is sent back (docked after the header) here.
            Me.pnlSearchUsers.SendToBack()

            ' Each visit to the users panel restarts sorting at DisplayName ascending, on page 1
            ' with no known page total.
            _UserSortName = "DisplayName"
            _UserSortOrder = "asc"
            _UsersPageIndex = 1
            _UsersTotalPages = 0

            ' _meLoad is cleared only for the SetDefaultCboRows call and set back to True right
            ' after it.
            _meLoad = False
            SetDefaultCboRows()
            _meLoad = True

            Me.btnUsers.Image = My.Resources.user
            Me.lblBtnUsers.ForeColor = Color.White
            Me.lstView.MultiSelect = True
            If Me.lstView.Visible = False Then Me.lstView.Visible = True

            If Me.pnlUsers.Visible = False Then Me.pnlUsers.Visible = True

            ' The AD sync link is shown when an LDAP host is configured, but this method never
            ' hides it again.
            If String.IsNullOrEmpty(ConfigOpt.GetOption("LDAPHOSTNAME", "")) = False Then
                Me.lnkSyncAD.Visible = True
            End If

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The dialog is modal; the cursor is restored after it closes or after a caught error.
    ''' </summary>
    Private Sub btnClientSettings_Click(sender As System.Object, e As System.EventArgs) Handles btnClientSettings.Click

        Try

            Dim frmUser As New frmClientSettings

            Me.Cursor = Cursors.WaitCursor
            With frmUser
                .Text = "Client Settings"
                .LoadData()
                .ShowDialog(Me)
            End With

        Catch ex As Exception
            Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' These two overloads only forward to Func.AppendFile; the string-only overload below writes
    ''' its own file.
    ''' </summary>
    Public Sub AppendFile(ByVal ex As Exception)
        Func.AppendFile(ex)
    End Sub

    Public Sub AppendFile(ByVal s As String, ByVal ex As Exception)
        Func.AppendFile(s, ex)
    End Sub

    ''' <summary>
    ''' Appends one line to cs.log in the current working directory, not the application folder.
    ''' mutexFile serialises writers, and the Finally block releases it even when the write fails.
    ''' </summary>
    Public Sub AppendFile(ByVal s As String)
        Dim fileName As String = CurDir() & "\cs.log"
        Dim fs As FileStream
        Dim FileWriter As StreamWriter = Nothing

        Try
            mutexFile.WaitOne()
            fs = New FileStream(fileName, FileMode.Append, FileAccess.Write)
            FileWriter = New StreamWriter(fs)
            ' FileMode.Append already leaves the stream at its end, so this seek does not move the
            ' position.
            FileWriter.BaseStream.Seek(0, SeekOrigin.End)
            ' The timestamp and the product name are joined with no separator between them.
            FileWriter.WriteLine(Now & My.Application.Info.ProductName & ":" & s)
            FileWriter.Close()
        Catch ex As Exception
            ' Write errors are swallowed after closing the writer, so logging never raises to the
            ' caller.
            If FileWriter IsNot Nothing Then FileWriter.Close()
        Finally
            mutexFile.ReleaseMutex()
        End Try
    End Sub

    Private Function GetCompanyName() As String
        Return GetConfigCompanyName()
    End Function

    ''' <summary>
    ''' Prefers the encrypted KSL value under the KiSL registry key. When that is missing or
    ''' decrypts to empty, it falls back to the default company's LinkserverRegistrationID, and
    ''' returns an empty string when neither exists.
    ''' </summary>
    Private Function GetLSKey() As String
        Try
            Dim strKSL As String = String.Empty
            Using reg As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Microsoft\KiSL")
                If reg IsNot Nothing Then
                    strKSL = DecryptStr(reg.GetValue("KSL", ""), "OM")
                    reg.Close()
                End If
            End Using
            If String.IsNullOrEmpty(strKSL) Then
                Dim company As OM.OMLSDB.DTO.Company = gLS.GetDefaultCompany(COMPANY_ID)
                If company IsNot Nothing Then
                    If String.IsNullOrEmpty(company.LinkserverRegistrationID) = False Then
                        strKSL = company.LinkserverRegistrationID
                    End If
                End If
            End If
            Return strKSL
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Function

    Private Sub SetRegistrationInfo()
        Try
            Dim regInfo As String = String.Empty
            Dim isExpired As Boolean
            Dim isEmpty As Boolean

            If String.IsNullOrEmpty(txtLSRegID.Text) = False Then
                Dim trimKeyChars As String = CTrim(txtLSRegID.Text)
                Dim reg As ILSKeyValidation

                ' None of these prefixes overlap; for example "OM-TRIAL" does not start with
                ' "TRIAL" or "OMP". Any key matching none of them is validated by
                ' OMProKeyValidation.
                If trimKeyChars.StartsWith("TRIAL") Then
                    reg = New OMTrialKeyValidation
                    ' Both trial kinds set isEmpty, so the purchase link is shown no matter what
                    ' CheckExpired returns.
                    isEmpty = True
                ElseIf trimKeyChars.StartsWith("OM-TRIAL") Then
                    reg = New OMNewTrialKeyValidation(trimKeyChars)
                    isEmpty = True
                ElseIf trimKeyChars.StartsWith("OUMS") Then
                    reg = New OMNewPerpetualKeyValidation(txtCompanyName.Text)
                ElseIf trimKeyChars.StartsWith("OUMP") Then
                    reg = New OMNewAnnualKeyValidation(txtCompanyName.Text)
                ElseIf trimKeyChars.StartsWith("OMP") Then
                    reg = New OMPartialKeyValidation
                Else
                    reg = New OMProKeyValidation()
                End If

                regInfo = reg.GetRegistrationInfo(trimKeyChars)
                isExpired = reg.CheckExpired(trimKeyChars)

            ElseIf ToolStripLSProStatus.Text.Contains("Free Plan") Then
                isExpired = True
            Else
                isEmpty = True
            End If

            ' The info label is shown only when the validator returned text; without a key regInfo
            ' stays empty, so the label is hidden.
            If regInfo.Length > 0 Then
                Me.lblRegistrationInfo.Text = regInfo
                If lblRegistrationInfo.Visible = False Then lblRegistrationInfo.Visible = True
            ElseIf lblRegistrationInfo.Visible = True Then
                lblRegistrationInfo.Visible = False
            End If

            ' Both links are hidden first so that exactly one of them ends up visible.
            Me.lnkPurchase.Visible = False
            Me.lnkUpgrade.Visible = False

            If isExpired = True OrElse isEmpty = True Then
                Me.lnkPurchase.Visible = True
                SetPurchaseUpgradePosition(lnkPurchase)
            Else
                Me.lnkUpgrade.Visible = True
                SetPurchaseUpgradePosition(Me.lnkUpgrade)
            End If


        Catch ex As Exception
            Func.AppendFile("SetRegistrationInfo", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places the link 3 pixels below a visible info label, or at the label's own Y when the label
    ''' is hidden. For example, a label at Y 100 with height 15 puts the link at Y 118.
    ''' </summary>
    Private Sub SetPurchaseUpgradePosition(ByVal lbl As Label)
        Try

            If Me.lblRegistrationInfo.Visible = True Then
                lbl.Location = New Point(lbl.Location.X, Me.lblRegistrationInfo.Location.Y + Me.lblRegistrationInfo.Height + 3)
            Else
                lbl.Location = New Point(lbl.Location.X, Me.lblRegistrationInfo.Location.Y)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadLS()
        Try
            If Me.pnlLS.Visible = False Then Me.pnlLS.Visible = True

            Dim strAppLocation As String = My.Application.Info.DirectoryPath
            Me.lstView.Tag = "LS"

            Me.txtLSRegID.Text = GetLSKey()
            ' Tag keeps the value as loaded, next to the editable text.
            Me.txtLSRegID.Tag = Me.txtLSRegID.Text
            Me.txtCompanyName.Text = GetCompanyName()
            SetRegistrationInfo()

            ' CBool throws on text that is not a Boolean, which skips the rest of this method
            ' through the outer Catch.
            Me.chkLog.Checked = CBool(ConfigOpt.GetOption("ChatLog", "False"))
            Me.chkBrowserVersion.Checked = CBool(ConfigOpt.GetOption("BrowserVersion", "False"))

            Dim certType As String = ConfigOpt.GetOption("Certificate", "D")
            If certType = "C" Then 'Custom certificate
                Me.rdoCustomCertificate.Checked = True

            Else 'Default certificate
                Me.rdoDefaultCertificate.Checked = True
            End If
            Me.txtCustomCertificate.Text = ConfigOpt.GetOption("CustomCertificate", "")
            _customCertificatePassword = DecryptStr(ConfigOpt.GetOption("CustomCertificatePassw", ""), "OM")

            ' The custom certificate path is resolved against the application directory. If that
            ' file does not exist, the custom option is unchecked.
            If Me.rdoCustomCertificate.Checked AndAlso System.IO.File.Exists(IO.Path.Combine(strAppLocation, Me.txtCustomCertificate.Text)) = False Then
                Me.rdoCustomCertificate.Checked = False
            End If

            Dim emailCronTime = ConfigOpt.GetOption("EmailCronTime", "")
            ' A stored cron time is what turns on offline-message email; an empty value means the
            ' feature is off.
            If String.IsNullOrEmpty(emailCronTime) = False Then
                Me.chkSendOfflineMessageEmail.Checked = True
                Me.cboEmailCronTime.SelectedValue = emailCronTime
            Else
                Me.chkSendOfflineMessageEmail.Checked = False
            End If

            Dim twoWayAuthentication = ConfigOpt.GetOption("TwoWayAuthentication", "")
            If String.IsNullOrEmpty(twoWayAuthentication) = False Then
                Me.chkTwoWayAuthentication.Checked = True
                Me.cboTwoWayAuthentication.SelectedValue = twoWayAuthentication
            Else
                Me.chkTwoWayAuthentication.Checked = False
            End If
            Me.chkNewDeviceNotification.Checked = CBool(ConfigOpt.GetOption("NewDeviceNotification", "True"))


            SetSMTPStatusColor()
            LoadSSLStatusVariable()
            LoadSSLStatus()

            Dim activeDirectoryValue As String = ConfigOpt.GetOption("LDAPHOSTNAME", "")
            ' The AD controls are reset first, so they end up enabled only when an LDAP host is
            ' configured.
            Me.chkADAuthentication.Checked = False
            Me.txtLDAPHostName.Text = String.Empty
            Me.btnADSettings.Enabled = False

            If String.IsNullOrEmpty(activeDirectoryValue) = False Then
                Me.chkADAuthentication.Checked = True
                Me.txtLDAPHostName.Text = activeDirectoryValue
                Me.btnADSettings.Enabled = True
            End If


            ' Settings "LP" and "SP" supply the chat-log and file-log paths. Tag mirrors each
            ' loaded value, and both become empty when the setting is absent.
            Dim settings As OM.OMLSDB.DTO.Settings = gLS.GetSettings(COMPANY_ID, "LP")
            If settings IsNot Nothing Then
                Me.txtLogPath.Text = settings.Value
                Me.txtLogPath.Tag = settings.Value
            Else
                Me.txtLogPath.Text = String.Empty
                Me.txtLogPath.Tag = String.Empty
            End If

            settings = gLS.GetSettings(COMPANY_ID, "SP")
            If settings IsNot Nothing Then
                Me.txtFileLogPath.Text = settings.Value
                Me.txtFileLogPath.Tag = settings.Value
            Else
                Me.txtFileLogPath.Text = String.Empty
                Me.txtFileLogPath.Tag = String.Empty
            End If

            ' Chat logging is unchecked when no log path exists, overriding the ChatLog option
            ' read above.
            If String.IsNullOrEmpty(Me.txtLogPath.Text) Then Me.chkLog.Checked = False

            ' A stored file-log path selects file-server mode; otherwise peer-to-peer transfer is
            ' selected.
            If String.IsNullOrEmpty(Me.txtFileLogPath.Text) = False Then
                Me.rdoFileServer.Checked = True
            Else
                Me.rdoFileP2P.Checked = True
            End If

            Dim limitStr As String = ConfigOpt.GetOption("FileSizeLimit", "")

            ' A stored limit both enables the size limit and fills the box; an empty value leaves
            ' the box unchanged.
            If String.IsNullOrEmpty(limitStr) = False Then
                Me.chkLimitFileSize.Checked = True
                Me.txtFileSizeLimit.Text = limitStr
            Else
                Me.chkLimitFileSize.Checked = False
            End If

            Dim proxy As String = ConfigOpt.GetOption("Proxy", "")


            SetDBCaption()

            Me.txtCompanyName.Focus()

            DispCount(0)

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    ''' <summary>
    ''' DatabaseType "D" is the default, and any code other than "D", "C" or "M" is shown as
    ''' Microsoft SQL Server. The switch link is then moved to sit right after the label's new
    ''' width.
    ''' </summary>
    Private Sub SetDBCaption()
        Try
            Dim dbtype As String = ConfigOpt.GetOption("DatabaseType", "D")
            Dim cap As String = "Current Database: "

            Select Case dbtype
                Case "D"
                    cap += "SQLite"
                Case "C"
                    cap += "Microsoft SQL Compact Edition"
                Case "M"
                    cap += "MySQL Server"
                Case Else
                    cap += "Microsoft SQL Server"
            End Select

            Me.lblDatabase.Text = cap
            Me.lnkSwitchDatabase.Left = Me.lblDatabase.Left + Me.lblDatabase.Width

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

End Class
