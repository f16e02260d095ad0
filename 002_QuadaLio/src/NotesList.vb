Imports OM.OMLSDB.DTO

''' <summary>
''' The company's shared notes: title, owners and number of users each is shared with. New opens an
''' empty NotesDetail; a double click (or Open) opens the chosen note.
''' </summary>
Public Class NotesList

    Private Sub NotesList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        LoadNotes()
    End Sub

    Private Sub LoadNotes()
        Try
            Cursor = Cursors.WaitCursor
            lstNotes.BeginUpdate()
            lstNotes.Items.Clear()
            Dim names As Dictionary(Of Long, String) = gLS.GetUserList(COMPANY_ID).ToDictionary(Function(u) u.UserID, Function(u) u.DisplayName)
            For Each n As Notes In gLS.GetNotesList(COMPANY_ID).OrderBy(Function(x) x.Title)
                Dim users As List(Of NotesUser) = If(n.NotesUserList, New List(Of NotesUser))
                Dim owners = users.Where(Function(u) u.Role = RoleType.Owner AndAlso names.ContainsKey(u.UserID)).Select(Function(u) names(u.UserID))
                Dim li As ListViewItem = lstNotes.Items.Add(n.Title)
                li.Tag = n.NoteID
                li.SubItems.Add(String.Join(", ", owners.ToArray()))
                li.SubItems.Add(CStr(users.Count))
            Next
        Catch ex As Exception
            Func.AppendFile("LoadNotes", ex)
        Finally
            lstNotes.EndUpdate()
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Opens NotesDetail for the note ID (0 for a new note) and brings the row up to date after OK.
    ''' </summary>
    Private Sub OpenNote(ByVal li As ListViewItem)
        Try
            Using dlg As New NotesDetail
                dlg.Tag = If(li Is Nothing, 0L, CLng(li.Tag))
                ' A new note keeps its "details" hint through the editor's first focus.
                dlg._isnewnote = li Is Nothing
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Return
                If li Is Nothing Then
                    li = lstNotes.Items.Add(String.Empty)
                    li.SubItems.Add(String.Empty)
                    li.SubItems.Add(String.Empty)
                End If
                li.Tag = dlg.Tag
                li.Text = dlg.txtSubject.TBox.Text
                li.SubItems(1).Text = dlg.OWNER_NAMES
                li.SubItems(2).Text = CStr(dlg.SHARED_USERS_COUNT)
                li.Selected = True
                li.EnsureVisible()
            End Using
        Catch ex As Exception
            Func.AppendFile("OpenNote", ex)
        End Try
    End Sub

    Private Sub btnNew_Click(sender As Object, e As EventArgs) Handles btnNew.Click
        OpenNote(Nothing)
    End Sub

    Private Sub btnOpen_Click(sender As Object, e As EventArgs) Handles btnOpen.Click
        If lstNotes.SelectedItems.Count > 0 Then OpenNote(lstNotes.SelectedItems(0))
    End Sub

    Private Sub lstNotes_DoubleClick(sender As Object, e As EventArgs) Handles lstNotes.DoubleClick
        If lstNotes.SelectedItems.Count > 0 Then OpenNote(lstNotes.SelectedItems(0))
    End Sub

    Private Sub btnRefresh_Click(sender As Object, e As EventArgs) Handles btnRefresh.Click
        LoadNotes()
    End Sub
End Class
