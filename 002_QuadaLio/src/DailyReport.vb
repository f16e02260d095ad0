' Builds a work time report in a grid with one row per user and day, showing login, logout,
' working time and break time, from status-change records taken first from gLS and then from daily
' CSV files. Loading starts in LoadStatusHistory, which asks gLS for the chosen date range. When
' those records do not reach back to the start day, it hands the older days to
' LoadStatusHistoryFromFiles. That method reads one file per day, walking backward, and stops once
' more user-days are loaded than the grid can show. It keeps the next day in _lastEndDate so that
' scrolling, resizing or export can continue through ScrollLoadStatusHistoryFromFiles, and
' LoadStatusHistoryToGrid folds each batch into grid rows.
Imports System.IO
Imports OM.OMLSDB.DTO
Imports System.Text
Imports System.Globalization
Imports OM.FileReader

Public Class DailyReport

    ''' <summary>
    ''' Item texts of the date combo; the same constants are the Case labels in GetDateRange, so the
    ''' displayed text and the range it selects stay tied together.
    ''' </summary>
    Private NotInheritable Class DaysTextType
        Public Const TODAY As String = "Today"
        Public Const YESTERDAY As String = "Yesterday"
        Public Const LAST_7_DAYS As String = "Last 7 Days"
        Public Const LAST_30_DAYS As String = "Last 30 Days"
        Public Const THIS_MONTH As String = "This Month"
        Public Const LAST_MONTH As String = "Last Month"
        Public Const CUSTOM_RANGE As String = "Custom Range"
    End Class

    ''' <summary>
    ''' Grid column order; the values equal the cell indexes 0 to 5 written in
    ''' LoadStatusHistoryToGrid and set the layout of the totals row in the export.
    ''' </summary>
    Friend Enum GridEnum As Integer
        [Date] = 0
        UserName
        LoginTime
        LogoutTime
        WorkingDuration
        BreakDuration
    End Enum

    ''' <summary>
    ''' Field positions of a line in a daily status file, matching the indexes ReadStatusHistory
    ''' reads.
    ''' </summary>
    Friend Enum CsvStatusHistoryEnum As Integer
        UserID = 0
        StatusHistoryDate
        DisplayName
        Status
        Network
        Device
        IsMobile
    End Enum

    ''' <summary>
    ''' Holds the records of the current load batch only; scroll batches clear it before adding
    ''' older days, while the grid keeps the rows already written.
    ''' </summary>
    Private _statusHistories As List(Of UserStatus)
    ''' <summary>
    ''' The requested range is kept so that later batches reuse the same start day.
    ''' </summary>
    Private _startDate As DateTime
    Private _endDate As DateTime
    ''' <summary>
    ''' Newest day still to read from files; LoadStatusHistoryFromFiles moves it one day back after
    ''' each day it handles.
    ''' </summary>
    Private _lastEndDate As DateTime

    ''' <summary>
    ''' True once nothing older remains to load, which stops scroll, resize and export from reading
    ''' more.
    ''' </summary>
    Private _isDone As Boolean
    ''' <summary>
    ''' Set during export so the file walk ignores the visible-row limit and reads every remaining
    ''' day.
    ''' </summary>
    Private _isExport As Boolean
    Private _isWhiteBg As Boolean 'grid striped current color

    ''' <summary>
    ''' Order matters: LoadDates must set the range and LoadDepartments must fill the department
    ''' list before LoadUsers runs, because LoadUsers filters by department and then loads the
    ''' history for the selected range.
    ''' </summary>
    Private Sub StatusHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            pnlDateRange.Visible = False

            LoadDates()
            LoadDepartments()
            LoadUsers()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadDepartments()
        Try
            Dim groups As List(Of Group) = gLS.GetGroupList(COMPANY_ID).ToList

            Dim u As User = gLS.GetUser(ADMIN_USER_ID)
            ' A missing flag is treated as access to every department.
            If Not u.IsManagerForAll.HasValue Then 'just in a case for an older account
                u.IsManagerForAll = True
            End If

            ' Restricted managers see only the semicolon-separated department IDs in
            ' CustomDepartments or, when that is empty, the departments carrying their own group
            ' name.
            If Not u.IsManagerForAll Then
                If Not String.IsNullOrEmpty(u.CustomDepartments) Then
                    Dim arrIDs() As String = Split(u.CustomDepartments, ";")
                    groups = groups.Where(Function(user) arrIDs.Contains(user.GroupID)).ToList
                Else
                    groups = groups.Where(Function(user) user.GroupName = u.GroupName).ToList
                End If
            End If
            ' GroupID 0 is the all-departments entry that LoadUsers tests for.
            groups.Insert(0, New Group With {.GroupID = 0, .GroupName = "-- All Departments --"})

            cboDepartment.DisplayMember = "GroupName"
            cboDepartment.ValueMember = "GroupId"
            cboDepartment.DataSource = groups
            cboDepartment.SelectedIndex = 0
            ' Tag is set after binding, so the SelectedValueChanged events raised during binding
            ' do not call LoadUsers.
            cboDepartment.Tag = "1" 'completed process
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadUsers()
        Try
            ' Clearing Tag keeps cboUser_SelectedValueChanged from reloading while the list is
            ' rebound; one reload is made explicitly at the end.
            cboUser.Tag = "" 'initialization process

            Dim users As List(Of User) = gLS.GetUserList(COMPANY_ID).OrderBy(Function(u) u.DisplayName).ToList
            ' With a department chosen, only its users are listed; with the all entry, users are
            ' limited to the group IDs in the department list, and that list includes the 0 entry.
            If cboDepartment.SelectedValue > 0 Then
                users = users.Where(Function(u) u.GroupId = cboDepartment.SelectedValue).ToList
            Else 'This user/manager has access to all departments
                Dim vGroupIDs = CType(cboDepartment.DataSource, List(Of Group)).Select(Function(g) g.GroupID).ToArray
                users = users.Where(Function(u) vGroupIDs.Contains(u.GroupId)).ToList
            End If
            ' UserID 0 stands for all users, and GetUserIDs expands it.
            users.Insert(0, New User With {.UserID = 0, .DisplayName = "-- All Users --"})
            cboUser.DataSource = Nothing
            cboUser.Items.Clear()
            cboUser.DisplayMember = "DisplayName"
            cboUser.ValueMember = "UserID"
            cboUser.DataSource = users

            cboUser.SelectedIndex = 0
            cboUser.Tag = "1" 'completed process

            LoadStatusHistory()

        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadUsers", ex)
        End Try
    End Sub

    Private Sub LoadDates()
        Try
            Dim dayItems As New List(Of String)
            dayItems.AddRange({DaysTextType.TODAY, DaysTextType.YESTERDAY, DaysTextType.LAST_7_DAYS})
            ' When IS_MAX_USERS is set the longer ranges are not offered, and
            ' dtpCustomDate1_ValueChanged also caps the custom range.
            If Not IS_MAX_USERS Then 'to limit the performance
                dayItems.AddRange({DaysTextType.LAST_30_DAYS, DaysTextType.THIS_MONTH, DaysTextType.LAST_MONTH})
            End If
            dayItems.Add(DaysTextType.CUSTOM_RANGE)

            cboDate.Items.Clear()

            For Each item As String In dayItems
                cboDate.Items.Add(item)
            Next

            cboDate.SelectedIndex = 0

            gLS.AddUserStatusFromFile() 'copy user status at the begging of the date

            ' Tag is set only after SelectedIndex, so the initial selection does not trigger a
            ' load before any users are listed.
            cboDate.Tag = "1" 'completed process

        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadUsers", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Starts a fresh report: it resets the load state and the grid, fetches the gLS records for
    ''' the range, and decides whether older days must come from files.
    ''' </summary>
    Private Sub LoadStatusHistory()
        Try
            Dim stateFilesDir As String = Path.Combine(Environment.CurrentDirectory, "StatusHistory")
            Dim sDate, eDate As DateTime
            GetDateRange(sDate, eDate)
            _startDate = sDate
            _endDate = eDate

            lblLoading.Visible = True
            lblLoading.BringToFront()
            lblExport.Visible = False
            _isDone = False
            _isExport = False

            Me.Cursor = Cursors.WaitCursor

            dgvDailyReport.Rows.Clear()
            lblNoRecords.Visible = False
            _isWhiteBg = True
            ' DoEvents lets the cleared grid and the loading label paint before the blocking
            ' fetch.
            Application.DoEvents()

            If _statusHistories IsNot Nothing Then
                _statusHistories.Clear()
            End If

            Dim userIDs As Long() = GetUserIDs()

            _statusHistories = gLS.GetUserStatusHistory(userIDs, "", sDate, eDate)

            _statusHistories = ConvertStatusDateOnly(_statusHistories)

            ' If the gLS records already reach the start day, the load is complete; otherwise the
            ' file walk must end on the day before the earliest gLS record. For a range of day 1
            ' to day 10 whose earliest record is on day 6, files are read for days 5 down to 1.
            ' With no gLS records, the whole range comes from files.
            If _statusHistories.Count > 0 Then
                Dim earliestItem As DateTime = _statusHistories.Min(Function(s) s.StatusDate).Value
                earliestItem = earliestItem.Date
                If earliestItem <= sDate Then
                    _isDone = True
                End If
                If Not _isDone Then
                    If sDate < earliestItem AndAlso eDate >= earliestItem Then
                        eDate = earliestItem.AddDays(-1)
                    End If
                End If
            End If

            ' Stored even when files are not read now, so a later scroll resumes from this day.
            _lastEndDate = eDate

            ' When the gLS records alone overflow the visible rows, they are shown first and the
            ' files wait for scrolling.
            If Not _isDone AndAlso Not IsReachedScrollLimit() Then
                LoadStatusHistoryFromFiles(userIDs, sDate, eDate)
            Else
                LoadStatusHistoryToGrid()
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadStatusHistory", ex)
        Finally
            lblLoading.Visible = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the single selected user, or every real user in the current user list, which is
    ''' already limited by department; returns Nothing after an error.
    ''' </summary>
    Private Function GetUserIDs() As Long()
        Try
            Return If(cboUser.SelectedValue > 0, {cboUser.SelectedValue}, CType(cboUser.DataSource, List(Of User)).Where(Function(u) u.UserID > 0).Select(Function(u) u.UserID).ToArray)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Assumes rows of about 22 pixels: a 300-pixel grid gives Ceiling(13.6) = 14 rows, so 15
    ''' distinct date-and-user pairs in the batch count as full.
    ''' </summary>
    Private Function IsReachedScrollLimit() As Boolean
        Try
            Dim rowCount As Integer = System.Math.Ceiling(dgvDailyReport.Height / 22)
            Dim totalUsers As Integer = _statusHistories.Select(Function(s) s.StatusDateOnly & "_" & s.UserID).Distinct.Count
            Return totalUsers > rowCount

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Keeps only records whose IsMobile is set and False, so records without the flag are dropped.
    ''' It also stamps StatusDateOnly on the same objects so they can be grouped per day.
    ''' </summary>
    Private Function ConvertStatusDateOnly(statusHistories As List(Of UserStatus)) As List(Of UserStatus)
        Try
            Return statusHistories.Where(Function(s) If(s.IsMobile.HasValue, Not s.IsMobile, False)).Select(Function(s)
                                                                                                           s.StatusDateOnly = s.StatusDate.Value.Date 'convert StatusDate(with time to StatusDate only for grouping data easy)
                                                                                                           Return s
                                                                                                       End Function).ToList
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Loads the next batch of older days starting from _lastEndDate; the previous batch is cleared
    ''' because its rows are already in the grid.
    ''' </summary>
    Private Sub ScrollLoadStatusHistoryFromFiles()
        Try
            If _isDone Then Exit Sub
            _statusHistories.Clear()

            Me.lblLoading.Visible = True
            lblLoading.BringToFront()

            Me.Cursor = Cursors.WaitCursor
            Application.DoEvents()

            ' Flips the stripe shade so the new batch starts on the other colour.
            _isWhiteBg = Not _isWhiteBg


            LoadStatusHistoryFromFiles(GetUserIDs(), _startDate, _lastEndDate)

        Catch ex As Exception
            AppendFile(ex)
        Finally
            Me.lblLoading.Visible = False
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Reads daily files from eDate back to sDate, newest day first, and adds the matching records
    ''' to _statusHistories.
    ''' </summary>
    Private Sub LoadStatusHistoryFromFiles(userIDs As Long(), sDate As DateTime, eDate As DateTime)
        Try
            If _statusHistories Is Nothing Then
                _statusHistories = New List(Of UserStatus)
            End If

            Dim stateFilesDir As String = Path.Combine(Environment.CurrentDirectory, "StatusHistory")
            Dim tDate As DateTime = eDate	  'temp date
            ' With a specific user chosen, lines for other users are dropped before the join.
            Dim userID As Long = cboUser.SelectedValue
            Dim stateFilePath As String
            Dim vStates As List(Of UserStatus)
            Dim users As User() = gLS.GetUserList(COMPANY_ID)

            While (sDate <= tDate)
                ' Files are named by day in yyyyMMdd form using invariant culture; a day without a
                ' file is skipped.
                stateFilePath = Path.Combine(stateFilesDir, String.Format("{0}.csv", tDate.ToString("yyyyMMdd", CultureInfo.InvariantCulture)))
                If File.Exists(stateFilePath) Then
                    vStates = ReadStatusHistory(stateFilePath)

                    If userID > 0 Then
                        vStates = vStates.Where(Function(s) s.UserID = userID).ToList
                    End If

                    If vStates.Count > 0 Then
                        ' The join with the company users keeps only IDs in userIDs and replaces
                        ' the name from the file with the current display name.
                        vStates = (From s In vStates Join u In users On s.UserID Equals u.UserID
                                   Where userIDs.Contains(u.UserID)
                                   Select New UserStatus With {.UserID = s.UserID, .StatusDate = s.StatusDate, .DisplayName = u.DisplayName, .Status = s.Status, .NetworkID = s.NetworkID, .NetworkName = s.NetworkName, .UserStatusId = s.UserStatusId, .DeviceID = s.DeviceID, .IsMobile = s.IsMobile}).ToList
                        vStates = ConvertStatusDateOnly(vStates)
                        _statusHistories.AddRange(vStates)
                    End If
                End If
                tDate = tDate.AddDays(-1)

                ' Points at the next unread day, so a stop below resumes without re-reading this
                ' one.
                _lastEndDate = tDate

                ' Stops early once the visible rows are filled and leaves _isDone False for later
                ' batches; export skips this check.
                If Not _isExport AndAlso IsReachedScrollLimit() Then
                    LoadStatusHistoryToGrid()
                    Exit Sub
                End If
            End While
            ' The walk reached the start day, so no further loads are needed.
            _isDone = True
            LoadStatusHistoryToGrid()

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadTabPages()
        Try
            pnlStatus.Controls.Add(dgvDailyReport)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Folds the sorted batch into one grid row per user and day. Records are walked newest first,
    ''' and each record's status is charged with the minutes until the next later record of that
    ''' day.
    ''' </summary>
    Private Sub LoadStatusHistoryToGrid()
        Try
            ' The sort puts each user's day together, with the newest day first and names
            ' ascending. Within a user-day the latest status comes first, and UserStatusId breaks
            ' ties.
            _statusHistories = _statusHistories.OrderByDescending(Function(s) s.StatusDateOnly).ThenBy(Function(s) s.DisplayName).ThenByDescending(Function(s) s.StatusDate).ThenByDescending(Function(s) s.UserStatusId).ToList

            Dim i As Integer
            Dim curStatus As UserStatus
            Dim iTotal As Integer

            dgvDailyReport.SuspendLayout()

            If _statusHistories IsNot Nothing AndAlso _statusHistories.Count > 0 Then
                Dim chatText As String = String.Empty
                iTotal = _statusHistories.Count
                Dim sCurUser As String = "", sDate As DateTime, prevDate As Date
                Dim aDateTime As DateTime
                Dim prevDateTime As DateTime
                Dim dLoginTime As DateTime = #1/1/1900#, dLogoutTime As DateTime = #1/1/1900#
                Dim workingDurMin As Long = 0 'total in minutes
                Dim breakDurMin As Long = 0 'total in minutes
                For i = 0 To iTotal - 1
                    curStatus = _statusHistories(i)

                    ' Seconds are dropped so that durations come out in whole minutes.
                    aDateTime = ConvertToWithoutSeconds(curStatus.StatusDate)  'follopwing daily report

                    sDate = aDateTime.Date

                    If i > 0 Then
                        prevDateTime = ConvertToWithoutSeconds(_statusHistories(i - 1).StatusDate)
                    End If

                    ' prevDate is still at its default on the first record, so no row is written
                    ' until a group has been read.
                    If prevDate.Year > 1900 Then

                        ' A change of day or user ends the previous group, which is written as a
                        ' row before its totals are reset. Clearing sCurUser makes the current
                        ' record start the new group.
                        If prevDate <> sDate OrElse sCurUser <> curStatus.DisplayName Then
                            chatText = String.Empty
                            If prevDate <> sDate Then
                                chatText = sDate
                            End If

                            Dim r As Integer = dgvDailyReport.Rows.Add()

                            If Not _isWhiteBg Then
                                dgvDailyReport.Rows(r).DefaultCellStyle.BackColor = Color.WhiteSmoke
                            End If

                            dgvDailyReport.Rows(r).Cells(0).Value = prevDate.ToShortDateString
                            dgvDailyReport.Rows(r).Cells(1).Value = sCurUser

                            If dLoginTime.Hour > 0 OrElse dLoginTime.Minute > 0 Then
                                dgvDailyReport.Rows(r).Cells(2).Value = ToHourMinuteString(dLoginTime)
                            End If
                            If dLogoutTime.Hour > 0 OrElse dLogoutTime.Minute > 0 Then
                                dgvDailyReport.Rows(r).Cells(3).Value = ToHourMinuteString(dLogoutTime)
                            End If
                            If workingDurMin > 0 Then
                                dgvDailyReport.Rows(r).Cells(4).Value = ToMinuteString(workingDurMin)
                            End If
                            If breakDurMin > 0 Then
                                dgvDailyReport.Rows(r).Cells(5).Value = ToMinuteString(breakDurMin)
                            End If


                            sCurUser = String.Empty
                            dLoginTime = #1/1/1900#
                            dLogoutTime = #1/1/1900#
                            workingDurMin = 0
                            breakDurMin = 0

                            ' Stripes change per day, so all users of one day share a shade.
                            If prevDate <> sDate Then
                                _isWhiteBg = Not _isWhiteBg
                            End If
                        End If
                    End If

                    ' Within a group, diff is the minutes from this record to the next later one.
                    ' A day of Offline 18:00, Online 13:00, BRB 12:00 and Online 09:00 gives
                    ' working time of 300 + 180 = 480 and a break of 60. The login ends at 09:00
                    ' because each earlier Online overwrites it.
                    If Not String.IsNullOrEmpty(sCurUser) AndAlso sDate = prevDateTime.Date Then
                        Dim diff As Long = DateDiff(DateInterval.Minute, aDateTime, prevDateTime)

                        If curStatus.Status = "Online" OrElse curStatus.Status = "Busy" OrElse curStatus.Status = "Meeting" Then
                            workingDurMin += diff
                            If curStatus.Status = "Online" Then
                                dLoginTime = aDateTime
                            End If
                        Else
                            breakDurMin += diff
                        End If

                    Else
                        ' The newest record of a group sets the logout time unless it is Online;
                        ' in that case it becomes the login time and the logout stays blank.
                        If curStatus.Status = "Online" Then
                            dLoginTime = aDateTime
                        Else
                            dLogoutTime = aDateTime
                        End If
                    End If

                    prevDate = sDate
                    sCurUser = curStatus.DisplayName
                Next

                ' Writes the last group, which no later change of day or user closes.
                If Not String.IsNullOrEmpty(sCurUser) Then
                    Dim r As Integer = dgvDailyReport.Rows.Add()
                    If Not _isWhiteBg Then
                        dgvDailyReport.Rows(r).DefaultCellStyle.BackColor = Color.WhiteSmoke
                    End If

                    dgvDailyReport.Rows(r).Cells(0).Value = prevDate.ToShortDateString
                    dgvDailyReport.Rows(r).Cells(1).Value = sCurUser

                    ' A time still at the 1900 sentinel is left blank, and so is any time at
                    ' exactly 00:00.
                    If dLoginTime.Hour > 0 OrElse dLoginTime.Minute > 0 Then
                        dgvDailyReport.Rows(r).Cells(2).Value = ToHourMinuteString(dLoginTime)
                    End If

                    If dLogoutTime.Hour > 0 OrElse dLogoutTime.Minute > 0 Then
                        dgvDailyReport.Rows(r).Cells(3).Value = ToHourMinuteString(dLogoutTime)
                    End If

                    If workingDurMin > 0 Then
                        dgvDailyReport.Rows(r).Cells(4).Value = ToMinuteString(workingDurMin)
                    End If

                    If breakDurMin > 0 Then
                        dgvDailyReport.Rows(r).Cells(5).Value = ToMinuteString(breakDurMin)
                    End If
                End If

                If dgvDailyReport.Rows.Count > 0 Then
                    lblExport.Visible = True
                End If
            ElseIf dgvDailyReport.Rows.Count = 0 Then
                lblNoRecords.Visible = True
                lblNoRecords.BringToFront()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try

        ' Placed outside the Try so that layout always resumes, even after an error.
        dgvDailyReport.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Uses 12-hour format with an AM/PM designator, such as 01:05 PM.
    ''' </summary>
    Private Function ToHourMinuteString(dt As DateTime) As String
        Try
            Return dt.ToString("hh:mm tt")
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' For example, 485 minutes gives 8 hours and 5 minutes, shown as 08:05.
    ''' </summary>
    Private Function ToMinuteString(totMinutes As Long) As String
        Try
            Dim sHours As Short = totMinutes \ 60 'round to down e.g. 90/60 = 1
            Dim sMinutes As Short = totMinutes Mod 60 'get remainder minute e.g. 32/60, 32
            Return $"{sHours.ToString("00")}:{sMinutes.ToString("00")}"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        LoadStatusHistory()
    End Sub

    ''' <summary>
    ''' Exports the grid to CSV as a header row, then a totals row, then every grid row, with each
    ''' field in double quotes.
    ''' </summary>
    Private Sub lblExport_Click(sender As Object, e As EventArgs) Handles lblExport.Click
        Try
            lblExport.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' An unfinished load is completed first; with _isExport set, the file walk reads all
            ' remaining days in one pass.
            If Not _isDone Then
                _isExport = True
                ScrollLoadStatusHistoryFromFiles()
            End If

            Dim csv As StringBuilder = New StringBuilder()
            Dim headers = dgvDailyReport.Columns().Cast(Of DataGridViewColumn)()
            csv.AppendLine(String.Join(",", headers.Select(Function(column) """" & column.HeaderText & """").ToArray()))

            Dim workingDurTotal As TimeSpan
            Dim breakDurTotal As TimeSpan
            ' Sums the hh:mm strings of columns 4 and 5; TimeSpan.Parse reads 08:00 as eight
            ' hours.
            For Each row As DataGridViewRow In dgvDailyReport.Rows
                If Not String.IsNullOrEmpty(row.Cells(4).Value) Then
                    workingDurTotal = workingDurTotal.Add(TimeSpan.Parse(row.Cells(4).Value))
                End If

                If Not String.IsNullOrEmpty(row.Cells(5).Value) Then
                    breakDurTotal = breakDurTotal.Add(TimeSpan.Parse(row.Cells(5).Value))
                End If
            Next
            Dim sbTotal As New StringBuilder
            ' The totals row follows GridEnum order, with empty quoted fields except in the two
            ' duration columns; BreakDuration is last, so it has no trailing comma.
            For Each grid In [Enum].GetValues(GetType(GridEnum))
                If grid = GridEnum.WorkingDuration Then
                    sbTotal.AppendFormat("""{0}"",", ConvertToTotalHoursMinutes(workingDurTotal))
                ElseIf grid = GridEnum.BreakDuration Then
                    sbTotal.AppendFormat("""{0}""", ConvertToTotalHoursMinutes(breakDurTotal))
                Else
                    sbTotal.Append(""""",")
                End If
            Next
            csv.AppendLine(sbTotal.ToString)

            For Each row As DataGridViewRow In dgvDailyReport.Rows()
                Dim cells = row.Cells().Cast(Of DataGridViewCell)()
                csv.AppendLine(String.Join(",", cells.Select(Function(cell) """" + cell.Value + """").ToArray()))
            Next
            Dim sve As New SaveFileDialog
            sve.Filter = "CSV files (*.csv)|*.csv"
            ' The file name carries the range as ddMMMyyyy start and end dates joined by a hyphen,
            ' or a single date when they match.
            sve.FileName = $"WorkTimeReport_{GetDateRangeFileName()}.csv"
            If sve.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' Passing False overwrites an existing file.
                Using w As StreamWriter = New StreamWriter(sve.FileName, False)
                    w.WriteLine(csv.ToString)
                End Using
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("lblExport_Click", ex)
        Finally
            lblExport.Enabled = True
            Me.Cursor = Cursors.Default
            ' Reset here so that a later scroll load again stops at the visible-row limit.
            _isExport = False
        End Try
    End Sub

    ''' <summary>
    ''' Days are folded into hours so that totals over a day stay readable: 1 day, 3 hours and 5
    ''' minutes gives 27:05.
    ''' </summary>
    Private Function ConvertToTotalHoursMinutes(tSpan As TimeSpan) As String
        Try
            Return $"{tSpan.Days * 24 + tSpan.Hours}:{tSpan.Minutes.ToString("00")}"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Parses one daily file into UserStatus records and numbers them by position.
    ''' </summary>
    Private Function ReadStatusHistory(sPath As String) As List(Of UserStatus)
        Try
            '1,20220217215300,Jane Doe,Online
            '1,20220217215500,Jane Doe,BRB
            '1,20220217215900,Jane Doe,Online
            Dim i As Long = 0
            Dim lines As String()
            Dim state As UserStatus

            If Not File.Exists(sPath) Then
                Return Nothing
            End If

            Dim sr As ReverseLineReader = New ReverseLineReader(sPath)

            Dim vHistories As New List(Of UserStatus)
            Dim fieldCount As Short
            ' Loaded once per file for the network-name lookup below.
            Dim networks As IPRange() = gLS.GetIPRangeList(COMPANY_ID)

            For Each line In sr
                If Not String.IsNullOrEmpty(line) Then
                    lines = line.Split(",")
                    fieldCount = lines.Length
                    ' A line that fails to parse is skipped, e.g. one with fewer than four fields.
                    Try
                        i += 1
                        state = New UserStatus
                        state.UserID = CsvLog.ReadReplaceData(lines(0))
                        state.StatusDate = ConvertDateString(CsvLog.ReadReplaceData(lines(1)))
                        state.DisplayName = CsvLog.ReadReplaceData(lines(2))
                        state.Status = CsvLog.ReadReplaceData(lines(3))
                        ' Field 4 is the network name, matched by name to a configured IP range.
                        ' Field 5 is the device, and the last field the mobile flag.
                        If fieldCount > 4 Then
                            state.NetworkName = CsvLog.ReadReplaceData(lines(4))
                            Dim network As IPRange = networks.FirstOrDefault(Function(n) n.Name = state.NetworkName)
                            If network IsNot Nothing Then
                                state.NetworkID = network.NetworkID
                            End If

                            If fieldCount > 5 Then
                                state.DeviceID = CsvLog.ReadReplaceData(lines(5))
                                ' The mobile flag comes from the last field, which with exactly
                                ' six fields is the device field too. Lines without it keep
                                ' IsMobile unset and are later dropped by ConvertStatusDateOnly.
                                state.IsMobile = OM.OMCommon.Func.CBitToBoolean(CsvLog.ReadReplaceData(lines(fieldCount - 1)))
                            End If
                        End If

                        vHistories.Add(state)
                    Catch ex As Exception
                    End Try
                End If
            Next

            ' The list is reversed from the reader's order, and UserStatusId becomes each record's
            ' position after reversal; it is the last tiebreaker in LoadStatusHistoryToGrid's
            ' sort. A single record keeps its default Id.
            If vHistories.Count > 1 Then
                vHistories.Reverse()
                vHistories = vHistories.Select(Function(s, index)
                                                   s.UserStatusId = index
                                                   Return s
                                               End Function).ToList()
            End If

            Return vHistories

        Catch ex As Exception
            OM.OMCommon.Func.AppendFile("*** Error in SReadLog2", ex)
        End Try
        ' Reached only after an error.
        Return Nothing
    End Function

    ''' <summary>
    ''' Fills the inclusive start and end days for the selected option; an unmatched item leaves
    ''' both at their defaults.
    ''' </summary>
    Private Sub GetDateRange(ByRef sDate As DateTime, ByRef eDate As DateTime)
        Try
            Dim dtNow As DateTime = Now.Date

            Select Case cboDate.SelectedItem.ToString

                Case DaysTextType.TODAY
                    sDate = dtNow
                    eDate = dtNow
                Case DaysTextType.YESTERDAY
                    sDate = dtNow.AddDays(-1)
                    eDate = sDate
                ' Spans eight calendar days: today and the seven before it.
                Case DaysTextType.LAST_7_DAYS
                    sDate = dtNow.AddDays(-7)
                    eDate = dtNow
                Case DaysTextType.LAST_30_DAYS
                    sDate = dtNow.AddDays(-30)
                    eDate = dtNow
                Case DaysTextType.THIS_MONTH
                    sDate = New DateTime(dtNow.Year, dtNow.Month, 1)
                    eDate = dtNow
                ' Runs from the first day of last month to the day before this month's first, so
                ' in March it covers all of February, whether it has 28 or 29 days.
                Case DaysTextType.LAST_MONTH
                    sDate = New DateTime(dtNow.Year, dtNow.Month, 1).AddMonths(-1)
                    eDate = sDate.AddMonths(1).AddDays(-1)
                ' Taken as picked; a start after the end makes the file walk read nothing.
                Case DaysTextType.CUSTOM_RANGE
                    sDate = dtpCustomDate1.Value.Date
                    eDate = dtpCustomDate2.Value.Date
            End Select

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the date part of the export file name with ddMMMyyyy, whose month abbreviation
    ''' follows the current culture.
    ''' </summary>
    Private Function GetDateRangeFileName() As String
        Try
            Dim sDate, eDate As DateTime
            GetDateRange(sDate, eDate)

            If sDate = eDate Then
                Return sDate.ToString("ddMMMyyyy")
            End If

            Return $"{sDate.ToString("ddMMMyyyy")}-{eDate.ToString("ddMMMyyyy")}"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Custom Range only reveals the pickers, and loading waits for btnGo; any other choice reloads
    ''' at once.
    ''' </summary>
    Private Sub cboDate_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDate.SelectedValueChanged
        Try
            If cboDate.Tag <> "1" Then Exit Sub

            Dim selectedDay As String = cboDate.SelectedItem.ToString
            If selectedDay = DaysTextType.CUSTOM_RANGE Then
                pnlDateRange.Visible = True
            Else
                If pnlDateRange.Visible Then
                    pnlDateRange.Visible = False
                End If
                LoadStatusHistory()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboDepartment_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDepartment.SelectedValueChanged
        Try
            If cboDepartment.Tag <> "1" Then Exit Sub

            LoadUsers()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboUser_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUser.SelectedValueChanged
        Try
            If cboUser.Tag <> "1" Then Exit Sub

            LoadStatusHistory()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' With IS_MAX_USERS set, a span over 7 days moves the other picker so the days are 6 apart,
    ''' counted from the picker just changed. If the start is the 1st and the end is moved to the
    ''' 20th, the start resets to the 14th. The nested ValueChanged then sees 6 and changes nothing.
    ''' </summary>
    Private Sub dtpCustomDate1_ValueChanged(sender As Object, e As EventArgs) Handles dtpCustomDate1.ValueChanged, dtpCustomDate2.ValueChanged

        Try
            If Not IS_MAX_USERS Then Exit Sub 'to limit the performance

            Dim cDate1 As DateTime = dtpCustomDate1.Value.Date
            Dim cDate2 As DateTime = dtpCustomDate2.Value.Date
            Dim diffDays As Long = DateDiff(DateInterval.Day, cDate1, cDate2)
            If diffDays > 7 Then 'Reset to be maximum 7 days to limit the performance
                If DirectCast(sender, DateTimePicker).Name = dtpCustomDate1.Name Then
                    dtpCustomDate2.Value = cDate1.AddDays(6)
                Else
                    dtpCustomDate1.Value = cDate2.AddDays(-6)
                End If
            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the next batch when the last existing row comes into view.
    ''' </summary>
    Private Sub dgvDailyReport_Scroll(sender As Object, e As ScrollEventArgs) Handles dgvDailyReport.Scroll
        Try
            If _isDone Then Exit Sub
            Dim visibleRowCount As Integer = dgvDailyReport.DisplayedRowCount(True)
            If (dgvDailyReport.FirstDisplayedScrollingRowIndex + visibleRowCount) >= dgvDailyReport.RowCount Then
                ScrollLoadStatusHistoryFromFiles()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' A taller grid can show more rows than the current batch filled, so resizing loads more; the
    ''' Tag check skips resizes during initial setup.
    ''' </summary>
    Private Sub DailyReport_SizeChanged(sender As Object, e As EventArgs) Handles Me.SizeChanged
        Try
            If _isDone OrElse cboUser.Tag <> "1" Then Exit Sub
            ScrollLoadStatusHistoryFromFiles()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Releases the rows and records when the form closes.
    ''' </summary>
    Private Sub DailyReport_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Try
            dgvDailyReport.Rows.Clear()
            _statusHistories = Nothing
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
End Class
