' Validates and saves the Main form's server settings page, and holds the event handlers for its
' controls. SaveSettings first checks the inputs and stops with a message at the first bad one. It
' then writes options through ConfigOpt between a Reload and a Store, updates registry values,
' copies and imports a newly picked certificate, and saves per-company records through
' gLS.SaveSettings. Text box Tag properties carry state between browsing and saving: path Tags are
' compared with the current text to spot a changed folder, and txtCustomCertificate.Tag holds the
' full path of a newly picked certificate file. The rest of the file enables controls from their
' check boxes and hosts report forms inside pnlExtension.
Imports System.IO
Imports System.Data.SqlClient
Imports Microsoft.Win32
Imports System.Collections.Concurrent
Imports OM.OMLSDB.DTO
Imports OM.OMLS
Imports System.Data.Common
Imports System.DirectoryServices.AccountManagement
Imports OM.PluginService
Imports LINQtoCSV
Imports System.Security.Cryptography.X509Certificates
Imports OM.OMCommon
Imports Newtonsoft.Json.Linq
Imports System.Security.Principal
Imports OM.Packet
Imports OM.FileReader
Imports OM.Plugin
Imports ICSharpCode.SharpZipLib.Zip
Imports QuadaLio.CentralAudit
Imports System.Text
Imports System.Data.Entity
Imports System.Net.Http
Imports OM.PluginService.Model
Imports System.Web.Script.Serialization
Imports Google.Apis.Auth.OAuth2
Imports QuadaLio.ConfigOpt
Partial Public Class Main
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Returns True only when every step succeeds. Each validation failure returns False before
    ''' anything is written. A license check failure or any exception also ends the function without
    ''' setting a return value, so it returns the Boolean default False.
    ''' </summary>
    Private Function SaveSettings() As Boolean
        Try
            Dim sBasePath As String = My.Application.Info.DirectoryPath
            ' A company name is required only when a registration ID is entered; a blank ID lets
            ' an empty company name through.
            If (Trim(txtLSRegID.Text).Length > 0 AndAlso Trim(CTrim(txtCompanyName.Text)).Length = 0) Then
                MsgBox("Company Name is required!")
                txtCompanyName.Focus()
                Return False
            End If

            If (chkLog.Checked) Then
                If Not Directory.Exists(txtLogPath.Text) Then
                    MsgBox("Please provide a valid chat history log storage path")
                    txtLogPath.Focus()
                    Return False
                ElseIf Not String.IsNullOrEmpty(txtLogPath.Tag) AndAlso Not txtLogPath.Text.Equals(txtLogPath.Tag) AndAlso Directory.Exists(txtLogPath.Text) AndAlso Directory.GetFileSystemEntries(txtLogPath.Text).Length > 0 Then
                    If MsgBox("The Chat History Log Storage Path is not empty. Do you want to continue?", vbYesNo, "Server Manager") = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If

            If (rdoFileServer.Checked) Then
                If (String.IsNullOrEmpty(txtFileLogPath.Text)) Then
                    MsgBox("Folder path is required!")
                    txtFileLogPath.Focus()
                    Return False
                ElseIf Not Directory.Exists(txtFileLogPath.Text) Then
                    MsgBox("Please provide a valid folder path!")
                    txtFileLogPath.Focus()
                    Return False
                ElseIf Not String.IsNullOrEmpty(txtFileLogPath.Tag) AndAlso Not txtFileLogPath.Text.Equals(txtFileLogPath.Tag) AndAlso Directory.Exists(txtFileLogPath.Text) AndAlso Directory.GetFileSystemEntries(txtFileLogPath.Text).Length > 0 Then
                    If MsgBox("The File Log Storage Path is not empty. Do you want to continue?", vbYesNo, "Server Manager") = MsgBoxResult.No Then
                        Return False
                    End If
                End If
            End If

            If chkLimitFileSize.Checked AndAlso String.IsNullOrEmpty(txtFileSizeLimit.Text) Then
                MsgBox("Limit File Transfer Size is required!")
                txtFileSizeLimit.Focus()
                Return False
            End If
            If rdoCustomCertificate.Checked Then
                If String.IsNullOrEmpty(txtCustomCertificate.Text) Then
                    MsgBox("Custom Certificate is required!")
                    Return False
                ElseIf txtCustomCertificate.Tag IsNot Nothing AndAlso Not File.Exists(txtCustomCertificate.Tag) Then
                    MsgBox("Custom Certificate File is not exists!")
                    txtCustomCertificate.Focus()
                    Return False
                ElseIf String.IsNullOrEmpty(_customCertificatePassword) Then
                    MsgBox("Custom Certificate Password is required!")
                    Return False
                ElseIf txtCustomCertificate.Tag IsNot Nothing AndAlso Not CertificateHelper.CheckCertificate(txtCustomCertificate.Tag, _customCertificatePassword) Then
                    txtCustomCertificate.Focus()
                    Return False
                End If
            End If

            ' ConfigOpt.Reload runs before every SetOption call in this method, and
            ' ConfigOpt.Store runs only after all of them.
            ConfigOpt.Reload()

            ' An empty Tag with a non-empty text means no earlier log path was known. Only in that
            ' case are the notes under the offline folder moved into the new path, before the Tag
            ' is updated below.
            If String.IsNullOrEmpty(txtLogPath.Tag) AndAlso Not String.IsNullOrEmpty(txtLogPath.Text) Then
                Call MoveNotesRevisionHistory()
            End If

            txtLogPath.Tag = txtLogPath.Text

            Dim sLDAPHostName As String = String.Empty
            ' The LDAP host is saved only with AD authentication on; otherwise an empty string is
            ' stored, which clears any earlier host.
            If chkADAuthentication.Checked AndAlso Not String.IsNullOrEmpty(txtLDAPHostName.Text) Then
                sLDAPHostName = txtLDAPHostName.Text.Trim()
            End If

            SetOption("LDAPHOSTNAME", sLDAPHostName)

            ' Any change to the registration ID writes an empty value into this registry key
            ' before the license is checked.
            If txtLSRegID.Text <> txtLSRegID.Tag Then
                Dim key1 As RegistryKey
                key1 = Registry.LocalMachine.CreateSubKey("Software\Este")
                key1.SetValue("EST", "")
            End If

            ' A registration ID that was cleared is still written to the registry and the
            ' database, so the blank ID replaces the old one before the license check runs.
            If txtLSRegID.Tag <> txtLSRegID.Text AndAlso Trim(txtLSRegID.Text).Length = 0 Then
                Call SaveLSKeyInRegistry()
                Call AddCompanyNameAndKeyInDB()
            End If

            ' When CheckVersionLicense fails, the registration label is cleared and the function
            ' exits with False. The Tag is not updated, so the next save treats the ID as changed
            ' again.
            If Not CheckVersionLicense() Then
                Me.lblRegistrationInfo.Text = ""
                Exit Function
            End If

            Call SaveLSKeyInRegistry()
            txtLSRegID.Tag = txtLSRegID.Text

            ' Both the company name and the certificate password are stored only in their
            ' EncryptStr form.
            SetOption("CompanyName", EncryptStr(CTrim(txtCompanyName.Text), "OM"))
            SetOption("ChatLog", chkLog.Checked)

            SetOption("BrowserVersion", chkBrowserVersion.Checked)

            ' Stores "C" when the custom certificate option is chosen and "D" otherwise.
            SetOption("Certificate", IIf(rdoCustomCertificate.Checked, "C", "D"))
            SetOption("CustomCertificate", txtCustomCertificate.Text)
            SetOption("CustomCertificatePassw", EncryptStr(_customCertificatePassword, "OM"))

            ' The saved value is the selected entry's V column: a minute count from
            ' LoadEmailCronTime, such as 240 for "4 hours". An empty string is saved when offline
            ' message email is off.
            SetOption("EmailCronTime", IIf(chkSendOfflineMessageEmail.Checked, cboEmailCronTime.SelectedValue, ""))
            SetOption("TwoWayAuthentication", IIf(chkTwoWayAuthentication.Checked, cboTwoWayAuthentication.SelectedValue, ""))

            SetOption("NewDeviceNotification", chkNewDeviceNotification.Checked)

            SetOption("FileSizeLimit", IIf(chkLimitFileSize.Checked, txtFileSizeLimit.Text, ""))

            ' Runs only after a certificate file was picked in this session; the Tag is cleared at
            ' the end, so a later save does not copy the file again.
            If txtCustomCertificate.Tag IsNot Nothing Then
                If File.Exists(txtCustomCertificate.Tag) Then
                    Dim crFileName As String = Path.GetFileName(txtCustomCertificate.Tag)
                    ' A picked file named server.pfx is renamed to customserver.pfx. Without this,
                    ' the delete and copy below would replace a server.pfx already in the
                    ' application folder.
                    If crFileName = "server.pfx" Then
                        crFileName = "customserver.pfx"
                        txtCustomCertificate.Text = crFileName
                        SetOption("CustomCertificate", crFileName)
                    End If
                    Dim cr As String = Path.Combine(sBasePath, crFileName)
                    ' The copy and import are skipped when the picked file already sits at the
                    ' target path in the application folder. Copying it onto itself would fail,
                    ' because the delete just before it would remove the source.
                    If txtCustomCertificate.Tag <> cr Then
                        'move certificate
                        Func.DeleteFile(cr)
                        My.Computer.FileSystem.CopyFile(txtCustomCertificate.Tag, cr)
                        ' The copy in the application folder, not the picked file, is imported
                        ' into the local machine's personal certificate store.
                        CertificateHelper.ImportCert(StoreLocation.LocalMachine, StoreName.My, cr, _customCertificatePassword)
                    End If
                End If
                txtCustomCertificate.Tag = Nothing
            End If

            ConfigOpt.Store()
            Call SetRegistrationInfo()
            Call ResetTBButtons()

            ' The company record is written again here with the current name, after the options
            ' have been stored.
            If Not String.IsNullOrEmpty(CTrim(txtCompanyName.Text)) Then
                Call AddCompanyNameAndKeyInDB()
            End If

            ' The chat log path is saved under setting type "LP" for the current company. An empty
            ' value is saved when logging is off.
            Dim s As OM.OMLSDB.DTO.Settings
            s = New OM.OMLSDB.DTO.Settings
            s.CompanyID = COMPANY_ID
            s.Type = "LP"
            If chkLog.Checked Then
                s.Value = txtLogPath.Text
            Else
                s.Value = String.Empty
            End If
            gLS.SaveSettings(s)

            ' The file storage folder is saved under type "SP", and only while the file server
            ' option is chosen; otherwise it is saved empty.
            s = New OM.OMLSDB.DTO.Settings
            s.CompanyID = COMPANY_ID
            s.Type = "SP"
            If rdoFileServer.Checked Then
                s.Value = txtFileLogPath.Text
            Else
                s.Value = String.Empty
            End If
            gLS.SaveSettings(s)

            Call SaveWebBrowserSSLSetting()

            Return True
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical)
        End Try
    End Function

    ''' <summary>
    ''' The registration ID is stored encrypted under a local machine key. Writing there needs
    ''' rights to HKEY_LOCAL_MACHINE, and any failure is only logged, so SaveSettings carries on.
    ''' </summary>
    Private Sub SaveLSKeyInRegistry()
        Try
            Dim key1 As RegistryKey
            key1 = Registry.LocalMachine.CreateSubKey("Software\Microsoft\KiSL")
            key1.SetValue("KSL", EncryptStr(CTrim(txtLSRegID.Text), "OM"))
            key1.Close()
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' When no company is loaded yet (ID 0), the first company's ID is used. AddCompany's return
    ''' value then becomes COMPANY_ID for every later settings record.
    ''' </summary>
    Private Sub AddCompanyNameAndKeyInDB()
        Try
            If COMPANY_ID = 0 Then COMPANY_ID = gLS.GetFirstCompanyID
            COMPANY_ID = gLS.AddCompany(New OM.OMLSDB.DTO.Company With {.CompanyID = COMPANY_ID, .CompanyName = CTrim(txtCompanyName.Text), .LinkserverRegistrationID = CTrim(txtLSRegID.Text)})
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Moves the company's Notes folder from OFFLINE_PATH into the same company\Notes layout under
    ''' the new log path. It does nothing when no such folder exists.
    ''' </summary>
    Private Sub MoveNotesRevisionHistory()
        Try
            Dim dirName As String = Path.Combine(OFFLINE_PATH, COMPANY_ID, "Notes")
            If Not Directory.Exists(dirName) Then Exit Sub

            Dim newPath As String = Path.Combine(txtLogPath.Text, COMPANY_ID, "Notes")

            MoveDirectory(dirName, newPath)
        Catch ex As Exception

            Call Func.AppendFile("MoveNotesRevisionHistory", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Files are grouped by their folder so that each target folder is created once. Only folders
    ''' that hold files are recreated; empty ones vanish when the source tree is deleted at the end.
    ''' For example, with source C:\Off\5\Notes\ and target D:\Log\5\Notes, the file
    ''' C:\Off\5\Notes\a\x.txt moves to D:\Log\5\Notes\a\x.txt.
    ''' </summary>
    Public Shared Sub MoveDirectory(ByVal source As String, ByVal target As String)
        Try

            ' Trailing backslashes and spaces are trimmed because GetDirectoryName returns folders
            ' without a trailing separator. Otherwise the Replace below would not match the source
            ' prefix.
            Dim sourcePath = source.TrimEnd("\", " ")
            Dim targetPath = target.TrimEnd("\", " ")
            Dim files = Directory.EnumerateFiles(sourcePath, "*", SearchOption.AllDirectories).GroupBy(Function(s) Path.GetDirectoryName(s))

            For Each folder As IGrouping(Of String, String) In files
                Dim targetFolder = folder.Key.Replace(sourcePath, targetPath)
                Directory.CreateDirectory(targetFolder)
                For Each sourceFile As String In folder
                    Dim targetFile = Path.Combine(targetFolder, Path.GetFileName(sourceFile))
                    ' An existing file at the target is deleted first, because File.Move throws
                    ' when the destination already exists.
                    Call Func.DeleteFile(targetFile)
                    File.Move(sourceFile, targetFile)
                Next
            Next

            ' Deleting the source tree recursively runs only after every file has moved; an
            ' exception during the moves skips it and leaves the source in place.
            Directory.Delete(source, True)
        Catch ex As Exception
            Call Func.AppendFile("MoveNotesRevisionHistory", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the web browser SSL certificate and the SSL flag as two company settings ("ST" and
    ''' "US"), then clears the stored SSL error by saving an empty "SE" value.
    ''' </summary>
    Private Sub SaveWebBrowserSSLSetting()
        Try
            Dim t As OM.OMLSDB.DTO.Settings
            t = New OM.OMLSDB.DTO.Settings
            t.CompanyID = COMPANY_ID
            t.Type = "ST"
            t.Value = WebBrowserSSLCertificate
            gLS.SaveSettings(t)

            t = New OM.OMLSDB.DTO.Settings
            t.CompanyID = COMPANY_ID
            t.Type = "US"
            t.Value = IsWebBrowserSSL
            gLS.SaveSettings(t)

            Call SaveSSLError("")
        Catch ex As Exception
            Call Func.AppendFile("SaveWebBrowserSSLSetting", ex)
        End Try
    End Sub
    Private Sub SaveSSLError(ByVal err As String)
        Try

            Dim t As New OM.OMLSDB.DTO.Settings
            t.CompanyID = COMPANY_ID
            t.Type = "SE"
            t.Value = err
            gLS.SaveSettings(t)

        Catch ex As Exception
            Call Func.AppendFile("SaveSSLError", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike SaveSSLError, this sets BigType to "ApiSSLError" instead of Type, so the API error is
    ''' kept apart from the "SE" record.
    ''' </summary>
    Public Sub SaveAPISSLError(err As String)
        Try
            Dim t As New OM.OMLSDB.DTO.Settings
            t.CompanyID = COMPANY_ID
            t.BigType = "ApiSSLError"
            t.Value = err
            gLS.SaveSettings(t)
        Catch ex As Exception
            Call Func.AppendFile("SaveSSLError", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an empty "SE" record when GetSettings returns none, so the SSL error setting exists
    ''' for the company afterwards.
    ''' </summary>
    Private Sub CheckSSLError()
        Try
            Dim t As OM.OMLSDB.DTO.Settings
            t = New OM.OMLSDB.DTO.Settings
            t = gLS.GetSettings("SE")
            If t Is Nothing Then
                Call SaveSSLError("")
            End If

        Catch ex As Exception
            Call Func.AppendFile("CheckSSLError", ex)
        End Try
    End Sub
#Region "Event"
    ''' <summary>
    ''' The path box, browse button and archive button are usable only while chat logging is on.
    ''' </summary>
    Private Sub chkLog_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLog.CheckedChanged
        Try
            Dim IsEnable As Boolean = chkLog.Checked
            txtLogPath.Enabled = IsEnable
            btnLogBrowse.Enabled = IsEnable
            btnArchive.Enabled = IsEnable
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub chkSaveFile_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoFileServer.CheckedChanged
        Try
            txtFileLogPath.Enabled = rdoFileServer.Checked
            btnFileLogBrowse.Enabled = rdoFileServer.Checked
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub chkLimitFileSize_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkLimitFileSize.CheckedChanged
        Try
            txtFileSizeLimit.Enabled = chkLimitFileSize.Checked
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The browse helper fills txtLogPath directly. Its Tag is left alone, so SaveSettings can
    ''' still tell that the folder changed.
    ''' </summary>
    Private Sub btnLogBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogBrowse.Click
        Try
            BrowseFolder(txtLogPath, "Select the directory to write Log")
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub btnFileLogBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFileLogBrowse.Click
        Try
            BrowseFolder(txtFileLogPath, "Select the directory to write Log")
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The wait cursor is set before the dialog opens and reset after the Try block, so it is
    ''' restored even when an exception was caught.
    ''' </summary>
    Private Sub lnkSecurityAdvanced_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnkSecurityAdvanced.LinkClicked
        Try
            Dim frm As SecuritySettings
            frm = New SecuritySettings()
            Me.Cursor = Cursors.WaitCursor

            If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                Call ShowRestartMessage()
            End If

        Catch ex As Exception
            Call Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' The combo box binds to a two-column table: V holds the minute count and T the shown text.
    ''' The columns have no data type, so DataTable stores them as strings.
    ''' </summary>
    Private Sub LoadEmailCronTime()
        Try

            Dim dt As New DataTable
            dt.Columns.Add("V")
            dt.Columns.Add("T")

            AddNewItemInDataTable(dt, "15 minutes", 15)
            AddNewItemInDataTable(dt, "30 minutes", 30)
            AddNewItemInDataTable(dt, "1 hour", 60)
            AddNewItemInDataTable(dt, "4 hours", 240)
            AddNewItemInDataTable(dt, "8 hours", 480)

            cboEmailCronTime.DisplayMember = "T"
            cboEmailCronTime.ValueMember = "V"
            cboEmailCronTime.DataSource = dt
            cboEmailCronTime.SelectedValue = 15

        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub AddNewItemInDataTable(ByVal dt As DataTable, ByVal text As String, ByVal value As Object)
        Try
            Dim r As DataRow = dt.NewRow()
            r("V") = value
            r("T") = text
            dt.Rows.Add(r)

        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub chkSendOfflineMessageEmail_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkSendOfflineMessageEmail.CheckedChanged
        cboEmailCronTime.Enabled = chkSendOfflineMessageEmail.Checked
    End Sub

    ''' <summary>
    ''' Tag receives the full path of the picked file and Text only its file name. SaveSettings
    ''' later copies the file from the Tag path.
    ''' </summary>
    Private Sub lblCertificateBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCustomCertificateBrowse.Click
        Try
            Dim fdOpen As OpenFileDialog = New OpenFileDialog()
            fdOpen.InitialDirectory = 0
            fdOpen.Title = "Select the Custom Certificate file"
            fdOpen.Filter = "PFX Files (*.pfx)|*.pfx"
            fdOpen.FilterIndex = 1
            fdOpen.Multiselect = False
            If fdOpen.ShowDialog() = DialogResult.OK Then
                txtCustomCertificate.Tag = fdOpen.FileName
                txtCustomCertificate.Text = Path.GetFileName(fdOpen.FileName)
                GetCustomCertificatePassword()
            End If
            fdOpen = Nothing
        Catch ex As Exception
            Dim sb As New System.Text.StringBuilder
            sb.Append(ex.Message)
            If (ex.InnerException IsNot Nothing) Then
                sb.Append(vbCrLf).Append(ex.InnerException)
            End If
            MsgBox(sb.ToString())
        End Try
    End Sub

    Private Sub GetCustomCertificatePassword()
        Try
            ' Asks again, by calling itself, until the password opens the certificate or is left
            ' empty. Cancel returns an empty string, so it ends the loop; the empty password is
            ' then rejected in SaveSettings.
            _customCertificatePassword = InputBox("Enter the password", "Custom Certificate - Server Manager")
            If Not String.IsNullOrEmpty(_customCertificatePassword) AndAlso Not CertificateHelper.CheckCertificate(txtCustomCertificate.Tag, _customCertificatePassword) Then
                GetCustomCertificatePassword()
            End If
        Catch ex As Exception
            Call Func.AppendFile("GetCustomCertificatePassword", ex)
        End Try
    End Sub

    Private Sub rdoCustomCertificate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdoCustomCertificate.CheckedChanged
        lblCustomCertificateBrowse.Enabled = rdoCustomCertificate.Checked
    End Sub

    Private Sub btnADSettings_Click(sender As Object, e As EventArgs) Handles btnADSettings.Click
        Try
            Dim frm As New ADSettings
            Me.Cursor = Cursors.WaitCursor
            frm.ShowDialog(Me)
        Catch ex As Exception
            Call Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub


#End Region
    ''' <summary>
    ''' The controls are copied to an array before the loop, because disposing a control removes it
    ''' from pnlExtension.Controls, and the collection cannot change while it is being enumerated.
    ''' Only the seven listed form types are closed and disposed, and any exception is ignored.
    ''' </summary>
    Private Sub DisposeExtensionControls()
        Try
            Dim ctlType As Type
            If pnlExtension.Controls.Count > 0 Then


                For Each ctl As Control In pnlExtension.Controls.Cast(Of Control)().ToArray()
                    ctlType = ctl.GetType()
                    If ctlType = GetType(CentralLog) OrElse ctlType = GetType(StatusHistory) OrElse ctlType = GetType(NotesList) _
                        OrElse ctlType = GetType(IPRangeList) OrElse ctlType = GetType(DeviceHistory) _
                        OrElse ctlType = GetType(DailyReport) OrElse ctlType = GetType(ChatLogReport) Then
                        DirectCast((ctl), Form).Close()
                        ctl.Dispose()
                    End If
                Next
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Decodes the bytes with code page 1252, one character per byte.
    ''' </summary>
    Public Overloads Shared Function BytesToString(ByVal bytes As Byte()) As String
        Return System.Text.Encoding.GetEncoding(1252).GetString(bytes)
    End Function

    Private Sub CentralLogToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CentralLogToolStripMenuItem.Click
        Try
            ResetButtons()
            If pnlExtension.Visible = False Then
                pnlExtension.Visible = True
            End If

            Dim autoCentralLog As CentralLog = New CentralLog()
            ' A form must have TopLevel set to False before it can be added to another control's
            ' Controls collection; here it fills pnlExtension. DisposeExtensionControls later
            ' closes these hosted CentralLog forms.
            autoCentralLog.TopLevel = False
            autoCentralLog.Dock = DockStyle.Fill
            pnlExtension.Controls.Add(autoCentralLog)
            autoCentralLog.Show()
        Catch ex As Exception
            Call Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub UserImportExportToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles UserImportExportToolStripMenuItem.Click
        Try

            Dim childForm As New frmUserImportExport
            childForm.Text = "User Import Export"
            childForm.Show_Dialog(Me)

        Catch ex As Exception
            Call Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
