' Handles the API, department (group) and user screens of the main form, which all share the
' single ListView lstView. Each loader rebuilds its columns, context menu and mode Tag, then fills
' it with one page from gLS. The page comes from the shared fields _UsersPageIndex, _UserSortName
' and _UserSortOrder and the size in cboUserRows. The add and edit handlers open a modal dialog,
' giving it Tag 0 for a new record or the selected row's Tag for an existing one. On OK they patch
' the row from the dialog's fields instead of reloading the list. SetPagingLinks turns the
' returned row total into page count, navigation state and the page label.
Imports System.Drawing.Text
Imports System.Text
Imports OM.OMLSDB.DTO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Whatever the dialog leaves in its Tag after OK becomes the new row's Tag, and the delete
    ''' handler later parses that Tag as the API id.
    ''' </summary>
    Private Sub mnuAPINew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPINew.Click
        Try
            Dim frmF As New frmAPI
            Me.Cursor = Cursors.WaitCursor
            With frmF
                .Tag = 0
                .Text = "Add New API"
                If .ShowDialog(Me) = DialogResult.OK Then
                    Dim item As ListViewItem
                    ' The key goes into SubItems(1), which is the position the edit handler
                    ' overwrites, so the two must keep the same column order.
                    item = lstView.Items.Add(.txtName.Text, "API")
                    item.Tag = .Tag
                    item.SubItems.Add(.txtAPIkey.Text)
                    DispCount(0)
                End If
            End With
            frmF.Dispose()
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        ' The cursor is restored outside the Try, so it runs after both the normal path and a
        ' caught exception.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuEditApi_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPIEdit.Click
        Try
            ' Only the first selected row is edited, even when several are selected.
            If HaveSelectedItems() = False Then Exit Sub
            Dim frmF As New frmAPI
            Me.Cursor = Cursors.WaitCursor
            With frmF
                .Tag = lstView.SelectedItems(0).Tag
                .Text = "Edit API"
                If .ShowDialog(Me) = DialogResult.OK Then
                    lstView.SelectedItems(0).Text = .txtName.Text
                    ' Index 1 relies on each API row having been built with the key as its first
                    ' subitem.
                    lstView.SelectedItems(0).SubItems(1).Text = .txtAPIkey.Text
                End If
            End With
            frmF.Dispose()
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes every selected row after one confirmation. A row is removed from the list and the
    ''' count refreshed only when DeleteAPI returns True, so a row whose delete fails stays visible.
    ''' </summary>
    Private Sub mnuAPIDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAPIDelete.Click
        Try
            If lstView.Items.Count = 0 Then Exit Sub
            If lstView.SelectedItems.Count = 0 Then Exit Sub
            If MsgBox("Are you sure to delete this item(s) ?", MsgBoxStyle.YesNo, "API") = MsgBoxResult.Yes Then
                For Each lv As ListViewItem In lstView.SelectedItems
                    Dim id As Long
                    ' A Tag that does not parse as a number leaves id at 0, and the calls below
                    ' still run with 0.
                    Long.TryParse(lv.Tag, id)
                    gLS.GetAPIByID(id)
                    If gLS.DeleteAPI(id) Then
                        lv.Remove()
                        DispCount(0)
                    End If
                Next
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub PluginTabPage_Click(sender As Object, e As EventArgs) Handles TabAPI.Click
    End Sub

    ''' <summary>
    ''' Puts lstView into group mode: Tag "GROUP", group context menu and two columns. Edit and
    ''' delete start disabled, and the current page is fetched with the shared sort and page fields.
    ''' </summary>
    Private Sub LoadGroups()
        Try
            Cursor.Current = Cursors.WaitCursor
            mnuGroupNew.Enabled = True
            mnuGroupEdit.Enabled = False
            mnuGroupDelete.Enabled = False
            ResetTBButtons()
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None
            lstView.Tag = "GROUP"
            lstView.ContextMenuStrip = cmsGroup
            With lstView.Columns
                .Add("Department Name", 200, HorizontalAlignment.Left)
                .Add("Restrictions", 350, HorizontalAlignment.Left)
            End With
            Dim pageSize As Integer
            Dim totalRows As Integer
            Dim item As ListViewItem
            ' If the rows combo text is not a number, pageSize stays 0.
            Int32.TryParse(cboUserRows.Text, pageSize)

            ' Called with zero rows first, so while loading all four navigation buttons are
            ' disabled and the page label is blank. With pageSize 0 the integer division throws,
            ' and SetPagingLinks catches and logs it.
            SetPagingLinks(0, pageSize)
            ' The display-name search box also serves as the filter text for groups, and the
            ' totalRows passed here is what the second SetPagingLinks call uses.
            For Each gr As Group In gLS.GetGroupList(COMPANY_ID, _UsersPageIndex, pageSize, _UserSortName, _UserSortOrder, totalRows, txtUserDisplayName.Text)
                item = lstView.Items.Add(gr.GroupName, "GROUP")
                item.Tag = gr.GroupID
                Dim filter As String = String.Empty
                ' Restriction names are joined only when the group has a filter type. For example,
                ' FilterType "GG" with restrictions A and B gives "Grant: A, B". Otherwise the row
                ' still gets an empty second subitem, so every row has the Restrictions column for
                ' the edit handler to overwrite.
                If String.IsNullOrEmpty(gr.FilterType) = False Then
                    filter += String.Join(", ", (From f In gr.RestrictionGroups Select f.DisplayName).ToArray)
                End If
                If filter.Length > 0 Then
                    item.SubItems.Add(getFilterCaption(gr.FilterType) + filter)
                Else
                    item.SubItems.Add("")
                End If

            Next
            SetPagingLinks(totalRows, pageSize)
            DispCountByDb()
            Cursor.Current = Cursors.Default
        Catch ex As Exception
            ' The cursor is reset here as well, because the line that resets it in the Try is
            ' skipped when an exception is thrown.
            Cursor.Current = Cursors.Default
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Puts the shared panels into group mode. It shows the user search panel, hides the department
    ''' search panel, and resets the sort to GroupName ascending on page 1. LoadGroups reads these
    ''' fields, so this must run first.
    ''' </summary>
    Private Sub ResetGroupsPanel()
        Try
            ResetButtons()
            pnlDepartmentSearch.Visible = False
            pnlSearchUsers.Visible = True
            pnlUsers.Controls.Add(pnlSearchUsers)
            ' Mono's Controls.Add leaves a present child in place, so it is sent back (docked after the header) here.
            pnlSearchUsers.SendToBack()


            _UserSortName = "GroupName"
            _UserSortOrder = "asc"
            _UsersPageIndex = 1
            _UsersTotalPages = 0


            ' _meLoad is False only while SetDefaultCboRows runs, so anything that checks the flag
            ' during that call sees False.
            _meLoad = False
            SetDefaultCboRows()
            _meLoad = True

            btnGroups.Image = My.Resources.groups
            lblBtnGroups.ForeColor = Color.White
            lblAddNew.Visible = True

            If lstView.Visible = False Then
                lstView.Visible = True
            End If

            ' The caption overload only shows and titles the header; it does not add it to
            ' pnlUsers.
            AddMenuHeader(lblBtnGroups.Text)

            If pnlUsers.Visible = False Then
                pnlUsers.Visible = True
            End If
        Catch ex As Exception
            AppendFile(ex)

        End Try

    End Sub

    ''' <summary>
    ''' Tag is set before LoadData, so the dialog already holds 0 when it loads its data. The new
    ''' row's second subitem is the filter caption followed by the dialog's RESTRICTIONGROUPS text,
    ''' or empty when there is none.
    ''' </summary>
    Private Sub mnuGroupNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupNew.Click
        Try
            Dim frmF As New frmGroup
            Me.Cursor = Cursors.WaitCursor
            With frmF
                .Tag = 0
                .LoadData()
                If .ShowDialog(Me) = DialogResult.OK Then
                    Dim item As ListViewItem
                    item = lstView.Items.Add(.txtGroupName.Text, "GROUP")
                    item.Tag = .Tag
                    If String.IsNullOrEmpty(.RESTRICTIONGROUPS) = False Then
                        item.SubItems.Add(getFilterCaption(.GetFilterType()) & .RESTRICTIONGROUPS)
                    Else
                        item.SubItems.Add("")
                    End If
                    DispCountByDb()
                End If
            End With
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Edits only the first selected row and overwrites SubItems(1), which relies on the two-column
    ''' layout built by LoadGroups.
    ''' </summary>
    Private Sub mnuGroupEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupEdit.Click
        Try
            If HaveSelectedItems() = False Then Exit Sub
            Dim frmF As New frmGroup
            Me.Cursor = Cursors.WaitCursor
            With frmF
                .Tag = lstView.SelectedItems(0).Tag
                .LoadData()
                If .ShowDialog(Me) = DialogResult.OK Then
                    Dim item As ListViewItem
                    item = lstView.SelectedItems(0)
                    item.Text = .txtGroupName.Text
                    If String.IsNullOrEmpty(.RESTRICTIONGROUPS) = False Then
                        item.SubItems(1).Text = getFilterCaption(.GetFilterType()) & .RESTRICTIONGROUPS
                    Else
                        item.SubItems(1).Text = ""
                    End If
                End If
            End With
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Deletes only the first selected group, by COMPANY_ID and the row's Tag. The row is removed
    ''' only when DeleteGroup returns True, and errors are shown under the "Department" title.
    ''' </summary>
    Private Sub mnuGroupDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuGroupDelete.Click
        Try
            If HaveSelectedItems() = False Then Exit Sub
            If MsgBox("Are you sure to delete this item ?", MsgBoxStyle.YesNo, "Department") = MsgBoxResult.Yes Then
                If gLS.DeleteGroup(COMPANY_ID, lstView.SelectedItems(0).Tag) Then
                    lstView.SelectedItems(0).Remove()
                    DispCountByDb()
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Department")
        End Try
    End Sub

    ''' <summary>
    ''' The reset has to come before the load, because LoadGroups reads the page index and sort
    ''' fields that ResetGroupsPanel sets.
    ''' </summary>
    Private Sub btnGroups_Click(sender As Object, e As EventArgs) Handles btnGroups.Click
        Try
            ResetGroupsPanel()
            LoadGroups()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Docks the header at the top of pnlUsers. WinForms lays out docked controls from the back of
    ''' the z-order forward, so SendToBack makes the header take the top edge before the other
    ''' docked children.
    ''' </summary>
    Private Sub AddMenuHeader()
        Try
            pnlUsers.Controls.Add(pnlHeader)
            pnlHeader.Dock = DockStyle.Top
            pnlHeader.SendToBack()

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Places lblTitleAdd 10 pixels past the title's right edge. For example, a title at Left 20
    ''' with Width 80 puts it at 110.
    ''' </summary>
    Private Sub AddMenuHeader(caption As String)
        Try

            pnlHeader.Visible = True
            pnlHeader.SendToBack()
            lblMenuTitle.Text = caption
            lblTitleAdd.Left = lblMenuTitle.Left + lblMenuTitle.Width + 10
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Switches to the groups list first, so the row added by the new-group handler lands in a
    ''' freshly loaded groups view.
    ''' </summary>
    Private Sub mnuFileNewGroup_Click(sender As Object, e As EventArgs) Handles mnuFileNewGroup.Click
        Try
            btnGroups_Click(Nothing, Nothing)
            mnuGroupNew_Click(Nothing, Nothing)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps the filter type code to its prefix: "GG" gives "Grant: ", "DG" gives "Deny: ", and
    ''' anything else, including Nothing, gives an empty string.
    ''' </summary>
    Private Function getFilterCaption(f As String) As String
        Select Case f
            Case "GG"
                Return "Grant: "
            Case "DG"
                Return "Deny: "
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Keeps only the restrictions whose GroupID matches and joins their display names with
    ''' semicolons. The trailing separator is trimmed, so names X and Y give "X;Y", and no matches
    ''' give an empty string.
    ''' </summary>
    Private Function getFilters(ByVal pUserRestriction() As OM.OMLSDB.DTO.GroupRestriction, ByVal groupID As Long) As String
        Dim ret As String
        Try
            Dim rest() As OM.OMLSDB.DTO.GroupRestriction
            rest = (From p As OM.OMLSDB.DTO.GroupRestriction In pUserRestriction Where p.GroupID = groupID).ToArray()
            Dim sb As New System.Text.StringBuilder
            For Each rs As OM.OMLSDB.DTO.GroupRestriction In rest
                sb.Append(rs.DisplayName & ";")
            Next
            If sb.Length > 0 Then sb.Remove(sb.Length - 1, 1)
            ret = sb.ToString
        Catch ex As Exception
            AppendFile(ex)
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Puts lstView into user mode with six columns and the user context menu. It then fetches one
    ''' page filtered by the department combo's selected value and the display-name text.
    ''' UpdateLastLoggedInFromFile is called before every fetch.
    ''' </summary>
    Private Sub LoadUsers()
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            mnuUserNew.Enabled = True
            mnuUserEdit.Enabled = False
            mnuUserDelete.Enabled = False
            mnuUserLog.Enabled = False
            ResetTBButtons()
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None
            lstView.Tag = "USER"

            lstView.ContextMenuStrip = cmsUser
            With lstView.Columns
                .Add("Display Name", 200, HorizontalAlignment.Left)
                .Add("ID", 50, HorizontalAlignment.Left)
                .Add("Login Name", 180, HorizontalAlignment.Left)
                .Add("Department", 130, HorizontalAlignment.Left)
                .Add("Phone", 130, HorizontalAlignment.Left)
                .Add("Last Logged In", 200, HorizontalAlignment.Left)
            End With
            Dim pageSize As Integer
            Dim totalRows As Integer
            Dim item As ListViewItem
            Int32.TryParse(cboUserRows.Text, pageSize)

            SetPagingLinks(0, pageSize)

            lstView.Items.Clear()

            gLS.UpdateLastLoggedInFromFile()

            For Each ur As OM.OMLSDB.DTO.User In gLS.GetUserList(COMPANY_ID, _UsersPageIndex, pageSize, _UserSortName, _UserSortOrder, totalRows, cboGroupName.SelectedValue, txtUserDisplayName.Text)
                ' The image key comes from the user's role and RemoteUserID; see GetGenderKey.
                item = lstView.Items.Add(ur.DisplayName, GetGenderKey(ur.Gender, ur.Role, ur.RemoteUserID))
                item.Tag = ur.UserID
                item.SubItems.Add(ur.UserID)
                item.SubItems.Add(ur.LoginName)
                item.SubItems.Add(ur.GroupName)
                item.SubItems.Add(ur.MobilePhone)
                ' The Last Logged In cell is added only for years after 1900. A default date (year
                ' 1) leaves the row with five subitems.
                If ur.LastLoggedIn.Year > 1900 Then item.SubItems.Add(ur.LastLoggedIn)
                ' Only inactive rows are recoloured; active rows keep the ListView's default
                ' colour.
                If ur.Active = False Then
                    UpdateUserActiveBackColor(item, ur.Active)
                End If
            Next
            SetPagingLinks(totalRows, pageSize)
            DispCountByDb()
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Computes the page count by rounding up: 45 rows at 20 per page gives 45 \ 20 = 2, plus 1 for
    ''' the remainder of 5, so 3 pages. All four images are set to their disabled versions first,
    ''' and a branch restores the normal image only for the buttons it enables.
    ''' </summary>
    Private Sub SetPagingLinks(ByVal totalRows As Integer, ByVal pageSize As Integer)
        Try
            _UsersTotalPages = (totalRows \ pageSize)
            If totalRows Mod pageSize > 0 Then _UsersTotalPages += 1
            picNext.Image = My.Resources.disable_next
            picFirst.Image = My.Resources.disable_first
            picPrevious.Image = My.Resources.disable_previous
            picLast.Image = My.Resources.disable_last
            ' With more than one page, page 1 enables only Next and Last, a middle page enables
            ' all four, and the last page enables only First and Previous. With zero or one page,
            ' every button is disabled.
            If _UsersTotalPages > 1 Then
                If _UsersPageIndex = 1 Then
                    picFirst.Enabled = False
                    picPrevious.Enabled = False
                    picNext.Enabled = True
                    picNext.Image = My.Resources._next
                    picLast.Enabled = True
                    picLast.Image = My.Resources.last
                ElseIf _UsersPageIndex > 1 And _UsersPageIndex <> _UsersTotalPages Then
                    picFirst.Enabled = True
                    picFirst.Image = My.Resources.first
                    picPrevious.Enabled = True
                    picPrevious.Image = My.Resources.previous
                    picNext.Enabled = True
                    picNext.Image = My.Resources._next
                    picLast.Enabled = True
                    picLast.Image = My.Resources.last
                ElseIf _UsersPageIndex = _UsersTotalPages Then
                    picFirst.Enabled = True
                    picFirst.Image = My.Resources.first
                    picPrevious.Enabled = True
                    picPrevious.Image = My.Resources.previous
                    picNext.Enabled = False
                    picLast.Enabled = False
                End If
            Else
                picFirst.Enabled = False
                picPrevious.Enabled = False
                picNext.Enabled = False
                picLast.Enabled = False
            End If
            ' Shows, for example, "Page 2 of 3". It is blank when there are no rows.
            If _UsersTotalPages > 0 Then
                lblUsersPage.Text = "Page " + _UsersPageIndex.ToString + " of " + _UsersTotalPages.ToString
            Else
                lblUsersPage.Text = ""
            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a ListView image key, starting from "MALE". Role "A" replaces it with "ADMIN", role
    ''' "M" gives "MALE_MANAGER", and any other role leaves "MALE". A RemoteUserID above 0 adds the
    ''' "REMOTE_" prefix, so role M with id 7 gives "REMOTE_MALE_MANAGER". Nothing or 0 adds no
    ''' prefix.
    ''' </summary>
    Private Function GetGenderKey(gender As String, role As String, Optional remoteUserID As Long? = 0) As Object
        Try
            Dim key As String = "MALE"


            Select Case role
                Case "A"
                    key = "ADMIN"
                Case "M"
                    key = $"{key}_MANAGER"
            End Select
            If remoteUserID.HasValue Then
                If remoteUserID > 0 Then
                    key = $"REMOTE_{key}"
                End If
            End If
            Return key
        Catch ex As Exception
            AppendFile(ex)
        End Try

    End Function

    ''' <summary>
    ''' Colours the first three subitems: gray when inactive, black otherwise. The row must already
    ''' have at least three subitems.
    ''' </summary>
    Private Sub UpdateUserActiveBackColor(ByVal lvItem As ListViewItem, ByVal isActive As Boolean)
        Try
            Dim itemColor As Color = Color.Black
            If isActive = False Then itemColor = Color.Gray
            lvItem.SubItems(0).ForeColor = itemColor
            lvItem.SubItems(1).ForeColor = itemColor
            lvItem.SubItems(2).ForeColor = itemColor

        Catch ex As Exception
            AppendFile("UpdateActiveBackColor", ex)
        End Try
    End Sub

    ''' <summary>
    ''' The new row's icon uses role "M" when the manager box is checked, else "U", which maps to
    ''' "MALE". The department cell is blank unless the combo's selected value is above 0. No Last
    ''' Logged In cell is added. The active colour is applied in both states, so new active rows are
    ''' set explicitly to black.
    ''' </summary>
    Private Sub mnuUserNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuUserNew.Click
        Try
            Dim frmF As New frmUser
            Me.Cursor = Cursors.WaitCursor
            With frmF
                .Tag = 0
                .Text = "Add New User"
                .LoadData()
                If .ShowDialog(Me) = DialogResult.OK Then
                    Dim item As ListViewItem
                    item = lstView.Items.Add(.txtDisplayName.Text, GetGenderKey("M", IIf(.chkManager.Checked, "M", "U")))
                    item.Tag = .Tag
                    item.SubItems.Add(.Tag)
                    item.SubItems.Add(.txtLoginname.Text)
                    item.SubItems.Add(IIf(.cboGroup.SelectedValue > 0, .cboGroup.Text, ""))
                    item.SubItems.Add(.txtMobilePhone.Text)
                    UpdateUserActiveBackColor(item, .chkActive.Checked)
                    DispCountByDb()
                End If
            End With
        Catch ex As Exception
            AppendFile(ex)
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

End Class
