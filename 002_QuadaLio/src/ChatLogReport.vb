Imports System.IO
Imports System.Text
Imports OM.OMLSDB.DTO

''' <summary>
''' Chat log summary: for each user, the messages sent and received and the files exchanged in a
''' date range, counted from the users' chat log files. Clicking a user lists the same counts per
''' person (or group chat) the user talked with.
''' </summary>
Public Class ChatLogReport
    Private ReadOnly _children As New Dictionary(Of Long, List(Of ChatLogReportDetails))
    Private _rows As New List(Of ChatLogReportDetails)

    Private Sub ChatLogReport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        dtpFrom.Value = Date.Today.AddDays(-30)
        dtpTo.Value = Date.Today
    End Sub

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        Try
            Cursor = Cursors.WaitCursor
            LoadReport()
        Catch ex As Exception
            Func.AppendFile("ChatLogReport", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub LoadReport()
        lstReport.Items.Clear()
        _children.Clear()
        _rows = New List(Of ChatLogReportDetails)
        Dim lp As Settings = gLS.GetSettings(COMPANY_ID, "LP")
        If lp Is Nothing OrElse String.IsNullOrEmpty(lp.Value) Then
            lblInfo.Text = "Chat history logging is not enabled."
            Return
        End If

        Dim users() As User = gLS.GetUserList(COMPANY_ID)
        Dim names As Dictionary(Of String, String) = users.ToDictionary(Function(u) CStr(u.UserID), Function(u) u.DisplayName)
        Dim startDate As Date = dtpFrom.Value.Date
        Dim endDate As Date = dtpTo.Value.Date.AddDays(1).AddSeconds(-1)

        For Each u As User In users.OrderBy(Function(x) x.DisplayName)
            Dim logs As List(Of CsvLogDetails) = CsvLog.ReadLog(Path.Combine(lp.Value, CStr(COMPANY_ID), CStr(u.UserID)), startDate, endDate)
            If logs Is Nothing OrElse logs.Count = 0 Then Continue For
            Dim row As New ChatLogReportDetails With {.Key = CStr(u.UserID), .Name = u.DisplayName, .UserID = u.UserID}
            Dim partners As New Dictionary(Of String, ChatLogReportDetails)
            For Each log As CsvLogDetails In logs
                ' Reactions, votes, edits and deletions refer to a message already counted; a group
                ' chat's subject row is no message.
                If log.IsReactedMessage = "1" OrElse log.IsVotedMessage = "1" OrElse log.IsEdit = "1" OrElse log.IsDelete = "1" OrElse log.IsGroupChatSubject = "1" Then Continue For
                ' UserID is the other side of the message: the receiver of a sent one, the sender
                ' of a received one. Group chats are counted under their group key.
                Dim key As String = If(log.IsGroupChat = "1" AndAlso Not String.IsNullOrEmpty(log.GroupChatKey), log.GroupChatKey, log.UserID)
                Dim child As ChatLogReportDetails = Nothing
                If Not partners.TryGetValue(key, child) Then
                    Dim partnerNames = log.UserID.Split(";"c).Select(Function(id) If(names.ContainsKey(id), names(id), log.DisplayName))
                    child = New ChatLogReportDetails With {.Key = key, .Name = String.Join(", ", partnerNames.Distinct().ToArray()), .IsChild = True, .UserID = u.UserID}
                    partners.Add(key, child)
                End If
                For Each d As ChatLogReportDetails In {row, child}
                    If log.Type = "S" Then d.SentCount += 1 Else d.ReceivedCount += 1
                    If log.IsFile = "1" Then d.FilesCount += 1
                Next
            Next
            _rows.Add(row)
            _children(u.UserID) = partners.Values.OrderBy(Function(c) c.Name).ToList()
            AddRow(row, lstReport.Items.Count)
        Next
        lblInfo.Text = String.Format("{0} user(s) with chat history from {1} to {2}.", _rows.Count, startDate.ToShortDateString, dtpTo.Value.Date.ToShortDateString)
    End Sub

    Private Sub AddRow(ByVal d As ChatLogReportDetails, ByVal index As Integer)
        Dim li As New ListViewItem(If(d.IsChild, "      " & d.Name, "+ " & d.Name))
        li.SubItems.Add(CStr(d.SentCount))
        li.SubItems.Add(CStr(d.ReceivedCount))
        li.SubItems.Add(CStr(d.FilesCount))
        li.Tag = d
        If d.IsChild Then li.ForeColor = Color.DimGray
        lstReport.Items.Insert(index, li)
    End Sub

    ''' <summary>
    ''' A click on a user shows or hides the rows of the people that user talked with.
    ''' </summary>
    Private Sub lstReport_MouseClick(sender As Object, e As MouseEventArgs) Handles lstReport.MouseClick
        Try
            Dim li As ListViewItem = lstReport.GetItemAt(e.X, e.Y)
            If li Is Nothing Then Return
            Dim d As ChatLogReportDetails = CType(li.Tag, ChatLogReportDetails)
            If d.IsChild Then Return
            lstReport.BeginUpdate()
            Dim nextIndex As Integer = li.Index + 1
            If nextIndex < lstReport.Items.Count AndAlso CType(lstReport.Items(nextIndex).Tag, ChatLogReportDetails).IsChild Then
                Do While nextIndex < lstReport.Items.Count AndAlso CType(lstReport.Items(nextIndex).Tag, ChatLogReportDetails).IsChild
                    lstReport.Items.RemoveAt(nextIndex)
                Loop
                li.Text = "+ " & d.Name
            Else
                For Each c As ChatLogReportDetails In _children(d.UserID)
                    AddRow(c, nextIndex)
                    nextIndex += 1
                Next
                li.Text = "- " & d.Name
            End If
            lstReport.EndUpdate()
        Catch ex As Exception
            Func.AppendFile("lstReport_MouseClick", ex)
        End Try
    End Sub

    Private Sub lnkExport_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkExport.LinkClicked
        Try
            If lstReport.Items.Count = 0 Then
                MsgBox("There is nothing to export.")
                Return
            End If
            Using dlg As New SaveFileDialog With {.Filter = "CSV files|*.csv", .FileName = "ChatLogSummary.csv"}
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                Dim sb As New StringBuilder
                sb.AppendLine("""User"",""With"",""Sent"",""Received"",""Files""")
                ' The rows as the grid shows them, a user's partners under the user when opened.
                For Each li As ListViewItem In lstReport.Items
                    Dim d As ChatLogReportDetails = CType(li.Tag, ChatLogReportDetails)
                    If d.IsChild Then
                        AppendCsvRow(sb, _rows.First(Function(r) r.UserID = d.UserID).Name, d.Name, d)
                    Else
                        AppendCsvRow(sb, d.Name, String.Empty, d)
                    End If
                Next
                File.WriteAllText(dlg.FileName, sb.ToString(), Encoding.UTF8)
            End Using
        Catch ex As Exception
            Func.AppendFile("ChatLogReport_Export", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub AppendCsvRow(ByVal sb As StringBuilder, ByVal userName As String, ByVal withName As String, ByVal d As ChatLogReportDetails)
        sb.AppendFormat("""{0}"",""{1}"",{2},{3},{4}", userName.Replace("""", """"""), withName.Replace("""", """"""), d.SentCount, d.ReceivedCount, d.FilesCount).AppendLine()
    End Sub
End Class
