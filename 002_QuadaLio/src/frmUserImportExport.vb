Imports System.IO
Imports OM.OMLSDB.DTO

''' <summary>
''' Lists ImportUser rows in a grid (ticked in the IsSelect column): the company's users when it
''' opens, or the rows of a CSV file after Read File. Export writes the ticked rows to the CSV file
''' (one column per ImportUser property); Import adds the ticked rows whose login name is new as
''' users. Departments are matched by name and created when missing. A Photo column in the file
''' may name an image file, absolute or beside the CSV file, that becomes the user's photo.
''' </summary>
Public Class frmUserImportExport

    Public Sub Show_Dialog(ByVal owner As IWin32Window)
        Me.ShowDialog(owner)
    End Sub

    Private Sub frmUserImportExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ShowRows(gLS.GetUserList(COMPANY_ID).Select(Function(u) New ImportUser With {
                .LoginName = u.LoginName, .DisplayName = u.DisplayName, .GroupName = If(u.GroupName, String.Empty),
                .Phone = u.MobilePhone, .Gender = If(u.Gender, String.Empty), .Role = If(u.Role, String.Empty), .IsSelect = True}).ToList())
        Catch ex As Exception
            Func.AppendFile("UserImportExport", ex)
        End Try
    End Sub

    Private Sub ShowRows(ByVal rows As List(Of ImportUser))
        grdUsers.DataSource = ListDatatable.ToDataTable(rows)
        ' Mono makes no column for the photo bytes.
        If grdUsers.Columns.Contains("Photo") Then grdUsers.Columns("Photo").Visible = False
        grdUsers.Columns("IsSelect").DisplayIndex = 0
    End Sub

    ''' <summary>
    ''' The grid's rows with the ticks as edited.
    ''' </summary>
    Private Function GridRows() As List(Of ImportUser)
        grdUsers.EndEdit()
        Return ListDatatable.ToList(Of ImportUser)(CType(grdUsers.DataSource, DataTable))
    End Function

    Private Function HasFile() As Boolean
        errP.SetError(txtFile, If(txtFile.Text.Trim.Length = 0, "Required!", ""))
        Return txtFile.Text.Trim.Length > 0
    End Function

    Private Sub btnBrowse_Click(sender As Object, e As EventArgs) Handles btnBrowse.Click
        Using dlg As New OpenFileDialog With {.Filter = "CSV files|*.csv|All Files|*.*", .CheckFileExists = False}
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtFile.Text = dlg.FileName
        End Using
    End Sub

    Private Sub btnExport_Click(sender As Object, e As EventArgs) Handles btnExport.Click
        Try
            If Not HasFile() Then Return
            Dim rows() As ImportUser = GridRows().Where(Function(u) u.IsSelect).ToArray()
            If rows.Length = 0 Then
                MsgBox("There are no users to export.")
                Return
            End If
            ' Photos stay out of the file; its Photo column can only name an image file.
            Array.ForEach(rows, Sub(u) u.Photo = Nothing)
            File.WriteAllText(txtFile.Text.Trim, New CSVImportExport().CsvFromDatatable(rows), System.Text.Encoding.UTF8)
            lblStatus.Text = String.Format("{0} user(s) exported.", rows.Length)
        Catch ex As Exception
            Func.AppendFile("UserExport", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnRead_Click(sender As Object, e As EventArgs) Handles btnRead.Click
        Try
            If Not HasFile() Then Return
            Dim dt As DataTable = New CSVImportExport().CsvToDataTable(txtFile.Text.Trim)
            If dt Is Nothing Then Return
            Dim rows As List(Of ImportUser) = ListDatatable.ToList(Of ImportUser)(dt)
            For i As Integer = 0 To rows.Count - 1
                rows(i).IsSelect = True
                If dt.Columns.Contains("Photo") AndAlso CStr(dt.Rows(i)("Photo")).Length > 0 Then
                    rows(i).Photo = File.ReadAllBytes(Path.Combine(Path.GetDirectoryName(Path.GetFullPath(txtFile.Text.Trim)), CStr(dt.Rows(i)("Photo"))))
                End If
            Next
            ShowRows(rows)
            lblStatus.Text = String.Format("{0} user(s) read.", rows.Count)
        Catch ex As Exception
            Func.AppendFile("UserImportRead", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub btnImport_Click(sender As Object, e As EventArgs) Handles btnImport.Click
        Dim added As Integer, skipped As Integer
        Try
            Cursor = Cursors.WaitCursor
            Dim rows As List(Of ImportUser) = GridRows()
            Dim logins As New HashSet(Of String)(gLS.GetUserList(COMPANY_ID).Select(Function(u) u.LoginName), StringComparer.OrdinalIgnoreCase)
            Dim groups As List(Of Group) = gLS.GetGroups(COMPANY_ID)
            ' UpdateUserPhoto writes each photo to this folder before resizing it.
            Directory.CreateDirectory(Path.Combine(PHOTO_PATH, "temp"))
            For Each iu As ImportUser In rows.Where(Function(r) r.IsSelect)
                If String.IsNullOrEmpty(iu.LoginName) OrElse logins.Contains(iu.LoginName) Then
                    skipped += 1
                    Continue For
                End If
                Dim u As New User With {.DisplayName = If(String.IsNullOrEmpty(iu.DisplayName), iu.LoginName, iu.DisplayName), .LoginName = iu.LoginName,
                                        .MobilePhone = iu.Phone, .Gender = If(String.IsNullOrEmpty(iu.Gender), "M", iu.Gender),
                                        .Role = If(iu.Role = "M", "M", "U"), .Active = True}
                If Not String.IsNullOrEmpty(iu.GroupName) Then u.GroupId = GetGroupID(groups, iu.GroupName)
                Dim newID As Long = gLS.AddUser(COMPANY_ID, u)
                ImportUser.UpdateUserPhoto(newID, iu.Photo)
                WebAPIClient.UpdateUser(CStr(newID))
                logins.Add(iu.LoginName)
                iu.IsSelect = False
                added += 1
            Next
            ShowRows(rows)
        Catch ex As Exception
            Func.AppendFile("UserImport", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
        lblStatus.Text = String.Format("{0} user(s) imported, {1} skipped (login name exists).", added, skipped)
    End Sub

    ''' <summary>
    ''' The ID of the department with this name, created as the department dialog creates one (no
    ''' restriction, all features on) when there is none yet.
    ''' </summary>
    Private Function GetGroupID(ByVal groups As List(Of Group), ByVal groupName As String) As Long
        Dim g As Group = groups.FirstOrDefault(Function(x) String.Equals(x.GroupName, groupName, StringComparison.OrdinalIgnoreCase))
        If g Is Nothing Then
            g = New Group With {.CompanyID = COMPANY_ID, .GroupName = groupName, .FilterType = String.Empty,
                                .RemoteDesktop = True, .VoiceChat = True, .VideoChat = True}
            g.GroupID = gLS.AddGroup(g)
            groups.Add(g)
        End If
        Return g.GroupID
    End Function

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
End Class
