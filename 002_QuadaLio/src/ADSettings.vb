''' <summary>
''' A Windows Forms dialog that edits Active Directory settings. On load it fills the field combo
''' with three fixed choices, then reads the auto-import flag from ConfigOpt and the other six
''' values from gLS, matching each by BigType and decrypting the password. Save writes the flag back
''' to ConfigOpt, sends the six values to gLS with the password encrypted, calls the "updatead" web
''' API, and closes with OK. On any failure it logs the error, shows the message and leaves the form
''' open.
''' </summary>
Public Class ADSettings

    Private Sub ADSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadADSettings()
    End Sub

    Private Sub LoadADSettings()
        Try
            ' Must run first: SelectedValue can only match a stored value once the combo is bound
            ' with ValueMember "V".
            LoadADDepartment()
            ' An absent option defaults to "True", so auto-import is on unless it was turned off.
            chkAutoImportUser.Checked = ConfigOpt.GetOption("ADAutoAddUser", "True")
            Dim options As List(Of OM.OMLSDB.DTO.Settings) = gLS.GetSettingsByBigTypes(COMPANY_ID, "ADWithLogin", "ADUserName", "ADPassword", "ADDepartment", "ADSSO", "ADOU")
            chkADWithLogin.Checked = OM.OMCommon.Func.CStrToBoolean(GetSettings(options, "ADWithLogin"))
            chkADSSO.Checked = OM.OMCommon.Func.CStrToBoolean(GetSettings(options, "ADSSO"))
            txtUsername.Text = GetSettings(options, "ADUserName")
            txtPassword.Text = DecryptStr(GetSettings(options, "ADPassword"), "OM")
            Dim department As String = GetSettings(options, "ADDepartment")
            ' A missing or empty value keeps index 0, so "department" stays selected.
            If Not String.IsNullOrEmpty(department) Then
                cboDepartment.SelectedValue = department
            End If
            txtOU.Text = GetSettings(options, "ADOU")

            ' Called directly because setting Checked raises CheckedChanged only when the value
            ' actually changes, which could leave the credential boxes out of step with the loaded
            ' flag.
            chkADWithLogin_CheckedChanged(Nothing, Nothing)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadADDepartment()
        Try
            Dim dtDataSource As New DataTable
            ' "V" holds the stored value and "T" the caption. Save persists "V" through
            ' SelectedValue.
            dtDataSource.Columns.Add("V")
            dtDataSource.Columns.Add("T")
            Dim dr As DataRow
            dr = dtDataSource.NewRow
            dr("V") = "department"
            dr("T") = "Department (Default)"
            dtDataSource.Rows.Add(dr)
            dr = dtDataSource.NewRow
            dr("V") = "physicaldeliveryofficename"
            dr("T") = "Office"
            dtDataSource.Rows.Add(dr)
            dr = dtDataSource.NewRow
            dr("V") = "Domain"
            dr("T") = "Domain"
            dtDataSource.Rows.Add(dr)
            cboDepartment.DisplayMember = "T"
            cboDepartment.ValueMember = "V"
            cboDepartment.DataSource = dtDataSource
            cboDepartment.SelectedIndex = 0
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Function GetSettings(settingsList As List(Of OM.OMLSDB.DTO.Settings), ByVal type As String) As String
        Try
            Dim setting As OM.OMLSDB.DTO.Settings
            Dim value As String = String.Empty
            If Not settingsList Is Nothing Then
                ' If a BigType appears more than once, only the first match counts. A missing
                ' entry or a missing list gives an empty string, not Nothing.
                setting = settingsList.Where(Function(s) s.BigType = type).FirstOrDefault
                If Not setting Is Nothing Then
                    value = setting.Value
                End If
            End If
            Return value
        Catch ex As Exception
            AppendFile(ex)
        End Try
        ' Reached only after an exception, so callers get Nothing here but an empty string for a
        ' missing setting.
        Return Nothing
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Me.Cursor = Cursors.WaitCursor
        btnSave.Enabled = False
        Try
            ConfigOpt.Reload()
            ConfigOpt.SetOption("ADAutoAddUser", chkAutoImportUser.Checked)
            ConfigOpt.Store()

            Dim settingList As New List(Of OM.OMLSDB.DTO.Settings)

            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADWithLogin",
                            .Value = chkADWithLogin.Checked
            })
            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADUserName",
                            .Value = txtUsername.Text
            })
            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADPassword",
                            .Value = EncryptStr(txtPassword.Text, "OM")
            })
            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADDepartment",
                            .Value = cboDepartment.SelectedValue
            })
            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADSSO",
                            .Value = chkADSSO.Checked
            })
            settingList.Add(New OM.OMLSDB.DTO.Settings() With {
                            .CompanyID = COMPANY_ID,
                            .BigType = "ADOU",
                            .Value = txtOU.Text
            })
            gLS.SaveSettings(settingList)

            ' Runs only after SaveSettings returns without throwing.
            WebAPIClient.AccessApi("updatead", COMPANY_ID, "", "", True)
        Catch ex As Exception
            AppendFile(ex)
            btnSave.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(ex.Message)
            Return
        End Try
        ' Reached only when saving succeeded; the Catch restores the button and cursor itself.
        btnSave.Enabled = True
        Me.Cursor = Cursors.Default
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub chkADWithLogin_CheckedChanged(sender As Object, e As EventArgs) Handles chkADWithLogin.CheckedChanged
        ' The user name and password are editable only while the login option is checked. Their
        ' values are still saved when it is off.
        txtUsername.Enabled = chkADWithLogin.Checked
        txtPassword.Enabled = chkADWithLogin.Checked
    End Sub
End Class
