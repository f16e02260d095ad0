Imports System.Reflection
Imports System.Security.Cryptography.X509Certificates
Imports QuadaLio

''' <summary>
''' The Configuration page and its dialogs, driven from the manager's start. The hosts come from
''' tests/hosts/start.sh: slapd on 127.0.0.1:3389, aiosmtpd on 127.0.0.1:8025 (mail kept in
''' /tmp/quadalio-mail), MariaDB on 127.0.0.1:3306.
''' </summary>
Public Class ConfigurationTests

    ''' <summary>Types text into the window's first editable box of type T and presses its button with this caption.</summary>
    Private Shared Sub Answer(Of T As Control)(ByVal w As Control, ByVal text As String, ByVal button As String)
        Dim found As New List(Of Control)
        Dim walk As Action(Of Control) = Sub(c)
                                             found.Add(c)
                                             For Each child As Control In c.Controls : walk(child) : Next
                                         End Sub
        walk(w)
        found.OfType(Of T)().First(Function(c) Not TypeOf c Is ComboBox OrElse CType(CObj(c), ComboBox).DropDownStyle = ComboBoxStyle.DropDown).Text = text
        found.OfType(Of Button)().First(Function(b) b.Text = button).PerformClick()
    End Sub

    ''' <summary>The manager, started again after the options file was re-read, on its Configuration page.</summary>
    Private Shared Function Restart() As QuadaLio.Main
        ConfigOpt.Reload()
        Dim f = StartManager()
        Click(f.btnLinkServer)
        Return f
    End Function

    ''' <summary>A self-signed certificate with its private key in a new custom.pfx (openssl).</summary>
    Private Shared Function NewPfx(ByVal password As String) As String
        Dim dir = NewDir("cfg-")
        Dim cmd = String.Format("cd {0} && openssl req -x509 -newkey rsa:2048 -nodes -keyout k.pem -out c.pem -subj /CN=Custom-{1} -days 30 && " &
                                "openssl pkcs12 -export -inkey k.pem -in c.pem -out custom.pfx -passout pass:{2} -keypbe PBE-SHA1-3DES -certpbe PBE-SHA1-3DES -macalg sha1",
                                dir, Guid.NewGuid().ToString("N"), password)
        Process.Start(New ProcessStartInfo("bash", "-c """ & cmd & """") With {.UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        Return Path.Combine(dir, "custom.pfx")
    End Function

    <Fact>
    Public Sub SaveKeepsConfigurationAfterRestart()
        Dim logDir = NewDir("cfg-"), fileDir = NewDir("cfg-")
        Using f = Restart(), box As New MessageBoxes()
            f.chkLog.Checked = True : f.txtLogPath.Text = logDir
            f.rdoFileServer.Checked = True : f.txtFileLogPath.Text = fileDir
            f.chkLimitFileSize.Checked = True : f.txtFileSizeLimit.Text = "25"
            f.chkSendOfflineMessageEmail.Checked = True : f.cboEmailCronTime.SelectedValue = "60"
            f.chkTwoWayAuthentication.Checked = True : f.cboTwoWayAuthentication.SelectedValue = "A"
            f.chkNewDeviceNotification.Checked = False
            f.chkBrowserVersion.Checked = True
            f.chkADAuthentication.Checked = True : f.txtLDAPHostName.Text = "127.0.0.1:3389"
            Click(f.btnSave)
            Assert.Equal({RestartLinkServerMsg}, box.Texts)
        End Using
        Using f = Restart()
            Assert.True(f.chkLog.Checked) : Assert.Equal(logDir, f.txtLogPath.Text)
            Assert.True(f.rdoFileServer.Checked) : Assert.Equal(fileDir, f.txtFileLogPath.Text)
            Assert.Equal("25", f.txtFileSizeLimit.Text)
            Assert.Equal("60", CStr(f.cboEmailCronTime.SelectedValue))
            Assert.Equal("A", CStr(f.cboTwoWayAuthentication.SelectedValue))
            Assert.False(f.chkNewDeviceNotification.Checked)
            Assert.True(f.chkBrowserVersion.Checked)
            Assert.Equal("127.0.0.1:3389", f.txtLDAPHostName.Text)
        End Using
    End Sub

    <Fact>
    Public Sub SaveShowsEachCheckOnceAndKeepsTheLastGoodSettings()
        Dim logDir = NewDir("cfg-"), full = NewDir("cfg-")
        Directory.CreateDirectory(Path.Combine(full, "sub"))
        Using f = Restart(), box As New MessageBoxes()
            f.rdoFileP2P.Checked = True : f.chkLimitFileSize.Checked = False : f.rdoDefaultCertificate.Checked = True
            f.chkLog.Checked = True : f.txtLogPath.Text = logDir
            Click(f.btnSave)
            f.txtLogPath.Text = "/no/such/folder"
            Click(f.btnSave)
            box.Answer = DialogResult.No
            f.txtLogPath.Text = full
            Click(f.btnSave)
            box.Answer = DialogResult.OK
            f.txtLogPath.Text = logDir
            f.rdoFileServer.Checked = True : f.txtFileLogPath.Text = ""
            Click(f.btnSave)
            f.rdoFileP2P.Checked = True
            f.chkLimitFileSize.Checked = True : f.txtFileSizeLimit.Text = ""
            Click(f.btnSave)
            f.chkLimitFileSize.Checked = False
            f.rdoCustomCertificate.Checked = True : f.txtCustomCertificate.Text = ""
            Click(f.btnSave)
            Assert.Equal({RestartLinkServerMsg, "Please provide a valid chat history log storage path",
                          "The Chat History Log Storage Path is not empty. Do you want to continue?", "Folder path is required!",
                          "Limit File Transfer Size is required!", "Custom Certificate is required!"}, box.Texts)
        End Using
        Assert.Equal(logDir, gLS.GetSettings(COMPANY_ID, "LP").Value)
    End Sub

    <Fact>
    Public Sub CustomCertificateAsksPasswordUntilItOpensThenIsCopiedAndImported()
        Dim pfx = NewPfx("secret"), title = "Custom Certificate - Server Manager"
        Using f = Restart(), box As New MessageBoxes()
            f.rdoCustomCertificate.Checked = True
            OnNextWindow("Select the Custom Certificate file", Sub(w) Answer(Of ComboBox)(w, pfx, "Open"))
            OnNextWindow(title, Sub(w)
                                    OnNextWindow(title, Sub(w2) Answer(Of TextBox)(w2, "secret", "OK"))
                                    Answer(Of TextBox)(w, "wrong", "OK")
                                End Sub)
            Click(f.lblCustomCertificateBrowse)
            Assert.Equal("custom.pfx", f.txtCustomCertificate.Text)
            Click(f.btnSave)
            Assert.Equal(2, box.Texts.Count)
            Assert.StartsWith("Invalid certificate or password", box.Texts(0))
            Assert.Equal(RestartLinkServerMsg, box.Texts(1))
        End Using
        Assert.True(File.Exists(Path.Combine(ProgramDir, "custom.pfx")))
        Dim listed As List(Of String) = Nothing
        Using f = Restart()
            Assert.True(f.rdoCustomCertificate.Checked)
            Assert.Equal("custom.pfx", f.txtCustomCertificate.Text)
            OnNextDialog(Of frmSSLSetting)(Sub(d)
                                               listed = d.cboCertificates.Items.Cast(Of SSLCertificateList).Select(Function(c) c.Value).ToList()
                                               d.Close()
                                           End Sub)
            Click(f.btnSSLConfigure)
        End Using
        Assert.Contains(New X509Certificate2(pfx, "secret").Thumbprint, listed)
        Assert.Contains(" ", listed)
        ' A file named as the default certificate is copied under another name, which the option then names.
        Dim named = Path.Combine(NewDir("cfg-"), "server.pfx")
        File.Copy(pfx, named)
        Using f = Restart(), box As New MessageBoxes()
            OnNextWindow("Select the Custom Certificate file", Sub(w) Answer(Of ComboBox)(w, named, "Open"))
            OnNextWindow(title, Sub(w) Answer(Of TextBox)(w, "secret", "OK"))
            Click(f.lblCustomCertificateBrowse)
            Click(f.btnSave)
        End Using
        ConfigOpt.Reload()
        Assert.Equal("customserver.pfx", ConfigOpt.GetOption("CustomCertificate", ""))
        Assert.True(File.Exists(Path.Combine(ProgramDir, "customserver.pfx")))
    End Sub

    <Fact>
    Public Sub SslLinkSavesChosenCertificateAndTitleBarCloseCancels()
        Try
            Using f = Restart(), box As New MessageBoxes()
                f.chkBrowserVersion.Checked = True
                OnNextDialog(Of frmSSLSetting)(Sub(d) d.Close())
                Click(f.btnSSLConfigure)
                Assert.Equal("SSL Disabled", f.lblSSLStatus.Text)
                Assert.NotEqual("True", gLS.GetSettings(COMPANY_ID, "US")?.Value)
                OnNextDialog(Of frmSSLSetting)(Sub(d)
                                                   d.cboCertificates.SelectedValue = " "
                                                   d.btnSave.PerformClick()
                                               End Sub)
                Click(f.btnSSLConfigure)
                Assert.Equal("SSL Enabled", f.lblSSLStatus.Text)
                Assert.StartsWith("https://", f.lnkADMIN.Text)
                Assert.Equal({"True", " ", ""}, {"US", "ST", "SE"}.Select(Function(t) gLS.GetSettings(COMPANY_ID, t).Value))
                Click(f.btnSSLConfigure)
                Assert.Equal({"Are you sure to disable SSL?"}, box.Texts)
                Assert.Equal("False", gLS.GetSettings(COMPANY_ID, "US").Value)
            End Using
        Finally
            ' Save and Disable restart the link server through the service control stand-in.
            ServiceControl.ServiceControlManager.Remove("OutputMessengerServer")
        End Try
    End Sub

    <Fact>
    Public Sub SecuritySettingsKeepTlsVersionsAndNeedOne()
        Using f = Restart(), box As New MessageBoxes()
            OnNextDialog(Of SecuritySettings)(Sub(d)
                                                  d.chkTLS10.Checked = False : d.chkTLS11.Checked = False : d.chkTLS12.Checked = False
                                                  d.btnOK.PerformClick()
                                                  d.chkTLS12.Checked = True
                                                  d.btnOK.PerformClick()
                                              End Sub)
            Click(f.lnkSecurityAdvanced)
            Assert.Equal({"Please select atleast one security settings!", RestartLinkServerMsg}, box.Texts)
        End Using
        ConfigOpt.Reload()
        Assert.Equal("2", ConfigOpt.GetOption("TLS", ""))
    End Sub

    ''' <summary>Saves the host on the Configuration page, then the directory settings through ADSettings.</summary>
    Private Shared Sub SetDirectory(ByVal f As QuadaLio.Main, ByVal attribute As String, ByVal withLogin As Boolean)
        f.chkADAuthentication.Checked = True : f.txtLDAPHostName.Text = "127.0.0.1:3389"
        Click(f.btnSave)
        OnNextDialog(Of ADSettings)(Sub(d)
                                        d.chkAutoImportUser.Checked = False : d.chkADSSO.Checked = True
                                        d.chkADWithLogin.Checked = withLogin
                                        d.txtUsername.Text = "cn=admin,dc=example,dc=test" : d.txtPassword.Text = "secret"
                                        d.cboDepartment.SelectedValue = attribute
                                        d.txtOU.Text = "ou=Staff,dc=example,dc=test"
                                        d.btnSave.PerformClick()
                                    End Sub)
        Click(f.btnADSettings)
    End Sub

    <Fact>
    Public Sub ActiveDirectorySettingsAreKeptWithPasswordEncrypted()
        Using f = Restart(), box As New MessageBoxes()
            SetDirectory(f, "physicaldeliveryofficename", True)
        End Using
        Assert.NotEqual("secret", gLS.GetSettingsByBigType(COMPANY_ID, "ADPassword").Value)
        Dim shown As Object() = Nothing
        Using f = Restart()
            OnNextDialog(Of ADSettings)(Sub(d)
                                            shown = {d.chkAutoImportUser.Checked, d.chkADSSO.Checked, d.chkADWithLogin.Checked, d.txtPassword.Text, d.cboDepartment.SelectedValue, d.txtOU.Text}
                                            d.Close()
                                        End Sub)
            Click(f.btnADSettings)
        End Using
        Assert.Equal({False, True, True, "secret", "physicaldeliveryofficename", "ou=Staff,dc=example,dc=test"}, shown)
    End Sub

    <Fact>
    Public Sub SyncWithActiveDirectoryAddsThenUpdatesUsersAndDepartments()
        Using f = Restart(), box As New MessageBoxes()
            SetDirectory(f, "department", True)
            Click(f.btnUsers)
            Assert.True(f.lnkSyncAD.Visible)
            Click(f.lnkSyncAD)
            Dim ada = gLS.GetUserList(COMPANY_ID).Single(Function(u) u.LoginName = "ada.l")
            Assert.Equal({"Ada Lovelace", "Engineering"}, {ada.DisplayName, ada.GroupName})
            Assert.Equal("Research", gLS.GetUserList(COMPANY_ID).Single(Function(u) u.LoginName = "alan.t").GroupName)
            ada.DisplayName = "Changed" : gLS.UpdateUser(ada)
            Click(f.lnkSyncAD)
            Assert.Equal("Ada Lovelace", gLS.GetUserList(COMPANY_ID).Single(Function(u) u.LoginName = "ada.l").DisplayName)
            Assert.Single(gLS.GetGroups(COMPANY_ID).Where(Function(g) g.GroupName = "Engineering"))
            Assert.Equal({RestartLinkServerMsg}, box.Texts)
        End Using
    End Sub

    <Fact>
    Public Sub ArchiveSettingsNeedAFolderAndAreKept()
        Dim logDir = NewDir("cfg-"), fileDir = NewDir("cfg-")
        Dim err As String = Nothing
        Using f = Restart(), box As New MessageBoxes()
            f.chkLog.Checked = True
            OnNextDialog(Of ArchiveSettings)(Sub(d)
                                                 d.chkArchive.Checked = True : d.txtArchiveLogPath.Text = "" : d.txtArchiveFilePath.Text = ""
                                                 d.btnSave.PerformClick()
                                                 err = d.errP.GetError(d.txtArchiveLogPath)
                                                 d.txtArchiveLogPath.Text = logDir : d.txtArchiveFilePath.Text = fileDir
                                                 d.cboArchiveBefore.SelectedValue = "360"
                                                 d.btnSave.PerformClick()
                                             End Sub)
            Click(f.btnArchive)
        End Using
        Assert.Equal("Required!", err)
        ConfigOpt.Reload()
        Assert.Equal("True", ConfigOpt.GetOption("ArchiveLog", ""))
        Assert.Equal({logDir, fileDir, "360"}, {"ArchiveLogPath", "ArchiveFileLogPath", "ArchiveDays"}.Select(Function(t) gLS.GetSettingsByBigType(COMPANY_ID, t).Value))
    End Sub

    <Fact>
    Public Sub EmailSettingsAreKeptAndTestMailReachesTheServer()
        Dim toEmail = "admin-" & Guid.NewGuid().ToString("N") & "@example.test"
        Using f = Restart(), box As New MessageBoxes()
            OnNextDialog(Of EmailSettings)(Sub(d)
                                               d.txtServer.Text = "127.0.0.1" : d.txtPort.Text = "8025" : d.chkSSL.Checked = False
                                               d.txtUsername.Text = "" : d.txtPassword.Text = "" : d.txtFromEmail.Text = "server@example.test"
                                               OnNextDialog(Of TestMail)(Sub(t)
                                                                             t.txtToEmail.Text = toEmail
                                                                             t.btnSend.PerformClick()
                                                                             t.btnCancel.PerformClick()
                                                                         End Sub)
                                               Click(d.lnkTestMail)
                                               d.btnSave.PerformClick()
                                           End Sub)
            Click(f.lblEmailSettings)
            Assert.Equal({"Mail Sent Successfully!"}, box.Texts)
            Assert.Equal(Drawing.Color.FromArgb(128, 255, 128), f.lblEmailSettings.BackColor)
        End Using
        Assert.Contains(Directory.GetFiles("/tmp/quadalio-mail/new"), Function(m) File.ReadAllText(m).Contains(toEmail))
        Assert.Equal({"127.0.0.1", "server@example.test", "8025", "False"}, gLS.GetSettings(COMPANY_ID, {"E1", "E5", "E6", "E7"}).Select(Function(x) x.Value))
    End Sub

    <Fact>
    Public Sub FailedTestMailShowsTheErrorAndLeavesStatusOff()
        Using box As New MessageBoxes()
            OnNextDialog(Of TestMail)(Sub(t)
                                          t.txtToEmail.Text = "admin@example.test"
                                          t.btnSend.PerformClick()
                                          t.btnCancel.PerformClick()
                                      End Sub)
            Using t As New TestMail("127.0.0.1", "", "", "Server", "server@example.test", 1, False)
                t.ShowDialog()
            End Using
            Assert.Single(box.Texts)
            Assert.NotEqual("Mail Sent Successfully!", box.Texts(0))
        End Using
        Assert.Equal("False", ConfigOpt.GetOption("SMTPStatus", ""))
    End Sub

    <Fact>
    Public Sub ClientSettingsKeepFeaturesVoiceCodecAndHiddenOfflineUsers()
        Dim dept = "Hidden-" & Guid.NewGuid().ToString("N"), deptID As Long, shown As Object() = Nothing
        Dim hidden = Function(h As frmHideOfflineUsers, name As String) h.HideOfflineUsersList.Rows.Cast(Of DataGridViewRow).Single(Function(r) CStr(r.Cells(2).Value) = name).Cells(0)
        Dim ticks = Function(h As frmHideOfflineUsers) String.Join(",", h.HideOfflineUsersList.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value)).Distinct().ToArray())
        Dim allTicked As String = Nothing, allUnticked As String = Nothing
        Using f = Restart()
            deptID = gLS.AddGroup(New OM.OMLSDB.DTO.Group With {.CompanyID = COMPANY_ID, .GroupName = dept})
            OnNextDialog(Of frmClientSettings)(Sub(d)
                                                   d.chkVideoChat.Checked = False
                                                   OnNextDialog(Of frmSoundSettings)(Sub(s)
                                                                                         s.rdbSpeex.Checked = True
                                                                                         s.btnSave.PerformClick()
                                                                                     End Sub)
                                                   Click(d.lnkVoiceSettings)
                                                   OnNextDialog(Of frmHideOfflineUsers)(Sub(h)
                                                                                            hidden(h, "All").Value = True
                                                                                            allTicked = ticks(h)
                                                                                            h.OK_Button.PerformClick()
                                                                                        End Sub)
                                                   Click(d.lnkHideOffline)
                                                   d.btnOk.PerformClick()
                                               End Sub)
            Click(f.btnClientSettings)
        End Using
        Assert.False(gLS.GetClientSettings(COMPANY_ID).VideoChat)
        Assert.StartsWith("Speex^", gLS.GetSettingsByBigType(COMPANY_ID, "VoiceCodecSettings").Value)
        Assert.Contains("G" & deptID, gLS.GetSettingsByBigType(COMPANY_ID, "HideOfflineUsers").Value.Split(","c))
        Assert.Contains("All", gLS.GetSettingsByBigType(COMPANY_ID, "HideOfflineUsers").Value.Split(","c))
        Using f = Restart()
            OnNextDialog(Of frmClientSettings)(Sub(d)
                                                   shown = {d.chkVideoChat.Checked, Nothing, Nothing}
                                                   OnNextDialog(Of frmSoundSettings)(Sub(s)
                                                                                         shown(1) = s.rdbSpeex.Checked
                                                                                         s.btnCancel.PerformClick()
                                                                                     End Sub)
                                                   Click(d.lnkVoiceSettings)
                                                   OnNextDialog(Of frmHideOfflineUsers)(Sub(h)
                                                                                            shown(2) = hidden(h, dept).Value
                                                                                            hidden(h, "All").Value = False
                                                                                            allUnticked = ticks(h)
                                                                                            h.Cancel_Button.PerformClick()
                                                                                        End Sub)
                                                   Click(d.lnkHideOffline)
                                                   d.btnCancel.PerformClick()
                                               End Sub)
            Click(f.btnClientSettings)
        End Using
        Assert.Equal({False, True, True}, shown)
        Assert.Equal({"True", "False"}, {allTicked, allUnticked})
        gLS.SaveClientSettings(COMPANY_ID, New OM.OMLSDB.DTO.ClientSettings With {.RemoteDesktop = True, .VoiceChat = True, .VideoChat = True})
    End Sub

    ''' <summary>Switch Database to MariaDB on loopback or back to SQLite, copying the data.</summary>
    Private Shared Sub SwitchDatabase(ByVal f As QuadaLio.Main, ByVal mySql As Boolean)
        OnNextDialog(Of frmDatabaseSettings)(Sub(d)
                                                 d.rdoMySQL.Checked = mySql : d.rdoSQLite.Checked = Not mySql
                                                 d.txtServer.Text = "127.0.0.1:3306" : d.txtDatabase.Text = "quadalio"
                                                 d.txtUsername.Text = "quadalio" : d.txtPassword.Text = "quadalio"
                                                 d.chkCopyData.Checked = True
                                                 d.btnOk.PerformClick()
                                             End Sub)
        Click(f.lnkSwitchDatabase)
    End Sub

    <Fact>
    Public Sub SwitchToMariaDBAndBackCarriesUsersAndDepartments()
        Dim dept = "Moved-" & Guid.NewGuid().ToString("N")
        Try
            Using f = Restart(), box As New MessageBoxes()
                Dim groupID = gLS.AddGroup(New OM.OMLSDB.DTO.Group With {.CompanyID = COMPANY_ID, .GroupName = dept})
                gLS.AddUser(COMPANY_ID, New OM.OMLSDB.DTO.User With {.LoginName = dept, .DisplayName = dept, .GroupId = groupID, .Active = True})
                SwitchDatabase(f, True)
                Assert.Equal("Current Database: MySQL Server", f.lblDatabase.Text)
                Assert.Contains("Server=127.0.0.1", gLS.ConnectionString)
                Assert.Equal(dept, gLS.GetUserList(COMPANY_ID).Single(Function(u) u.LoginName = dept).GroupName)
                gLS.AddUser(COMPANY_ID, New OM.OMLSDB.DTO.User With {.LoginName = dept & "-m", .DisplayName = dept, .GroupId = groupID, .Active = True})
                SwitchDatabase(f, False)
                Assert.Equal("Current Database: SQLite", f.lblDatabase.Text)
                Assert.Equal({RestartLinkServerMsg, RestartLinkServerMsg}, box.Texts)
            End Using
            Assert.NotEqual("quadalio", ConfigOpt.GetOption("MySQLPassw", ""))
            Assert.Equal(dept, gLS.GetUserList(COMPANY_ID).Single(Function(u) u.LoginName = dept & "-m").GroupName)
        Finally
            ConfigOpt.Reload() : ConfigOpt.SetOption("DatabaseType", "D") : ConfigOpt.Store()
            QuadaLio.modCommon.OpenDBConnection()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateNotificationIsKeptAndWebLinksOpenTheConfiguredAddress()
        ConfigOpt.Reload() : ConfigOpt.SetOption("WebPort", "15123") : ConfigOpt.SetOption("WebIP", "127.0.0.1") : ConfigOpt.Store()
        Using f = Restart()
            Dim path0 = Environment.GetEnvironmentVariable("PATH"), log = FakeOpener()
            Click(f.lnkADMIN)
            Environment.SetEnvironmentVariable("PATH", path0)
            Click(f.btnServices)
            f.chkUpdateNotification.Checked = Not f.chkUpdateNotification.Checked
            Dim kept = f.chkUpdateNotification.Checked
            f.Close()
            Using g = Restart()
                Click(g.btnServices)
                Assert.Equal(kept, g.chkUpdateNotification.Checked)
            End Using
            Assert.Equal("http://127.0.0.1:15123/admin", Opened(log, 1))
        End Using
    End Sub

End Class
