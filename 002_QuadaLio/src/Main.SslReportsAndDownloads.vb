Imports OM.OMLSDB.DAO
Imports System.IO
Imports System.Net
Imports System.Net.Mail
Imports OM.OMLSDB.DTO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.Threading
Imports OM.PluginService

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Property IsWebBrowserSSL As Boolean

    Private Property WebBrowserSSLCertificate As String

    Private Sub LoadSSLStatus()
        Try
            Dim port As Integer = ConfigOpt.GetOption("WebPort", 14123)
            Dim stServerName As String = ""
            Dim stProtocol As String = "http"

            lblSSLStatus.Text = "SSL Disabled"
            picSSL.Image = My.Resources.Resources.lock_open
            lblSSLStatus.ForeColor = Color.Gray
            ResetSSLStatus()
            btnSSLConfigure.Text = "Enable"
            stServerName = "servername"

            If IsWebBrowserSSL Then
                stProtocol = "https"
                lblSSLStatus.Text = "SSL Enabled"
                lblSSLStatus.ForeColor = Color.Green
                picSSL.Image = My.Resources.Resources.lock
                btnSSLConfigure.Text = "Disable"

                Dim objSettings As New Settings
                objSettings = gLS.GetSettings("SE")

                If Not objSettings Is Nothing AndAlso Not String.IsNullOrEmpty(objSettings.Value) Then
                    SetSSLErrorStatus(objSettings.Value)
                End If

                port = ConfigOpt.GetOption("SSLWebPort", port)
            End If

            lnkADMIN.Text = String.Format("{0}://[{1}]:{2}/admin", stProtocol, stServerName, port)
            lnkOMBRO.Text = String.Format("{0}://[{1}]:{2}", stProtocol, stServerName, port)

            RefreshStatusText()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub RedirectUrl(url As String)
        Try
            Dim stServerName As String = "localhost"
            stServerName = ConfigOpt.GetOption("WebIP", stServerName)
            url = url.Replace("[servername]", stServerName)
            OpenLink(url)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lnkADMIN_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkADMIN.LinkClicked
        Try
            Dim url As String
            url = lnkADMIN.Text
            If Not String.IsNullOrEmpty(url) Then
                RedirectUrl(url)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    Private Sub lnkOMBRO_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkOMBRO.LinkClicked
        Try
            Dim url As String
            url = lnkOMBRO.Text
            If Not String.IsNullOrEmpty(url) Then
                RedirectUrl(url)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub btnSSLConfigure_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles btnSSLConfigure.LinkClicked
        Try
            Dim restartService As Boolean = False

            If btnSSLConfigure.Text = "Disable" Then
                If MsgBox("Are you sure to disable SSL?", MsgBoxStyle.OkCancel, "Output Messenger - Manager") = MsgBoxResult.Ok Then
                    IsWebBrowserSSL = False
                    WebBrowserSSLCertificate = String.Empty
                    restartService = True
                End If
            Else
                Dim frmSSLSetting As New frmSSLSetting With {.CertificateType = "ST"}

                If rdoCustomCertificate.Checked Then
                    frmSSLSetting.IsCustomCertificate = rdoCustomCertificate.Checked
                    Dim certificatePath As String
                    If Not txtCustomCertificate.Tag Is Nothing Then
                        certificatePath = CStr(txtCustomCertificate.Tag)
                        CertificateHelper.ImportCert(StoreLocation.LocalMachine, StoreName.My, certificatePath, _customCertificatePassword)
                    Else
                        certificatePath = IO.Path.Combine(My.Application.Info.DirectoryPath, txtCustomCertificate.Text)
                    End If

                    frmSSLSetting.CustomCertificateFile = certificatePath
                    frmSSLSetting.CustomCertificatePassw = _customCertificatePassword
                End If

                frmSSLSetting.ShowInTaskbar = False
                frmSSLSetting.StartPosition = FormStartPosition.CenterScreen
                frmSSLSetting.ShowDialog()

                If Not frmSSLSetting.IsCancel Then
                    IsWebBrowserSSL = IIf(String.IsNullOrEmpty(CStr(frmSSLSetting.cboCertificates.SelectedValue)), False, True)
                    WebBrowserSSLCertificate = CStr(frmSSLSetting.cboCertificates.SelectedValue)
                    restartService = True
                End If
                frmSSLSetting.Dispose()
            End If

            If restartService Then
                SaveWebBrowserSSLSetting()
                mnuServiceStop_Click(Nothing, Nothing)
                mnuServiceStart_Click(Nothing, Nothing)
            End If

            LoadSSLStatus()
        Catch ex As Exception
            Func.AppendFile("btnSSLConfigure_LinkClicked", ex)
        End Try
    End Sub


    Public Sub RestartServices()
        Try
            Me.Cursor = Cursors.WaitCursor
            OM.Plugin.Service.UninstallService(m_services(0, 0))
            InstallToWindowsService(0)
            ResetRefreshTimerInterval(2)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub lblSSLStatus_Click(sender As Object, e As EventArgs) Handles lblSSLStatus.Click
        If lblSSLStatus.ForeColor = Color.Red Then
            MsgBox(lblSSLStatus.Tag)
        End If
    End Sub

    Private Sub PluginsToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles PluginsToolStripMenuItem.Click
        Try
            btnAPI_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ChatRoomToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChatRoomToolStripMenuItem.Click
        Try
            btnChatRoom_Click(Nothing, Nothing)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    Private Sub StatusHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles StatusHistoryToolStripMenuItem.Click
        Try
            ResetButtons()
            If Not pnlExtension.Visible Then pnlExtension.Visible = True

            Dim frmStatusHistory As New StatusHistory With {.TopLevel = False, .Dock = DockStyle.Fill}
            pnlExtension.Controls.Add(frmStatusHistory)
            frmStatusHistory.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub DailyReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles WorkTimeReportToolStripMenuItem.Click
        Try
            ResetButtons()
            If Not pnlExtension.Visible Then pnlExtension.Visible = True

            Dim frmDailyReport As New DailyReport With {.TopLevel = False, .Dock = DockStyle.Fill}
            pnlExtension.Controls.Add(frmDailyReport)
            frmDailyReport.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ChatLogReportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ChatLogReportToolStripMenuItem.Click
        Try
            ResetButtons()
            If Not pnlExtension.Visible Then pnlExtension.Visible = True

            Dim frmChatLogReport As New ChatLogReport With {.TopLevel = False, .Dock = DockStyle.Fill}
            pnlExtension.Controls.Add(frmChatLogReport)
            frmChatLogReport.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub UserLogToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserLogToolStripMenuItem.Click
        Try
            Dim frm As New UserLog
            frm.ShowDialog()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    Private Sub NotesToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NotesToolStripMenuItem.Click
        Try
            ResetButtons()
            If Not pnlExtension.Visible Then pnlExtension.Visible = True

            Dim frmNotesList As New NotesList With {.TopLevel = False, .Dock = DockStyle.Fill}
            pnlExtension.Controls.Add(frmNotesList)
            frmNotesList.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub btnDownloadServer_Click(sender As Object, e As EventArgs) Handles btnDownloadServer.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            btnDownloadServer.Enabled = False
            Dim series1 As String = Path.Combine(OM.Plugin.KnownFolders.GetPath(OM.Plugin.KnownFolder.ProgramData), "Output Messenger Server")
            Dim series2 As String = Path.Combine(series1, "Temp")

            CreateDir(series2)

            Dim zipFilePath As String = Path.Combine(series2, Path.GetFileName(CStr(btnDownloadServer.Tag)))
            OM.OMCommon.Func.DeleteFile(zipFilePath)
            SetSecurityProtocol()

            Using client As WebClient = New WebClient()
                Dim stTimestamp As String = "?t={0}"
                Dim str As String = String.Format(stTimestamp, DateAndTime.Now.ToLocalTime().ToString())

                client.DownloadFile(CStr(btnDownloadServer.Tag) & str, zipFilePath)
            End Using

            If File.Exists(zipFilePath) Then
                Dim directoryName As String = Path.GetDirectoryName(zipFilePath)
                Dim fileNameWithoutExtension As String = Path.GetFileNameWithoutExtension(Path.GetFileName(zipFilePath))
                Dim fastZip As ICSharpCode.SharpZipLib.Zip.FastZip = New ICSharpCode.SharpZipLib.Zip.FastZip()
                Dim downloadedServerExeFile As String = Path.Combine(directoryName, String.Format("{0}.exe", fileNameWithoutExtension))

                OM.OMCommon.Func.DeleteFile(downloadedServerExeFile)

                If Not File.Exists(zipFilePath) Then Exit Sub
                fastZip.ExtractZip(zipFilePath, directoryName, ICSharpCode.SharpZipLib.Zip.FastZip.Overwrite.Always, Nothing, String.Empty, String.Empty, True)

                Process.Start(downloadedServerExeFile)
                Application.Exit()
            End If
        Catch ex As Exception
            Func.AppendFile("btnDownloadServer_Click", ex)
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
        btnDownloadServer.Enabled = True
    End Sub


    Private Sub btnDownloadClient_Click(sender As Object, e As EventArgs) Handles btnDownloadClient.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            btnDownloadClient.Enabled = False
            CreateDir(_clientUpdatesPath)

            Dim destPath As String = Path.Combine(_clientUpdatesPath, Path.GetFileName(CStr(btnDownloadClient.Tag)))
            DownloadFile(CStr(btnDownloadClient.Tag), destPath, False)

            If Not String.IsNullOrEmpty(_client64BitPatchPath) Then
                Dim destPath64 As String = Path.Combine(_clientUpdatesPath, Path.GetFileName(_client64BitPatchPath))
                DownloadFile(_client64BitPatchPath, destPath64, False)
            End If

            If File.Exists(destPath) Then
                SaveClientVersionFromFile(destPath)
                WebAPIClient.UpdateClient(Path.GetFileNameWithoutExtension(destPath), False)
                btnDownloadClient.Text = "Push Client To All"
                ToggleClientFeaturesControls(False)
            End If
        Catch ex As Exception
            Func.AppendFile("btnDownloadClient_Click", ex)
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
        btnDownloadClient.Enabled = True

    End Sub

    Private Sub DownloadFile(sourcePath As String, destPath As String, deleteLatestFile As Boolean)
        Try
            If Not File.Exists(destPath) Then
                DeletePrevUpdateFile(Path.GetFileName(destPath), deleteLatestFile)
                SetSecurityProtocol()
                Using client As WebClient = New WebClient()
                    Dim stTimestamp As String = "?t={0}"
                    Dim stTimestampDate As String = String.Format(stTimestamp, DateAndTime.Now.ToLocalTime().ToString())
                    client.DownloadFile(sourcePath & stTimestampDate, destPath)
                End Using
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub


    Private Sub SaveClientVersionFromFile(destPath As String)
        Try
            Dim ClientVersionFromFile As System.Version = GetClientVersionFromFile(Path.GetFileNameWithoutExtension(destPath))
            If Not ClientVersionFromFile Is Nothing Then
                SaveSettingValue("CV", ClientVersionFromFile.ToString)
                lblClientVersionValue.Text = ClientVersionFromFile.ToString
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lnkUpdate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkUpdate.LinkClicked
        Try
            lblVersionCompatibleStatus.Visible = False
            EnableUpdateClientLink(False)

            ToggleServerFeaturesControls(False)
            ToggleClientFeaturesControls(False)
            Application.DoEvents()

            ThreadPool.QueueUserWorkItem(Sub() BeginInvokeCheckUpdates())
            CheckPluginUpdates()
        Catch ex As Exception
            Func.AppendFile("lnkUpdate_LinkClicked", ex)
        End Try
    End Sub

    Private Sub EnableUpdateClientLink(val As Boolean)
        Try
            If Not val Then
                Me.Cursor = Cursors.WaitCursor
            Else
                Me.Cursor = Cursors.Default
            End If

            lnkUpdate.Enabled = val
            picCheckUpdates.Visible = Not val
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub UpdateServerFeatures(version As String, downloadPath As String, notesPath As String)
        Try
            ToggleServerFeaturesControls(True)
            lblServerFeatures.Text = String.Format("Server Version {0} available", version)
            btnDownloadServer.Tag = downloadPath
            lnkWhatsNewServer.Tag = notesPath
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub UpdateClientFeatures(isLatestServer As Boolean, version As String, downloadPath As String, notesPath As String)
        Try
            ToggleClientFeaturesControls(True)
            lblClientFeatures.Text = String.Format("Client Version {0} available", version)
            btnDownloadClient.Tag = downloadPath
            lnkWhatsNewClient.Tag = notesPath

            Dim destPath As String = Path.Combine(_clientUpdatesPath, Path.GetFileName(CStr(btnDownloadClient.Tag)))
            If Not isLatestServer AndAlso File.Exists(destPath) Then
                btnDownloadClient.Text = "Push Client To All"
            Else
                btnDownloadClient.Text = "Download && Push Client"
            End If

            If isLatestServer Then
                btnDownloadClient.Enabled = False
            Else
                btnDownloadClient.Enabled = True
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadVersions()
        Try
            lblServerVersionValue.Text = ToVersionString(My.Application.Info.Version)
            lblClientVersionValue.Text = GetVersion("CV").ToString()

            Dim serverVersion As String = ConfigOpt.GetOption("ServerVersion", "")
            Dim clientVersion As String = ConfigOpt.GetOption("ClientVersion", "")

            If Not String.IsNullOrEmpty(serverVersion) Then lblServerVersionValue.Text = serverVersion
            If Not String.IsNullOrEmpty(clientVersion) Then lblClientVersionValue.Text = clientVersion

            Dim server_version As System.Version = GetVersion("SV")
            Dim isLatestServer As Boolean

            If OnlineServerClientVersion.IsLatestVersion(server_version, New System.Version(lblServerVersionValue.Text)) Then
                isLatestServer = True

                Dim downloadPath As String = GetSettingValue(IIf(Environment.Is64BitProcess, "S2", "SD"))
                Dim notesPath As String = GetSettingValue("SN")

                If Not String.IsNullOrEmpty(downloadPath) Then
                    UpdateServerFeatures(server_version.ToString(), downloadPath, notesPath)
                End If
            End If

            Dim client_version As System.Version = GetVersion("OV")

            If OnlineServerClientVersion.IsLatestVersion(client_version, New System.Version(lblClientVersionValue.Text)) Then
                Dim downloadPath As String = GetSettingValue("CP")
                _client64BitPatchPath = GetSettingValue("C2")
                Dim notesPath As String = GetSettingValue("CN")

                If Not String.IsNullOrEmpty(downloadPath) Then
                    UpdateClientFeatures(isLatestServer, client_version.ToString(), downloadPath, notesPath)
                End If
            End If
        Catch ex As Exception
            Func.AppendFile("LoadVersions", ex)
        End Try
    End Sub

    Private Sub ShowPushClientButton()
        Try
            Dim clientPathSetting As String = GetSettingValue("CP")

            If Not String.IsNullOrEmpty(clientPathSetting) Then
                Dim clientPath As String = Path.Combine(_clientUpdatesPath, Path.GetFileName(clientPathSetting))
                If File.Exists(clientPath) Then
                    btnDownloadClient.Text = "Push Client To All"
                    btnDownloadClient.Visible = True
                End If
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadVersions(versions As ClientServerVersionResponse, isLatestServer As Boolean, isLatestClient As Boolean)
        Try
            If isLatestServer Then
                UpdateServerFeatures(versions.ServerVersion, IIf(Environment.Is64BitProcess, versions.Server64BitPath, versions.ServerPath), versions.Server_Notes_Path)
            Else
                lblServerFeatures.Visible = True
                lblServerFeatures.Text = "You are using the latest version"
            End If

            If isLatestClient Then
                _client64BitPatchPath = versions.Client64BitPath
                UpdateClientFeatures(isLatestServer, versions.ClientVersion, versions.ClientPath, versions.Client_Notes_Path)
            ElseIf isLatestServer Then
                lblClientFeatures.Visible = True
                lblClientFeatures.Text = "You are using the latest version"
            End If
        Catch ex As Exception
            Func.AppendFile("LoadVersions2", ex)
        End Try
    End Sub

    Private Function GetClientVersionFromFile(fileName As String) As System.Version
        Try
            'OM_wpatch_1.2.8.0
            Dim patches As String() = fileName.Split("_"c)
            If patches.Length < 2 Then Return Nothing
            If Not patches(1).Equals("wpatch") Then Return Nothing

            Return New System.Version(patches(2))
        Catch ex As Exception
            Func.AppendFile("IsLatestVersion", ex)
        End Try
        Return Nothing
    End Function

    Private Function GetVersion(type As String) As System.Version
        Try
            Dim stVersion As String = String.Empty
            Dim objSettings As Settings

            objSettings = gLS.GetSettings(COMPANY_ID, type)

            If objSettings Is Nothing Then
                SaveSettingValue(type, ToVersionString(My.Application.Info.Version))
                stVersion = ToVersionString(My.Application.Info.Version)
            Else
                stVersion = objSettings.Value
            End If

            Return New System.Version(stVersion)
        Catch ex As Exception
            Func.AppendFile("GetClientVersion", ex)
        End Try
        Return Nothing
    End Function

    Private Sub SaveSettingValue(type As String, version As String)
        Try
            Dim objSettings As New Settings With {.Type = type, .Value = version, .CompanyID = COMPANY_ID}
            gLS.SaveSettings(objSettings)
        Catch ex As Exception
            Func.AppendFile("SaveClientVersion", ex)
        End Try
    End Sub

    Private Function GetSettingValue(type As String) As String
        Try
            Dim stValue As String = String.Empty
            Dim objSettings As Settings

            objSettings = gLS.GetSettings(COMPANY_ID, type)

            If Not objSettings Is Nothing Then
                stValue = objSettings.Value
            End If

            Return stValue
        Catch ex As Exception
            Func.AppendFile("SaveClientVersion", ex)
        End Try
        Return Nothing
    End Function

    Private Sub BeginInvokeCheckUpdates()
        Try
            CheckUpdates()
        Catch ex As Exception
            Func.AppendFile("UpdateStatus", ex)
        End Try
    End Sub
End Class
