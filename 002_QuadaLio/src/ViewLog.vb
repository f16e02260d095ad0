' Builds an HTML transcript of stored chat logs in one StringBuilder that callers read back with
' GetLogList. AppendLog renders one user's direct messages day by day and, at each new day, hands
' that day's group-chat entries to AppendGroupChatLog; AppendChatRoomLog renders a chat room's
' log. Both parse CsvLog entries, sort them with SortEditDeleteMessages and share paging state
' (_chatCount, _lastDate, _lastMessageID): when a page is full at a day boundary they append a
' "load more" link and return False, and the next call resumes from _lastDate. Reaction and vote
' entries are collected into ReactVoteLogs instead of being rendered. Fields such as _startChat,
' _prevName, _prevDate and _clrbk carry grouping state between the per-message render helpers.
Imports System.Text
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO
Imports OM
Imports OM.OMLSDB.DTO
Imports OM.OMCommon
Imports System.Globalization

Public Class ViewLog
    ''' <summary>
    ''' Receives every piece of HTML through AppendChatLog(String); GetLogList reads it, and
    ''' ClearLog and ClearAll replace it.
    ''' </summary>
    Private _logs As New StringBuilder
    ''' <summary>
    ''' Display name of the last rendered message; IsLastUser compares it with the next sender to
    ''' decide whether to repeat the name and time.
    ''' </summary>
    Private _prevName As String
    ''' <summary>
    ''' Time of the last rendered message. A year of 1900 means "nothing rendered yet" and forces
    ''' the next entry to open a new day.
    ''' </summary>
    Private _prevDate As Date
    ''' <summary>
    ''' Paging cursor: the unconverted date of the most recent day header. While its year is 1900 or
    ''' lower the last-date filter is off; AppendChatRoomLog resets it on reload, and AppendLog
    ''' never resets it.
    ''' </summary>
    Private _lastDate As Date
    Private _lastMessageID As String
    ''' <summary>
    ''' Counts messages rendered since the last page break. It is compared with _pageSize only at
    ''' day boundaries, so a page always ends on a whole day. For example, 95 messages followed by a
    ''' 30-message day gives 125, and the break comes at the next day.
    ''' </summary>
    Private _chatCount As Integer
    ''' <summary>
    ''' Counterpart name captured when the current block started; the detailed AppendChatLog opens a
    ''' new block when a message involves neither this name nor the viewer.
    ''' </summary>
    Private _newName As String
    ''' <summary>
    ''' When True, the next message opens a new block with a header and a toggled background.
    ''' IsLastUser returns False while it is set, so the first message of a block always shows its
    ''' name and time.
    ''' </summary>
    Private _startChat As Boolean
    ''' <summary>
    ''' Alternates between "whitebk" and "greybk" and is written as the id of each block, so
    ''' neighbouring blocks differ. When it is "greybk", reply previews are built with "white".
    ''' </summary>
    Private _clrbk As String = "whitebk"
    ''' <summary>
    ''' Group-chat key of the last rendered group message inside AppendGroupChatLog;
    ''' AppendChatRoomLog also stores its room key here to detect a switch to another room.
    ''' </summary>
    Private _prevGroupchatKey As String
    ''' <summary>
    ''' User list with photos, loaded on the first AppendLog call and kept until ClearAll; every
    ''' name and photo lookup goes through it.
    ''' </summary>
    Private _aUsers As OM.OMLSDB.DTO.User()
    ''' <summary>
    ''' Root folder for stored attachment files, taken from the "SP" setting in the constructor;
    ''' _isFileLog is True only when that setting has a value.
    ''' </summary>
    Private _fileLogPath As String = String.Empty
    Private _isFileLog As Boolean
    Private _dateFormat As String = System.Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern
    ''' <summary>
    ''' Parsed log cache shared by both Append methods. AppendLog reloads it only when it is Nothing
    ''' or in all-user mode, so later pages reuse the same list and ignore new date arguments.
    ''' </summary>
    Private _chatLogs As List(Of CsvLogDetails)
    ''' <summary>
    ''' Reaction and vote entries collected while rendering; only ClearAll empties it.
    ''' </summary>
    Private _reactVoteLogs As New List(Of CsvLogDetails)
    Private _pageSize As Integer = 100
    ''' <summary>
    ''' User and room IDs rendered so far, each added once. ClearAll sets both lists to Nothing, and
    ''' the Append methods recreate them when needed.
    ''' </summary>
    Private _displayedUsers As New List(Of Long)
    Private _displayedRooms As New List(Of String)

    ''' <summary>
    ''' Supplies emoji-to-image replacement and the reaction HTML shown under each message.
    ''' </summary>
    Private _centralLog As CentralLog

    ''' <summary>
    ''' When True, paging is skipped, so the whole selected range is rendered in one call.
    ''' </summary>
    Public IsPrintLog As Boolean
    ''' <summary>
    ''' In all-user mode a date header is written only while this is True. AppendLog clears it at
    ''' every new day, so the caller must set it again to get another header.
    ''' </summary>
    Public IsNewDate As Boolean
    ''' <summary>
    ''' Switches SortEditDeleteMessages to newest-first and changes the direction of the last-date
    ''' filter.
    ''' </summary>
    Public IsDescendingOrder As Boolean

    ''' <summary>
    ''' ID of the last message rendered; the "load more" link takes its element id from it.
    ''' </summary>
    Public ReadOnly Property LastMessageID As String
        Get
            Return _lastMessageID
        End Get
    End Property

    Public ReadOnly Property ChatCount As Integer
        Get
            Return _chatCount
        End Get
    End Property

    Public ReadOnly Property PageSize As Integer
        Get
            Return _pageSize
        End Get
    End Property

    Public ReadOnly Property LastDate As Date
        Get
            Return _lastDate
        End Get
    End Property

    ''' <summary>
    ''' Returns the field itself rather than a copy, so callers see later additions, and get Nothing
    ''' after ClearAll until AppendLog in all-user mode recreates the list.
    ''' </summary>
    Public ReadOnly Property DisplayedUsers As List(Of Long)
        Get
            Return _displayedUsers
        End Get
    End Property

    Public ReadOnly Property DisplayedRooms As List(Of String)
        Get
            Return _displayedRooms
        End Get
    End Property

    Public ReadOnly Property ReactVoteLogs As List(Of CsvLogDetails)
        Get
            Return _reactVoteLogs
        End Get
    End Property

    ''' <summary>
    ''' Reads the "SP" setting to enable file links. Any exception is written to the error log, and
    ''' construction carries on with file links disabled.
    ''' </summary>
    Public Sub New(ByVal cLog As CentralLog)
        Try
            _centralLog = cLog
            Dim logPathSetting As OMLSDB.DTO.Settings = gLS.GetSettings(COMPANY_ID, "SP")
            If logPathSetting IsNot Nothing AndAlso Not String.IsNullOrEmpty(logPathSetting.Value) Then
                _isFileLog = True
                _fileLogPath = logPathSetting.Value
            End If
            _prevDate = New Date(1900, 1, 1)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Empties only the HTML buffer; paging and grouping state are kept, so a following Append call
    ''' continues from where the last one stopped.
    ''' </summary>
    Public Sub ClearLog()
        Try
            _logs.Clear()
            _logs = New StringBuilder
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the buffered HTML without clearing it, and resets HtmlHelper's user and room
    ''' tracking.
    ''' </summary>
    Public Function GetLogList()
        HtmlHelper.ClearUsersAndRooms()
        Return _logs.ToString
    End Function

    ''' <summary>
    ''' Renders userID's messages between the two dates. Returns False when a page break link was
    ''' written or the "LP" setting is missing, and True otherwise, including when nothing matched
    ''' or an exception was logged. isAllUser stacks several users into one document, adding a name
    ''' header per day, and applies paging only after the whole user. childUser keeps only entries
    ''' with that exact counterpart ID, and isFileOnly keeps only file messages.
    ''' </summary>
    Public Function AppendLog(ByVal startDate As Date, ByVal endDate As Date, ByVal userID As Long, ByVal isFileOnly As Boolean, Optional ByVal isAllUser As Boolean = False, Optional ByVal childUser As Long = 0) As Boolean
        Try

            ' Without an "LP" log root nothing is read and False is returned. AppendChatRoomLog
            ' falls back to OFFLINE_PATH in the same situation.
            Dim logPathSetting As OMLSDB.DTO.Settings = gLS.GetSettings(COMPANY_ID, "LP")
            If logPathSetting Is Nothing OrElse String.IsNullOrEmpty(logPathSetting.Value) Then
                Return False
            End If

            Dim pathValue As String = Path.Combine(logPathSetting.Value, COMPANY_ID, userID)
            Dim chatUsers(), fromVal, displayNameVal, fromPhotoKey, toDisplayname As String
            Dim isEdited As Boolean
            Dim chatTime As Date
            Dim message As String
            Dim cUserID As Long
            Dim userName As String = String.Empty
            Dim user As OM.OMLSDB.DTO.User
            Dim photoKey As String = String.Empty
            Dim aReplyLog As JsonMessage
            Dim replyToMessage As String = String.Empty

            ' The first call, and every all-user call, reads and sorts the CSV log; other calls
            ' reuse the sorted cache so repeated page requests walk the same list.
            If _chatLogs Is Nothing OrElse isAllUser Then
                If isAllUser AndAlso _displayedUsers Is Nothing Then _displayedUsers = New List(Of Long)
                If isAllUser AndAlso _displayedUsers.Where(Function(id) id = userID).Count = 0 Then
                    _displayedUsers.Add(userID)
                End If
                _chatLogs = CsvLog.ReadLog(pathValue, startDate, endDate)
                ' An empty or missing log returns True without writing anything.
                If _chatLogs Is Nothing OrElse _chatLogs.Count = 0 Then
                    Return True
                End If
                _chatLogs = SortEditDeleteMessages(_chatLogs)
            End If

            If _aUsers Is Nothing Then
                _aUsers = gLS.GetUserListWithPhoto(COMPANY_ID)
            End If

            ' Viewer's display name and photo; both stay empty when userID is 0 or not found in
            ' _aUsers.
            If userID > 0 Then
                user = _aUsers.Where(Function(u) u.UserID = userID).FirstOrDefault
                If user IsNot Nothing Then
                    userName = user.DisplayName
                    If user.UserPhoto IsNot Nothing Then
                        photoKey = user.UserPhoto.PhotoKey
                    End If
                End If
            End If

            ' Filters below build new lists, so the cached _chatLogs stays complete for later
            ' pages.
            Dim aLog As List(Of CsvLogDetails) = _chatLogs

            'Filter by last date
            If _lastDate.Year > 1900 Then
                If IsDescendingOrder Then
                    aLog = (From m In aLog Where ConvertDateString(m.CreatedTime) < _lastDate.AddDays(1)).ToList
                Else
                    aLog = (From m In aLog Where CDate(m.CreatedTime) >= _lastDate).ToList()
                End If
            End If

            'Filter by Child user
            If childUser > 0 Then
                ' Compared as strings, so an entry whose UserID holds a ";" list matches only when
                ' the whole string equals childUser.
                aLog = (From m In aLog Where m.UserID = childUser.ToString).ToList()
            End If

            If isFileOnly Then
                aLog = (From m In aLog Where m.IsFile = "1").ToList()
            End If

            ' Group-chat entries are pulled out once; the main loop skips them and renders them
            ' per day through AppendGroupChatLog when that day's header is written.
            Dim aGLog As List(Of CsvLogDetails) = (From m In aLog Where m.IsGroupChat = "1").ToList()

            ' Resetting the sentinel makes the first renderable entry of each call open a new day.
            _prevDate = New Date(1900, 1, 1)
            _prevGroupchatKey = String.Empty
            Dim chatDate As Date
            ' Each entry has its own Try, so a bad entry is logged and skipped while the rest
            ' still render.
            For Each log As CsvLogDetails In aLog
                Try

                    ' Reactions and votes are never drawn. Entries of Type "S" get the viewer's
                    ' userID before being stored.
                    If CBoolean(log.IsReactedMessage) OrElse CBoolean(log.IsVotedMessage) Then

                        If log.Type.Equals("S") Then
                            log.UserID = userID
                        End If
                        AddReactVoteLog(log)
                        Continue For
                    End If

                    ' chatDate is the stored time and chatTime is its local conversion. Day
                    ' grouping and display use chatTime, while _lastDate takes chatDate's date.
                    chatDate = ConvertDateString(log.CreatedTime)
                    chatTime = chatDate.ToLocalTime()


                    ' A new day starts on the first entry or when the local calendar day differs
                    ' from the last rendered message, as measured by DateDiff in days.
                    If _prevDate.Year = 1900 OrElse DateDiff(DateInterval.Day, _prevDate.Date, chatTime.Date) <> 0 Then 'New Date
                        _startChat = True
                        _lastDate = chatDate.Date
                        ' Page break in single-user mode when not printing: the counter resets,
                        ' the link is appended and False is returned before this day's header.
                        ' _lastDate already names the unrendered day, so the next call resumes
                        ' there.
                        If Not isAllUser AndAlso _chatCount >= _pageSize AndAlso Not IsPrintLog Then
                            _chatCount = 0
                            DisplayShowPreviousMessageLink()
                            Return False
                        ElseIf (Not isAllUser OrElse (isAllUser AndAlso IsNewDate)) Then
                            AppendChatLog("<div class=""logdateorange"">" & chatTime.ToString(_dateFormat) & "</div>" + "<div class=""datebox""> <span class=""datefont"">" _
                                   + chatTime.ToString("dd") + "<br></span><span class=""monthfont"">" + ToDateHeaderFormat(chatTime) + "</span></div><br><br>")
                        End If
                        IsNewDate = False
                        ' In all-user mode, the viewer's photo and name head each day so the
                        ' stacked users can be told apart.
                        If isAllUser Then
                            AppendChatLog("<div class='nameheader'>" & HtmlHelper.GetUserImage(photoKey, "middle") & "   " & OM.OMCommon.Func.HttpHtmlEncode(userName) & "</div>")
                        End If
                        ' Clearing the previous sender makes the day's first message show its name
                        ' and time.
                        _prevName = String.Empty
                        _prevDate = New Date(1900, 1, 1)

                        ' Selects the group chats whose stored date equals this entry's stored
                        ' date and renders them before the day's direct messages. _startChat is
                        ' set again afterwards because AppendGroupChatLog consumes it.
                        Dim qGLogByDate As List(Of CsvLogDetails) = (From m In aGLog Where ConvertDateString(m.CreatedTime).Date = CDate(log.CreatedTime).Date).ToList()
                        AppendGroupChatLog(userName, qGLogByDate)
                        _startChat = True
                    End If


                    ' Continue For also skips the counters at the end of the loop, so group
                    ' entries never count toward the page size and never update _lastMessageID.
                    If CBoolean(log.IsGroupChat) Then
                        Continue For
                    Else
                        fromPhotoKey = String.Empty : toDisplayname = String.Empty
                        Dim fromID As Long
                        ' The text is HTML-encoded first; URL links, <br> tags, reply text and
                        ' emoji images are added afterwards so the tags they insert are not
                        ' escaped.
                        message = OM.OMCommon.Func.HttpHtmlEncode(log.Message)
                        If CBoolean(log.IsApiNotify) Then
                            message = StringHelper.ConvertUrl(message)
                        End If

                        replyToMessage = String.Empty
                        aReplyLog = Nothing
                        isEdited = False

                        message = StringHelper.ReplaceNewlineToBR(message)

                        ' HtmlHelper.GetReplyMessage builds the quoted preview. If aReplyLog comes
                        ' back set, the displayed text becomes its Message, encoded; otherwise the
                        ' preview is dropped.
                        If Not String.IsNullOrEmpty(log.ReplyMessageID) Then
                            replyToMessage = HtmlHelper.GetReplyMessage(log.MessageID, aReplyLog, message, userID, String.Empty, log.ReplyMessageID, Nothing, IIf(_clrbk = "greybk", "white", ""))
                            If aReplyLog IsNot Nothing Then
                                If isEdited Then
                                    message = ConvertToEditedMessage(OM.OMCommon.Func.HttpHtmlEncode(aReplyLog.Message))
                                Else
                                    message = OM.OMCommon.Func.HttpHtmlEncode(aReplyLog.Message)
                                End If
                            Else
                                replyToMessage = String.Empty
                            End If
                        End If

                        message = _centralLog.ReplaceEmojiSymbolToImage(message)


                        ' A ";"-separated UserID names several recipients. Their names are joined
                        ' with "; " in _aUsers order, and IDs not in _aUsers drop out.
                        If log.UserID.Contains(";") Then
                            chatUsers = log.UserID.Split(";")

                            toDisplayname = String.Join("; ", _aUsers.Where(Function(u) chatUsers.Contains(CStr(u.UserID))).Select(Function(u) u.DisplayName).ToArray)
                        Else
                            toDisplayname = (From u In _aUsers Where u.UserID = log.UserID Select u.DisplayName).FirstOrDefault
                        End If

                        ' Falls back to the name stored in the log entry, then to an empty string,
                        ' so the Contains calls below never see Nothing.
                        If String.IsNullOrEmpty(toDisplayname) Then toDisplayname = log.DisplayName

                        If toDisplayname Is Nothing Then toDisplayname = String.Empty

                        ' Type "S" is a message the viewer sent: the viewer is shown as sender and
                        ' fromID is the viewer. Otherwise the counterpart is the sender and fromID
                        ' is the counterpart, which also picks the attachment folder.
                        If log.Type.Equals("S") Then 'Sender
                            displayNameVal = userName
                            fromVal = toDisplayname
                            fromID = userID
                        Else 'Receiver
                            displayNameVal = toDisplayname
                            fromVal = userName
                            fromID = log.UserID
                        End If

                        ' A photo is looked up only for a single-name recipient, using the first
                        ' ID of a ";" list.
                        If Not toDisplayname.Contains(";") Then
                            If log.UserID.Contains(";") Then
                                cUserID = log.UserID.Split(";")(0)
                            Else
                                cUserID = log.UserID
                            End If

                            Dim userPhoto As OM.OMLSDB.DTO.Photo = (From u In _aUsers Where u.UserID = cUserID Select up = u.UserPhoto).FirstOrDefault
                            If userPhoto IsNot Nothing Then
                                fromPhotoKey = userPhoto.PhotoKey
                            End If
                        End If

                        'file message
                        If CBoolean(log.IsFile) Then
                            message = GetFileLogHtml(fromID, chatTime, log.MessageID, log.Message)
                        End If

                        isEdited = False
                        ' Edit and delete rewrite the already built text: edits get the "@Edited:
                        ' " prefix, and deletes show the original entry's text, encoded.
                        If CBoolean(log.IsEdit) Then
                            isEdited = True
                            message = ConvertToEditedMessage(message)
                        End If


                        If CBoolean(log.IsDelete) Then
                            message = OM.OMCommon.Func.HttpHtmlEncode(ConvertToDeletedMessage(aLog, log.MessageID))
                        End If

                        ' The viewer's name goes in as currentDisplayname, and the detailed
                        ' AppendChatLog compares it with displayNameVal to tell sent from received
                        ' messages.
                        AppendChatLog(chatTime, userName, displayNameVal, fromVal, message, fromPhotoKey, CBoolean(log.IsCustomMessage),
                                      log.MailType, log.FilesAttached, CBoolean(log.IsSecure),
                                      CBoolean(log.IsApiNotify), log.ApiColor, log.MailSubject, CBoolean(log.IsVoiceCall), log.MessageID, userID, log.UserID, replyToMessage, isEdited)

                    End If
                    ' Updates the grouping and paging state after each direct message; IsLastUser
                    ' and the next page depend on these values.
                    _prevName = displayNameVal
                    _prevDate = chatTime
                    _lastMessageID = log.MessageID
                    _chatCount += 1
                Catch ex As Exception
                    Func.AppendFile("AppendLog-For", ex)

                End Try
            Next

            ' All-user mode checks the page size only after the whole user has been rendered, so a
            ' user's log is never split across pages.
            If isAllUser AndAlso _chatCount >= _pageSize AndAlso Not IsPrintLog Then
                _chatCount = 0
                DisplayShowPreviousMessageLink()
                Return False
            Else
                _startChat = True
            End If
        Catch ex As Exception
            Func.AppendFile("AppendLog", ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Appends the "load more" element: a loading image and an ellipsis whose click calls
    ''' window.external.ShowMorelog in the hosting browser control. The element id comes from
    ''' GetPreviousMessageID.
    ''' </summary>
    Private Sub DisplayShowPreviousMessageLink()
        Try
            Dim html As String
            Dim loadImagePath As String = HtmlHelper.EmbedImageToSourcePath(My.Resources.load_20, "load_20.gif")
            Dim onClick As String = "window.external.ShowMorelog()"
            Dim linkId As String = OM.OMCommon.Func.HttpHtmlEncode(GetPreviousMessageID(_lastMessageID))
            Dim title As String = "Load More Messages"

            html = String.Format("<div id='{0}' class='previous_message'><img class='load' src=""{1}"" /><span class='info' onclick=""{2}"" title='{3}'>. . .</span></div><div class='sep'></div>", linkId, loadImagePath, onClick, title)

            AppendChatLog(html)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' For example, a last message "abc" gives the element id "prevmsg_abc", which lets the host
    ''' locate the link.
    ''' </summary>
    Public Function GetPreviousMessageID(ByVal lastMessageId As String) As String
        Return String.Format("prevmsg_{0}", lastMessageId)
    End Function

    Private Function ConvertToEditedMessage(ByVal msg As String) As String
        Return String.Format("@Edited: {0}", msg)
    End Function

    Private Function ConvertToDeletedMessage(ByVal chatLogs As List(Of CsvLogDetails), ByVal messageID As String) As String

        Try
            Const DELETED As String = "@Deleted"
            If chatLogs IsNot Nothing AndAlso Not String.IsNullOrEmpty(messageID) Then
                Dim log As CsvLogDetails = (From log1 In chatLogs Where log1.MessageID = messageID AndAlso
                                            (log1.IsDelete = "" AndAlso log1.IsEdit = "")).FirstOrDefault()
                If log IsNot Nothing Then
                    Return String.Format("{0}: [[{1}]]", DELETED, log.Message)
                End If
            End If
            Return DELETED
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Appends the string raw, so every caller must encode user text itself.
    ''' </summary>
    Private Sub AppendChatLog(ByVal msg As String)
        _logs.Append(msg)
    End Sub

    ''' <summary>
    ''' Gives each edit or delete entry its original's SortNumber so it sorts at the original's
    ''' position. For example, an original with 7 and its edit with 12 both end at 7. The entries
    ''' are changed in place, and on error the list comes back unsorted.
    ''' </summary>
    Private Function SortEditDeleteMessages(ByVal chatLogs As List(Of CsvLogDetails)) As List(Of CsvLogDetails)
        Try
            If chatLogs.Where(Function(log As CsvLogDetails) String.Equals(log.IsEdit, "1") OrElse String.Equals(log.IsDelete, "1")).Count > 0 Then
                Dim edited As List(Of CsvLogDetails) = (From log As CsvLogDetails In chatLogs
                                                       Where String.Equals(log.IsEdit, "1") OrElse String.Equals(log.IsDelete, "1")).ToList()
                Dim orig As CsvLogDetails
                For Each e As CsvLogDetails In edited
                    orig = (From log1 In chatLogs Where log1.MessageID = e.MessageID AndAlso log1.IsEdit = "" AndAlso log1.IsDelete = "").FirstOrDefault()
                    If orig IsNot Nothing Then
                        e.SortNumber = orig.SortNumber
                    End If
                Next
            End If
            ' Newest-first orders by SortMonth, then CreatedDateOnly, then SortNumber, all
            ' descending. Oldest-first orders SortMonth ascending and SortNumber descending.
            If IsDescendingOrder Then
                chatLogs = chatLogs.OrderByDescending(Function(log) log.SortMonth).ThenByDescending(Function(log) log.CreatedDateOnly).ThenByDescending(Function(log) log.SortNumber).ToList()
            Else
                chatLogs = chatLogs.OrderBy(Function(log) log.SortMonth).ThenByDescending(Function(log) log.SortNumber).ToList()
            End If


        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
        Return chatLogs
    End Function

    ''' <summary>
    ''' Appending each logs in datagridview
    ''' </summary>
    ''' <param name="chattime">Chatime</param>
    ''' <param name="currentDisplayname">Current Sender name based on account selected in datagid</param>
    ''' <param name="fromName">Sender displayname</param>
    ''' <param name="toName">Displayname of user receiver</param>
    ''' <param name="msg">text from user , (sender or receiver depending on the current id)</param>
    ''' <param name="photoKey">photo key of the user</param>
    ''' <param name="isAnnouncement">check if the message is announcement or mail</param>
    ''' <param name="mailType">check if the mail is announcement or mail</param>
    ''' <param name="attachedFiles">mail files attached </param>
    ''' <param name="isSecure">marked mail secure</param>
    ''' <param name="isApiNotify">check if this is an api notificaiton</param>
    ''' <param name="apiColor">apiColor</param>
    ''' <param name="mailsubject">mail subject</param>
    ''' <param name="isVoiceCall">check if mesage is voice call</param>
    ''' <param name="messageID">mail message id</param>
    ''' <param name="replyMessage">reply of the mail message</param>
    ''' <param name="isEdited">check if mail message is edited</param>
    ''' <remarks></remarks>
    Private Sub AppendChatLog(ByVal chattime As Date, ByVal currentDisplayname As String, ByVal fromName As String,
                              ByVal toName As String, ByVal msg As String, ByVal photoKey As String,
                              ByVal isAnnouncement As Boolean, ByVal mailType As String, ByVal attachedFiles As String,
                              ByVal isSecure As Boolean, ByVal isApiNotify As Boolean?,
                              ByVal apiColor As String, ByVal mailsubject As String, ByVal isVoiceCall As Boolean?, ByVal messageID As String,
                              ByVal fromID As String, ByVal uID As String, Optional ByVal replyMessage As String = "", Optional ByVal isEdited As Boolean = False)
        ' Renders one direct message, announcement, mail, secure message, API notification or
        ' voice-call entry. When _startChat is set it first opens a block with the counterpart's
        ' or the announcement's header. displayName is True when the viewer's name equals the
        ' sender name, meaning the viewer sent it.
        Dim msgFrom As String
        Dim logs As String = String.Empty
        Dim displayName As Boolean = currentDisplayname.Equals(fromName)
        Dim isRTL As Boolean = OM.OMCommon.Func.IsRTL(msg)
        Try
            Dim bullet As String = HtmlHelper.GetBulletImage("", "read")

            ' msgFrom is always the other party: the recipient when the viewer sent the message,
            ' otherwise the sender.
            If currentDisplayname.Equals(fromName) Then
                msgFrom = toName
            Else
                msgFrom = fromName
            End If

            ' A change of conversation partner opens a new block even within the same day.
            If Not _startChat AndAlso _newName <> currentDisplayname And _newName <> msgFrom Then
                _startChat = True
            End If

            ' Every announcement or mail gets its own block.
            If isAnnouncement Then
                _startChat = True
            End If

            ' Must run before _startChat is cleared below; otherwise the first message of a new
            ' block could hide its name and time.
            Dim lastUser As Boolean = IsLastUser(fromName, chattime.ToString("hh:mm tt"))

            If _startChat Then
                _startChat = False
                _newName = msgFrom
                If _clrbk = "whitebk" Then
                    _clrbk = "greybk"
                Else
                    _clrbk = "whitebk"
                End If

                AppendChatLog("<div id=""" & _clrbk & """>")

                Dim gcsubject As String

                ' Mail type "A" shows the announcement icon, any other type the mail icon. The
                ' header reads "To" when the viewer sent it and "From" otherwise. Clearing
                ' _newName makes the next normal message open a fresh block.
                If isAnnouncement Then
                    _newName = String.Empty
                    If mailType.Equals("A") Then
                        If displayName Then
                            gcsubject = "Announcement To: " & OM.OMCommon.Func.HttpHtmlEncode(toName)
                        Else
                            gcsubject = "Announcement From: " & OM.OMCommon.Func.HttpHtmlEncode(fromName)
                        End If
                        AppendChatLog("<div  class=""logfromname"">" & HtmlHelper.EmbedImageToHtmlImage(My.Resources.announcement, "ac1.png", "", "bottom") & "   " & gcsubject & "</div>")
                    Else
                        If displayName Then
                            gcsubject = "Mail To: " & OM.OMCommon.Func.HttpHtmlEncode(toName)
                        Else
                            gcsubject = "Mail From: " & OM.OMCommon.Func.HttpHtmlEncode(fromName)
                        End If
                        AppendChatLog("<div  class=""logfromname"">" & HtmlHelper.EmbedImageToHtmlImage(My.Resources.emaill, "ac3.png", "", "bottom") & "   " & gcsubject & "</div>")
                    End If

                    AppendChatLog("<div class=""msg_time padding-top4"">" & ToFullDateTimeFormat(chattime) & "</div>")
                Else
                    AppendChatLog("<div  class=""logfromname "">" & HtmlHelper.GetUserImage(photoKey, "middle") & "   " & OM.OMCommon.Func.HttpHtmlEncode(msgFrom) & "</div>")
                End If

                AppendChatLog("</div><br>")
            End If

            ' Reaction HTML for this message comes from _centralLog and is placed after the
            ' message body.
            Dim reactMessage As String = HtmlHelper.GetReactedEmojiHtml(_centralLog, messageID, Nothing, False)

            'Display as Announcement
            If isAnnouncement Then
                Dim attachment As String = String.Empty
                Dim subject As String = String.Empty
                If Not String.IsNullOrEmpty(mailsubject) Then
                    subject = "<div id=""" & _clrbk & """ class=""msg_body""> Subject : " & OM.OMCommon.Func.HttpHtmlEncode(mailsubject) & "</div>"
                End If

                ' Attachment names are ";"-separated. Each one is looked up at
                ' _fileLogPath\COMPANY_ID\yyyyMM\senderID\messageID_name, so message "m1" with
                ' "a.pdf" becomes "m1_a.pdf". An existing file becomes a link that opens through
                ' window.external.OpenURL; a missing one is listed as plain encoded text.
                If Not String.IsNullOrEmpty(attachedFiles) Then
                    Dim finalFA As New StringBuilder
                    Dim folderUserID As String = IIf(displayName, fromID, uID)

                    Dim fa As String() = attachedFiles.Split(";")

                    For Each attachedFile As String In fa
                        If Not String.IsNullOrEmpty(attachedFile) Then
                            Dim fp As String = IO.Path.Combine(_fileLogPath, COMPANY_ID, chattime.ToString("yyyyMM", CultureInfo.InvariantCulture), folderUserID, String.Format("{0}_{1}", messageID, attachedFile))

                            If File.Exists(fp) Then
                                fp = ToScriptUrl(fp)
                                finalFA.AppendFormat("<span class='file_link' onclick=""window.external.OpenURL('{1}')"" >{0}</span>; ", OM.OMCommon.Func.HttpHtmlEncode(attachedFile), fp)
                            Else
                                finalFA.Append(OM.OMCommon.Func.HttpHtmlEncode(attachedFile)).Append("; ")
                            End If
                        End If
                    Next

                    ' Drops the trailing "; " after the last name.
                    If finalFA.Length > 0 Then
                        finalFA.Remove(finalFA.Length - 2, 2)
                        attachedFiles = finalFA.ToString
                    End If

                    attachment = "<div id=""" & _clrbk & """ class=""msg_body""> Files Attached : " & attachedFiles & "</div>"
                End If

                If isApiNotify Then 'API Notification
                    logs = logs + ApiNotification.GetNotificationMessage(fromName, chattime, msg, apiColor, String.Empty, True)

                    fromName = String.Empty
                    AppendChatLog(logs)
                Else
                    AppendChatLog(subject & attachment & "<div id=""" & _clrbk & """> " _
                               & "<span class=""bullet"">" & bullet & "</span>" _
                               & "<span  class=""msg_body"">" & msg & "</span><br /><br /><br></div>")
                End If

            Else 'display as chat

                ' Secure messages are wrapped in "-----" and shown in a left-side box. Name and
                ' time are left out when the same sender posted within the same minute.
                If isSecure Then 'secure message
                    AppendChatLog("<div id=""" & _clrbk & """>" _
                               & IIf(lastUser = False, "<span class=""nickname"" >" & OM.OMCommon.Func.HttpHtmlEncode(fromName) & " </span><div class=""msg_time"">" & ToFullDateTimeFormat(chattime) & "</div><br />", "") _
                               )

                    msg = "-----" & msg & "-----"
                    AppendChatLog("<div class=""msg_leftgc"">" & msg & "</div><br /></div>")


                Else 'normal chat
                    If isApiNotify Then 'API Notification
                        logs = logs + ApiNotification.GetNotificationMessage(fromName, chattime, msg, apiColor, String.Empty, True)
                        fromName = String.Empty

                        AppendChatLog(logs)
                    ElseIf isVoiceCall Then 'voice call logs
                        AppendChatLog("<div class=""msg_alertstatus_main""><div class='radius_box'>" + GetCallImage(msg) + "<span class=""msg_alertstatus"">" _
                                    & msg & "</span></div><div id=""newmsg""  class=""msg_time"">" & ToFullDateTimeFormat(chattime) & "</div></div>")
                    Else
                        ' The body div gets the id "c_" plus the encoded message ID, and dir='rtl'
                        ' when the text is right-to-left. Any reply preview comes before the text.
                        AppendChatLog("<div id=""" & _clrbk & """>" _
                                 & IIf(lastUser = False, "<span class=""nickname"">" & OM.OMCommon.Func.HttpHtmlEncode(fromName) & " </span><div class=""msg_time"">" & ToFullDateTimeFormat(chattime) & "</div><br />", "") _
                                 & "<div  class=""bullet" & """>" _
                                 & bullet _
                                 & "</div><div  class=""msg_body"" id='c_" & OM.OMCommon.Func.HttpHtmlEncode(messageID) & "' " & IIf(isRTL, "dir='rtl'", "") & ">" _
                                 & replyMessage & msg & "</div>" & reactMessage & "<br /></div>")
                    End If
                End If
            End If

        Catch ex As Exception
            Func.AppendFile("AppendChatLog", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Renders one chat room between the dates and returns False only at a page break. Switching to
    ''' another room key reloads the log and resets the paging counter and cursor. roomName prefixes
    ''' the room header, a non-blank userDisplayName keeps only that sender's entries, and
    ''' isFileOnly keeps only files.
    ''' </summary>
    Public Function AppendChatRoomLog(ByVal startDate As Date, ByVal endDate As Date, ByVal roomKey As String, ByVal roomName As String, ByVal userDisplayName As String, ByVal isFileOnly As Boolean) As Boolean
        Try
            Dim lp As OMLSDB.DTO.Settings = gLS.GetSettings(COMPANY_ID, "LP")
            Dim lpath As String
            If lp Is Nothing OrElse String.IsNullOrEmpty(lp.Value) Then
                lpath = OFFLINE_PATH
            Else
                lpath = lp.Value
            End If

            Dim aLog As List(Of CsvLogDetails)
            Dim pathValue As String = Path.Combine(lpath, COMPANY_ID, roomKey)
            ' True when the room differs from the previous call; the room header with its member
            ' list is written once, at the first day after such a reload.
            Dim clearHeader As Boolean = _prevGroupchatKey <> roomKey
            Dim roomUsers As String = String.Empty


            If _chatLogs Is Nothing OrElse clearHeader Then
                _lastDate = New Date(1900, 1, 1)
                _chatCount = 0
                _chatLogs = CsvLog.ReadLog(pathValue, startDate, endDate)
                Dim users = gLS.GetChatRoomUserWithDisplayname(roomKey)
                ' Member names are fetched and joined with ", " only when the log is reloaded.
                roomUsers = String.Join(", ", users.Select(Function(u) u.UserDisplayName).ToArray)
            End If

            aLog = _chatLogs

            If aLog Is Nothing Then
                Return True
            End If

            'Filter by last date
            If _lastDate.Year > 1900 Then
                If IsDescendingOrder Then
                    aLog = (From m In aLog Where ConvertDateString(m.CreatedTime) < _lastDate.AddDays(1)).ToList
                Else
                    aLog = (From m In aLog Where CDate(m.CreatedTime) >= _lastDate).ToList()
                End If
            End If

            ' Sorting happens here after filtering, and it rewrites SortNumber on the cached
            ' entries.
            aLog = SortEditDeleteMessages(aLog)

            ' Exact, case-sensitive match on the stored display name.
            If Not String.IsNullOrEmpty(userDisplayName.Trim) Then
                aLog = (From u In aLog Where u.DisplayName = userDisplayName).ToList
            End If


            If isFileOnly Then
                aLog = (From m In aLog Where m.IsFile = "1").ToList()
            End If


            Dim isEdited As Boolean = False
            Dim replyToMessage As String = String.Empty
            Dim chatTime As Date
            Dim aReplyLog As JsonMessage
            Dim chatDate As Date

            ' Recording the room key here makes the next call with the same key reuse the cache
            ' and skip the header.
            _prevName = String.Empty
            _prevDate = New Date(1900, 1, 1)
            _prevGroupchatKey = roomKey

            For Each log As CsvLogDetails In aLog
                ' Room reactions and votes are stored unchanged, without the UserID rewrite done
                ' in AppendLog.
                If CBoolean(log.IsReactedMessage) OrElse CBoolean(log.IsVotedMessage) Then
                    AddReactVoteLog(log)
                    Continue For
                End If

                chatDate = ConvertDateString(log.CreatedTime)
                chatTime = chatDate.ToLocalTime()


                ' The page check runs before the day header, so a break never leaves a header
                ' without messages. Each new day also toggles the background.
                If _prevDate.Year = 1900 OrElse DateDiff(DateInterval.Day, _prevDate.Date, chatTime.Date) <> 0 Then 'New Date
                    _startChat = True
                    _lastDate = chatDate.Date
                    If _chatCount >= _pageSize AndAlso Not IsPrintLog Then
                        _chatCount = 0
                        DisplayShowPreviousMessageLink()
                        Return False
                    End If

                    AppendChatLog("<div  class=""logdateorange"">" & chatTime.ToString(_dateFormat) & "</div>" + "<div class=""datebox""> <span class=""datefont"">" _
                                   + chatTime.ToString("dd") + "<br></span><span class=""monthfont"">" + ToDateHeaderFormat(chatTime) + "</span></div><br><br>")

                    If _clrbk = "whitebk" Then
                        _clrbk = "greybk"
                    Else
                        _clrbk = "whitebk"
                    End If

                    If clearHeader Then
                        If Not String.IsNullOrEmpty(roomName) Then roomName = OM.OMCommon.Func.HttpHtmlEncode(roomName) & ":  "

                        AppendChatLog("<div id=""" & _clrbk & """><div  class=""logfromName"">" & HtmlHelper.EmbedImageToHtmlImage(My.Resources.hash_dark_20, "hash_dark_20.png", "", "middle") & "   " & roomName & OM.OMCommon.Func.HttpHtmlEncode(roomUsers) _
                                   & "</div></div><br>")

                        clearHeader = False
                    End If
                End If

                replyToMessage = String.Empty
                aReplyLog = Nothing
                isEdited = False

                ' Reply, delete, file and edit handling write the result back into log.Message,
                ' which changes the cached entry itself.
                If Not String.IsNullOrEmpty(log.ReplyMessageID) Then
                    replyToMessage = HtmlHelper.GetReplyMessage(log.MessageID, aReplyLog, log.Message, 0, String.Empty, log.ReplyMessageID, Nothing, IIf(_clrbk = "greybk", "white", ""))
                    If aReplyLog IsNot Nothing Then
                        If isEdited Then
                            log.Message = ConvertToEditedMessage(aReplyLog.Message)
                        Else
                            log.Message = aReplyLog.Message
                        End If
                    Else
                        replyToMessage = String.Empty
                    End If
                End If

                isEdited = False


                ' Only one case applies, in this order: delete, then file, then edit. The deleted
                ' text is looked up in the filtered aLog, so an original removed by a filter
                ' yields plain "@Deleted".
                If CBoolean(log.IsDelete) Then
                    log.Message = ConvertToDeletedMessage(aLog, log.MessageID)
                ElseIf CBoolean(log.IsFile) Then
                    log.Message = GetFileLogHtml(roomKey, chatTime, log.MessageID, log.Message)
                ElseIf CBoolean(log.IsEdit) Then
                    isEdited = True
                    log.Message = ConvertToEditedMessage(log.Message)
                End If

                ' File HTML is passed raw; every other text, including deleted text, is encoded
                ' here.
                Dim messageText As String = If(CBoolean(log.IsFile) AndAlso Not CBoolean(log.IsDelete), log.Message, OM.OMCommon.Func.HttpHtmlEncode(log.Message))
                AppendChatRoomLog(chatTime, log.DisplayName, messageText, log.MessageID, replyToMessage, isEdited)

                _lastMessageID = log.MessageID
                _chatCount += 1
            Next

            If _displayedRooms Is Nothing Then _displayedRooms = New List(Of String)
            If _displayedRooms.Where(Function(key) key = roomKey).Count = 0 Then
                _displayedRooms.Add(roomKey)
            End If
        Catch ex As Exception
            Func.AppendFile("AppendChatRoomLog", ex)
        End Try
        Return True
    End Function

    ''' <summary>
    ''' Writes one room message inside the current block with no block-start logic. Name and time
    ''' are left out for a repeat sender in the same minute, and the method records _prevName and
    ''' _prevDate itself.
    ''' </summary>
    Private Sub AppendChatRoomLog(ByVal chatTime As Date, ByVal FromName As String, ByVal msg As String, ByVal messageID As String, Optional ByVal replyMessage As String = "", Optional ByVal isEdited As Boolean = False)
        Dim bClass As String = ""

        Dim aMessage As String = ""
        Try
            Dim bullet As String = HtmlHelper.GetBulletImage("", "read")
            Dim lastUser As Boolean = IsLastUser(FromName, chatTime.ToString("hh:mm tt"))
            Dim isRTL As Boolean = OM.OMCommon.Func.IsRTL(msg)

            ' The caller has already encoded msg, so the <br> and emoji tags added here stay
            ' intact.
            msg = StringHelper.ReplaceNewlineToBR(msg)
            aMessage = _centralLog.ReplaceEmojiSymbolToImage(msg)

            'React message
            Dim reactMessage As String = HtmlHelper.GetReactedEmojiHtml(_centralLog, messageID, Nothing, False)

            AppendChatLog("<div id=""" & _clrbk & """>" _
                          & IIf(lastUser = False, "<span class=""nickname"" >" & OM.OMCommon.Func.HttpHtmlEncode(FromName) & " </span><div class=""msg_time"">" & ToFullDateTimeFormat(chatTime) & "</div><br />", "") _
                          & "<div class=""bullet" & bClass & """>" _
                          & bullet _
                          & "</div><div id='c_" & OM.OMCommon.Func.HttpHtmlEncode(messageID) & "' class=""msg_body"" " & IIf(isRTL, "dir='rtl'", "") & ">" _
                          & replyMessage & aMessage & "</div>" & reactMessage & "<br /></div>")


            _prevName = FromName
            _prevDate = chatTime
        Catch ex As Exception
            Func.AppendFile("AppendChatRoomLog2", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Appending grouphat
    ''' </summary>
    ''' <param name="currentDisplayname">DisplayName of the employee/agent selected in the datagrid</param>
    ''' <param name="gChatMessages">GroupChat messages</param>
    ''' <remarks></remarks>
    Private Sub AppendGroupChatLog(ByVal currentDisplayname As String, ByVal gChatMessages As List(Of CsvLogDetails))
        Try
            Dim gUsers As String = String.Empty
            Dim fromDisplayName As String
            Dim chatDate As Date
            Dim filename As String = String.Empty
            Dim replyMessage As String = String.Empty
            Dim isEdited As Boolean
            Dim aReplyLog As JsonMessage
            Dim gSubject As String = String.Empty
            Dim aGuestOwner As String()
            Dim aGuestUser As String()
            Dim gUserConsole As String = String.Empty
            Dim gOwner As String = String.Empty
            Dim gOwnerAndUser As String = String.Empty

            _startChat = True
            _prevName = String.Empty
            _prevDate = New Date(1900, 1, 1)
            _prevGroupchatKey = String.Empty

            For Each log As CsvLogDetails In gChatMessages
                ' Reactions and votes are skipped here; AppendLog has already stored them.
                If CBoolean(log.IsReactedMessage) OrElse CBoolean(log.IsVotedMessage) Then
                    Continue For
                End If
                If log.IsGroupChatSubject Is Nothing Then log.IsGroupChatSubject = False
                If log.IsRightsideNotify Is Nothing Then log.IsRightsideNotify = False

                chatDate = CDate(log.CreatedTime).ToLocalTime

                ' A key change opens a new block, so two chats that alternate in the list produce
                ' a repeated header at each switch.
                If Not _prevGroupchatKey.Equals(log.GroupChatKey) Then
                    _startChat = True
                    gUsers = String.Empty
                    gOwner = String.Empty
                    gUserConsole = String.Empty
                    gSubject = String.Empty
                    filename = String.Empty

                    ' Owners are the distinct UserIDs of received entries in this chat, taken from
                    ' this day's batch only. Guests are received entries with UserID "0", listed
                    ' by their stored names.
                    aGuestOwner = (From m In gChatMessages Where m.GroupChatKey = log.GroupChatKey AndAlso m.Type = "R").Select(Function(m) m.UserID).Distinct.ToArray()

                    aGuestUser = (From m In gChatMessages Where m.GroupChatKey = log.GroupChatKey AndAlso m.Type = "R" AndAlso m.UserID = "0").Select(Function(m) m.DisplayName).Distinct.ToArray()

                    gOwnerAndUser = ", "
                    ' Only IDs found in _aUsers become names, so "0" and unknown IDs drop out. For
                    ' example, senders 5 and 9 plus guest Ann give "Viewer, Name5, Name9, Ann".
                    gOwner = String.Join(gOwnerAndUser, (From u In _aUsers Where aGuestOwner.Contains(CStr(u.UserID)) Select u.DisplayName).ToArray)
                    If Not String.IsNullOrEmpty(gOwner) Then
                        gUsers = String.Format("{0}, {1}", currentDisplayname, gOwner)
                    Else
                        gUsers = currentDisplayname
                    End If

                    If aGuestUser IsNot Nothing AndAlso aGuestUser.Length > 0 Then
                        gUserConsole = String.Join(gOwnerAndUser, aGuestUser)
                        If Not String.IsNullOrEmpty(gUserConsole) Then
                            gUsers = String.Format("{0}, {1}", gUsers, gUserConsole)
                        End If
                    End If

                    ' Subject and logo come from the first entry of this chat in the batch,
                    ' whether or not it is flagged as a subject. The logo file is PluginID plus
                    ' ".png".
                    Dim aSubject As CsvLogDetails = gChatMessages.Where(Function(m) m.GroupChatKey = log.GroupChatKey).FirstOrDefault()
                    If aSubject IsNot Nothing Then
                        filename = String.Format("{0}.png", aSubject.PluginID)
                        If Not String.IsNullOrEmpty(aSubject.Message) Then
                            gSubject = String.Format("<div id='subject'>{0}</div>", OM.OMCommon.Func.HttpHtmlEncode(aSubject.Message))

                            gSubject = StringHelper.ReplaceNewlineToBROnly(gSubject)
                        End If
                    End If
                End If

                ' Subject entries produce no message and leave the grouping state untouched.
                If Not CBoolean(log.IsGroupChatSubject) Then
                    If log.Type.Equals("S") Then
                        fromDisplayName = currentDisplayname
                    Else
                        fromDisplayName = (From u In _aUsers Where u.UserID = log.UserID Select u.DisplayName).FirstOrDefault
                        If String.IsNullOrEmpty(fromDisplayName) Then fromDisplayName = log.DisplayName
                    End If

                    replyMessage = String.Empty
                    aReplyLog = Nothing
                    isEdited = False

                    If Not String.IsNullOrEmpty(log.ReplyMessageID) Then
                        replyMessage = HtmlHelper.GetReplyMessage(log.MessageID, aReplyLog, log.Message, 0, String.Empty, log.ReplyMessageID, Nothing, IIf(_clrbk = "greybk", "white", ""))
                        If aReplyLog IsNot Nothing Then
                            If isEdited Then
                                log.Message = ConvertToEditedMessage(aReplyLog.Message)
                            Else
                                log.Message = aReplyLog.Message
                            End If
                        Else
                            replyMessage = String.Empty
                        End If

                    End If

                    isEdited = False

                    ' Same precedence as in AppendChatRoomLog: delete, then file, then edit, with
                    ' the result written into the entry's Message.
                    If CBoolean(log.IsDelete) Then
                        log.Message = ConvertToDeletedMessage(gChatMessages, log.MessageID)
                    ElseIf CBoolean(log.IsFile) Then
                        log.Message = GetFileLogHtml(log.GroupChatKey, chatDate, log.MessageID, log.Message)
                    ElseIf CBoolean(log.IsEdit) Then
                        isEdited = True
                        log.Message = ConvertToEditedMessage(log.Message)
                    End If


                    ' Plugin files and undeleted files keep their HTML raw; everything else is
                    ' encoded.
                    Dim messageText As String = If(CBoolean(log.IsPluginFile) OrElse (CBoolean(log.IsFile) AndAlso Not CBoolean(log.IsDelete)), log.Message, OM.OMCommon.Func.HttpHtmlEncode(log.Message))
                    AppendGroupChatLog(chatDate, fromDisplayName, messageText, gUsers, gSubject, filename, CBoolean(log.IsRightsideNotify),
                                        CBoolean(log.IsVoiceCall), CBoolean(log.IsPluginFile), log.MessageID, replyMessage, isEdited)

                    _prevGroupchatKey = log.GroupChatKey
                    _prevName = fromDisplayName
                    _prevDate = chatDate
                End If
            Next
        Catch ex As Exception
            Func.AppendFile("AppendGroupChatLog", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Writes one group message, opening a block first when _startChat is set. The block logo
    ''' defaults to the embedded GC1 image, and is replaced by the chat's plugin image from
    ''' TEMP_PATH when that file exists, sized by ImageHandler.GetAvgSize starting from 24×24.
    ''' </summary>
    Private Sub AppendGroupChatLog(ByVal chatTime As Date, ByVal FromName As String, ByVal msg As String, ByVal gUsers As String,
                                   Optional ByVal subject As String = "", Optional ByVal filename As String = "", Optional ByVal isRightsideNotify As Boolean = False,
                                   Optional ByVal isVoiceCall As Boolean = False, Optional ByVal isPluginFile As Boolean = False, Optional ByVal messageID As String = "",
                                   Optional ByVal replyMessage As String = "", Optional ByVal isEdited As Boolean = False)
        Dim bClass As String = ""

        Dim aMessage As String = ""
        Try
            Dim bullet As String = HtmlHelper.GetBulletImage("", "read")
            Dim lastUser As Boolean = IsLastUser(FromName, chatTime.ToString("hh:mm tt"))
            Dim isRTL As Boolean = OM.OMCommon.Func.IsRTL(msg)

            If _startChat Then
                _startChat = False

                If _clrbk = "whitebk" Then
                    _clrbk = "greybk"
                Else
                    _clrbk = "whitebk"
                End If

                Dim slogo As String = HtmlHelper.EmbedImageToHtmlImage(My.Resources.GC1, "gc1.png", "", "middle")

                If Not String.IsNullOrEmpty(filename) Then
                    Dim fsource As String = IO.Path.Combine(TEMP_PATH, filename)
                    If File.Exists(fsource) Then
                        Dim w As Int16 = 24
                        Dim h As Int16 = 24
                        ImageHandler.GetAvgSize(fsource, w, h)
                        slogo = HtmlHelper.EmbedImageToHtmlImage(fsource, String.Empty, "middle", w, h)
                    End If
                End If

                AppendChatLog("<div id=""" & _clrbk & """><div  class=""logfromName"">" & slogo & "   " & OM.OMCommon.Func.HttpHtmlEncode(gUsers) & "</div></div><br>")
                If Not String.IsNullOrEmpty(subject) Then
                    AppendChatLog(subject)
                End If
            End If

            ' Plugin files are rendered by HtmlHelper.GetPluginFileHTML; other text gets <br> tags
            ' and emoji images.
            If isPluginFile Then
                aMessage = HtmlHelper.GetPluginFileHTML(msg)
            Else
                msg = StringHelper.ReplaceNewlineToBR(msg)
                aMessage = _centralLog.ReplaceEmojiSymbolToImage(msg)
            End If


            'React message
            Dim reactMessage As String = HtmlHelper.GetReactedEmojiHtml(_centralLog, messageID, Nothing, False)

            ' Right-side notices use msg, not aMessage, and are centred between separators with no
            ' name, time or reactions.
            If isRightsideNotify Then
                AppendChatLog("<div class='sep'></div><div id=""" & _clrbk & """ class=""msg_leftgc"" >" & msg & "</div><div class='sep'></div>")
            ElseIf isVoiceCall Then
                AppendChatLog("<div id=""" & _clrbk & """ class=""msg_alertstatus_main""><div class='radius_box'>" + GetCallImage(aMessage) + "<span class=""msg_alertstatus"">" _
                                    & aMessage & "</span></div><div id=""newmsg""  class=""msg_time"">" & ToFullDateTimeFormat(chatTime) & "</div></div>")
            Else

                AppendChatLog("<div id=""" & _clrbk & """>" _
                             & IIf(lastUser = False, "<span class=""nickname"" >" & OM.OMCommon.Func.HttpHtmlEncode(FromName) & " </span><div class=""msg_time"">" & ToFullDateTimeFormat(chatTime) & "</div><br />", "") _
                             & "<div  class=""bullet" & bClass & """>" _
                             & bullet _
                             & "</div><div id='c_" & OM.OMCommon.Func.HttpHtmlEncode(messageID) & "' class=""msg_body"" " & IIf(isRTL, "dir='rtl'", "") & ">" _
                             & replyMessage & aMessage & "</div>" & reactMessage & "<br /></div>")
            End If

        Catch ex As Exception
            Func.AppendFile("AppendGroupChatLog2", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Builds the HTML block for a file message. The file is expected at
    ''' _fileLogPath\COMPANY_ID\yyyyMM\key\fileKey_filename. There are three outcomes: an existing
    ''' image becomes a clickable thumbnail sized by GetAvgSize from 200×200; another existing file
    ''' gets a clickable extension icon; a missing file, or file logging turned off, gets an icon
    ''' with alt text and no link.
    ''' </summary>
    Private Function GetFileLogHtml(ByVal key As String, ByVal fileDate As Date, ByVal fileKey As String, ByVal filename As String) As String

        Dim html As New StringBuilder
        Dim fileExtension As String
        Dim imgFileFullPath As String = String.Empty
        Dim link As String = String.Empty
        Dim hasLink As Boolean = False
        Dim isImageFile As Boolean = False
        Dim cssFilenameClass As String = String.Empty
        Dim width As Integer = 200
        Dim height As Integer = 200
        Try

            filename = StringHelper.FileName(filename)

            If imgFileFullPath.Contains("'") OrElse imgFileFullPath.Contains("%E2%80%99") OrElse imgFileFullPath.Contains("’") Then
                imgFileFullPath = imgFileFullPath.Replace("'", "&#39;")
                imgFileFullPath = imgFileFullPath.Replace("’", "&#8217;")
                imgFileFullPath = imgFileFullPath.Replace("%E2%80%99", "&#8217;")
            End If

            'Get File Extension
            fileExtension = ImageHandler.GetExtensionImgString(filename)
            Dim imagefilename As String = IO.Path.GetFileName(fileExtension)

            ' Links are built only when the "SP" setting supplied a file root.
            If _isFileLog Then
                imgFileFullPath = IO.Path.Combine(_fileLogPath, COMPANY_ID, fileDate.ToString("yyyyMM", CultureInfo.InvariantCulture), key, String.Format("{0}_{1}", fileKey, filename))
                link = imgFileFullPath
                If File.Exists(imgFileFullPath) Then
                    link = ToScriptUrl(imgFileFullPath)
                    hasLink = True
                    'Check if the file has a image aextension
                    isImageFile = ImageHandler.IsValidImageExtension(filename)

                    If isImageFile Then
                        ImageHandler.GetAvgSize(imgFileFullPath, width, height)

                    End If
                End If
            End If

            With html
                .Append("<div class='single_inline'>").Append(vbNewLine)
                If isImageFile Then 'image file
                    .Append("<div class='small_file' style='display:inline;'><img src='" & OM.OMCommon.Func.HttpHtmlEncode(imgFileFullPath) & "' onclick=""window.external.OpenURL('" & link & "')"" width='" & width & "' height='" & height & "' />").Append("</div>")
                ElseIf hasLink Then
                    'file with regular file format
                    .Append("<div class='file_format'><img style='cursor: pointer;' src=""" & fileExtension & """ onclick=""window.external.OpenURL('" & link & "')""  /></div>")
                Else
                    .Append("<div class='file_format'><img src=""" & fileExtension & """ alt=""" & OM.OMCommon.Func.HttpHtmlEncode(filename) & """ /></div>")

                End If
                .Append("<div class='filename s_file_block_size'>")
                If hasLink Then
                    .Append("<span class='file_link' onclick=""window.external.OpenURL('" & link & "')""  >" & OM.OMCommon.Func.HttpHtmlEncode(filename) & "</span>").Append(vbNewLine)
                Else
                    .Append(OM.OMCommon.Func.HttpHtmlEncode(filename)).Append(vbNewLine)
                End If
                .Append("</div>").Append(vbNewLine)
                .Append("</div>")
            End With

            Return html.ToString

        Catch ex As Exception

        End Try
    End Function

    ''' <summary>
    ''' Returns True when no block is starting and the same name posted in the same hh:mm tt minute
    ''' as the previous message. For example, 10:05:10 followed by 10:05:50 hides the name and time,
    ''' while 10:06:00 shows them. The date is not compared; new days reset _prevName instead.
    ''' </summary>
    Private Function IsLastUser(ByVal displayName As String, ByVal chatTime As String) As Boolean
        If _startChat Then Return False
        If _prevName.Equals(displayName) AndAlso _prevDate.ToString("hh:mm tt").Equals(chatTime) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Text containing "duration" gets the 16×16 normal-call icon; any other text gets the
    ''' missed-call icon. content is untyped, so Contains is resolved at run time.
    ''' </summary>
    Private Function GetCallImage(ByVal content) As String
        Try
            Dim imgCall As String

            If content.Contains("duration") Then 'normal messages
                imgCall = "<img src='" & HtmlHelper.GetNormalCallImage & "' height='16' width='16' />"
            Else 'missed calls
                imgCall = "<img src='" & HtmlHelper.GetMissedCallImage & "' />"
            End If

            Return imgCall
        Catch ex As Exception
            Func.AppendFile("GetCallImage", ex)
        End Try
    End Function

    Private Sub AddReactVoteLog(ByVal cLog As CsvLogDetails)
        Try
            ' For reactions, existing entries for the same message and the same UserID are removed
            ' before the new one is added, so the latest reaction wins. Votes are always appended.
            If cLog.IsReactedMessage = "1" Then
                'Remove if there is already existing react message
                If _reactVoteLogs.Where(Function(log) log.MessageID = cLog.MessageID AndAlso ((Not String.IsNullOrEmpty(cLog.UserID) AndAlso log.UserID = cLog.UserID) OrElse (Not String.IsNullOrEmpty(cLog.DisplayName) AndAlso log.DisplayName = cLog.DisplayName))).Count > 0 Then
                    _reactVoteLogs.RemoveAll(Function(log) log.MessageID = cLog.MessageID AndAlso log.UserID = cLog.UserID)
                End If
            End If
            _reactVoteLogs.Add(cLog)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the exact string "1" is True; "0", "", Nothing and "True" all give False.
    ''' </summary>
    Private Function CBoolean(ByVal val As String) As Boolean
        If String.IsNullOrEmpty(val) Then Return False
        Return val.Equals("1")
    End Function

    Private Function ToScriptUrl(ByVal filePath As String) As String
        Return OM.OMCommon.Func.HttpHtmlEncode(New Uri(filePath).AbsoluteUri.Replace("'", "%27"))
    End Function

    ''' <summary>
    ''' Resets the buffer, caches and IsPrintLog; _chatCount, _lastDate, _lastMessageID, IsNewDate
    ''' and IsDescendingOrder are left unchanged.
    ''' </summary>
    Public Function ClearAll()
        Try
            ClearLog()
            _displayedUsers = Nothing
            _displayedRooms = Nothing
            _chatLogs = Nothing
            _reactVoteLogs.Clear()
            _aUsers = Nothing
            IsPrintLog = False
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Empties the existing list in place; after ClearAll the list is Nothing, and the resulting
    ''' exception is written to the error log.
    ''' </summary>
    Public Function ClearDisplayedUsers()
        Try
            _displayedUsers.Clear()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function
End Class
