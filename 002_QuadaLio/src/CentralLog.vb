Imports System.Text
Imports System.Text.RegularExpressions
Imports OM.OMLSDB.DTO

''' <summary>
''' The chat history viewer. New() browses every user's history (or one chosen user's), New(tag,
''' False) opens the history of the user whose ID is tag, and New(tag, True) that of the chat room
''' whose ID is tag. ViewLog builds the HTML a page at a time; "load more" in the page calls
''' ShowMoreLog through ChatScriptHelper (window.external).
''' </summary>
Public Class CentralLog
    Private Const ALL_ITEMS As String = "0"

    Private ReadOnly _tag As Object
    Private ReadOnly _isChatRoom As Boolean
    Private ReadOnly _isSingleUser As Boolean

    Private _viewLog As ViewLog
    ''' <summary>
    ''' The page's body as given to the browser (the tests read it: the browser has no engine under Mono).
    ''' </summary>
    Friend ReadOnly _body As New StringBuilder
    Private _printPending As Boolean
    Private _room As ChatRoom
    Private _users() As User

    ' Search values kept for the pages that follow.
    Private _startDate As Date
    Private _endDate As Date
    Private _filesOnly As Boolean
    Private _userID As Long
    Private _childUserID As Long
    Private _roomUser As String = String.Empty
    ' All-user paging: the day (going back from the end date) and the index of the next user to
    ' read on that day.
    Private _day As Date
    Private _userIndex As Integer

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
    End Sub

    Public Sub New(ByVal tag As Object, ByVal isChatRoom As Boolean)
        Me.New()
        _tag = tag
        _isChatRoom = isChatRoom
        _isSingleUser = Not isChatRoom
    End Sub

    Private Sub CentralLog_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            webChat.ObjectForScripting = New ChatScriptHelper(Me)
            dtpFrom.Value = Date.Today.AddDays(-7)
            dtpTo.Value = Date.Today
            cboOrder.SelectedIndex = 0
            LoadFilters()
            ShowLog()
        Catch ex As Exception
            Func.AppendFile("CentralLog_Load", ex)
        End Try
    End Sub

    Private Sub LoadFilters()
        _users = gLS.GetUserList(COMPANY_ID).OrderBy(Function(u) u.DisplayName).ToArray()
        Dim others As New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)(ALL_ITEMS, "-- All Users --")}
        others.AddRange(_users.Select(Function(u) New KeyValuePair(Of String, String)(CStr(u.UserID), u.DisplayName)))

        If _isChatRoom Then
            ' A room is filtered by the name of the member who wrote.
            _room = gLS.GetChatRoomByRoomID(_tag)
            If _room Is Nothing Then Throw New ApplicationException("Chat room not found: " & CStr(_tag))
            lblTitle.Text = "# " & _room.RoomName
            Dim members As New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)(String.Empty, "-- All Members --")}
            members.AddRange(gLS.GetChatRoomUserWithDisplayname(_room.RoomKey).Select(Function(u) New KeyValuePair(Of String, String)(u.UserDisplayName, u.UserDisplayName)))
            BindCombo(cboUser, members)
            lblWith.Visible = False
            cboWith.Visible = False
        ElseIf _isSingleUser Then
            Dim user As User = _users.FirstOrDefault(Function(u) u.UserID = CLng(_tag))
            lblTitle.Text = If(user Is Nothing, CStr(_tag), user.DisplayName)
            BindCombo(cboUser, New List(Of KeyValuePair(Of String, String)) From {New KeyValuePair(Of String, String)(CStr(_tag), lblTitle.Text)})
            cboUser.Enabled = False
            BindCombo(cboWith, others.Where(Function(p) p.Key <> CStr(_tag)).ToList())
        Else
            lblTitle.Text = "Chat History"
            BindCombo(cboUser, others)
            ' A list of its own: combos bound to one list share its position.
            BindCombo(cboWith, others.ToList())
        End If
    End Sub

    Private Sub BindCombo(ByVal cbo As ComboBox, ByVal items As List(Of KeyValuePair(Of String, String)))
        cbo.DisplayMember = "Value"
        cbo.ValueMember = "Key"
        cbo.DataSource = items
    End Sub

    Private Sub btnGo_Click(sender As Object, e As EventArgs) Handles btnGo.Click
        ShowLog()
    End Sub

    ''' <summary>
    ''' Shows the whole range without "load more" and prints it once the browser has loaded it.
    ''' </summary>
    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        ShowLog(True)
    End Sub

    Private Sub webChat_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles webChat.DocumentCompleted
        If Not _printPending Then Return
        _printPending = False
        webChat.ShowPrintDialog()
    End Sub

    ''' <summary>
    ''' Starts a new search with the chosen filters and shows its first page.
    ''' </summary>
    Private Sub ShowLog(Optional ByVal isPrint As Boolean = False)
        Try
            Cursor = Cursors.WaitCursor
            _body.Clear()
            If dtpFrom.Value.Date > dtpTo.Value.Date Then
                MsgBox("The start date must not be after the end date.")
                Return
            End If
            Dim lp As Settings = gLS.GetSettings(COMPANY_ID, "LP")
            If lp Is Nothing OrElse String.IsNullOrEmpty(lp.Value) Then
                _body.Append("<div class='nolog'>Chat history logging is not enabled.</div>")
                RenderDocument()
                Return
            End If

            _viewLog = New ViewLog(Me)
            ' Newest first: the days from the newest, each "load more" bringing the earlier ones;
            ' ViewLog resumes from the day the page stopped at.
            _viewLog.IsDescendingOrder = cboOrder.SelectedIndex = 0
            _viewLog.IsPrintLog = isPrint
            _startDate = dtpFrom.Value.Date
            _endDate = dtpTo.Value.Date.AddDays(1).AddSeconds(-1)
            _filesOnly = chkFilesOnly.Checked
            If _isChatRoom Then
                _roomUser = CStr(cboUser.SelectedValue)
            Else
                Long.TryParse(CStr(cboUser.SelectedValue), _userID)
                Long.TryParse(CStr(cboWith.SelectedValue), _childUserID)
            End If
            _day = If(_viewLog.IsDescendingOrder, dtpTo.Value.Date, dtpFrom.Value.Date)
            _userIndex = 0

            LoadNextPage()
            _body.Append(_viewLog.GetLogList())
            If _body.Length = 0 Then _body.Append("<div class='nolog'>No chat history in the selected period.</div>")
            _printPending = isPrint
            RenderDocument()
        Catch ex As Exception
            Func.AppendFile("ShowLog", ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Adds the next page to the ViewLog's HTML. A page ends where ViewLog writes its load-more
    ''' link.
    ''' </summary>
    Private Sub LoadNextPage()
        If _isChatRoom Then
            _viewLog.AppendChatRoomLog(_startDate, _endDate, _room.RoomKey, _room.RoomName, _roomUser, _filesOnly)
        ElseIf _userID > 0 Then
            _viewLog.AppendLog(_startDate, _endDate, _userID, _filesOnly, False, _childUserID)
        Else
            ' All users: day by day in the chosen order, and on each day user by user under one
            ' date header. ViewLog ends a page after a user whose messages filled it; the next page
            ' goes on with the next user of that day.
            Do While _day >= _startDate AndAlso _day <= _endDate
                If _userIndex = 0 Then _viewLog.IsNewDate = True
                Do While _userIndex < _users.Length
                    Dim uid As Long = _users(_userIndex).UserID
                    _userIndex += 1
                    If Not _viewLog.AppendLog(_day, _day.AddDays(1).AddSeconds(-1), uid, _filesOnly, True, _childUserID) Then Return
                Loop
                _day = _day.AddDays(If(_viewLog.IsDescendingOrder, -1, 1))
                _userIndex = 0
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Called from the page's load-more link: the next page takes the place of the link.
    ''' </summary>
    Public Sub ShowMoreLog()
        Try
            If _viewLog Is Nothing Then Return
            Cursor = Cursors.WaitCursor
            Dim linkID As String = _viewLog.GetPreviousMessageID(_viewLog.LastMessageID)
            _viewLog.ClearLog()
            LoadNextPage()
            Dim html As String = _viewLog.GetLogList()

            ' The link is the last thing of the page before, so the new page follows what is left.
            Dim linkStart As Integer = _body.ToString().LastIndexOf("<div id='" & linkID & "'", StringComparison.Ordinal)
            If linkStart >= 0 Then _body.Remove(linkStart, _body.Length - linkStart)
            _body.Append(html)

            Dim link As HtmlElement = If(webChat.Document Is Nothing, Nothing, webChat.Document.GetElementById(linkID))
            If link IsNot Nothing Then
                link.OuterHtml = html
            Else
                RenderDocument()
            End If
        Catch ex As Exception
            Func.AppendFile("ShowMoreLog", ex)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub RenderDocument()
        webChat.DocumentText = "<html><head><meta http-equiv='X-UA-Compatible' content='IE=edge'><meta charset='utf-8'><style>" &
            HtmlHelper.GetStyles() & "</style></head><body>" & _body.ToString() & "</body></html>"
    End Sub

    ''' <summary>
    ''' The text smileys of a message become emoji. The message is already HTML-encoded, so "&lt;3"
    ''' is a heart. A smiley counts only as a word of its own, so URLs and markup are left alone.
    ''' </summary>
    Public Function ReplaceEmojiSymbolToImage(ByVal msg As String) As String
        Try
            If String.IsNullOrEmpty(msg) Then Return msg
            Return _emojiPattern.Replace(msg, Function(m As Match) String.Format("<span class='emoji' title='{0}'>{1}</span>", m.Value, _emojis(m.Value)))
        Catch ex As Exception
            Func.AppendFile("ReplaceEmojiSymbolToImage", ex)
            Return msg
        End Try
    End Function

    Private Shared ReadOnly _emojis As New Dictionary(Of String, String) From {
        {":)", "&#x1F642;"}, {":-)", "&#x1F642;"}, {":(", "&#x1F641;"}, {":-(", "&#x1F641;"},
        {";)", "&#x1F609;"}, {";-)", "&#x1F609;"}, {":D", "&#x1F600;"}, {":-D", "&#x1F600;"},
        {":P", "&#x1F61B;"}, {":-P", "&#x1F61B;"}, {":O", "&#x1F62E;"}, {":-O", "&#x1F62E;"},
        {":&#39;(", "&#x1F622;"}, {"&lt;3", "&#x2764;"}, {"(y)", "&#x1F44D;"}, {"(n)", "&#x1F44E;"}}

    Private Shared ReadOnly _emojiPattern As New Regex("(?<=^|\s|>)(" & String.Join("|", _emojis.Keys.Select(Function(k) Regex.Escape(k)).ToArray()) & ")(?=$|\s|<)", RegexOptions.Compiled)
End Class
