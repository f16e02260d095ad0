Imports System.Net
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports QuadaLio
Imports OM.OMLSDB.DTO

''' <summary>
''' Chat history viewer and chat log summary, over log files made as the server keeps them
''' (LogData): two users (and a third in a group chat) and a room across March and April 2024,
''' and a fourth user with many messages for paging.
''' </summary>
Public Class ChatLogTests
    Implements IDisposable

    ''' <summary>Turns chat logging off again (empty paths), as other tests expect it.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        gLS.SaveSettings(0, "LP", "", "", "")
        gLS.SaveSettings(0, "SP", "", "", "")
    End Sub

    ' Users' and rooms' messages in the HTML, in order.
    Private Shared Function Ids(ByVal c As CentralLog) As String
        Return String.Join(" ", Regex.Matches(c._body.ToString(), "id='c_([^']+)'").Cast(Of Match)().Select(Function(m) m.Groups(1).Value).ToArray())
    End Function

    Private Shared Sub Go(ByVal c As CentralLog, ByVal fromDate As Date, ByVal toDate As Date, Optional ByVal oldestFirst As Boolean = False, Optional ByVal filesOnly As Boolean = False)
        c.dtpFrom.Value = fromDate
        c.dtpTo.Value = toDate
        c.cboOrder.SelectedIndex = If(oldestFirst, 1, 0)
        c.chkFilesOnly.Checked = filesOnly
        c.btnGo.PerformClick()
    End Sub

    ''' <summary>Selects the list row of the item with this tag (the user list or the chat room list).</summary>
    Private Shared Sub SelectRow(ByVal f As QuadaLio.Main, ByVal tag As Long)
        Dim item = f.lstView.Items.Cast(Of ListViewItem)().First(Function(i) CLng(i.Tag) = tag)
        item.Selected = True
        item.Focused = True
        Pump()
    End Sub

    <Fact>
    Public Sub UserListViewLogShowsTheUsersMessagesOfTheRangeNewestDayFirst()
        Dim d = LogData.Make()
        Using f = TestEnv.StartManager()
            Raise(f.btnUsers, "OnClick", EventArgs.Empty)
            SelectRow(f, d.A)
            f.mnuUserLog.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15))
            Dim html = c._body.ToString()
            Assert.Equal("m8 m9 m6 m5 m5 m10 m1 m2 m3 m4 m4", Ids(c))
            ' The group chat under its members and subject, the announcement, the reply's quote,
            ' the edit and the delete; not the message after the range.
            Assert.Contains(d.NameA & ", " & d.NameC & "</div></div><br><div id='subject'>Project X</div>", html)
            Assert.Contains("Announcement From: " & d.NameB, html)
            Assert.Contains("Subject : Holiday", html)
            Assert.Matches("class='reply_box[^>]*><div class='reply_name'>" & d.NameA & " .*Hello Bob.*</div>Reply to hello</div>", html)
            Assert.Contains(">Hi Ann, how are you?<", html)
            Assert.Contains(">@Edited: Typo message<", html)
            Assert.Contains(">@Deleted: [[Secret oops]]<", html)
            Assert.DoesNotContain("Too late", html)
            Assert.DoesNotContain("UsersMessages", html)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub OldestFirstAndFilesOnlyKeepTheRangesOrderAndFiles()
        Dim d = LogData.Make()
        Using f = TestEnv.StartManager()
            f.CentralLogToolStripMenuItem.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            c.cboUser.SelectedValue = CStr(d.A)
            Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15), oldestFirst:=True)
            Assert.Equal("m1 m2 m3 m4 m4 m10 m5 m5 m6 m8 m9", Ids(c))
            Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15), filesOnly:=True)
            Assert.Equal("m6 m10", Ids(c))
            Assert.Contains(">report.txt</span>", c._body.ToString())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub GroupChatGoingOnNextDayShowsItsMembersOnBothDays()
        Dim d = LogData.Make()
        Dim name = Unique("Eve")
        Dim e = gLS.AddUser(0, New User With {.LoginName = name.ToLower(), .DisplayName = name, .Active = True})
        d.WriteLog(CStr(e), "202405", LogData.Row("2024-05-01T13:00:00", CStr(d.C), "R", d.NameC, "n1", "Day one", "GroupChatKey=g2", "IsGroupChat=1"),
                   LogData.Row("2024-05-02T13:00:00", CStr(d.C), "R", d.NameC, "n2", "Day two", "GroupChatKey=g2", "IsGroupChat=1"))
        Using f = TestEnv.StartManager()
            Raise(f.btnUsers, "OnClick", EventArgs.Empty)
            SelectRow(f, e)
            f.mnuUserLog.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            Go(c, New Date(2024, 5, 1), New Date(2024, 5, 2))
            Assert.Equal("n2 n1", Ids(c))
            Assert.Equal(2, Regex.Matches(c._body.ToString(), Regex.Escape(name & ", " & d.NameC & "</div>")).Count)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub AllUsersShowsEachUsersMessagesDayByDayUnderTheirNames()
        Dim d = LogData.Make()
        Using f = TestEnv.StartManager()
            f.CentralLogToolStripMenuItem.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15))
            Assert.Equal("m8 m9 m6 m5 m5 m10 m10 m1 m2 m3 m4 m4 m1 m2", Ids(c))
            ' 03-10 and 03-15 hold both users' messages, each user under his name once per day.
            Assert.Equal(8, Regex.Matches(c._body.ToString(), "<div class='nameheader'>").Count)
            Assert.Equal(6, Regex.Matches(c._body.ToString(), "class=""logdateorange""").Count)
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ChatRoomViewLogOpensTheRoomsHistoryInAWindow()
        Dim d = LogData.Make()
        Using f = TestEnv.StartManager()
            Raise(f.btnChatRoom, "OnClick", EventArgs.Empty)
            SelectRow(f, d.Room.ChatRoomID)
            f.mnuChatRoomViewLog.PerformClick()
            Using c = Application.OpenForms.OfType(Of CentralLog)().Single(Function(x) x.TopLevel)
                Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15))
                Assert.Equal("r3 r1 r2", Ids(c))
                Assert.Contains(d.Room.RoomName & ":  " & d.NameA & ", " & d.NameB & "</div>", c._body.ToString())
                Go(c, New Date(2024, 3, 1), New Date(2024, 4, 15), oldestFirst:=True, filesOnly:=True)
                Assert.Equal("r3", Ids(c))
                Assert.Contains(">minutes.txt</span>", c._body.ToString())
            End Using
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LoadMoreGoesOnWhereThePageEndedAndPrintShowsAll()
        Dim d = LogData.Make()
        ' Dan's 180 messages on three days: a page ends at the first new day after 100 messages.
        Dim all = Enumerable.Range(0, 180).Select(Function(i) "b" & ((2 - i \ 60) * 60 + i Mod 60)).ToArray()
        Using f = TestEnv.StartManager()
            f.CentralLogToolStripMenuItem.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            ' All users (the viewer's own day by day paging), then Dan alone (ViewLog's).
            For Each user In {"0", CStr(d.D)}
                c.cboUser.SelectedValue = user
                Go(c, New Date(2024, 6, 1), New Date(2024, 6, 30))
                Assert.Equal(String.Join(" ", all.Take(120).ToArray()), Ids(c))
                Assert.Contains("window.external.ShowMorelog()", c._body.ToString())
                CType(c.webChat.ObjectForScripting, ChatScriptHelper).ShowMorelog()
                Assert.Equal(String.Join(" ", all), Ids(c))
                Assert.DoesNotContain("ShowMorelog", c._body.ToString())
            Next
            c.btnPrint.PerformClick()
            Assert.Equal(String.Join(" ", all), Ids(c))
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub EmptyRangeShowsTheNoLogResult()
        Dim d = LogData.Make()
        Using f = TestEnv.StartManager()
            f.CentralLogToolStripMenuItem.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            Go(c, New Date(2023, 1, 1), New Date(2023, 2, 1))
            Assert.Equal("<div class='nolog'>No chat history in the selected period.</div>", c._body.ToString())
            f.Close()
        End Using
    End Sub

    <Fact>
    Public Sub FileLinkInTheLogOpensTheFile()
        Dim d = LogData.Make()
        Dim opened = Path.Combine(d.SP, "opened.txt")
        Using f = TestEnv.StartManager()
            Raise(f.btnUsers, "OnClick", EventArgs.Empty)
            SelectRow(f, d.B)
            f.mnuUserLog.PerformClick()
            Dim c = f.pnlExtension.Controls.OfType(Of CentralLog)().Last()
            Go(c, New Date(2024, 3, 15), New Date(2024, 3, 15))
            Dim url = WebUtility.HtmlDecode(Regex.Match(c._body.ToString(), "OpenURL\('([^']+)'\)").Groups(1).Value)
            Assert.StartsWith("file:///", url)
            CType(c.webChat.ObjectForScripting, ChatScriptHelper).OpenURL(url)
            f.Close()
        End Using
        ' The attachment is a script: opening it runs it.
        For i = 1 To 50
            If File.Exists(opened) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Assert.Equal("opened", File.ReadAllText(opened).Trim())
    End Sub

    <Fact>
    Public Sub ChatLogSummaryCountsTheFilesAndExportsTheGrid()
        Dim d = LogData.Make()
        Dim csv = Path.Combine(d.SP, "summary.csv")
        Using f = TestEnv.StartManager()
            f.ChatLogReportToolStripMenuItem.PerformClick()
            Dim r = f.pnlExtension.Controls.OfType(Of ChatLogReport)().Last()
            r.dtpFrom.Value = New Date(2024, 3, 1)
            r.dtpTo.Value = New Date(2024, 4, 15)
            r.btnGo.PerformClick()
            Dim grid = r.lstReport.Items.Cast(Of ListViewItem)().Select(Function(li) String.Join(",", li.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text).ToArray())).ToArray()
            Assert.Equal({"+ " & d.NameA & ",5,5,2", "+ " & d.NameB & ",1,2,1"}, grid)
            ' Opening Ann's row lists her partners: Bob, and the group chat.
            Dim row = r.lstReport.Items(0).Bounds
            GetType(ListView).GetMethod("OnMouseClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r.lstReport, {New MouseEventArgs(MouseButtons.Left, 1, row.X + 5, row.Y + 2, 0)})
            Assert.Equal(4, r.lstReport.Items.Count)
            OnNextFileDialog(csv)
            GetType(LinkLabel).GetMethod("OnLinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(r.lnkExport, {New LinkLabelLinkClickedEventArgs(r.lnkExport.Links(0))})
            Assert.Equal({"""User"",""With"",""Sent"",""Received"",""Files""",
                          """" & d.NameA & ""","""",5,5,2",
                          """" & d.NameA & """,""" & d.NameB & """,4,4,2",
                          """" & d.NameA & """,""" & d.NameC & """,1,1,0",
                          """" & d.NameB & ""","""",1,2,1"}, File.ReadAllLines(csv))
            f.Close()
        End Using
    End Sub

End Class

''' <summary>Users, a room and the chat log and attachment files the server would keep for them.</summary>
Friend Class LogData
    Public LP, SP As String
    Public A, B, C, D As Long
    Public NameA, NameB, NameC As String
    Public Room As ChatRoom

    Private Shared _data As LogData

    ''' <summary>Makes the data once, and points the log and file settings at it.</summary>
    Public Shared Function Make() As LogData
        If gLS Is Nothing Then TestEnv.StartManager().Dispose()
        If _data Is Nothing Then
            Dim d As New LogData
            Dim tag = Guid.NewGuid().ToString("N").Substring(0, 6)
            d.LP = Path.Combine(TestEnv.ProgramDir, "chatlog-" & tag, "logs")
            d.SP = Path.Combine(TestEnv.ProgramDir, "chatlog-" & tag, "files")
            d.NameA = "Ann " & tag : d.NameB = "Bob " & tag : d.NameC = "Cid " & tag
            d.A = gLS.AddUser(0, New User With {.LoginName = "ann" & tag, .DisplayName = d.NameA, .Active = True})
            d.B = gLS.AddUser(0, New User With {.LoginName = "bob" & tag, .DisplayName = d.NameB, .Active = True})
            d.C = gLS.AddUser(0, New User With {.LoginName = "cid" & tag, .DisplayName = d.NameC, .Active = True})
            d.D = gLS.AddUser(0, New User With {.LoginName = "dan" & tag, .DisplayName = "Dan " & tag, .Active = True})
            d.Room = gLS.AddChatRoom(New ChatRoom With {.CompanyID = 0, .RoomKey = "room" & tag, .RoomName = "Team " & tag})
            gLS.AddChatRoomUser(d.Room.ChatRoomID, String.Format("{0}|k|O;{1}|k|U", d.A, d.B))
            d.Room = gLS.GetChatRoomByRoomID(d.Room.ChatRoomID)
            d.WriteLogs()
            _data = d
        End If
        gLS.SaveSettings(0, "LP", _data.LP, "", "")
        gLS.SaveSettings(0, "SP", _data.SP, "", "")
        Return _data
    End Function

    Private Sub WriteLogs()
        Dim a = CStr(Me.A), b = CStr(Me.B), c = CStr(Me.C)
        Dim reply = "{""Message"":""Reply to hello"",""UsersMessages"":[{""Displayname"":""" & NameA & """,""Date"":""2024-03-10"",""Message"":""Hello Bob"",""IsFile"":""""}]}"
        WriteLog(a, "202403",
            Row("2024-03-10T10:00:00", b, "S", NameB, "m1", "Hello Bob"),
            Row("2024-03-10T10:01:00", b, "R", NameB, "m2", "Hi Ann, how are you?"),
            Row("2024-03-10T10:02:00", b, "R", NameB, "m3", reply, "ReplyMessageID=m1"),
            Row("2024-03-10T10:03:00", b, "S", NameB, "m4", "Typo mesage"),
            Row("2024-03-10T10:04:00", b, "S", NameB, "m4", "Typo message", "IsEdit=1"),
            Row("2024-03-15T15:00:00", b, "S", NameB, "m10", "run.sh", "IsFile=1"),
            Row("2024-03-20T09:00:00", b, "S", NameB, "m5", "Secret oops"),
            Row("2024-03-20T09:01:00", b, "S", NameB, "m5", "", "IsDelete=1"))
        WriteLog(a, "202404",
            Row("2024-04-02T11:00:00", b, "R", NameB, "m6", "report.txt", "IsFile=1"),
            Row("2024-04-03T12:00:00", b, "R", NameB, "m7", "Office closed", "IsCustomMessage=1", "MailType=A", "MailSubject=Holiday", "FilesAttached=plan.txt"),
            Row("2024-04-05T13:00:00", c, "R", NameC, "g0", "Project X", "GroupChatKey=g1", "IsGroupChat=1", "IsGroupChatSubject=1"),
            Row("2024-04-05T13:01:00", c, "R", NameC, "m8", "Group hello", "GroupChatKey=g1", "IsGroupChat=1"),
            Row("2024-04-05T13:02:00", b & ";" & c, "S", "", "m9", "Group reply", "GroupChatKey=g1", "IsGroupChat=1"),
            Row("2024-04-20T10:00:00", b, "S", NameB, "m11", "Too late"))
        WriteLog(b, "202403",
            Row("2024-03-10T10:00:00", a, "R", NameA, "m1", "Hello Bob"),
            Row("2024-03-10T10:01:00", a, "S", NameA, "m2", "Hi Ann, how are you?"),
            Row("2024-03-15T15:00:00", a, "R", NameA, "m10", "run.sh", "IsFile=1"))
        WriteLog(Room.RoomKey, "202403",
            Row("2024-03-12T08:00:00", a, "", NameA, "r1", "Morning team"),
            Row("2024-03-12T08:05:00", b, "", NameB, "r2", "Morning"))
        WriteLog(Room.RoomKey, "202404",
            Row("2024-04-12T08:00:00", b, "", NameB, "r3", "minutes.txt", "IsFile=1"))
        ' Dan: three days of 60 messages, "b0" the first.
        WriteLog(CStr(D), "202406", Enumerable.Range(0, 180).Select(Function(i) Row(New Date(2024, 6, 1 + i \ 60, 9, 0, 0).AddSeconds(i Mod 60).ToString("s"), b, "S", NameB, "b" & i, "Bulk " & i)).ToArray())
        WriteFile("202404", b, "m6_report.txt", "report")
        WriteFile("202404", b, "m7_plan.txt", "plan")
        WriteFile("202404", Room.RoomKey, "r3_minutes.txt", "minutes")
        Dim script = WriteFile("202403", a, "m10_run.sh", "#!/bin/sh" & vbLf & "echo opened > '" & Path.Combine(SP, "opened.txt") & "'" & vbLf)
        Process.Start("chmod", "+x """ & script & """").WaitForExit()
    End Sub

    ''' <summary>A log line: the 44 fields in CsvLogEnum order, bare, with "&amp;" "," CR and LF written as codes.</summary>
    Friend Shared Function Row(ByVal time As String, ByVal userID As String, ByVal type As String, ByVal name As String, ByVal id As String, ByVal msg As String, ByVal ParamArray more() As String) As String
        Dim f(43) As String
        f(CsvLogEnum.CreatedTime) = time : f(CsvLogEnum.UserID) = userID : f(CsvLogEnum.Type) = type
        f(CsvLogEnum.DisplayName) = name : f(CsvLogEnum.MessageID) = id : f(CsvLogEnum.Message) = msg
        For Each m In more
            f(CInt([Enum].Parse(GetType(CsvLogEnum), m.Split("="c)(0)))) = m.Substring(m.IndexOf("="c) + 1)
        Next
        Return String.Join(",", f.Select(Function(x) If(x, "").Replace("&", "&#38;").Replace(",", "&#44;").Replace(vbCr, "&#13;").Replace(vbLf, "&#10;")).ToArray())
    End Function

    Friend Sub WriteLog(ByVal folder As String, ByVal month As String, ByVal ParamArray rows() As String)
        Dim dir = Path.Combine(LP, "0", folder)
        Directory.CreateDirectory(dir)
        File.WriteAllLines(Path.Combine(dir, month & ".csv"), rows)
    End Sub

    ''' <summary>An attachment as the server keeps it: &lt;SP&gt;/0/yyyyMM/&lt;sender or room&gt;/&lt;message ID&gt;_&lt;name&gt;.</summary>
    Private Function WriteFile(ByVal month As String, ByVal key As String, ByVal name As String, ByVal text As String) As String
        Dim dir = Path.Combine(SP, "0", month, key)
        Directory.CreateDirectory(dir)
        File.WriteAllText(Path.Combine(dir, name), text)
        Return Path.Combine(dir, name)
    End Function
End Class
