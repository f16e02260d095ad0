Imports System.Net
Imports System.Net.Sockets
Imports System.Reflection
Imports System.Text
Imports System.Threading
Imports Mono.Data.Sqlite
Imports OM.OMLSDB.DTO
Imports QuadaLio
Imports Timer = System.Windows.Forms.Timer

''' <summary>
''' Status history, the work-time report, device history and notes, driven through the manager's
''' window over status files written as the server writes them and rows stored by hand.
''' </summary>
Public Class StatusDeviceNotesTests

    ''' <summary>Closes the next message box and gives its text.</summary>
    Private Shared Function NextMessage() As StringBuilder
        Dim text As New StringBuilder
        OnNextMessageBox(Sub(t) text.Append(t))
        Return text
    End Function

    Private Shared Function Day(ByVal daysAgo As Integer, Optional ByVal time As String = "00:00") As Date
        Return Date.Today.AddDays(-daysAgo).Add(TimeSpan.Parse(time))
    End Function

    ''' <summary>Picks "Custom Range" from daysAgo1 to daysAgo2 and presses GO.</summary>
    Private Shared Sub CustomRange(ByVal cboDate As ComboBox, ByVal dtp1 As DateTimePicker, ByVal dtp2 As DateTimePicker, ByVal go As Control, ByVal daysAgo1 As Integer, ByVal daysAgo2 As Integer)
        cboDate.SelectedItem = "Custom Range"
        dtp1.Value = Day(daysAgo1)
        dtp2.Value = Day(daysAgo2)
        Raise(go, "OnClick", EventArgs.Empty)
    End Sub

#Region "Status history and work-time report"

    ''' <summary>The status grid's rows as "days ago hh:mm user status", the user as A, B or C.</summary>
    Private Shared Function Rows(ByVal s As StatusHistory, ByVal d As StatusData) As String()
        Return s.dgvStatusHistory.Rows.Cast(Of DataGridViewRow)().Select(Function(r) String.Format("{0} {1:HH:mm} {2} {3}",
            (Date.Today - CDate(r.Cells(0).Value).Date).Days, r.Cells(0).Value, d.Letter(CStr(r.Cells(1).Value)), r.Cells(2).Value)).ToArray()
    End Function

    Private Shared Function OpenStatusHistory(ByVal f As QuadaLio.Main, ByVal d As StatusData) As StatusHistory
        f.StatusHistoryToolStripMenuItem.PerformClick()
        Dim s = f.pnlExtension.Controls.OfType(Of StatusHistory)().Last()
        s.cboDepartment.SelectedValue = d.Dept
        Pump()
        Return s
    End Function

    <Fact>
    Public Sub StatusHistoryShowsStoredAndFiledRowsOncePerNetworkFilteredAsChosen()
        Dim f = StartManager()
        Dim d = StatusData.Make()
        Dim s = OpenStatusHistory(f, d)
        ' Yesterday is stored; its file holds the same lines and is not read again.
        s.cboDate.SelectedItem = "Yesterday"
        Assert.Equal({"1 16:00 A Offline", "1 08:00 A Online", "1 18:00 C Offline", "1 12:00 C Meeting", "1 09:00 C Online"}, Rows(s, d))
        ' Three days: the stored day once, the days before it from their files.
        CustomRange(s.cboDate, s.dtpCustomDate1, s.dtpCustomDate2, s.btnGo, 3, 1)
        Assert.Equal({d.Net, d.Other}, s.tabStatusHistory.TabPages.Cast(Of TabPage)().Select(Function(t) t.Text).ToArray())
        Assert.Equal({"1 16:00 A Offline", "1 08:00 A Online", "2 17:00 A Offline", "2 12:30 A Online", "2 12:00 A Lunch", "2 09:00 A Online",
                      "3 17:30 A Offline", "3 09:00 A Online", "1 18:00 C Offline", "1 12:00 C Meeting", "1 09:00 C Online"}, Rows(s, d))
        s.tabStatusHistory.SelectedIndex = 1
        Raise(s.tabStatusHistory, "OnClick", EventArgs.Empty)
        Assert.Equal({"2 16:45 B Offline", "2 11:15 B Online", "2 11:00 B Idle", "2 10:00 B Busy", "2 08:30 B Online", "3 10:00 B Online", "2 13:00 C Online"}, Rows(s, d))
        s.cboUser.SelectedValue = d.B
        s.cboStatus.SelectedItem = "Online"
        Assert.Equal({"2 11:15 B Online", "2 08:30 B Online", "3 10:00 B Online"}, Rows(s, d))
        s.cboStatus.SelectedItem = "Lunch"
        Assert.Empty(Rows(s, d))
        Assert.True(s.lblFailure.Visible)
        Assert.Equal("There is no history information to display.", s.lblFailure.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub StatusHistoryExportHoldsTheWholeResultWithItsNetworkOrTheGridWithoutNetworks()
        Dim f = StartManager()
        Dim d = StatusData.Make()
        Dim s = OpenStatusHistory(f, d)
        CustomRange(s.cboDate, s.dtpCustomDate1, s.dtpCustomDate2, s.btnGo, 3, 1)
        Dim csv = Path.Combine(Path.GetTempPath(), Unique("status") & ".csv")
        OnNextFileDialog(csv)
        Raise(s.lblExport, "OnClick", EventArgs.Empty)
        Dim lines = File.ReadAllLines(csv).Where(Function(l) l <> "").ToArray()
        Assert.Equal("""Date"",""User"",""Status"",""Network""", lines(0))
        Assert.Equal({19, 19}, {lines.Length, lines.Distinct().Count()})
        Assert.Contains(String.Format("""{0}"",""{1}"",""Lunch"",""{2}""", Day(2, "12:00"), d.NameA, d.Net), lines)
        Assert.Contains(String.Format("""{0}"",""{1}"",""Idle"",""{2}""", Day(2, "11:00"), d.NameB, d.Other), lines)
        ' Without networks there are no tabs and the grid's rows are written.
        ConfigOpt.SetOption("IPRange", False) : ConfigOpt.Store()
        Try
            Raise(s.btnGo, "OnClick", EventArgs.Empty)
            Assert.False(s.tabStatusHistory.Visible)
            csv = Path.Combine(Path.GetTempPath(), Unique("status") & ".csv")
            OnNextFileDialog(csv)
            Raise(s.lblExport, "OnClick", EventArgs.Empty)
            lines = File.ReadAllLines(csv).Where(Function(l) l <> "").ToArray()
            Assert.Equal({19, 19}, {lines.Length, lines.Distinct().Count()})
            Assert.Equal(String.Format("""{0}"",""{1}"",""Online""", Day(3, "09:00"), d.NameA), lines(8))
        Finally
            ConfigOpt.SetOption("IPRange", True) : ConfigOpt.Store()
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub OpeningStatusHistoryCopiesTodaysNewLinesOnceAndKeepsTheFile()
        Dim f = StartManager()
        Dim d = StatusData.Make()
        Dim file = d.Write(0, d.A, "23:58", "Online", d.Other, "PC", "0")
        d.Write(0, d.A, "23:59", "Busy", d.Other, "PC", "0")
        For i As Integer = 1 To 2
            Dim s = OpenStatusHistory(f, d)
            Assert.Equal({"0 23:59 A Busy", "0 23:58 A Online"}, Rows(s, d))
        Next
        Assert.Equal(2, gLS.GetUserStatusHistory({d.A}, "", Date.Today, Date.Today).Count)
        Assert.True(IO.File.Exists(file))
        f.Close()
    End Sub

    ''' <summary>The work-time grid's rows as "days ago|user|login|logout|working|break".</summary>
    Private Shared Function ReportRows(ByVal r As DailyReport, ByVal d As StatusData) As String()
        Return r.dgvDailyReport.Rows.Cast(Of DataGridViewRow)().Select(Function(x) String.Format("{0}|{1}|{2}|{3}|{4}|{5}",
            (Date.Today - CDate(x.Cells(0).Value)).Days, d.Letter(CStr(x.Cells(1).Value)), x.Cells(2).Value, x.Cells(3).Value, x.Cells(4).Value, x.Cells(5).Value)).ToArray()
    End Function

    Private Shared Function CsvLine(ByVal ParamArray fields As String()) As String
        Return String.Join(",", fields.Select(Function(v) """" & v & """").ToArray())
    End Function

    Private Shared Function T(ByVal time As String) As String
        Return Date.Today.Add(TimeSpan.Parse(time)).ToString("hh:mm tt")
    End Function

    ''' <summary>
    ''' Hand count: work is Online, Busy and Meeting up to the next status, break the rest; day 3 of
    ''' B has five-field lines and C's day 2 is a mobile line, which the report leaves out.
    ''' </summary>
    Private Shared ReadOnly WorkTimes As String() = {
        "1|A|" & T("08:00") & "|" & T("16:00") & "|08:00|", "1|C|" & T("09:00") & "|" & T("18:00") & "|09:00|",
        "2|A|" & T("09:00") & "|" & T("17:00") & "|07:30|00:30", "2|B|" & T("08:30") & "|" & T("16:45") & "|08:00|00:15",
        "3|A|" & T("09:00") & "|" & T("17:30") & "|08:30|"}

    Private Shared Function OpenWorkTime(ByVal f As QuadaLio.Main, ByVal d As StatusData, ByVal daysAgo1 As Integer) As DailyReport
        f.WorkTimeReportToolStripMenuItem.PerformClick()
        Dim r = f.pnlExtension.Controls.OfType(Of DailyReport)().Last()
        r.cboDepartment.SelectedValue = d.Dept
        Pump()
        CustomRange(r.cboDate, r.dtpCustomDate1, r.dtpCustomDate2, r.btnGo, daysAgo1, 1)
        Return r
    End Function

    <Fact>
    Public Sub WorkTimeLoadsEarlierDaysOnScrollingAndItsExportHasThemAllWithTheTotals()
        Dim f = StartManager()
        Dim d = StatusData.Make()
        ' Sixty more days of an hour each: more than the grid shows at first.
        For i As Integer = 4 To 63
            d.Write(i, d.A, "10:00", "Online", d.Net, "PC-A", "0")
            d.Write(i, d.A, "11:00", "Offline", d.Net, "PC-A", "0")
        Next
        Dim r = OpenWorkTime(f, d, 63)
        Dim shown = r.dgvDailyReport.Rows.Count
        Assert.InRange(shown, 6, 64)
        Assert.Equal(WorkTimes, ReportRows(r, d).Take(5))
        r.dgvDailyReport.FirstDisplayedScrollingRowIndex = shown - 1
        Raise(r.dgvDailyReport, "OnScroll", New ScrollEventArgs(ScrollEventType.EndScroll, shown - 1))
        Assert.True(r.dgvDailyReport.Rows.Count > shown)
        Dim csv = Path.Combine(Path.GetTempPath(), Unique("worktime") & ".csv")
        OnNextFileDialog(csv)
        Raise(r.lblExport, "OnClick", EventArgs.Empty)
        Dim lines = File.ReadAllLines(csv).Where(Function(l) l <> "").ToArray()
        Assert.Equal({CsvLine("Date", "User", "Login Time", "Logout Time", "Working Duration", "Break Duration"), CsvLine("", "", "", "", "101:00", "0:45"),
                      CsvLine(Day(3).ToShortDateString(), d.NameA, T("09:00"), T("17:30"), "08:30", ""),
                      CsvLine(Day(63).ToShortDateString(), d.NameA, T("10:00"), T("11:00"), "01:00", "")}, {lines(0), lines(1), lines(6), lines(66)})
        Assert.Equal(67, lines.Length)
        f.Close()
    End Sub

#End Region

#Region "Device history"

    <Fact>
    Public Sub DeviceHistoryListsEachDeviceLoadsMoreAndClearsAKey()
        Dim f = StartManager()
        Dim p = Unique("Dv")
        Dim dept = StatusData.AddGroup(p)
        Dim a = StatusData.AddUser(p & "A", dept), b = StatusData.AddUser(p & "B", dept)
        For i As Integer = 0 To 54
            Dim info = String.Format("{{""Device"":""{0}"",""UserName"":""u{1}"",""HostName"":""host{1}"",""OS"":""OS {1}"",""Processor"":""cpu"",""Version"":""2.{1}"",""IP"":""10.0.0.{1}"",""IsKeepMeSignedIn"":true,""IsActiveNow"":{2}}}",
                                     {"Windows", "Android", "ombro"}(i Mod 3), i, If(i = 0, "true", "false"))
            StatusData.Sql("INSERT INTO DeviceInfos (UserID, AccessKey, DeviceInfo, LastLoginDate) VALUES (@p0, @p1, @p2, @p3)", If(i < 30, a, b), "key" & i, info, Day(i).ToString("yyyy-MM-dd HH:mm:ss"))
        Next
        f.DeviceHistoryToolStripMenuItem.PerformClick()
        Dim h = f.pnlExtension.Controls.OfType(Of DeviceHistory)().Last()
        h.cboDepartment.SelectedValue = dept
        Pump()
        Dim count = Function() h.DevicesHtml.Split({"class='device-row"}, StringSplitOptions.None).Length - 1
        Assert.Equal(50, count())
        Assert.Contains(">" & p & "A <span class='ucount'>(30)</span></div>", h.DevicesHtml)
        Assert.Contains("<span class='title'>Android</span><span class='line-display'>u1@host1</span><span class='line-display sep'></span><span class='line-display'>10.0.0.1</span><br /><span class='line-display'>OS 1</span>", h.DevicesHtml)
        Assert.Contains("<span class='login-active'>Active Now", h.DevicesHtml)
        Assert.Contains("<span class='logged-time'>2 days ago <img class='key-img'", h.DevicesHtml)
        Assert.DoesNotContain("host50", h.DevicesHtml)
        ' "load more" (the page script's NextPage) adds B's other devices under B's one header.
        Dim page As New ChatScriptHelper(h)
        page.NextPage()
        Assert.Equal(55, count())
        Assert.Contains("host54", h.DevicesHtml)
        Assert.Single(h.DevicesHtml.Split({">" & p & "B <span"}, StringSplitOptions.None).Skip(1))
        ' The key icon's clearpassword: the key is cleared and the icon is gone after a reload.
        Dim device = gLS.GetDeviceInfos({a}, 1, 50, 0).First(Function(x) x.DeviceInfo.Contains("""host1"""))
        Assert.Contains(String.Format("clearpassword(this, {0}, {1})", a, device.DeviceInfoID), h.DevicesHtml)
        page.ClearPassword(CStr(a), CStr(device.DeviceInfoID))
        Assert.Equal("", gLS.GetDeviceInfos({a}, 1, 50, 0).First(Function(x) x.DeviceInfoID = device.DeviceInfoID).AccessKey)
        Raise(h.btnGo, "OnClick", EventArgs.Empty)
        Assert.DoesNotContain(String.Format("clearpassword(this, {0}, {1})", a, device.DeviceInfoID), h.DevicesHtml)
        Assert.Equal(50, count())
        f.Close()
    End Sub

#End Region

#Region "Notes"

    ''' <summary>Types the name, double-clicks its suggestion (when there is one), sets the role and presses Add.</summary>
    Private Shared Sub AddShareUser(ByVal n As NotesDetail, ByVal name As String, ByVal role As String)
        n.tabNotes.SelectedIndex = 1
        n.txtUser.TBox.Text = name
        If n.dgvUsers.Rows.Count > 0 Then Raise(n.dgvUsers, "OnCellMouseDoubleClick", New DataGridViewCellMouseEventArgs(0, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 2, 0, 0, 0)))
        n.cboRole.CBox.Text = role
        Raise(n.lblAdd, "OnClick", EventArgs.Empty)
    End Sub

    <Fact>
    Public Sub NoteSharedWithTwoUsersIsCheckedSavedReopenedAndEdited()
        Dim f = StartManager()
        Dim p = Unique("Nt")
        Dim owner = StatusData.AddUser(p & "Owner", 0), reader = StatusData.AddUser(p & "Reader", 0)
        f.NotesToolStripMenuItem.PerformClick()
        Dim list = f.pnlExtension.Controls.OfType(Of NotesList)().Last()
        Dim messages As New List(Of String)
        ' The text of the message box that act brings up.
        Dim message = Function(act As Action) As String
                          Dim m = NextMessage()
                          act()
                          Return m.ToString()
                      End Function
        Dim command = ServerCommands(Sub()
                                        OnNextDialog(Of NotesDetail)(
                                        Sub(n)
                                            messages.Add(message(Sub() n.btnOk.PerformClick()))
                                            n.txtSubject.TBox.Text = p & " plan"
                                            messages.Add(message(Sub() AddShareUser(n, p & "Nobody", "Owner")))
                                            AddShareUser(n, p & "Reader", "Read & Write")
                                            messages.Add(message(Sub() n.btnOk.PerformClick()))
                                            ' Typed in full, not chosen from the list: the typed user is added, not the one chosen before.
                                            n.txtUser.TBox.Text = p & "Owner" : n.cboRole.CBox.Text = "Owner"
                                            Raise(n.lblAdd, "OnClick", EventArgs.Empty)
                                            n.btnOk.PerformClick()
                                        End Sub)
                                        list.btnNew.PerformClick()
                                    End Sub, "syncnotes")
        Assert.Equal({"Subject is required!", "User does not Exists!", "Atleast one owner must exists!"}, messages)
        Assert.Contains(String.Format("""Type"":""syncnotes"",""Arg1"":""{0}"",""Arg2"":""{1};{2}""", COMPANY_ID, reader, owner), command)
        Dim row = list.lstNotes.Items.Cast(Of ListViewItem)().Single(Function(i) i.Text = p & " plan")
        Assert.Equal({p & "Owner", "2"}, {row.SubItems(1).Text, row.SubItems(2).Text})
        Dim note = gLS.GetNote(CLng(row.Tag))
        Assert.Equal({reader & "W", owner & "O"}, note.NotesUserList.Select(Function(u) u.UserID & u.Role).ToArray())
        ' Reopened: the subject and the users come back; the reader becomes an owner.
        row.Selected = True
        OnNextDialog(Of NotesDetail)(Sub(n)
                                         messages.Add(n.txtSubject.TBox.Text)
                                         messages.Add(n.dgvShareUsers.Rows.Count & " " & n.dgvShareUsers.Rows(0).Cells("Role").Value)
                                         n.txtSubject.TBox.Text = p & " plan 2"
                                         n.dgvShareUsers.Rows(0).Cells("Role").Value = "O"
                                         n.btnOk.PerformClick()
                                     End Sub)
        list.btnOpen.PerformClick()
        Assert.Equal({p & " plan", "2 W"}, messages.Skip(3))
        note = gLS.GetNote(note.NoteID)
        Assert.Equal(p & " plan 2", note.Title)
        Assert.Equal({reader & "O", owner & "O"}, note.NotesUserList.Select(Function(u) u.UserID & u.Role).ToArray())
        Assert.Equal(p & " plan 2", row.Text)
        f.Close()
    End Sub

#End Region

End Class

''' <summary>
''' A department with users A, B and C, a network of its own besides "Other Networks", the daily
''' status files of days 3 to 1 before today as the server writes them, and day 1 also stored (as
''' the manager copies a day's lines into the database).
''' </summary>
Friend Class StatusData
    Public Dept, A, B, C As Long
    Public NameA, NameB, NameC, Net, Other As String

    Public Shared Function AddGroup(ByVal name As String) As Long
        Return gLS.AddGroup(New Group With {.CompanyID = COMPANY_ID, .GroupName = name, .FilterType = "", .RemoteDesktop = True, .VoiceChat = True, .VideoChat = True})
    End Function

    Public Shared Function AddUser(ByVal name As String, ByVal dept As Long) As Long
        Return gLS.AddUser(COMPANY_ID, New User With {.DisplayName = name, .LoginName = name.ToLower(), .GroupId = If(dept > 0, dept, CType(Nothing, Long?)), .Role = "U", .Active = True, .Gender = "F"})
    End Function

    ''' <summary>Runs a statement on the database, as the server writes what the manager only reads.</summary>
    Public Shared Sub Sql(ByVal command As String, ByVal ParamArray args As Object())
        Using cn As New SqliteConnection(gLS.ConnectionString), cmd = cn.CreateCommand()
            cn.Open()
            cmd.CommandText = command
            For i As Integer = 0 To args.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, args(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Public Function Letter(ByVal name As String) As String
        Return If(name = NameA, "A", If(name = NameB, "B", If(name = NameC, "C", name)))
    End Function

    ''' <summary>Appends a line to the day's status file; fields quoted as the server writes them.</summary>
    Public Function Write(ByVal daysAgo As Integer, ByVal user As Long, ByVal time As String, ByVal status As String, ByVal ParamArray more As String()) As String
        Dim folder = Path.Combine(ProgramDir, "StatusHistory")
        Directory.CreateDirectory(folder)
        Dim at = Date.Today.AddDays(-daysAgo).Add(TimeSpan.Parse(time))
        Dim file = Path.Combine(folder, at.ToString("yyyyMMdd") & ".csv")
        Dim fields = {CStr(user), at.ToString("yyyy-MM-dd HH:mm:ss"), If(user = A, NameA, If(user = B, NameB, NameC)), status}.Concat(more)
        IO.File.AppendAllText(file, String.Join(",", fields.Select(Function(x) """" & x & """").ToArray()) & vbCrLf)
        Return file
    End Function

    Public Shared Function Make() As StatusData
        Dim d As New StatusData
        Dim p = Unique("St")
        d.Dept = AddGroup(p)
        d.NameA = p & "A" : d.NameB = p & "B" : d.NameC = p & "C"
        d.A = AddUser(d.NameA, d.Dept) : d.B = AddUser(d.NameB, d.Dept) : d.C = AddUser(d.NameC, d.Dept)
        Dim used = gLS.GetIPRangeNetworkIDs(COMPANY_ID, 0)
        Dim netID = Enumerable.Range(2, 16).First(Function(i) Not used.Contains(i))
        d.Net = p & "Net"
        gLS.AddIPRange(New IPRange With {.CompanyID = COMPANY_ID, .Name = d.Net, .Value = "10.9.9.1", .Type = "R", .UserType = "A", .NetworkID = netID, .UpdatedDate = Now})
        Dim other = gLS.GetIPRangeList(COMPANY_ID).First(Function(r) r.Type = "O")
        d.Other = other.Name
        ' Day 3: A on seven fields, B on five.
        d.Write(3, d.A, "09:00", "Online", d.Net, "PC-A", "0")
        d.Write(3, d.B, "10:00", "Online", d.Other)
        d.Write(3, d.A, "17:30", "Offline", d.Net, "PC-A", "0")
        ' Day 2: A on seven fields, B on six, C from a mobile.
        d.Write(2, d.B, "08:30", "Online", d.Other, "0")
        d.Write(2, d.A, "09:00", "Online", d.Net, "PC-A", "0")
        d.Write(2, d.B, "10:00", "Busy", d.Other, "0")
        d.Write(2, d.B, "11:00", "Idle", d.Other, "0")
        d.Write(2, d.B, "11:15", "Online", d.Other, "0")
        d.Write(2, d.A, "12:00", "Lunch", d.Net, "PC-A", "0")
        d.Write(2, d.A, "12:30", "Online", d.Net, "PC-A", "0")
        d.Write(2, d.C, "13:00", "Online", d.Other, "Phone-C", "1")
        d.Write(2, d.B, "16:45", "Offline", d.Other, "0")
        d.Write(2, d.A, "17:00", "Offline", d.Net, "PC-A", "0")
        ' Day 1: in the file and stored.
        For Each s In {Tuple.Create(d.A, "08:00", "Online"), Tuple.Create(d.C, "09:00", "Online"), Tuple.Create(d.C, "12:00", "Meeting"),
                       Tuple.Create(d.A, "16:00", "Offline"), Tuple.Create(d.C, "18:00", "Offline")}
            d.Write(1, s.Item1, s.Item2, s.Item3, d.Net, "PC", "0")
            Sql("INSERT INTO UserStatus (UserID, StatusDate, DisplayName, Status, NetworkID, NetworkName, DeviceID, IsMobile) VALUES (@p0, @p1, '', @p2, @p3, @p4, 'PC', 0)",
                s.Item1, Date.Today.AddDays(-1).Add(TimeSpan.Parse(s.Item2)).ToString("yyyy-MM-dd HH:mm:ss"), s.Item3, netID, d.Net)
        Next
        Return d
    End Function

End Class
