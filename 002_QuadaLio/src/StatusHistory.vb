' Shows a filtered, paged history of user status changes and exports it to CSV. On load the filter
' combos are filled in a fixed order, and then LoadStatusHistory builds _statusHistories. It takes
' stored records from gLS and adds records from daily CSV log files for the days before the
' earliest stored record. The list is sorted, split into one tab per network when the IPRange
' option is on, and shown in the grid 100 rows at a time as the user scrolls. Each combo's Tag
' must be "1" before its change handler reloads anything, which keeps the handlers quiet while the
' combos are being filled.
Imports OM
Imports OM.FileReader
Imports OM.OMCommon
Imports OM.OMLSDB
Imports System.Globalization
Imports System.IO
Imports System.Text

Public Class StatusHistory

    ''' <summary>
    ''' These strings are both the items shown in cboDate and the keys GetDateRange matches on, so
    ''' changing one changes both the display and the matching.
    ''' </summary>
    Private Class DaysTextType
        Public Const TODAY As String = "Today"
        Public Const YESTERDAY As String = "Yesterday"
        Public Const LAST_7_DAYS As String = "Last 7 Days"
        Public Const LAST_30_DAYS As String = "Last 30 Days"
        Public Const THIS_MONTH As String = "This Month"
        Public Const LAST_MONTH As String = "Last Month"
        Public Const CUSTOM_RANGE As String = "Custom Range"
    End Class

#Region "Variables"
    ''' <summary>
    ''' Holds the full result of the last load, merged from stored and file records and sorted. The
    ''' grid shows only the part loaded so far, and the IP-range export uses all of it.
    ''' </summary>
    Private _statusHistories As List(Of DTO.UserStatus)
    ''' <summary>
    ''' Used to name the network tabs and to resolve network names on export. It stays Nothing if
    ''' LoadIPRanges failed.
    ''' </summary>
    Private _ipRanges() As DTO.IPRange
    ''' <summary>
    ''' Number of rows each call to LoadStatusHistoryToGrid appends.
    ''' </summary>
    Private _scrollLimit As Int16 = 100
    ''' <summary>
    ''' Network whose rows the grid currently shows. The scroll handler reuses it to append the next
    ''' page.
    ''' </summary>
    Private _networkID As Integer
#End Region


#Region "Form Event"
    ''' <summary>
    ''' The order matters: departments must exist before LoadUsers filters by them, and
    ''' LoadStatusHistory runs last because it reads every combo.
    ''' </summary>
    Private Sub StatusHistory_Load(sender As Object, e As EventArgs) Handles Me.Load
        Try
            LoadStatus()
            LoadDepartments()
            LoadUsers()
            LoadIPRanges()
            LoadDates()
            LoadStatusHistory()
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Sub
#End Region

#Region "Departments/Users/Status/Date"
    ''' <summary>
    ''' Builds the departments the admin user may see. If IsManagerForAll is unset it is treated as
    ''' true, which keeps all groups. Otherwise the list is limited to the IDs in CustomDepartments,
    ''' or to groups with the admin's own group name when that field is empty.
    ''' </summary>
    Private Sub LoadDepartments()
        Try
            Dim list = gLS.GetGroupList(COMPANY_ID).ToList()
            Dim u = gLS.GetUser(ADMIN_USER_ID)
            If Not u.IsManagerForAll.HasValue Then u.IsManagerForAll = True
            If Not u.IsManagerForAll Then
                If Not String.IsNullOrEmpty(u.CustomDepartments) Then
                    ' For example, "3;7" splits into two entries, and only groups 3 and 7 are
                    ' kept.
                    Dim customs() = Split(u.CustomDepartments, ";")
                    list = list.Where(Function(user) customs.Contains(user.GroupID)).ToList()
                Else
                    list = list.Where(Function(user) user.GroupName = u.GroupName).ToList()
                End If
            End If

            ' The placeholder value 0 is what LoadUsers reads as "all departments".
            list.Insert(0, New DTO.Group() With {.GroupID = 0, .GroupName = "-- All Departments --"})
            ' DataSource is cleared before the display and value members are changed, and it is
            ' rebound afterwards.
            cboDepartment.DataSource = Nothing
            cboDepartment.DisplayMember = "GroupName"
            cboDepartment.ValueMember = "GroupId"
            cboDepartment.DataSource = list

            ' Index 1 selects the first real department instead of the placeholder. If no
            ' department passes the filter, this index does not exist: the exception is logged and
            ' Tag stays unset, so later department changes are ignored.
            cboDepartment.SelectedIndex = 1
            ' Tag is set last, so the change events raised while binding and selecting do not
            ' trigger a reload.
            cboDepartment.Tag = "1"
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Tag is cleared first, so rebinding during a department change does not start a second
    ''' history load. With a real department selected, only its users are kept. With the
    ''' placeholder, users of any group in the department combo are kept, which is the set of
    ''' departments the admin may see.
    ''' </summary>
    Private Sub LoadUsers()
        Try
            cboUser.Tag = ""
            Dim list() = gLS.GetUserList(COMPANY_ID)
            Dim list2 = list.OrderBy(Function(u) u.DisplayName).ToList()
            If cboDepartment.SelectedValue > 0 Then
                list2 = list2.Where(Function(user) user.GroupId = cboDepartment.SelectedValue).ToList()
            Else
                Dim groupIDArray() As Long = CType(cboDepartment.DataSource, List(Of DTO.Group)).Select(Function(g) g.GroupID).ToArray()
                list2 = list2.Where(Function(user) groupIDArray.Contains(user.GroupId.Value)).ToList()
            End If
            ' UserID 0 is the "all users" marker that GetUserIDs and LoadStatusHistoryFromFiles
            ' check with "> 0".
            list2.Insert(0, New DTO.User() With {.UserID = 0, .DisplayName = "-- All Users --"})

            cboUser.DataSource = Nothing
            cboUser.Items.Clear()
            cboUser.DisplayMember = "DisplayName"
            cboUser.ValueMember = "UserID"

            cboUser.DataSource = list2
            cboUser.SelectedIndex = 0
            cboUser.Tag = "1"
        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadUsers", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Fills the fixed status names. GetStatus maps the placeholder to an empty string, meaning no
    ''' status filter. The other names must equal record Status values exactly, because the file
    ''' filter compares with "=".
    ''' </summary>
    Private Sub LoadStatus()
        Try
            Dim list As String() = {"-- All Status --", "Online", "Offline", "Idle", "Stepped Out", "Lunch", "Meeting", "Busy"}
            cboStatus.Items.Clear()
            For Each i As String In list
                cboStatus.Items.Add(i)
            Next
            cboStatus.SelectedIndex = 0
            gLS.AddUserStatusFromFile()
            cboStatus.Tag = "1"
        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadUsers", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Today, Yesterday and Last 7 Days are always offered. The 30-day and month ranges appear only
    ''' when IS_MAX_USERS is false, and Custom Range is always last.
    ''' </summary>
    Private Sub LoadDates()
        Try
            Dim items As New List(Of String)
            items.AddRange(New String() {DaysTextType.TODAY,
                                         DaysTextType.YESTERDAY,
                                         DaysTextType.LAST_7_DAYS})
            If Not IS_MAX_USERS Then
                items.AddRange(New String() {DaysTextType.LAST_30_DAYS,
                                             DaysTextType.THIS_MONTH,
                                             DaysTextType.LAST_MONTH})
            End If
            items.Add(DaysTextType.CUSTOM_RANGE)
            cboDate.Items.Clear()
            For Each i As String In items
                cboDate.Items.Add(i)
            Next
            ' Index 0 makes Today the default range for the first load.
            cboDate.SelectedIndex = 0
            gLS.AddUserStatusFromFile()
            cboDate.Tag = "1"
        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadUsers", ex)
        End Try
    End Sub
#End Region

#Region "IPRange"
    ''' <summary>
    ''' A failure leaves _ipRanges as Nothing, and GetNetworkName then returns Nothing for every
    ''' tab.
    ''' </summary>
    Private Sub LoadIPRanges()
        Try
            _ipRanges = gLS.GetIPRangeList(COMPANY_ID)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Status history"
    ''' <summary>
    ''' Reloads everything for the current filters: the grid is emptied, _statusHistories is
    ''' replaced, and the first page is shown for the first network.
    ''' </summary>
    Private Sub LoadStatusHistory()
        Try
            Dim status = GetStatus()
            Dim logFolder = Path.Combine(System.Environment.CurrentDirectory, "StatusHistory")
            lblLoading.Visible = True
            lblLoading.BringToFront()
            lblExport.Visible = False
            Cursor = Cursors.WaitCursor
            ' DoEvents lets the loading label and wait cursor paint before the blocking query and
            ' file reads.
            System.Windows.Forms.Application.DoEvents()

            Dim sDate, eDate As Date
            GetDateRange(sDate, eDate)
            Dim userIDs = GetUserIDs()
            ' Clearing the rows makes LoadStatusHistoryToGrid start again from index 0, because it
            ' uses the grid's row count as its position.
            dgvStatusHistory.Rows.Clear()

            _statusHistories = gLS.GetUserStatusHistory(userIDs, status, sDate, eDate)
            Dim isBreakFile As Boolean = False
            If _statusHistories.Count > 0 Then
                ' Stored records are trusted from their earliest day onward, so log files are read
                ' only for earlier days. For example, with a range from the 1st to the 7th and the
                ' earliest stored record on the 4th, files are read for the 1st to the 3rd. If
                ' nothing is stored, files cover the whole range; if the earliest record is on or
                ' before the start, no file is read.
                Dim minDate As Date = (Aggregate s As DTO.UserStatus In _statusHistories Into Min(s.StatusDate)).Value
                ' Dropping the time of day lets a record at any hour count for its whole day. For
                ' example, 15:00 on the 4th becomes midnight on the 4th, which is then compared
                ' with the midnight-based range bounds.
                minDate = minDate.Date
                If minDate <= sDate Then
                    isBreakFile = True
                End If
                If Not isBreakFile Then
                    If sDate < minDate AndAlso eDate >= minDate Then
                        eDate = minDate.AddDays(-1)
                    End If
                End If
            End If

            'Join from file
            If Not isBreakFile Then LoadStatusHistoryFromFiles(userIDs, sDate, eDate, status)

            ' Sorts by display name ascending and, within each name, newest first. The file
            ' records added above are merged into this order here.
            _statusHistories = (From s As DTO.UserStatus In _statusHistories Order By s.DisplayName, s.StatusDate Descending).ToList()

            LoadTabPages()
            ' Distinct in LoadTabPages keeps first-seen order, so the network of the first sorted
            ' row is the network of the first tab, where the grid is placed.
            Dim networkID As Long = 0
            If _statusHistories.Count > 0 Then
                networkID = _statusHistories(0).NetworkID
            End If
            _networkID = networkID
            LoadStatusHistoryToGrid(networkID)
        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("LoadStatusHistory", ex)
        Finally
            lblLoading.Visible = False
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Returns the selected status name, or an empty string for "-- All Status --", which means no
    ''' status filter downstream.
    ''' </summary>
    Private Function GetStatus() As String
        Try
            Dim s As String = cboStatus.SelectedItem.ToString()
            If s = "-- All Status --" Then s = String.Empty
            Return s
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Returns the one selected user, or every real user in the combo. When the combo holds no real
    ''' users, it returns {-1}, which is not among the combo's positive IDs, so the query and file
    ''' join still get a non-empty array.
    ''' </summary>
    Private Function GetUserIDs() As Long()
        Try
            Dim userIDs() As Long
            If (cboUser.SelectedValue > 0) Then
                userIDs = {CLng(cboUser.SelectedValue)}
            Else
                userIDs = CType(cboUser.DataSource, List(Of DTO.User)).Where(Function(u) u.UserID > 0).Select(Function(u) u.UserID).ToArray()
                If userIDs.Count = 0 Then userIDs = {-1}
            End If

            Return userIDs
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Both bounds are midnight dates and both are inclusive. On the 15th, Last 7 Days gives the
    ''' 8th to the 15th, which is eight days. On the 15th of a month, Last Month starts on the 1st
    ''' of the previous month, and its end is one day before the current 1st. With Custom Range, a
    ''' start after the end makes the file loop read nothing.
    ''' </summary>
    Private Sub GetDateRange(ByRef sDate As Date, ByRef eDate As Date)
        Try
            Dim selectedDate As Date = Now.Date
            Select Case cboDate.SelectedItem.ToString()
                Case DaysTextType.TODAY
                    sDate = selectedDate
                    eDate = selectedDate
                Case DaysTextType.YESTERDAY
                    sDate = selectedDate.AddDays(-1)
                    eDate = sDate
                Case DaysTextType.LAST_7_DAYS
                    sDate = selectedDate.AddDays(-7)
                    eDate = selectedDate
                Case DaysTextType.LAST_30_DAYS
                    sDate = selectedDate.AddDays(-30)
                    eDate = selectedDate
                Case DaysTextType.THIS_MONTH
                    sDate = New Date(selectedDate.Year, selectedDate.Month, 1)
                    eDate = selectedDate
                Case DaysTextType.LAST_MONTH
                    sDate = New Date(selectedDate.Year, selectedDate.Month, 1).AddMonths(-1)
                    eDate = sDate.AddMonths(1).AddDays(-1)
                Case DaysTextType.CUSTOM_RANGE
                    sDate = dtpCustomDate1.Value.Date
                    eDate = dtpCustomDate2.Value.Date
            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Without the IPRange option, or with no records, the grid goes back into pnlStatus and the
    ''' tabs are hidden. Otherwise one tab is built per distinct NetworkID, in first-seen order, and
    ''' the grid moves into the first tab.
    ''' </summary>
    Private Sub LoadTabPages()
        Try
            If Not IsEnabledIPRange() OrElse _statusHistories.Count = 0 Then
                pnlStatus.Controls.Add(dgvStatusHistory)
                tabStatusHistory.Visible = False
            Else
                tabStatusHistory.Dock = DockStyle.Fill
                tabStatusHistory.Visible = True
                tabStatusHistory.TabPages.Clear()
                Dim networkIDArray() As Long = (From status In _statusHistories Select statusNetworkID = status.NetworkID).Distinct().ToArray()
                Dim tabPage As System.Windows.Forms.TabPage
                Dim networkID As Short
                For i As Short = 0 To networkIDArray.Count - 1
                    networkID = networkIDArray(i)
                    tabPage = New System.Windows.Forms.TabPage
                    tabPage.Text = GetNetworkName(networkID)
                    ' ImageIndex stores the network ID minus one, and TabStatusHistory_Click adds
                    ' one to recover it. For example, network 3 is stored as 2.
                    tabPage.ImageIndex = networkID - 1
                    tabStatusHistory.TabPages.Add(tabPage)
                Next
                tabStatusHistory.TabPages.Item(0).Controls.Add(dgvStatusHistory)
            End If
            dgvStatusHistory.BringToFront()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appends the next page rather than reloading, using the current row count as the start. For
    ''' example, with 250 matching records and 200 rows shown, indices 200 to 249 are added. Callers
    ''' clear the rows first when the filter or network changes. The scroll handler calls it without
    ''' clearing, to extend the grid.
    ''' </summary>
    Private Sub LoadStatusHistoryToGrid(networkID As Int16)
        Try
            dgvStatusHistory.SuspendLayout()
            Dim list As List(Of DTO.UserStatus) = GetStatusHistoryByNetworkID(networkID)
            ' The network is stored in Tag so a tab click can tell whether the grid already shows
            ' that network.
            dgvStatusHistory.Tag = networkID
            lblFailure.Visible = False
            ' Once every record is shown, the row count is no longer below the list count, so
            ' further scroll calls add nothing.
            If Not list Is Nothing AndAlso list.Count > 0 AndAlso dgvStatusHistory.Rows.Count < list.Count Then
                lblLoading.Visible = True
                lblLoading.BringToFront()
                System.Windows.Forms.Application.DoEvents()

                Dim scrollLimit As Integer = _scrollLimit
                Dim startIndex As Integer = dgvStatusHistory.Rows.Count
                Dim endIndex As Integer = startIndex + scrollLimit - 1
                If endIndex >= list.Count Then endIndex = list.Count - 1
                For i As Integer = startIndex To endIndex
                    Dim s As DTO.UserStatus = list(i)
                    Dim rowIndex = dgvStatusHistory.Rows.Add()
                    dgvStatusHistory.Rows(rowIndex).Cells(0).Value = s.StatusDate
                    dgvStatusHistory.Rows(rowIndex).Cells(1).Value = s.DisplayName
                    dgvStatusHistory.Rows(rowIndex).Cells(2).Value = s.Status
                Next
                lblLoading.Visible = False
            End If
            ' The export link appears only when at least one row is shown. Otherwise the failure
            ' label is shown.
            If dgvStatusHistory.Rows.Count > 0 Then
                lblExport.Visible = True
            Else
                lblFailure.Visible = True
                lblFailure.BringToFront()
            End If

        Catch ex As Exception
            AppendFile(ex)
        Finally
            dgvStatusHistory.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Filters by network only when the IPRange option is on. When it is off, the whole shared list
    ''' is returned as is.
    ''' </summary>
    Private Function GetStatusHistoryByNetworkID(networkID As Int16) As List(Of DTO.UserStatus)
        Try
            If IsEnabledIPRange() Then
                Return (From u In _statusHistories Where u.NetworkID = networkID).ToList()
            Else
                Return _statusHistories
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' The option is read again on each call, with "True" as the default, and CBool converts the
    ''' stored text.
    ''' </summary>
    Private Function IsEnabledIPRange() As Boolean
        Return CBool(ConfigOpt.GetOption("IPRange", "True"))
    End Function

    ''' <summary>
    ''' Returns the name of the first IP range with this ID, or Nothing when there is no match or no
    ''' range list.
    ''' </summary>
    Private Function GetNetworkName(networkID As Long) As String
        Try
            If Not _ipRanges Is Nothing Then
                Return (From ip In _ipRanges Where ip.NetworkID = networkID Select ip.Name).FirstOrDefault()
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

#End Region

#Region "Event click"
    ''' <summary>
    ''' This is the only way to load a Custom Range, because selecting that item just shows the date
    ''' panel.
    ''' </summary>
    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        LoadStatusHistory()
    End Sub

    ''' <summary>
    ''' When the IPRange option is on, all of _statusHistories is exported, not just the loaded
    ''' pages. Rows with a matching range get its name, and rows with none get an empty name. When
    ''' the option is off, only the rows currently in the grid are written.
    ''' </summary>
    Private Sub lblExport_Click(sender As Object, e As EventArgs) Handles lblExport.Click
        Try
            lblExport.Enabled = False
            Cursor = Cursors.WaitCursor
            Dim sb As New StringBuilder
            If IsEnabledIPRange() Then
                Dim statusHistoryExport = From sh In _statusHistories Join ip In _ipRanges On sh.NetworkID Equals ip.NetworkID Select New DTO.UserStatus() With {.StatusDate = sh.StatusDate, .DisplayName = sh.DisplayName, .Status = sh.Status, .NetworkName = ip.Name}
                ' A group join with DefaultIfEmpty, keeping only the empty matches, selects the
                ' records whose NetworkID has no IP range.
                Dim statusHistoryNotInIPRange = From sh In _statusHistories
                                                Group Join ip In _ipRanges On sh.NetworkID Equals ip.NetworkID Into ipRange = Group
                                                From n In ipRange.DefaultIfEmpty()
                                                Where n Is Nothing
                                                Select New DTO.UserStatus() With
                                                    {.StatusDate = sh.StatusDate,
                                                    .DisplayName = sh.DisplayName,
                                                    .Status = sh.Status,
                                                    .NetworkName = String.Empty
                                                    }

                statusHistoryExport = statusHistoryExport.Union(statusHistoryNotInIPRange)
                ' Records with an empty network name sort before named networks.
                Dim arrayEX = statusHistoryExport.OrderBy(Function(s) s.NetworkName).ToArray()
                Dim columns = dgvStatusHistory.Columns.Cast(Of DataGridViewColumn)()
                ' The header repeats the grid's column headers and adds a Network column, which
                ' matches the four values written per record below.
                sb.AppendLine(String.Join(",", (From column In columns Select """" & column.HeaderText & """").ToArray()) & ",""Network""")
                For Each sh In arrayEX
                    sb.AppendLine(String.Format("""{0}"",""{1}"",""{2}"",""{3}""", sh.StatusDate, sh.DisplayName, sh.Status, sh.NetworkName))
                Next
            Else
                Dim columns = dgvStatusHistory.Columns.Cast(Of DataGridViewColumn)()
                sb.AppendLine(String.Join(",", (From column In columns Select """" & column.HeaderText & """").ToArray()))
                For Each row As DataGridViewRow In dgvStatusHistory.Rows
                    Dim cells = row.Cells.Cast(Of DataGridViewCell)()
                    sb.AppendLine(String.Join(",", (From cell In cells Select """" + cell.Value + """").ToArray()))
                Next
            End If
            Dim saveFileDialog = New SaveFileDialog()
            saveFileDialog.Filter = "CSV files (*.csv)|*.csv"
            ' The name uses the current filter's range in ddMMMyyyy form: one date when the start
            ' equals the end, otherwise the start and end joined by a hyphen.
            saveFileDialog.FileName = String.Format("UserStatus_{0}.csv", GetDateRangeFileName())
            If saveFileDialog.ShowDialog() = DialogResult.OK Then
                ' False makes StreamWriter overwrite an existing file instead of appending.
                Using writer = New StreamWriter(saveFileDialog.FileName, False)
                    writer.WriteLine(sb.ToString())
                End Using
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
            AppendFile("lblExport_Click", ex)
        Finally
            lblExport.Enabled = True
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves the shared grid into the clicked tab and recovers the network ID from ImageIndex plus
    ''' one. The grid is reloaded only when its Tag shows a different network.
    ''' </summary>
    Private Sub TabStatusHistory_Click(sender As Object, e As EventArgs) Handles tabStatusHistory.Click
        Try
            Dim tabPage As TabPage = tabStatusHistory.TabPages.Item(tabStatusHistory.SelectedIndex)
            Dim networkID As Short = tabPage.ImageIndex + 1
            dgvStatusHistory.Parent = tabPage
            'Load lai
            If Val(dgvStatusHistory.Tag) = networkID Then
                Return
            End If
            _networkID = networkID
            dgvStatusHistory.Rows.Clear()
            LoadStatusHistoryToGrid(networkID)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Csv history"

    ''' <summary>
    ''' Gives the field positions in each log line: user ID, date, display name, status and network
    ''' name, from 0 to 4.
    ''' </summary>
    Friend Enum CsvStatusHistoryEnum As Integer
        UserID
        StatusHistoryDate
        DisplayName
        Status
        Network
    End Enum

    ''' <summary>
    ''' Reads the file bottom-up, splits each line on commas, and cleans each field with
    ''' CsvLog.ReadReplaceData. It also looks up the NetworkID by exact network name. A line that
    ''' fails to parse or convert is skipped by the inner Catch. The method returns Nothing when the
    ''' file does not exist or the outer block fails.
    ''' </summary>
    Private Function ReadStatusHistory(sPath As String) As List(Of DTO.UserStatus)
        Try
            If File.Exists(sPath) Then
                Dim reverseReader As New ReverseLineReader(sPath)
                Dim statusHistories As New List(Of DTO.UserStatus)
                Dim lines As String()
                Dim statusHistory As DTO.UserStatus
                Dim list() = gLS.GetIPRangeList(COMPANY_ID)
                Dim n As DTO.IPRange

                For Each line In reverseReader
                    If Not String.IsNullOrEmpty(line) Then
                        lines = line.Split(",")
                        Try
                            statusHistory = New DTO.UserStatus
                            With statusHistory
                                .UserID = CsvLog.ReadReplaceData(lines(CsvStatusHistoryEnum.UserID))
                                .StatusDate = CsvLog.ReadReplaceData(lines(CsvStatusHistoryEnum.StatusHistoryDate))
                                .DisplayName = CsvLog.ReadReplaceData(lines(CsvStatusHistoryEnum.DisplayName))
                                .Status = CsvLog.ReadReplaceData(lines(CsvStatusHistoryEnum.Status))
                                .NetworkName = CsvLog.ReadReplaceData(lines(CsvStatusHistoryEnum.Network))

                                ' When no range has this name, NetworkID keeps its default value.
                                n = (From ip In list Where ip.Name = .NetworkName).FirstOrDefault()
                                If Not n Is Nothing Then
                                    .NetworkID = n.NetworkID
                                End If
                            End With
                            statusHistories.Add(statusHistory)
                        Catch ex As Exception
                        End Try
                    End If
                Next
                ' Reversing restores the file's top-down order after the reverse read.
                If statusHistories.Count > 1 Then
                    statusHistories.Reverse()
                End If
                Return statusHistories
            End If

        Catch ex As Exception
            AppendFile("*** Error in SReadLog2", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Walks the days from eDate back to sDate and reads one file per day, named yyyyMMdd.csv, in
    ''' the StatusHistory folder. For example, a range from the 1st to the 3rd reads the 3rd, then
    ''' the 2nd, then the 1st. Matches are appended to _statusHistories, and the caller sorts them
    ''' afterwards.
    ''' </summary>
    Private Sub LoadStatusHistoryFromFiles(userIDs As Long(), sDate As Date, eDate As Date, status As String)
        Try
            ' Makes sure there is a list to append to even if no stored query result was assigned.
            If _statusHistories Is Nothing Then _statusHistories = New List(Of DTO.UserStatus)

            Dim logFolder = Path.Combine(System.Environment.CurrentDirectory, "StatusHistory")
            Dim date2 As Date = eDate
            Dim userID As Long = cboUser.SelectedValue
            Dim statusPath As String
            Dim list As List(Of DTO.UserStatus)
            Dim listUser = gLS.GetUserList(COMPANY_ID)
            While (sDate <= date2)
                ' The invariant culture keeps the file names in Gregorian digits whatever the
                ' user's locale is.
                statusPath = Path.Combine(logFolder, String.Format("{0}.csv", date2.ToString("yyyyMMdd", CultureInfo.InvariantCulture)))
                If File.Exists(statusPath) Then
                    list = ReadStatusHistory(statusPath)

                    'Filter by user
                    If userID > 0 Then
                        list = (From s As DTO.UserStatus In list Where s.UserID = userID).ToList()
                    End If

                    'Filter Status
                    If Not String.IsNullOrEmpty(status) Then
                        list = (From s As DTO.UserStatus In list Where s.Status = status).ToList()
                    End If
                    If list.Count > 0 Then
                        ' The inner join drops records whose user is not in the company list or
                        ' not in userIDs. It also replaces the logged DisplayName with the user's
                        ' current one.
                        list = (From s As DTO.UserStatus In list
                                Join u As DTO.User In listUser On s.UserID Equals u.UserID
                            Where userIDs.Contains(u.UserID)
                            Select New DTO.UserStatus With {.UserID = s.UserID, .StatusDate = s.StatusDate, .DisplayName = u.DisplayName,
                                    .Status = s.Status, .NetworkID = s.NetworkID, .NetworkName = s.NetworkName,
                                    .UserStatusId = s.UserStatusId, .DeviceID = s.DeviceID, .IsMobile = s.IsMobile}).ToList()
                        _statusHistories.AddRange(list)

                    End If
                End If
                date2 = date2.AddDays(-1)
            End While
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

#End Region

#Region "Export"
    ''' <summary>
    ''' A new department changes which users are allowed, so the user combo is rebuilt before the
    ''' history is reloaded.
    ''' </summary>
    Private Sub cboDepartment_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDepartment.SelectedValueChanged
        Try
            If cboDepartment.Tag <> "1" Then Return
            LoadUsers()
            LoadStatusHistory()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboUser_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboUser.SelectedValueChanged
        Try
            If cboUser.Tag <> "1" Then Return
            LoadStatusHistory()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboStatus_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboStatus.SelectedValueChanged
        Try
            If cboStatus.Tag <> "1" Then Return
            LoadStatusHistory()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Custom Range only opens the date panel and waits for btnGo. Any other range hides the panel
    ''' and reloads at once.
    ''' </summary>
    Private Sub cboDate_SelectedValueChanged(sender As Object, e As EventArgs) Handles cboDate.SelectedValueChanged
        Try
            If cboDate.Tag <> "1" Then Return
            Dim status As String = cboDate.SelectedItem.ToString()
            If status = DaysTextType.CUSTOM_RANGE Then
                pnlDateRange.Visible = True
            Else
                If pnlDateRange.Visible Then pnlDateRange.Visible = False
                LoadStatusHistory()
            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Scroll method"
    ''' <summary>
    ''' DisplayedRowCount(True) also counts a partly visible last row. For example, with 100 rows,
    ''' the first shown row at 85 and 15 rows displayed, 85 + 15 reaches 100, so the next page is
    ''' loaded.
    ''' </summary>
    Private Sub dgvStatusHistory_Scroll(sender As Object, e As ScrollEventArgs) Handles dgvStatusHistory.Scroll
        Try
            Dim height As Integer = dgvStatusHistory.DisplayedRowCount(True)
            'Kiem tra xem da scroll xuong duoi cung hay chua
            If (dgvStatusHistory.FirstDisplayedScrollingRowIndex + height) >= dgvStatusHistory.RowCount Then
                'Doc du lieu
                LoadStatusHistoryToGrid(_networkID)
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Get date range"
    ''' <summary>
    ''' Recomputes the range from the current combo and pickers, which may differ from the range of
    ''' the last load if the pickers changed without Go. The month abbreviation follows the current
    ''' culture.
    ''' </summary>
    Private Function GetDateRangeFileName() As String
        Try
            Dim sDate As Date, eDate As Date
            GetDateRange(sDate, eDate)
            If sDate = eDate Then
                Return sDate.ToString("ddMMMyyyy")
            Else
                Return String.Format("{0}-{1}", sDate.ToString("ddMMMyyyy"), eDate.ToString("ddMMMyyyy"))
            End If
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function
#End Region


End Class
