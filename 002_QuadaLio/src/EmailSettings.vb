' A settings dialog that loads the SMTP values stored under types E1 to E7 for COMPANY_ID through
' gLS, shows them in text boxes and a checkbox, and on save writes all seven back before calling
' WebAPIClient.UpdateSMTPSettings. Each control's Tag holds a baseline value. CheckValueChanged
' compares the current values with those baselines and, on any difference, stores SMTPStatus as
' False. Sending a test mail moves the baselines to the tested values, so a save after an unedited
' test leaves the status alone. Two plain data holders for chat log reports follow the form.
Imports OM.OMLSDB.DTO
Imports OM

Public Class EmailSettings

    Private Sub EmailSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            LoadEmailSettings()
            txtServer.SelectionStart = 0
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    Private Sub LoadEmailSettings()
        Try
            ' One query fetches all seven types; GetSettings then picks each one out of the
            ' returned list.
            Dim list As List(Of Settings) = gLS.GetSettings(COMPANY_ID, {"E1", "E2", "E3", "E4", "E5", "E6", "E7"})
            txtServer.Text = GetSettings(list, "E1")
            ' Each Tag keeps the loaded (or last tested) value so CheckValueChanged can tell whether it was edited.
            txtServer.Tag = txtServer.Text
            txtUsername.Text = GetSettings(list, "E2")
            txtUsername.Tag = txtUsername.Text
            txtPassword.Text = GetSettings(list, "E3")
            txtPassword.Tag = txtPassword.Text
            txtFromName.Text = GetSettings(list, "E4")
            txtFromName.Tag = txtFromName.Text
            txtFromEmail.Text = GetSettings(list, "E5")
            txtFromEmail.Tag = txtFromEmail.Text
            txtPort.Text = GetSettings(list, "E6")
            txtPort.Tag = txtPort.Text
            ' The SSL flag is stored as text, so it is converted to a Boolean before it sets the
            ' checkbox.
            chkSSL.Checked = OMCommon.Func.CStrToBoolean(GetSettings(list, "E7"))
            chkSSL.Tag = chkSSL.Checked
            ' The default sender name is applied after its Tag has been captured, so the Tag stays
            ' empty. From Name is not among the fields CheckValueChanged compares.
            If String.IsNullOrEmpty(txtFromName.Text) Then txtFromName.Text = "Output Messenger Server"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the Value of the first entry whose Type matches, or an empty string when the list is
    ''' Nothing or has no match. If an exception is logged, the function ends without a Return and
    ''' yields Nothing.
    ''' </summary>
    Private Function GetSettings(settingsList As List(Of Settings), type As String) As String
        Try
            Dim Value As String = String.Empty
            If Not settingsList Is Nothing Then
                Dim st As Settings = settingsList.Where(Function(s) s.Type = type).FirstOrDefault()
                If Not st Is Nothing Then
                    Value = st.Value
                End If
            End If
            Return Value
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        btnSave.Enabled = False
        Try
            Dim settingsList As New List(Of Settings)
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E1", .Value = txtServer.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E2", .Value = txtUsername.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E3", .Value = txtPassword.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E4", .Value = txtFromName.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E5", .Value = txtFromEmail.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E6", .Value = txtPort.Text})
            settingsList.Add(New Settings() With {.CompanyID = COMPANY_ID, .Type = "E7", .Value = chkSSL.Checked})
            ' The Tags hold the loaded or last tested values, so only later edits reset the status.
            CheckValueChanged()
            gLS.SaveSettings(settingsList)
            WebAPIClient.UpdateSMTPSettings()
        Catch ex As Exception
            AppendFile(ex)
            btnSave.Enabled = True
            Me.Cursor = Cursors.Default
            MsgBox(ex.Message)
            Return
        End Try
        btnSave.Enabled = True
        Me.Cursor = Cursors.Default
        ' Reached only when saving did not throw; the dialog closes with OK.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub lnkTestMail_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkTestMail.LinkClicked
        ' Val reads only the leading numeric part of the port text, so "25x" gives 25 and "abc"
        ' gives 0.
        Dim frmTestMail As New TestMail(txtServer.Text, txtUsername.Text, txtPassword.Text, txtFromName.Text, txtFromEmail.Text, CInt(Val(txtPort.Text)), chkSSL.Checked)
        Me.Cursor = Cursors.WaitCursor
        Try
            With frmTestMail
                ' Edits made since the last baseline clear SMTPStatus before the test runs.
                CheckValueChanged()
                .ShowDialog(Me)
                ' After the test dialog closes, the current values become the new baselines.
                txtServer.Tag = txtServer.Text
                txtUsername.Tag = txtUsername.Text
                txtPassword.Tag = txtPassword.Text
                txtFromEmail.Tag = txtFromEmail.Text
                txtPort.Tag = txtPort.Text
                chkSSL.Tag = chkSSL.Checked
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
        frmTestMail.Dispose()
        frmTestMail = Nothing
    End Sub
    Private Sub CheckValueChanged()
        Try
            ' Text is compared with Tag as an Object, so the comparison is late-bound. The SSL Tag
            ' holds a Boolean and goes through CStrToBoolean before it is compared.
            If (txtServer.Text <> txtServer.Tag) OrElse (txtUsername.Text <> txtUsername.Tag) OrElse (txtPassword.Text <> txtPassword.Tag) _
                OrElse (txtFromEmail.Text <> txtFromEmail.Tag) OrElse (txtPort.Text <> txtPort.Tag) OrElse (chkSSL.Checked <> OMCommon.Func.CStrToBoolean(chkSSL.Tag)) Then
                ConfigOpt.SetOption("SMTPStatus", False)
                ConfigOpt.Store()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
End Class

''' <summary>
''' A key/value pair of strings with no behavior.
''' </summary>
Friend Class ChatLogValueDetails
    Public Property Key As String
    Public Property Value As String
End Class
''' <summary>
''' A chat log report row with public fields: sent, received and file counts for one entry, a file
''' name, a child flag and a user ID.
''' </summary>
Friend Class ChatLogReportDetails
    Public Key As String
    Public Name As String
    Public SentCount As Integer
    Public ReceivedCount As Integer
    Public FilesCount As Integer
    Public FileName As String
    Public IsChild As Boolean
    Public UserID As Int64
End Class
