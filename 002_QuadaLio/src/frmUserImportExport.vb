Imports System.IO
Imports OM.OMLSDB.DTO

''' <summary>
''' Exports the company's users to a CSV file (one column per ImportUser property) and imports such
''' a file: the rows are listed, and the ticked ones whose login name is new are added as users.
''' Unknown departments are created on the way.
''' </summary>
Public Class frmUserImportExport
    Private _importUsers As New List(Of ImportUser)

    Public Sub Show_Dialog(ByVal owner As IWin32Window)
        Me.ShowDialog(owner)
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            Dim users() As User = gLS.GetUserList(COMPANY_ID)
            If users Is Nothing OrElse users.Length = 0 Then
                MsgBox("There are no users to export.")
                Return
            End If
            Using dlg As New SaveFileDialog With {.Filter = "CSV files|*.csv", .FileName = "Users.csv"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim rows() As Object = users.Select(Function(u) CObj(New ImportUser With {
                    .LoginName = u.LoginName, .DisplayName = u.DisplayName, .GroupName = If(u.GroupName, String.Empty),
                    .Phone = u.MobilePhone, .Gender = If(u.Gender, String.Empty), .Role = If(u.Role, String.Empty)})).ToArray()
                File.WriteAllText(dlg.FileName, New CSVImportExport().CsvFromDatatable(rows), System.Text.Encoding.UTF8)
                lblStatus.Text = String.Format("{0} user(s) exported to {1}", rows.Length, dlg.FileName)
            End Using
        Catch ex As Exception
            Func.AppendFile("UserExport", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Try
            Using dlg As New OpenFileDialog With {.Filter = "CSV files|*.csv|All Files|*.*"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim dt As DataTable = New CSVImportExport().CsvToDataTable(dlg.FileName)
                If dt Is Nothing Then Return
                _importUsers = New List(Of ImportUser)
                For Each r As DataRow In dt.Rows
                    Dim u As New ImportUser With {
                        .LoginName = Field(r, "LoginName"), .DisplayName = Field(r, "DisplayName"), .GroupName = Field(r, "GroupName"),
                        .Phone = Field(r, "Phone"), .Gender = Field(r, "Gender"), .Role = Field(r, "Role")}
                    If u.DisplayName.Length = 0 Then u.DisplayName = u.LoginName
                    ' Rows without a login name cannot be imported.
                    If u.LoginName.Length > 0 Then
                        u.IsSelect = True
                        _importUsers.Add(u)
                    End If
                Next
                ShowImportList()
                lblStatus.Text = String.Format("{0} user(s) read from {1}", _importUsers.Count, dlg.FileName)
            End Using
        Catch ex As Exception
            Func.AppendFile("UserImportRead", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' A column missing from the file reads as an empty string; header names ignore case.
    ''' </summary>
    Private Shared Function Field(ByVal r As DataRow, ByVal name As String) As String
        If Not r.Table.Columns.Contains(name) OrElse r.IsNull(name) Then Return String.Empty
        Return CStr(r(name)).Trim
    End Function

    Private Sub ShowImportList()
        lstImport.BeginUpdate()
        lstImport.Items.Clear()
        For Each u As ImportUser In _importUsers
            Dim li As ListViewItem = lstImport.Items.Add(u.LoginName)
            li.SubItems.Add(u.DisplayName)
            li.SubItems.Add(u.GroupName)
            li.SubItems.Add(u.Phone)
            li.Checked = u.IsSelect
            li.Tag = u
        Next
        lstImport.EndUpdate()
        btnImport.Enabled = _importUsers.Count > 0
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim added As Integer, skipped As Integer
        Try
            Cursor = Cursors.WaitCursor
            Dim logins As New HashSet(Of String)(gLS.GetUserList(COMPANY_ID).Select(Function(u) u.LoginName), StringComparer.OrdinalIgnoreCase)
            Dim groups As List(Of Group) = gLS.GetGroups(COMPANY_ID)
            For Each li As ListViewItem In lstImport.Items
                If Not li.Checked Then Continue For
                Dim iu As ImportUser = CType(li.Tag, ImportUser)
                If logins.Contains(iu.LoginName) Then
                    skipped += 1
                    Continue For
                End If
                Dim u As New User With {.DisplayName = iu.DisplayName, .LoginName = iu.LoginName, .MobilePhone = iu.Phone,
                                        .Gender = If(iu.Gender.Length > 0, iu.Gender, "M"),
                                        .Role = If(iu.Role = "M", "M", "U"), .Active = True}
                If iu.GroupName.Length > 0 Then u.GroupId = GetGroupID(groups, iu.GroupName)
                Dim newID As Long = gLS.AddUser(COMPANY_ID, u)
                logins.Add(iu.LoginName)
                WebAPIClient.UpdateUser(CStr(newID))
                li.Checked = False
                added += 1
            Next
        Catch ex As Exception
            Func.AppendFile("UserImport", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
        lblStatus.Text = String.Format("{0} user(s) imported, {1} skipped (login name exists).", added, skipped)
    End Sub

    ''' <summary>
    ''' The ID of the department with this name, created if there is none yet.
    ''' </summary>
    Private Function GetGroupID(ByVal groups As List(Of Group), ByVal groupName As String) As Long
        Dim g As Group = groups.FirstOrDefault(Function(x) String.Equals(x.GroupName, groupName, StringComparison.OrdinalIgnoreCase))
        If g Is Nothing Then
            ' Made as the department dialog makes a new one: no restriction, all features on.
            g = New Group With {.CompanyID = COMPANY_ID, .GroupName = groupName.Replace(",", " "), .FilterType = String.Empty,
                                .RemoteDesktop = True, .VoiceChat = True, .VideoChat = True, .HiddenGroups = New List(Of GroupRestriction)}
            g.GroupID = gLS.AddGroup(g)
            groups.Add(g)
        End If
        Return g.GroupID
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
