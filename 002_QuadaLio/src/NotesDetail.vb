Imports OM.OMLSDB.DTO
Imports System.Windows.Forms
Imports System.ComponentModel
Imports mshtml
Imports System
Imports System.Text
Imports System.IO
Imports System.Text.RegularExpressions
Public Class NotesDetail

#Region "Variable"
    ''' <summary>
    ''' The values are used as indexes into tabNotes.TabPages, so the tab pages must stay in this
    ''' order for IsNotesValid to switch to the tab that failed.
    ''' </summary>
    Private Enum NotesTabEnum
        General = 0
        SharedUser = 1
    End Enum

    ''' <summary>
    ''' The ID lives in the form's Tag, and Val turns a Tag with no leading digits into 0, which
    ''' SaveNotes treats as a new note to add rather than update.
    ''' </summary>
    Private Property NoteID As Long
        Get
            Return Val(Tag)
        End Get
        Set(value As Long)
            Tag = value
        End Set
    End Property
    Private _defaultColumnValues As String() = {String.Empty, "Username", "Password"}
    ''' <summary>
    ''' Filled by LoadNotesUser. The suggestion filter, lblAdd and AddNewRow all look users up here,
    ''' so it must be loaded before any of them run.
    ''' </summary>
    Private _allUsers() As User
    ''' <summary>
    ''' Its designMode value decides whether the mouse handlers hit-test links; they act only while
    ''' it equals "On".
    ''' </summary>
    Private _htmlDocument As IHTMLDocument2
    ''' <summary>
    ''' Set on each save to the number of distinct users written, and public so it can be read after
    ''' the dialog closes.
    ''' </summary>
    Public SHARED_USERS_COUNT As Int16
    ''' <summary>
    ''' When True, the next focus-in leaves the placeholder untouched and resets the flag, so it is
    ''' used up by a single focus event.
    ''' </summary>
    Public _isnewnote As Boolean = False
    ''' <summary>
    ''' Rebuilt on each save as the owners' display names joined by ", ".
    ''' </summary>
    Public OWNER_NAMES As String = String.Empty
    ''' <summary>
    ''' Maps each anchor's on-screen rectangle to its parsed address. Two anchors with the same
    ''' rectangle keep only the first one.
    ''' </summary>
    Private _links As Dictionary(Of Rectangle, Uri) = New Dictionary(Of Rectangle, Uri)
    ''' <summary>
    ''' Captures the text between the quote after href= and the next quote of either kind, lazily;
    ''' for href='abc' the link group is abc.
    ''' </summary>
    Private _reLink As Regex = New Regex("href=['""](?<link>.*?)['""]")
#End Region

    ''' <summary>
    ''' The handlers are attached here and removed in FormClosed. Loading then runs in order:
    ''' browser first, then the role combo, then the note data.
    ''' </summary>
    Private Sub DeskConfiguration_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandler txtUser.TBox.PreviewKeyDown, AddressOf TextBox_KeyPress
        AddHandler txtUser.TBox.TextChanged, AddressOf TextBox_TextChanged
        LoadWebbrowser()
        LoadRoles()
        LoadData()
    End Sub

    Private Sub NotesDetail_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        RemoveHandler txtUser.TBox.PreviewKeyDown, AddressOf TextBox_KeyPress
        RemoveHandler txtUser.TBox.TextChanged, AddressOf TextBox_TextChanged
    End Sub

    Private Sub DeskConfiguration_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The wait cursor and the disabled button guard against a second save while one is running,
    ''' and Finally restores both either way. userStoping stays False unless SaveNotes returns True,
    ''' so a failed or invalid save leaves the form open.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Me.Cursor = Cursors.WaitCursor

        btnOk.Enabled = False
        Dim userStoping As Boolean
        Try
            userStoping = SaveNotes()
        Catch ex As Exception
            Func.AppendFile("btnOk_Click", ex)
        Finally
            Me.Cursor = Cursors.Default
            btnOk.Enabled = True

            If userStoping Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

    Private Sub lblAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblAdd.Click

        ' The typed text must equal a known DisplayName exactly, including case, or nothing is
        ' added and focus returns to the box.
        If Not Me.txtUser.TBox.Text.Trim.Equals("") Then
            If _allUsers.Where(Function(c) c.DisplayName.Equals(Me.txtUser.TBox.Text)).Count = 0 Then
                Windows.Forms.MessageBox.Show("User does not Exists!", "Output Messenger")
                Me.txtUser.TBox.Focus()
                Exit Sub
            End If

            Dim userID As Long
            ' Tag holds the UserID set when a suggestion was picked, and TryParse leaves 0 if it
            ' cannot be read. If that ID does not belong to a user with exactly this name, for
            ' example Tag 7 while the text names user 12, the first user with that name is used
            ' instead.
            Long.TryParse(Me.txtUser.TBox.Tag, userID)
            If Not _allUsers.Any(Function(c) c.UserID = userID AndAlso c.DisplayName.Equals(Me.txtUser.TBox.Text)) Then
                userID = _allUsers.First(Function(c) c.DisplayName.Equals(Me.txtUser.TBox.Text)).UserID
            End If

            ' SelectedItem comes from the GetRoles list, so the role is R, W or O. Adding the same
            ' user twice here is allowed; duplicates are dropped only when saving.
            AddNewRow(userID, CType(Me.cboRole.CBox.SelectedItem, UserListItem).RoleValue)

            Me.txtUser.TBox.Clear()
            Me.txtUser.TBox.Focus()
            ' Setting the text to "Read" selects the matching item through the combo's
            ' DisplayMember.
            Me.cboRole.CBox.Text = "Read"
        End If
    End Sub

#Region "Load Notes"
    ''' <summary>
    ''' With NoteID 0 nothing is fetched and the share grid gets columns but no rows. If GetNote
    ''' returns Nothing, the subject and body keep their current values and the grid is still built
    ''' empty.
    ''' </summary>
    Public Sub LoadData()
        Try
            Dim notes As Notes
            Dim notesUser As List(Of NotesUser) = Nothing

            If Me.NoteID > 0 Then
                notes = gLS.GetNote(Me.NoteID)
                If Not notes Is Nothing Then
                    Me.txtSubject.TBox.Text = notes.Title
                    NoteHtml = notes.Description
                    notesUser = notes.NotesUserList

                End If
                ' An empty body gets the placeholder in light gray. A body that has content is set
                ' to black.
                If webNote.Document Is Nothing Then
                    ' No browser engine (Mono): the text is kept as it is, without the hint.
                ElseIf String.IsNullOrEmpty(webNote.Document.Body.InnerText) Then
                    Me.webNote.Document.Body.InnerText = "details"
                    Me.webNote.Document.ExecCommand("ForeColor", False, System.Drawing.ColorTranslator.ToHtml(System.Drawing.Color.LightGray))
                Else
                    Me.webNote.Document.ExecCommand("ForeColor", False, System.Drawing.ColorTranslator.ToHtml(System.Drawing.Color.Black))
                End If
            End If

            ' LoadNotesUser always gets a list, so the grid columns are built even for a new note
            ' or a missing one.
            If notesUser Is Nothing Then
                notesUser = New List(Of NotesUser)
            End If

            LoadNotesUser(notesUser)
            Me.txtSubject.TBox.Focus()
            ' Runs the subject control's text-change handling once for the text assigned above.
            Me.txtSubject.TBoxTextChanged()

        Catch ex As Exception
            Func.AppendFile("SaveNotes", ex)
        End Try
    End Sub
#End Region

#Region "WebBrowser"

    ''' <summary>
    ''' Writes only when no document exists yet. The markup puts the "details" placeholder in the
    ''' body, which the focus handlers test for, and the X-UA-Compatible meta asks the IE engine for
    ''' its newest document mode.
    ''' </summary>
    Private Sub BrowserDocumentWrite()
        Try

            If Me.webNote.Document Is Nothing Then
                Me.webNote.DocumentText = "<html><head><meta http-equiv='X-UA-Compatible' content='IE=edge'></head><body>details</body></html>"
                Me.webNote.Document.Write("<html><head><meta http-equiv='X-UA-Compatible' content='IE=edge'></head><body>details</body></html>")
            End If
        Catch ex As Exception
            Func.AppendFile("BrowserDocumentWrite", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Adds a stylesheet built from HtmlHelper's general styles plus the notes CSS, then appends a
    ''' script element with HtmlHelper's JavaScript to the head. The document must already be loaded
    ''' with a head element; otherwise the index or cast throws and the error is logged.
    ''' </summary>
    Public Sub LoadStyleSheet(wBrowser As WebBrowser)
        Try
            Dim wname As String = wBrowser.Name
            Dim css As Object = CType(CType(wBrowser.Document.DomDocument, IHTMLDocument2).createStyleSheet("", 0), IHTMLStyleSheet2)
            css.cssText = HtmlHelper.GetStyles() + vbCrLf + HtmlHelper.GetNotesCSS()

            Dim head As HtmlElement = DirectCast(wBrowser.Document.GetElementsByTagName("head")(0), HtmlElement)
            Dim scriptEl As HtmlElement = wBrowser.Document.CreateElement("script")
            Dim element As IHTMLScriptElement = DirectCast(scriptEl.DomElement, IHTMLScriptElement)
            element.text = HtmlHelper.GetJavascript()
            head.AppendChild(scriptEl)

        Catch ex As Exception
            Func.AppendFile("BrowserDocumentWrite", ex)
        End Try
    End Sub
    ''' <summary>
    ''' Leaves a body that already holds the placeholder alone. An empty body gets "details" back,
    ''' and a script function named changebodycolor is invoked by name; that works only if the
    ''' injected script defines it.
    ''' </summary>
    Private Sub WebNote_focusout(pEvtObj As IHTMLEventObj)
        Try
            If Not (Me.webNote.Document.Body.InnerText Is Nothing) AndAlso Me.webNote.Document.Body.InnerText.Equals("details") Then
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.webNote.Document.Body.InnerText) Then
                Me.webNote.Document.Body.InnerText = "details"
                Me.webNote.Document.InvokeScript("changebodycolor")
            End If
        Catch ex As Exception
            Func.AppendFile("WebNote_focusout", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Skips the first focus of a new note and any empty body. When only the placeholder is
    ''' present, it is cleared and the text colour is set to black so that typed text does not come
    ''' out gray.
    ''' </summary>
    Private Sub WebNote_focusin(pEvtObj As IHTMLEventObj)
        Try
            If _isnewnote Then
                _isnewnote = False
                Exit Sub
            End If
            If String.IsNullOrEmpty(Me.webNote.Document.Body.InnerText) Then Exit Sub

            If Me.webNote.Document.Body.InnerText.Equals("details") Then
                Me.webNote.Document.Body.InnerText = ""
                Me.webNote.Document.ExecCommand("ForeColor", False, System.Drawing.ColorTranslator.ToHtml(System.Drawing.Color.Black))
            End If
        Catch ex As Exception
            Func.AppendFile("WebNote_focusin", ex)
        End Try
    End Sub


    Private Sub WebNote_keydown(pEvtObj As IHTMLEventObj)
        Try
            ' Ctrl+C and Ctrl+V run the copy and paste commands explicitly. After every key,
            ' whether Ctrl was held or not, the link rectangles are recorded again so that
            ' hit-testing follows the edited layout.
            If pEvtObj.ctrlKey Then

                Select Case pEvtObj.keyCode
                    Case 67 'ctrlC
                        Me.webNote.Document.ExecCommand("copy", False, Nothing)
                    Case 86 'ctrlV
                        Me.webNote.Document.ExecCommand("paste", False, Nothing)
                End Select
            End If
            RecordLinkPositions()
        Catch ex As Exception
            Func.AppendFile("LoadWebbrowser", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs only in design mode. The click point is tested against every recorded link rectangle
    ''' and each match is opened, so overlapping rectangles can open more than one link.
    ''' </summary>
    Private Sub NavigateLinkInEditMode(ByVal e As HtmlElementEventArgs)

        Try
            If _htmlDocument.designMode.Equals("On") Then

                For Each linkItem In _links
                    If CursorWithinControl(e, linkItem.Key) Then
                        OpenLink(linkItem.Value.ToString())
                    End If
                Next
            End If

        Catch ex As Exception
            Func.AppendFile("NavigateLinkInEditMode", ex)
        End Try
    End Sub

    Private Sub webNote_MouseClick(sender As Object, e As HtmlElementEventArgs)
        Try
            NavigateLinkInEditMode(e)
        Catch ex As Exception
            Func.AppendFile("webNote_MouseClick", ex)
        End Try
    End Sub

    Private Sub webNote_MouseMove(sender As Object, e As HtmlElementEventArgs)

        Try
            ' The hand cursor is shown only in design mode, the same condition under which clicks
            ' open links.
            If _htmlDocument.designMode.Equals("On") Then
                ChangeCursorIfOverLink(e)
            End If
        Catch ex As Exception
            Func.AppendFile("webNote_MouseMove", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Both edges count as inside; a rectangle with Left 10 and Width 50 accepts X values 10
    ''' through 60. If an exception is logged, the function returns the default False.
    ''' </summary>
    Private Function CursorWithinControl(ByVal e As HtmlElementEventArgs, ByVal rectangle As Rectangle) As Boolean

        Try
            Return e.MousePosition.X >= rectangle.Left AndAlso e.MousePosition.X <= rectangle.Left +
            rectangle.Width AndAlso e.MousePosition.Y >= rectangle.Top AndAlso e.MousePosition.Y <=
            rectangle.Top + rectangle.Height
        Catch ex As Exception
            Func.AppendFile("CursorWithinControl", ex)
        End Try

    End Function

    ''' <summary>
    ''' Clears the map and rebuilds it from every element whose TagName is "A". The empty inner
    ''' Catch drops any address that New Uri rejects, such as a relative "abc" or the empty string
    ''' from an anchor without href, so only absolute addresses are kept.
    ''' </summary>
    Private Sub RecordLinkPositions()
        Try
            _links.Clear()
            For Each element As HtmlElement In webNote.Document.All
                If element.TagName = "A" Then
                    Dim link As String = _reLink.Match(element.OuterHtml).Groups("link").Value

                    If Not _links.ContainsKey(element.OffsetRectangle) Then

                        Try
                            _links.Add(element.OffsetRectangle, New Uri(link))
                        Catch
                        End Try
                    End If
                End If
            Next
        Catch ex As Exception
            Func.AppendFile("RecordLinkPositions", ex)
        End Try
    End Sub


    Private Sub ChangeCursorIfOverLink(ByVal e As HtmlElementEventArgs)

        Try
            ' Sets Hand over the first matching link and returns early.
            For Each linkItem In _links

                If CursorWithinControl(e, linkItem.Key) Then
                    If Cursor.Current <> Cursors.Hand Then
                        Cursor.Current = Cursors.Hand
                    End If
                    Return
                End If
            Next

            ' With no link under the pointer, the cursor resets only if it is Hand, so other
            ' cursors such as the text I-beam are left alone.
            If Cursor.Current = Cursors.Hand Then
                Cursor.Current = Cursors.Default
            End If
        Catch ex As Exception
            Func.AppendFile("ChangeCursorIfOverLink", ex)
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Returns True only after AddNote or UpdateNote completes. Failed validation, or any exception
    ''' (which is logged), returns the default False. A body that is just the placeholder is saved
    ''' as an empty string. The share list is built before the note is stored, which also calls
    ''' WebAPIClient.SyncNotes, so a new note's NotesUser entries carry NoteID 0.
    ''' </summary>
    Private Function SaveNotes() As Boolean
        Try
            If IsNotesValid() Then
                Dim notes As New Notes
                notes.CompanyID = COMPANY_ID
                notes.NoteID = Me.NoteID
                notes.Title = Me.txtSubject.TBox.Text
                notes.Description = NoteHtml

                If notes.Description = "details" Then notes.Description = String.Empty
                notes.LastModifiedBy = ADMIN_USER_ID
                notes.NotesUserList = GetSavingNotesUserList()
                ' A new note gets a generated MessageID, and NoteID takes the ID returned by
                ' AddNote, so a later save on the same form updates the note instead of adding it
                ' again.
                If Me.NoteID = 0 Then
                    notes.MessageID = modCommon.GetUniqueAlphaNumericID()
                    Me.NoteID = gLS.AddNote(notes)
                Else
                    gLS.UpdateNote(notes)
                End If
                Return True
            End If
        Catch ex As Exception
            Func.AppendFile("SaveNotes", ex)
        End Try
    End Function

    Private Function IsNotesValid() As Boolean
        Dim isValid As Boolean = False
        ' The subject fails if it is blank or still equals txtSubject.afs. Users are checked only
        ' when the subject passes, and each failure selects the tab holding the field that failed.
        If Trim(Me.txtSubject.TBox.Text).Length = 0 OrElse Me.txtSubject.TBox.Text = Me.txtSubject.afs Then
            MsgBox("Subject is required!")
        Else
            isValid = True
        End If

        If isValid Then
            isValid = IsNotesUserValid()

            If Not isValid Then
                Me.tabNotes.SelectedTab = Me.tabNotes.TabPages(NotesTabEnum.SharedUser)
            End If

        Else
            Me.tabNotes.SelectedTab = Me.tabNotes.TabPages(NotesTabEnum.General)
        End If
        Return isValid
    End Function

#Region "Notes User"

    ''' <summary>
    ''' AddColumns runs first because it recreates the columns AddNewRow fills by name. _allUsers is
    ''' refreshed before the rows so that each UserID can be matched to a name and photo. User-added
    ''' rows are disabled, so only AddNewRow adds rows.
    ''' </summary>
    Private Sub LoadNotesUser(notesUserList As List(Of NotesUser))
        Try
            AddColumns()
            _allUsers = gLS.GetUserListWithPhoto(COMPANY_ID)

            Me.dgvShareUsers.AllowUserToAddRows = False
            Me.dgvShareUsers.AutoGenerateColumns = False

            For Each mr In notesUserList
                AddNewRow(mr.UserID, mr.Role)
            Next
        Catch ex As Exception
            Func.AppendFile("LoadGrid", ex)
        End Try
    End Sub

    Private Sub AddColumns()
        Try

            Dim userList As List(Of User) = gLS.GetUserList(COMPANY_ID).OrderBy(Function(u As User) u.DisplayName).ToList()
            userList.Insert(0, New User() With {.UserID = 0, .DisplayName = "-- Select --"})

            ' Resets the suggestion grid as well, which TtextChanged needs before it shows any
            ' results.
            AddUserColumn()

            ' Columns are added in this order with fixed names: UserPhoto, a hidden UserID, a
            ' read-only UserName, a Role combo and Delete. Other methods read cells by these
            ' names.
            Me.dgvShareUsers.Columns.Clear()

            Dim photo As New DataGridViewImageColumn
            photo.HeaderText = String.Empty
            photo.Name = "UserPhoto"
            photo.Width = 38
            photo.DefaultCellStyle.SelectionBackColor = Color.White
            Me.dgvShareUsers.Columns.Add(photo)


            Dim userIDColumn As New DataGridViewTextBoxColumn
            userIDColumn.DataPropertyName = "UserID"
            userIDColumn.HeaderText = "UserID"
            userIDColumn.Name = "UserID"
            userIDColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' NullValue affects only how an empty cell is displayed; the cell's Value stays
            ' Nothing.
            userIDColumn.DefaultCellStyle.NullValue = 0
            userIDColumn.Visible = False
            Me.dgvShareUsers.Columns.Add(userIDColumn)


            Dim userNameColumn As New DataGridViewTextBoxColumn
            userNameColumn.Name = "UserName"
            userNameColumn.ReadOnly = True
            userNameColumn.Width = 265
            userNameColumn.DefaultCellStyle.SelectionBackColor = Color.White
            userNameColumn.DefaultCellStyle.SelectionForeColor = Color.Black
            Me.dgvShareUsers.Columns.Add(userNameColumn)

            GetRoles()
            Dim actionColumn As New DataGridViewComboBoxColumn
            actionColumn.DataPropertyName = "Role"
            actionColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            actionColumn.HeaderText = "Role"
            actionColumn.FlatStyle = FlatStyle.Flat
            actionColumn.Name = "Role"
            actionColumn.SortMode = DataGridViewColumnSortMode.NotSortable
            actionColumn.DefaultCellStyle.Font = Me.cboRole.Font
            actionColumn.DefaultCellStyle.Padding = New Padding(0, 10, 0, 10)
            actionColumn.DefaultCellStyle.SelectionBackColor = Color.White
            actionColumn.DefaultCellStyle.SelectionForeColor = Color.Black

            ' The combo stores RoleValue codes (R, W, O) in the cell and shows RoleName, so any
            ' role passed to AddNewRow must be one of those codes.
            actionColumn.ValueMember = "RoleValue"
            actionColumn.DisplayMember = "RoleName"
            actionColumn.DataSource = GetRoles()


            Me.dgvShareUsers.Columns.Add(actionColumn)

            Dim deleteIcon As New DataGridViewImageColumn
            deleteIcon.Image = My.Resources.Delete2
            deleteIcon.Width = 50
            deleteIcon.HeaderText = ""
            deleteIcon.DefaultCellStyle.SelectionBackColor = Color.White
            deleteIcon.Name = "Delete"
            Me.dgvShareUsers.Columns.Add(deleteIcon)

        Catch ex As Exception
            Func.AppendFile("AddColumns", ex)
        End Try
    End Sub

    ''' <summary>
    ''' A row is always added first. It is filled only when userID is non-zero and found in
    ''' _allUsers; otherwise a blank row remains, and validation and saving skip it. The default
    ''' image is kept unless the user has a photo whose small image file exists on disk.
    ''' </summary>
    Private Sub AddNewRow(userID As Long, role As String)
        Try
            Dim index As Int16 = Me.dgvShareUsers.Rows.Add
            If userID = 0 Then Exit Sub

            Dim userName As User = _allUsers.Where(Function(u) u.UserID = userID).FirstOrDefault()

            If userName Is Nothing Then Exit Sub

            Dim userImage As Image = My.Resources.Male_online

            If (Not userName.UserPhoto Is Nothing) Then
                Dim imgPath As String = ImageHandler.GetSmallImagePath(userName.UserPhoto.PhotoKey)
                If IO.File.Exists(imgPath) Then
                    userImage = ImageHandler.ImageFromStream(imgPath)
                End If

            End If
            Me.dgvShareUsers.Rows(index).Cells("UserID").Value = userID
            Me.dgvShareUsers.Rows(index).Cells("UserPhoto").Value = userImage
            Me.dgvShareUsers.Rows(index).Cells("UserName").Value = userName.DisplayName
            Me.dgvShareUsers.Rows(index).Cells("Role").Value = role

        Catch ex As Exception
            Func.AppendFile("AddNewRow", ex)
        End Try

    End Sub

    ''' <summary>
    ''' A row counts only when its UserID is non-zero. A blank row's Value is Nothing, which VB
    ''' treats as equal to 0, so blank rows are skipped. At least one counted row and one "O" role
    ''' are required, and any exception yields False.
    ''' </summary>
    Private Function IsNotesUserValid() As Boolean
        Dim isValid As Boolean = True

        Try


            Dim isOwnerExists As Boolean
            Dim rowscount As Int16
            For Each row As DataGridViewRow In Me.dgvShareUsers.Rows
                If Not row.Cells("UserID").Value = 0 Then
                    rowscount += 1
                    If row.Cells("Role").Value = "O" Then
                        isOwnerExists = True
                    End If
                End If
            Next

            If rowscount = 0 Then
                isValid = False
                MsgBox("Please select users!")
            ElseIf Not isOwnerExists Then
                isValid = False
                MsgBox("Atleast one owner must exists!")
            End If

        Catch ex As Exception
            isValid = False
            Func.AppendFile("IsNotesUserValid", ex)
        End Try

        Return isValid
    End Function

    ''' <summary>
    ''' Adds one NotesUser per distinct non-zero UserID; the first row for a user wins, including
    ''' its role. Owner names are joined so that rows Ann (O), Bob (R) and Cy (O) give "Ann, Cy".
    ''' The IDs are sent to WebAPIClient.SyncNotes joined by ";", for example "3;8;12". Errors are
    ''' logged and rethrown so that SaveNotes stops before storing the note.
    ''' </summary>
    Private Function GetSavingNotesUserList() As List(Of NotesUser)
        Try
            Dim notesUser As New List(Of NotesUser)
            Dim index As Int16
            Dim ownerNames As New StringBuilder
            OWNER_NAMES = String.Empty
            For Each row As DataGridViewRow In Me.dgvShareUsers.Rows
                index += 1
                If Not row.Cells("UserID").Value = 0 Then

                    If notesUser.Where(Function(u) u.UserID = row.Cells("UserID").Value).Count > 0 Then
                        Continue For 'duplicate User Skipped
                    End If

                    notesUser.Add(New NotesUser() With {
                                  .NoteID = Me.NoteID,
                                  .UserID = row.Cells("UserID").Value,
                                  .Role = row.Cells("Role").Value,
                                  .IsActive = True
                })

                    If row.Cells("Role").Value = "O" Then
                        ownerNames.AppendFormat("{0}, ", row.Cells("UserName").Value)
                    End If
                End If

            Next

            ' Drops the trailing ", " that the last AppendFormat added.
            If (ownerNames.Length > 0) Then
                ownerNames.Remove(ownerNames.Length - 2, 2)
                OWNER_NAMES = ownerNames.ToString()
            End If
            WebAPIClient.SyncNotes(String.Join(";", notesUser.Select(Function(nu As NotesUser) nu.UserID).ToArray))
            SHARED_USERS_COUNT = notesUser.Count
            Return notesUser
        Catch ex As Exception
            Func.AppendFile("SaveNotesUser", ex)
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Clicking a Delete cell removes its row from the grid only; the stored note changes at the
    ''' next save. RowIndex -1 is the header and is ignored.
    ''' </summary>
    Private Sub dgvShareUsers_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShareUsers.CellContentClick

        Try
            Dim dgv As DataGridView = CType(sender, DataGridView)

            If e.RowIndex >= 0 Then

                Dim headerText As String = dgv.Columns(e.ColumnIndex).Name

                If headerText = "Delete" Then
                    dgv.Rows.Remove(dgv.Rows(e.RowIndex))
                End If
            End If

        Catch ex As Exception
            Func.AppendFile("dgvUsers_CellContentClick", ex)
        End Try
    End Sub


#End Region

#Region "Add User"
    ''' <summary>
    ''' Leaves a single read-only, fill-width TextAndImageColumn. TtextChanged does nothing while
    ''' the grid has no columns.
    ''' </summary>
    Private Sub AddUserColumn()
        dgvUsers.Columns.Clear()
        dgvUsers.AllowUserToAddRows = False

        Dim NameCol As New TextAndImageColumn()
        NameCol.ReadOnly = True
        NameCol.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvUsers.Columns.Add(NameCol)
    End Sub

    Private Sub TextBox_TextChanged(sender As Object, e As EventArgs)
        TtextChanged(Me.txtUser.TBox.Text.Trim)
    End Sub

    ''' <summary>
    ''' Enter copies the current suggestion into the box. Down moves into the suggestion grid only
    ''' when it is visible, not yet focused and has at least two rows; it selects the next row and
    ''' focuses the grid so further arrow keys act there.
    ''' </summary>
    Private Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs)

        Try
            Select Case e.KeyCode

                Case Keys.Enter

                    AssignUserToTextBox(Me.dgvUsers.CurrentRow.Index)
                    Me.txtUser.TBox.Focus()

                Case Keys.Down 'down

                    If Not dgvUsers.Visible Then Exit Sub
                    If dgvUsers.Focused = True Then Exit Sub
                    If dgvUsers.Rows.Count < 2 Then Exit Sub

                    If dgvUsers.CurrentRow.Index < dgvUsers.Rows.Count - 1 Then 'if not last one

                        CType(dgvUsers(0, dgvUsers.CurrentCell.RowIndex + 1), TextAndImageCell).Selected = True
                        dgvUsers.Focus()
                    End If
            End Select
        Catch ex As Exception
            Func.AppendFile("TextBox_KeyPress", ex)
        End Try

    End Sub

    ''' <summary>
    ''' Enter, Tab and Space pick the current row. SuppressKeyPress stops the grid from also
    ''' handling the key, for example moving down on Enter, and focus returns to the search box.
    ''' </summary>
    Private Sub dgvUsers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvUsers.KeyDown

        Try
            Select Case e.KeyCode
                Case Keys.Enter, Keys.Tab, Keys.Space
                    AssignUserToTextBox(Me.dgvUsers.CurrentCell.RowIndex)
                    e.SuppressKeyPress = True
                    Me.txtUser.TBox.Focus()
            End Select
        Catch ex As Exception
            Func.AppendFile("dgvUsers_KeyDown", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The ID goes into Tag for lblAdd. Setting Text fires TextChanged, which refills and may show
    ''' the suggestion grid, so hiding it must come after the assignment. A header double-click
    ''' passes -1, and the resulting exception is logged.
    ''' </summary>
    Private Sub AssignUserToTextBox(rowIndex)
        Try
            Me.txtUser.TBox.Tag = dgvUsers(0, rowIndex).Tag
            Me.txtUser.TBox.Text = dgvUsers(0, rowIndex).Value
            dgvUsers.Visible = False
        Catch ex As Exception
            Func.AppendFile("AssignUserToTextBox", ex)
        End Try
    End Sub

    Private Sub dgvUsers_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles dgvUsers.CellMouseDoubleClick
        AssignUserToTextBox(e.RowIndex)
    End Sub

    ''' <summary>
    ''' Matches display names by prefix, ignoring case. When the text contains ";", only the part
    ''' after the last ";" is used, so "ann; bo" searches for "bo". A trailing ";" exits and leaves
    ''' the previous list showing.
    ''' </summary>
    Private Sub TtextChanged(ByVal txtb As String)

        Try
            Dim txtUsers As String = Trim(txtb)
            Dim rowCount As Integer = 0
            Dim filteredUser As IEnumerable(Of User)

            If txtUsers = "" Then
                Me.dgvUsers.Rows.Clear()
                Me.dgvUsers.Visible = False
                Exit Sub
            End If

            If Me.dgvUsers.ColumnCount = 0 Then
                Exit Sub
            End If

            If txtUsers.IndexOf(";") = -1 Then 'first item
                filteredUser = _allUsers.Where(Function(c) c.DisplayName.StartsWith(UCase(txtUsers), StringComparison.OrdinalIgnoreCase)).Select(Function(c) c)
            Else
                Dim pos = txtUsers.LastIndexOf(";")
                Dim lastItem As String = Trim(txtUsers.Substring(pos + 1))
                If lastItem.Trim = "" Then
                    Exit Sub
                End If
                filteredUser = _allUsers.Where(Function(c) c.DisplayName.StartsWith(UCase(lastItem), StringComparison.OrdinalIgnoreCase)).Select(Function(c) c)
            End If

            Me.dgvUsers.AllowUserToAddRows = False
            Me.dgvUsers.Rows.Clear()

            ' After Rows.Clear this is 0, so it always indexes the row just added, and each row's
            ' cell Tag receives that user's ID.
            rowCount = dgvUsers.RowCount
            For Each row As User In filteredUser
                Dim UserValues() As String = {row.DisplayName}
                Me.dgvUsers.Rows.Add(UserValues) ' Add range
                Dim f = New System.Drawing.Font("Segoe UI", 11, FontStyle.Regular)
                Me.dgvUsers.Rows(rowCount).Height = 20
                Me.dgvUsers(0, rowCount).ReadOnly = True
                CType(Me.dgvUsers(0, rowCount), TextAndImageCell).Tag = row.UserID

                rowCount += 1
            Next

            If Me.dgvUsers.RowCount > 0 Then
                Me.dgvUsers.Visible = True
            Else
                Me.dgvUsers.Visible = False
            End If
            ' The list is placed under the add-user panel, 25 pixels per row below five rows and
            ' 110 otherwise: 3 matches give 75 and 7 give 110. Selecting the first cell lets Enter
            ' pick the top match.
            If Me.dgvUsers.RowCount > 0 Then
                Dim ty = Me.txtUser.PointToScreen(Me.txtUser.Location)
                Me.dgvUsers.Location = New System.Drawing.Point(Me.txtUser.Location.X + 3, Me.PnlAddUser.Location.Y + 32)
                Me.dgvUsers.Width = Me.txtUser.Width - 5
                If Me.dgvUsers.RowCount < 5 Then
                    Me.dgvUsers.Height = Me.dgvUsers.RowCount * 25
                Else
                    Me.dgvUsers.Height = 110
                End If

                Me.dgvUsers(0, 0).Selected = True
                Me.dgvUsers.BringToFront()
            End If
        Catch ex As Exception
            Func.AppendFile("TtextChanged", ex)
        End Try
    End Sub

#End Region

#Region "Load Roles"
    ''' <summary>
    ''' Bound through a BindingSource over the role list, so SelectedItem is a UserListItem, which
    ''' lblAdd casts it to.
    ''' </summary>
    Private Sub LoadRoles()
        Me.cboRole.CBox.DataSource = New BindingSource(GetRoles(), Nothing)
        Me.cboRole.CBox.DisplayMember = "RoleName"
        Me.cboRole.CBox.ValueMember = "RoleValue"
    End Sub
    ''' <summary>
    ''' Returns a new list on every call. The RoleValue codes are stored in NotesUser.Role, and "O"
    ''' is the code the validation and owner-name code test for.
    ''' </summary>
    Private Function GetRoles() As List(Of UserListItem)
        Return New List(Of UserListItem) From {
                  New UserListItem() With {.RoleName = "Read", .RoleValue = "R"},
                  New UserListItem() With {.RoleName = "Read & Write",
                  .RoleValue = "W"},
                  New UserListItem() With {.RoleName = "Owner",
                  .RoleValue = "O"}
        }
    End Function
#End Region
End Class
