' A settings form for log archiving. The user turns archiving on or off, picks two archive folders
' and chooses an age limit. On load it fills the age combo from a fixed table. It then reads the
' on/off flag from local config options and the two paths and the day count from the company
' settings held by gLS. After that it enables or disables the inputs to match the checkbox. Saving
' checks the paths, writes the flag to config and the three settings through gLS, calls the
' "updatearchive" API and closes with OK. Each method catches its own exceptions and logs them
' through Func.AppendFile.
Imports OM.OMCommon
Imports OM.OMLSDB.DTO

Public Class ArchiveSettings

    Private Sub ArchiveSettings_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The order matters. The combo must have its data source and ValueMember before
            ' LoadArchiveSettings sets SelectedValue, and the toggle runs last so the enabled
            ' state follows the loaded checkbox.
            LoadArchiveBefore()
            LoadArchiveSettings()
            ToggleArchiveControls()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub LoadArchiveSettings()
        Try
            ' When the option is missing, it defaults to "False". A non-Boolean stored value makes
            ' CBool throw, and the catch then skips loading the paths and the day count.
            chkArchive.Checked = CBool(ConfigOpt.GetOption("ArchiveLog", "False"))
            Dim settingsList As List(Of Settings) = gLS.GetSettingsByBigTypes(COMPANY_ID, {"ArchiveLogPath", "ArchiveFileLogPath", "ArchiveDays"})
            txtArchiveLogPath.Text = GetSettings(settingsList, "ArchiveLogPath")
            txtArchiveFilePath.Text = GetSettings(settingsList, "ArchiveFileLogPath")
            cboArchiveBefore.SelectedValue = GetSettings(settingsList, "ArchiveDays")
            ' When the stored day count is empty or matches no V value, no item is selected. This
            ' check then falls back to the first row, 5 Years.
            If String.IsNullOrEmpty(CStr(cboArchiveBefore.SelectedValue)) Then
                cboArchiveBefore.SelectedIndex = 0
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub

    Private Sub LoadArchiveBefore()
        Try
            Dim dt As New Data.DataTable
            ' These columns are added without a type, so they hold strings. 1800 is stored as
            ' "1800" and compares directly with the text read from settings and written back with
            ' CStr on save.
            dt.Columns.Add("V")
            dt.Columns.Add("T")
            Dim dr As Data.DataRow
            dr = dt.NewRow
            ' V is the age in days and T is the label shown. A year counts as 360 days here, so 5
            ' Years is 5 × 360 = 1800.
            dr("V") = 1800
            dr("T") = "5 Years"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("V") = 1080
            dr("T") = "3 Years"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("V") = 360
            dr("T") = "1 Year"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("V") = 180
            dr("T") = "6 Months"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("V") = 1
            dr("T") = "1 Day"
            dt.Rows.Add(dr)

            cboArchiveBefore.DisplayMember = "T"
            cboArchiveBefore.ValueMember = "V"
            cboArchiveBefore.DataSource = dt
            cboArchiveBefore.SelectedIndex = 0
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub
    Private Function GetSettings(settingsList As List(Of Settings), type As String) As String
        Try
            Dim sValue As String = String.Empty
            If settingsList IsNot Nothing Then
                ' Takes the first setting whose BigType matches. If the list is Nothing or nothing
                ' matches, the function returns an empty string; it returns Nothing only after an
                ' exception.
                Dim setting = settingsList.Where(Function(s) s.BigType = type).FirstOrDefault()
                If setting IsNot Nothing Then
                    sValue = setting.Value
                End If
            End If
            Return sValue
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Return Nothing
    End Function

    Private Sub btnArchiveLogBrowse_Click(sender As Object, e As EventArgs) Handles btnArchiveLogBrowse.Click
        Try
            BrowseFolder(txtArchiveLogPath, "Select the directory to Archive Log")
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub
    Private Sub btnArchiveFileBrowse_Click(sender As Object, e As EventArgs) Handles btnArchiveFileBrowse.Click
        Try
            BrowseFolder(txtArchiveFilePath, "Select the directory to Archive File Log")
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try

    End Sub
    Private Function IsValid() As Boolean
        Try
            Dim bIsValid = True
            ' Validation fails only when both trimmed paths are blank, so one filled path is
            ' enough. The checkbox is not consulted, so a path is needed even with archiving off.
            If Trim(txtArchiveLogPath.Text).Length = 0 AndAlso Trim(txtArchiveFilePath.Text).Length = 0 Then
                errP.SetError(txtArchiveLogPath, "Required!")
                errP.SetError(txtArchiveFilePath, "Required!")
                bIsValid = False
            Else
                errP.SetError(txtArchiveLogPath, "")
                errP.SetError(txtArchiveFilePath, "")
            End If
            Return bIsValid
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Return False
    End Function
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If Not IsValid() Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            btnSave.Enabled = False
            ConfigOpt.Reload()

            ConfigOpt.SetOption("ArchiveLog", CStr(chkArchive.Checked))
            ConfigOpt.Store()
            Dim settingsList As New List(Of Settings)
            settingsList.Add(New Settings() With {.CompanyID = CLng(COMPANY_ID), .BigType = "ArchiveLogPath", .Value = txtArchiveLogPath.Text})
            settingsList.Add(New Settings() With {.CompanyID = CLng(COMPANY_ID), .BigType = "ArchiveFileLogPath", .Value = txtArchiveFilePath.Text})
            ' The saved value is the combo's V string, for example "180" for 6 Months.
            settingsList.Add(New Settings() With {.CompanyID = CLng(COMPANY_ID), .BigType = "ArchiveDays", .Value = CStr(cboArchiveBefore.SelectedValue)})
            gLS.SaveSettings(settingsList)
            ' This runs only after the config and settings stores have succeeded. If it throws,
            ' the catch re-enables Save and keeps the dialog open, although the settings are
            ' already written.
            WebAPIClient.AccessApi("updatearchive", CStr(COMPANY_ID), "", "", True)
        Catch ex As Exception
            Func.AppendFile(ex)
            btnSave.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show("The archive settings could not be saved.")
            Exit Sub
        End Try
        ' Reached only when the save succeeded, so the cursor and button are restored and the
        ' dialog closes with OK.
        btnSave.Enabled = True
        Me.Cursor = Cursors.Default
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub chkArchive_CheckedChanged(sender As Object, e As EventArgs) Handles chkArchive.CheckedChanged
        Try
            ToggleArchiveControls()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Called at load and on every checkbox change, so all five archive inputs follow the checkbox.
    ''' </summary>
    Private Sub ToggleArchiveControls()
        Try
            Dim bEnable As Boolean = chkArchive.Checked
            txtArchiveLogPath.Enabled = bEnable
            btnArchiveLogBrowse.Enabled = bEnable
            txtArchiveFilePath.Enabled = bEnable
            btnArchiveFileBrowse.Enabled = bEnable
            cboArchiveBefore.Enabled = bEnable
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

End Class
