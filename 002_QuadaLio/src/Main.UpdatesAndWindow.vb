' Runs the online update check for the server and client builds, records the newest versions it
' finds, and keeps the main form's window geometry, update links and several configuration
' shortcuts in step with stored settings. CheckUpdates picks a key validator from the license key
' prefix, derives a unit count and an expiry date, sends them to
' OnlineServerClientVersion.GetVersions, and saves the returned version and path values under
' short setting names. It then queues the control changes with BeginInvoke. Window size and
' position round-trip through RegistryHelper under the "Screen" section: SetWindowSize reads and
' clamps them at startup, and SaveWindowSize writes back only the values that changed. The What's
' New handlers look up versions under the same "SV" and "OV" names that CheckUpdates saves.
Imports System.Data.SqlClient
Imports System.Security.AccessControl
Imports Microsoft.Win32
Imports OM
Imports OM.Threading
Imports System.Net.Sockets
Imports OM.Plugin
Imports System.Net
Imports OM.PluginService
Imports OM.QueryString.QXmlQueryString
Imports OM.FileReader

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Any exception is shown in a message box and logged. The final BeginInvoke sits after the Try
    ''' block, so the update-client link is re-enabled even when the check fails or exits early.
    ''' </summary>
    Private Sub CheckUpdates()
        Try
            Dim companyName = GetCompanyName()
            Dim lsKey = GetLSKey()
            Dim currentServerVersion = My.Application.Info.Version.ToString
            Dim validator As ILSKeyValidation = Nothing
            ' pos is the 1-based start index passed to Mid once dashes are removed. The default 4
            ' drops three leading characters, and 5 drops four. For example, "OUMS-ABCD" becomes
            ' "OUMSABCD", and Mid(..., 5) gives "ABCD".
            Dim pos As Short = 4
            Dim exp As Date
            If lsKey.StartsWith("OUMS") Then
                validator = New OMNewPerpetualKeyValidation(companyName)
                pos = 5
            ElseIf lsKey.StartsWith("OUMP") Then
                validator = New OMNewAnnualKeyValidation(companyName)
                pos = 5
            ElseIf lsKey.StartsWith("OMP") Then
                validator = New OMPartialKeyValidation()
            ElseIf lsKey.StartsWith("OMS") Then
                validator = New OMProKeyValidation()
            Else
                ' A key with none of the four prefixes gets no validator. Its expiry then comes
                ' from the registry, and it stays at the default Date when the subkey is absent.
                Dim trialKey As String = String.Empty
                Dim oKey2 As RegistryKey = Registry.LocalMachine.OpenSubKey("Software\Sste")
                If (oKey2 IsNot Nothing) Then
                    Dim vNewDate As String = CStr(oKey2.GetValue("SST", ""))
                    Dim vDate As DateTime = Decode(vNewDate)
                    ' The expiry is 30 days after the decoded date stored in the "SST" value.
                    exp = DateAdd(DateInterval.Day, 30, vDate)
                    oKey2.Close()
                End If
            End If

            Dim _unit As Long = 0
            ' Only prefixed keys reach the validator. For the registry path, _unit stays 0 and exp
            ' keeps whatever the branch above set.
            If validator IsNot Nothing Then
                Dim modulePassKey = Mid(Replace(lsKey, "-", ""), pos)
                _unit = validator.GetLicense(modulePassKey)
                exp = validator.GetExpireDate(lsKey)
            End If

            ' The unit count is passed in two argument positions, and the expired flag is
            ' converted with CBit before sending. A TN flag on the reply makes gLS mark users
            ' inactive.
            Dim ServerClientVersion = OnlineServerClientVersion.GetVersions(companyName, lsKey, _unit, exp, gLS.GetUsersCount(), _unit, OM.OMCommon.Func.CBit(_isExpired), 1)
            If ServerClientVersion IsNot Nothing Then
                If ServerClientVersion.TN Then
                    gLS.UpdateToInactiveUsers()
                End If
            End If

            ' Both labels must hold a version string that Version can parse. Otherwise the outer
            ' Catch reports the error, and no settings are saved.
            Dim currVer As New Version(lblServerVersionValue.Text)
            Dim currVerClient As New Version(lblClientVersionValue.Text)
            ' A Nothing reply skips saving and the UI update, but execution still reaches the link
            ' re-enable after the Try block.
            If ServerClientVersion Is Nothing Then Exit Try
            ' Each flag controls whether that product's download controls are shown and whether
            ' its version and paths are saved below.
            Dim ServerLatest As Boolean = OnlineServerClientVersion.IsLatestVersion(New Version(ServerClientVersion.ServerVersion), currVer)
            Dim ClientLatest As Boolean = OnlineServerClientVersion.IsLatestVersion(New Version(ServerClientVersion.ClientVersion), currVerClient)

            If ServerLatest Then
                If Not String.IsNullOrEmpty(ServerClientVersion.ServerReleaseDate) Then
                    ' The 1900-01-01 sentinel stays in place if ConvertDateStringAndAssign cannot
                    ' parse the release date. The Year > 1900 test then skips the build-date
                    ' check.
                    Dim buildDate = New Date(1900, 1, 1)
                    ConvertDateStringAndAssign(ServerClientVersion.ServerReleaseDate, buildDate)

                    If buildDate.Year > 1900 Then
                        ' Only "OUMS" and "OMS" keys get this check, and both had a validator
                        ' created above. The release date is assigned as the validator's BuildDate
                        ' before IsRegistrationValid runs.
                        If lsKey.StartsWith("OUMS") OrElse lsKey.StartsWith("OMS") Then
                            validator.BuildDate = buildDate
                            If Not validator.IsRegistrationValid(companyName, lsKey) Then
                                If Not String.IsNullOrEmpty(validator.ErrorMessage) AndAlso validator.ErrorMessage.Contains("compatible with your license details") Then
                                    BeginInvoke(CType(Sub()
                                                      End Sub, MethodInvoker))
                                End If
                            End If
                        End If
                    End If
                End If
                ' Server version, download path, 64-bit path and notes path are saved under the
                ' two-letter names that GetVersion and other readers use.
                SaveSettingValue("SV", ServerClientVersion.ServerVersion)
                SaveSettingValue("SD", ServerClientVersion.ServerPath)
                SaveSettingValue("S2", ServerClientVersion.Server64BitPath)
                SaveSettingValue("SN", ServerClientVersion.Server_Notes_Path)
            End If
            If ClientLatest Then

                ' Client values mirror the server block under their own two-letter names.
                SaveSettingValue("OV", ServerClientVersion.ClientVersion)
                SaveSettingValue("CP", ServerClientVersion.ClientPath)
                SaveSettingValue("C2", ServerClientVersion.Client64BitPath)
                SaveSettingValue("CN", ServerClientVersion.Client_Notes_Path)
            End If

            ' The closure captures the reply and both flags, so the controls and version labels
            ' update on the form's thread after this method moves on.
            BeginInvoke(CType(Sub()
                                  ToggleServerFeaturesControls(ServerLatest)
                                  ToggleClientFeaturesControls(ClientLatest)
                                  LoadVersions(ServerClientVersion, ServerLatest, ClientLatest)
                              End Sub, MethodInvoker))
            ' The certificate update runs after the UI work has been queued. It does not wait for
            ' that work to finish.
            CertificateHelper.UpdateAppleCertificate(companyName, lsKey)
        Catch ex As Exception
            MsgBox(Func.GetErrorMessage(ex))
            Func.AppendFile("CheckUpdates", ex)
        End Try
        BeginInvoke(CType(Sub()
                              EnableUpdateClientLink(True)
                          End Sub, MethodInvoker))
    End Sub

    ''' <summary>
    ''' The feature label, download button and What's New link share one visibility flag.
    ''' </summary>
    Private Sub ToggleServerFeaturesControls(ByVal val As Boolean)
        lblServerFeatures.Visible = val
        btnDownloadServer.Visible = val

        lnkWhatsNewServer.Visible = val
    End Sub

    Private Sub ToggleClientFeaturesControls(ByVal val As Boolean)
        lblClientFeatures.Visible = val
        btnDownloadClient.Visible = val

        lnkWhatsNewClient.Visible = val
    End Sub

    ''' <summary>
    ''' The options are reloaded before the change is written, so values changed elsewhere are
    ''' stored along with this one.
    ''' </summary>
    Private Sub chkUpdateNotification_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUpdateNotification.CheckedChanged
        Try
            ConfigOpt.Reload()

            ConfigOpt.SetOption("UpdateNotification", CStr(chkUpdateNotification.Checked))
            ConfigOpt.Store()
        Catch ex As Exception
            Func.AppendFile("chkUpdateNotification_CheckedChanged", ex)
        End Try
    End Sub

    Private Sub LoadUpdateNotification()
        Try
            ' A missing option defaults to "True", so update notifications start out enabled.
            chkUpdateNotification.Checked = CBool(ConfigOpt.GetOption("UpdateNotification", "True"))
        Catch ex As Exception
            Func.AppendFile("LoadUpdateNotification", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The size and position are saved only when a resize or move ends, not on every intermediate
    ''' size change.
    ''' </summary>
    Private Sub Main_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Try
            SaveWindowSize(Width, Height, Location)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When the form is not in the Normal state it returns at once, so maximized or minimized
    ''' bounds never overwrite the saved normal geometry.
    ''' </summary>
    Sub SaveWindowSize(ByVal W As Short, ByVal H As Short, ByVal L As Point)
        Try
            If WindowState <> FormWindowState.Normal Then
                Return
            End If

            ' Each stored value is held as a string and compared with the new number's text. The
            ' registry is written only for values that differ.
            If Not MAIN_LOCATIONX.Equals(CStr(L.X)) Then
                MAIN_LOCATIONX = L.X
                RegistryHelper.SetValue("Screen", RegistryKeyword.MainLocationX, MAIN_LOCATIONX)
            End If
            If Not MAIN_LOCATIONY.Equals(CStr(L.Y)) Then
                MAIN_LOCATIONY = L.Y
                RegistryHelper.SetValue("Screen", RegistryKeyword.MainLocationY, MAIN_LOCATIONY)
            End If
            If Not MAIN_HEIGHT.Equals(CStr(H)) Then
                MAIN_HEIGHT = H
                RegistryHelper.SetValue("Screen", RegistryKeyword.MainHeight, MAIN_HEIGHT)
            End If
            If Not MAIN_WIDTH.Equals(CStr(W)) Then
                MAIN_WIDTH = W
                RegistryHelper.SetValue("Screen", RegistryKeyword.MainWidth, MAIN_WIDTH)
            End If
        Catch ex As Exception
            Func.AppendFile("SaveWindowSize", ex)
        End Try
    End Sub

    Sub SetWindowSize()
        Try
            SuspendLayout()
            ' Defaults apply when nothing is stored yet: 896 by 786 at the origin.
            MAIN_WIDTH = RegistryHelper.GetValue("Screen", RegistryKeyword.MainWidth, "896")
            MAIN_HEIGHT = RegistryHelper.GetValue("Screen", RegistryKeyword.MainHeight, "786")
            MAIN_LOCATIONX = RegistryHelper.GetValue("Screen", RegistryKeyword.MainLocationX, "0")
            MAIN_LOCATIONY = RegistryHelper.GetValue("Screen", RegistryKeyword.MainLocationY, "0")
            ' The fallback is FormWindowState.Normal, which is 0 and converts to False, so the
            ' form opens unmaximized unless a true value is stored.
            Dim isMaximized As Boolean = RegistryHelper.GetValue("Screen", RegistryKeyword.IS_MAXIMIZED, System.Windows.Forms.FormWindowState.Normal)
            If isMaximized Then
                WindowState = System.Windows.Forms.FormWindowState.Maximized
            End If

            _lastWindowState = Me.WindowState

            Dim w As Short
            ' If TryParse fails, w stays 0, and the floor below raises it. A stored "640" also
            ' becomes 896, so the form never opens smaller than 896 by 786.
            Short.TryParse(MAIN_WIDTH, w)
            If w < 896 Then
                w = 896
            End If

            Dim h As Short
            Short.TryParse(MAIN_HEIGHT, h)
            If h < 786 Then
                h = 786
            End If

            ' The minimum size is smaller than the startup floor, so the user can still shrink the
            ' window afterwards.
            MinimumSize = New Size(700, 700)
            Size = New Size(w, h)

            ' A non-numeric stored location makes Integer.Parse throw. The Catch logs it, and the
            ' form's Location is left unchanged.
            Dim l As Point = New Point(Integer.Parse(MAIN_LOCATIONX), Integer.Parse(MAIN_LOCATIONY))
            Dim sw As Short = SystemVirtualScreenWidth
            Dim sh As Short = SystemVirtualScreenHeight

            ' This keeps the right and bottom edges inside the virtual screen. With X = 1800, a
            ' width of 896 and a screen width of 1920, X becomes 1024.
            If l.X + Width > sw Then
                l.X = sw - Width
            End If

            If l.Y + Height > sh Then
                l.Y = sh - Height
            End If


            Dim screen1 As New Rectangle(l.X, l.Y, sw, sh)
            ' If the top-left corner is not on any screen, negative coordinates are clamped to 0.
            ' The corrected position is saved so the next start uses it.
            If Not IsValidWindowPosition(l.X, l.Y, sw, sh) Then
                If l.X < 0 Then l.X = 0
                If l.Y < 0 Then l.Y = 0
                SaveWindowSize(Width, Height, l)
            End If

            Location = l

        Catch ex As Exception
            Func.AppendFile("SetWindowSize", ex)
        End Try
        ' ResumeLayout sits outside the Try, so it always pairs with the SuspendLayout above, even
        ' after an error.
        ResumeLayout()
    End Sub

    Function SystemVirtualScreenWidth() As Long
        Return SystemInformation.VirtualScreen.Width
    End Function

    Function SystemVirtualScreenHeight() As Long
        Return SystemInformation.VirtualScreen.Height
    End Function

    Function IsValidWindowPosition(ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer) As Boolean
        Dim rect As Rectangle = New Rectangle(X, Y, W, H)

        Return IsValidWindowPosition(rect)
    End Function

    ''' <summary>
    ''' This returns True when the rectangle overlaps a screen and its top-left corner is not left
    ''' of or above that screen's origin. A corner at (-10, 50) on a single screen at (0, 0) fails,
    ''' while (10, 50) passes. On an exception it only logs.
    ''' </summary>
    Function IsValidWindowPosition(rect As Rectangle) As Boolean
        Try
            For Each scr As Screen In Screen.AllScreens
                If scr.Bounds.IntersectsWith(rect) Then
                    If rect.X >= scr.Bounds.X AndAlso
                       rect.Y >= scr.Bounds.Y Then
                        Return True
                    End If
                End If
            Next

            Return False
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' The admin and browser links and the SSL configure button are enabled only while the browser
    ''' version is checked.
    ''' </summary>
    Private Sub chkBrowserVersion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkBrowserVersion.CheckedChanged
        lnkADMIN.Enabled = chkBrowserVersion.Checked
        lnkOMBRO.Enabled = chkBrowserVersion.Checked
        btnSSLConfigure.Enabled = chkBrowserVersion.Checked
    End Sub

    Private Sub lnkPurchaseLicense_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkPurchase.LinkClicked
        OpenLink(GetPurchaseURL())
    End Sub

    Private Sub lnkUpgrade_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkUpgrade.LinkClicked
        OpenLink(GetUpgradeURL(txtCompanyName.Text.CTrim(), txtLSRegID.Text.CTrim()))
    End Sub

    ''' <summary>
    ''' The target address comes from the Tag that ShowUpdatePurchaseLink sets. With an empty Tag,
    ''' nothing opens.
    ''' </summary>
    Private Sub lblUpdatePurchase_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblUpdatePurchase.LinkClicked
        If Not String.IsNullOrEmpty(CStr(lblUpdatePurchase.Tag)) Then
            OpenLink(CStr(lblUpdatePurchase.Tag))
        End If
    End Sub

    Private Function GetPurchaseURL() As String
        Return "https://www.vendor.example/office-chat-purchase/"
    End Function

    ''' <summary>
    ''' Company name and key are trimmed and inserted into the query string as given.
    ''' </summary>
    Private Function GetUpgradeURL(companyname As String, regKey As String) As String
        Return String.Format("https://www.vendor.example/buynow/?upgrade=1&CompanyName={0}&Licensekey={1}", companyname.Trim(), regKey.Trim())
    End Function

    Private Sub ShowUpdatePurchaseLink()
        Try
            lblUpdatePurchase.Visible = True
            ' Expired or trial installs always get the purchase link. Licensed installs get a
            ' renew caption chosen by key prefix.
            If _isExpired OrElse _isTrial Then
                lblUpdatePurchase.Text = "Purchase License"
                lblUpdatePurchase.Tag = GetPurchaseURL()
            Else
                Dim companyName = GetCompanyName()
                Dim lsKey = GetLSKey()
                If Not String.IsNullOrEmpty(lsKey) Then
                    Dim validator As ILSKeyValidation
                    If lsKey.StartsWith("OUMS") Then
                        validator = New OMNewPerpetualKeyValidation(companyName)
                        lblUpdatePurchase.Text = "Renew Update"
                    ElseIf lsKey.StartsWith("OUMP") Then
                        validator = New OMNewAnnualKeyValidation(companyName)
                        lblUpdatePurchase.Text = "Renew Subscription"
                    ElseIf lsKey.StartsWith("OMP") Then
                        validator = New OMPartialKeyValidation()
                        lblUpdatePurchase.Text = "Renew Subscription"
                    Else
                        validator = New OMProKeyValidation()
                        lblUpdatePurchase.Text = "Renew Update"
                    End If
                    Dim expiryDt As Date = validator.GetExpireDate(lsKey)
                    ' The link hides when more than 45 days remain. An expiry 46 days away hides
                    ' it, while 45 days keeps it visible. The Tag is still set either way.
                    If DateDiff(DateInterval.Day, Now.Date, expiryDt) > 45 Then
                        lblUpdatePurchase.Visible = False
                    End If
                    lblUpdatePurchase.Tag = GetUpgradeURL(companyName, lsKey)
                Else
                    lblUpdatePurchase.Text = "Purchase License"
                    lblUpdatePurchase.Tag = GetPurchaseURL()
                End If
            End If
        Catch ex As Exception
            Func.AppendFile("ChangeUpdatePurchaseCaption: ", ex)
        End Try
    End Sub


    ''' <summary>
    ''' This returns False when the list is empty or nothing is selected. On an exception it only
    ''' logs.
    ''' </summary>
    Private Function HaveSelectedItems() As Boolean
        Try
            Dim ret As Boolean = True
            If lstView.Items.Count = 0 Then
                ret = False
            ElseIf lstView.SelectedItems.Count = 0 Then
                ret = False
            End If
            Return ret
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

    Private Sub SetIPAddress()
        Try
            Dim addressList = Dns.GetHostAddresses(Dns.GetHostName())
            For Each address As IPAddress In addressList
                If address.AddressFamily = AddressFamily.InterNetwork Then
                    Dim addrStr = address.ToString
                    If addrStr <> "0.0.0.0" AndAlso addrStr <> "127.0.0.1" Then
                        LOCAL_IP_ADDRESS = addrStr
                        Exit For
                    End If
                End If
            Next

            ' The second pass runs only if nothing was set. It accepts any IPv4 address, including
            ' loopback, so a machine with no other IPv4 address still gets one.
            If String.IsNullOrEmpty(LOCAL_IP_ADDRESS) Then
                For Each address As IPAddress In addressList
                    If address.AddressFamily = AddressFamily.InterNetwork Then
                        LOCAL_IP_ADDRESS = address.ToString
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            Func.AppendFile("SetIPAddress", ex)
        End Try
    End Sub

    Private Sub lnkPluginUpdate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkPluginUpdate.LinkClicked
        Try
            CheckPluginUpdates()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The loading picture is shown first and hidden on both success and failure. The online call
    ''' blocks the calling thread in between.
    ''' </summary>
    Private Sub CheckPluginUpdates()
        Try
            ToggleLoadingUpdatePluginPicture(True)
            Dim pluginInfo As PluginVersionResponse = OnlinePluginVersion.GetPluginVersions(GetCompanyName(), GetLSKey())
            If pluginInfo IsNot Nothing Then
                ' Plugins are first given the version reply, and then the new-version notification
                ' is raised. Neither runs when the reply is Nothing.
                MAIN_PLUGIN_HOST.RaiseCheckPluginUpdates(pluginInfo)

                MAIN_PLUGIN_HOST.RaiseNewVersionNotification()
            End If
            ToggleLoadingUpdatePluginPicture(False)
        Catch ex As Exception
            Func.AppendFile("CheckPluginUpdates", ex)
            ToggleLoadingUpdatePluginPicture(False)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub CheckNewVersionAvailable()
        Try
            picPluginNotification.Visible = PluginHelper.CheckNewVersionAvailable()
        Catch ex As Exception
            Func.AppendFile("CheckNewVersionAvailable", ex)
        End Try
    End Sub

    Private Sub OnOpenDefaultApi()
        Try
            ' The default API id from gLS reaches the dialog through its Tag. The dialog is
            ' disposed after the inner Try, so it is released even if showing it fails.
            Dim ofrm = New frmAPI(True)
            Try
                'this part will always handle default API
                Dim id = gLS.GetDefaultApiId(COMPANY_ID)
                ofrm.Tag = id
                ofrm.Text = "API"
                ofrm.ShowDialog(Me)
            Catch ex As Exception
                Func.AppendFile(ex)
                MsgBox(ex.Message)
            End Try

            ofrm.Dispose()
            ofrm = Nothing
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ToggleLoadingUpdatePluginPicture(ByVal val As Boolean)
        Try
            picCheckPluginUpdates.Visible = val
            ' DoEvents lets the picture repaint before the blocking plugin check that follows.
            Application.DoEvents()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub txtLSRegID_TextChanged(sender As Object, e As EventArgs) Handles txtLSRegID.TextChanged
        Try
            ' The Tag holds the key the box was loaded with. When that key is empty or a trial key
            ' and the user types a different one, the purchase link is hidden.
            Dim v = CStr(txtLSRegID.Tag)
            If v Is Nothing Then v = String.Empty

            If String.IsNullOrEmpty(v) OrElse v.StartsWith("TRIAL") OrElse v.StartsWith("OM-TRIAL") Then
                If Not String.IsNullOrEmpty(txtLSRegID.Text) AndAlso
                 Not v.Equals(txtLSRegID.Text) AndAlso
                 lnkPurchase.Visible Then
                    lnkPurchase.Visible = False
                End If
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lblAddNew_Click(sender As Object, e As EventArgs) Handles lblAddNew.Click
        Try
            If Not lstView.Visible Then Return
            ' The list's Tag names which entity it currently shows, and that selects the matching
            ' "new" action. Any other tag does nothing.
            Select Case lstView.Tag
                Case "GROUP"
                    mnuGroupNew_Click(Nothing, Nothing)
                Case "USER"
                    mnuUserNew_Click(Nothing, Nothing)
                Case "CHATROOM"
                    mnuChaRoomNew.PerformClick()
            End Select
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lblEmailSettings_Click(sender As Object, e As EventArgs) Handles lblEmailSettings.Click
        Try
            ' The wait cursor stays on while the settings dialog is open. It is reset after the
            ' Try, so an error does not leave it set.
            Dim smtp = New EmailSettings()
            Cursor = Cursors.WaitCursor
            smtp.ShowDialog(Me)
            smtp.Dispose()
            ' After the dialog closes, the panel scrolls to the bottom and the label colour is
            ' refreshed from the saved status.
            ScrollToBottomInConfiguration(lblEmailSettings)
            SetSMTPStatusColor()
        Catch ex As Exception
            Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Cursor = Cursors.Default
    End Sub

    Private Sub SetSMTPStatusColor()
        Try
            ' The "SMTPStatus" option, defaulting to "False", selects green for a true status and
            ' grey otherwise.
            If CBool(ConfigOpt.GetOption("SMTPStatus", "False")) Then
                lblEmailSettings.BackColor = Color.FromArgb(128, 255, 128)
            Else
                lblEmailSettings.BackColor = Color.FromArgb(221, 221, 221)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ScrollToBottomInConfiguration(ByVal ctrl As Control)
        Try
            ' The control's parent must be a Panel, or the cast throws and is logged. Setting the
            ' scroll position to the full display height moves to the bottom.
            CType(ctrl.Parent, Panel).AutoScrollPosition = New Point(0, (CType(ctrl.Parent, Panel).DisplayRectangle.Height))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A new IPRangeList is hosted as a non-top-level child that fills pnlExtension, after the
    ''' other buttons are reset and this one is highlighted.
    ''' </summary>
    Private Sub picIPRange_Click(sender As Object, e As EventArgs) Handles picIPRange.Click
        Try
            ResetButtons()
            picIPRange.Image = My.Resources.ip_range_w
            lblIPRange.ForeColor = Color.White
            If Not pnlExtension.Visible Then
                pnlExtension.Visible = True
            End If
            Dim frm As IPRangeList = New IPRangeList()
            frm.TopLevel = False
            frm.Dock = DockStyle.Fill
            pnlExtension.Controls.Add(frm)
            frm.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lblTitleAdd_Click(sender As Object, e As EventArgs) Handles lblTitleAdd.Click
        Try
            ' The current menu title is matched against each button caption to decide which "new"
            ' menu item to click.
            Dim viewMenu As String = lblMenuTitle.Text
            If viewMenu = lblBtnGroups.Text Then
                mnuGroupNew.PerformClick()
            ElseIf viewMenu = lblBtnUsers.Text Then
                mnuUserNew.PerformClick()
            ElseIf viewMenu = lblbtnChatroom.Text Then
                mnuChaRoomNew.PerformClick()
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lnkWhatsNewServer_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWhatsNewServer.LinkClicked
        Try
            Dim oldVersion As String = lblServerVersionValue.Text
            ' The current label version becomes oldversion and the saved "SV" version becomes
            ' newversion in the query. The link's Tag, when set, replaces the default
            ' release-notes address.
            Dim newVersion As String = GetVersion("SV").ToString()
            Dim url = "https://www.vendor.example/release-notes/server/"
            If Not String.IsNullOrEmpty(CStr(lnkWhatsNewServer.Tag)) Then
                url = CStr(lnkWhatsNewServer.Tag)
            End If
            OpenLink(String.Format("{0}?newversion={1}&oldversion={2}", url, newVersion, oldVersion))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lnkWhatsNewClient_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkWhatsNewClient.LinkClicked
        Try
            Dim oldVersion As String = lblClientVersionValue.Text
            ' This works like the server handler, using the client label and the saved "OV"
            ' version.
            Dim newVersion As String = GetVersion("OV").ToString()
            Dim url = "https://www.vendor.example/release-notes/windows/"
            If Not String.IsNullOrEmpty(CStr(lnkWhatsNewClient.Tag)) Then
                url = CStr(lnkWhatsNewClient.Tag)
            End If
            OpenLink(String.Format("{0}?newversion={1}&oldversion={2}", url, newVersion, oldVersion))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


End Class
