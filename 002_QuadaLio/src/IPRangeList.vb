' A settings form that shows the company's network IP ranges in a single list view and lets the
' user add, edit and delete them. The list is built as three groups: authorized ranges, the single
' "O" range for everything else, and a remote-desktop row. The remote-desktop row is an empty item
' with a checkbox and icon laid over it. Each range row's Tag holds "ID||Type", and the selection,
' edit and delete handlers parse it to decide what is allowed. Each successful change calls
' WebAPIClient.UpdateNetworks. The two checkboxes persist their state through ConfigOpt under
' "IPRange" and "TerminalClient".
Imports OM.OMLSDB
Imports OM.OMCommon
Public Class IPRangeList
    Public Enum IMAGE
        [DEFAULT] = 0
        OTHER = 1
    End Enum
#Region "Declaration"

    Private m_SortingColumn As ColumnHeader
    Private _loaded As Boolean = False
    ''' <summary>
    ''' Compared with the total row count, which includes the three headers, the "O" row and the
    ''' empty remote-desktop row. So 21 rows leave room for 16 authorized ranges.
    ''' </summary>
    Private _totalNetwork As Int16 = 21
#End Region

#Region "Eventhandler"
    Private Sub IPRangeList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' With KeyPreview on, the form receives key presses before the focused list view, so
            ' IPRangeList_KeyDown handles the shortcuts.
            KeyPreview = True
            LoadSettings()
            LoadIPRanges()
            ToggleIPRangeNewMenu()
            _loaded = True
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region

#Region "Properties"
    Private Sub SelectAllItems()
        Try
            If lstView.Items.Count = 0 Then Exit Sub
            For Each item As ListViewItem In lstView.Items
                item.Selected = True
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub LoadSettings()
        Try
            ' The "IPRange" option drives both the chkNetworks state and whether the list is
            ' enabled. The list is disabled when the option is false.
            Dim DisplayNetwork As Boolean = ConfigOpt.GetOption("IPRange", "True")
            chkNetworks.IsChecked = DisplayNetwork
            ' Setting Checked here raises CheckedChanged when the value differs, which writes the
            ' same value straight back through SaveTerminalClient.
            chkShowRemoteSession.Checked = ConfigOpt.GetOption("TerminalClient", "True")
            ToggleIPRangeList(DisplayNetwork)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub SetAddNewPosition()
        Try
            lblAdd.Visible = True
            ' Anchors the add label to item 0, which is the "Authorized Networks" header row. The
            ' label sits 160 px right and 2 px below that header, inside the list view's
            ' coordinates.
            Dim lastItem As ListViewItem = lstView.Items(0)
            lblAdd.Location = New Point(lstView.Location.X + lastItem.Position.X + 160, lstView.Location.Y + lastItem.Position.Y + 2)

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub LoadIPRanges()
        Try
            Cursor.Current = Cursors.WaitCursor

            ' The add-menu entry stays hidden, so adding is reached through lblAdd or Ctrl+N. Edit
            ' and delete stay disabled until a selection enables them.
            mnuIPRangeNew.Visible = False
            mnuIPRangeEdit.Enabled = False
            mnuIPRangeDelete.Enabled = False
            lstView.SuspendLayout()
            ' Clearing Controls removes the overlaid checkbox and icon, and AddCheckboxToList adds
            ' them back at the end. This lets the method be rerun without duplicating them.
            lstView.Controls.Clear()
            lstView.Items.Clear()
            lstView.Columns.Clear()
            lstView.Sorting = SortOrder.None
            lstView.Columns.Add("  Name", 200, HorizontalAlignment.Left)
            lstView.Columns.Add("Access", 400, HorizontalAlignment.Left)
            lstView.Columns.Add("Temp", 100, HorizontalAlignment.Left)
            ' The header strip is hidden, so the column headers are never shown and cannot be
            ' clicked for sorting.
            lstView.HeaderStyle = ColumnHeaderStyle.None

            Dim iprangList As OM.OMLSDB.DTO.IPRange() = gLS.GetIPRangeListWithUsers(COMPANY_ID)

            ' Only the first "O" range is kept. It is shown alone under the unauthorized group,
            ' while the loop below lists every other type.
            Dim ipRangeOthers As OM.OMLSDB.DTO.IPRange = (From n In iprangList Where n.Type = "O").FirstOrDefault

            AddHeaderToList("Authorized Networks")
            For Each ipRange As OM.OMLSDB.DTO.IPRange In iprangList
                If ipRange.Type <> "O" Then
                    AddItemToList(ipRange)
                End If
            Next
            AddHeaderToList("Unauthorized Networks")
            AddItemToList(ipRangeOthers)

            ' The list must end with exactly four rows: the unauthorized header, the "O" row, this
            ' header and the empty checkbox row. mnuIPRangeNew_Click inserts new ranges at Count -
            ' 4 on that basis.
            AddHeaderToList("Remote Desktop Sessions")
            AddCheckboxToList()

            Cursor.Current = Cursors.Default

            SetAddNewPosition()
        Catch ex As Exception
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message)
        End Try
        ' Runs outside the Try, so layout resumes even when loading fails.
        lstView.ResumeLayout()
    End Sub


    Private Sub AddCheckboxToList()
        Try
            ' An untagged placeholder row reserves the space that the checkbox and icon cover.
            ' Because its Tag is empty, selecting it hides the edit and delete menus.
            AddTempItemToList(String.Empty)
            lstView.Controls.Add(chkShowRemoteSession)
            lstView.Controls.Add(lblRemoteSessionIcon)

            ' Sets the checkbox's z-order position among the list view's child controls.
            lstView.Controls.SetChildIndex(chkShowRemoteSession, lstView.Items.Count - 1)
            ResetRemoteSessionCheckboxLocation()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ResetRemoteSessionCheckboxLocation()
        Try
            ' The checkbox follows the last row's rectangle, so this must be re-run whenever rows
            ' are inserted or removed above it. The icon sits 16 px to the right of the box.
            Dim rect As System.Drawing.Rectangle = lstView.GetItemRect(lstView.Items.Count - 1)
            Dim pt As Point = rect.Location
            chkShowRemoteSession.Location = New Point(pt.X + 19, pt.Y + 5)
            lblRemoteSessionIcon.Location = New Point(chkShowRemoteSession.Location.X + 16, chkShowRemoteSession.Location.Y + 1)

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub AddItemToList(ByVal ipRange As OM.OMLSDB.DTO.IPRange)
        Try
            ' Image indexes are zero-based, while network IDs start at 1, so network 1 uses image
            ' 0.
            Dim li As ListViewItem = lstView.Items.Add(ipRange.Name, CInt(ipRange.NetworkID) - 1)
            li.IndentCount = 1
            ' The "ID||Type" format is parsed by the selection, edit and delete handlers. Only
            ' rows with a Tag are treated as ranges.
            li.Tag = String.Format("{0}||{1}", ipRange.IPRangeID, ipRange.Type)

            If ipRange.Type = "O" Then
                ' The "O" row lists its users instead of an address range.
                li.SubItems.Add(GetSelectedUsersForDisplay(ipRange.UserType, ipRange.IPRangeUserList))
            Else
                li.SubItems.Add(ipRange.Value)
            End If

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub AddHeaderToList(ByVal title As String)
        Try
            ' Header rows get no Tag, which is how the selection handler tells them apart from
            ' ranges.
            Dim li As ListViewItem = lstView.Items.Add(title)
            li.Font = New Drawing.Font(li.Font, FontStyle.Bold)

        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub AddTempItemToList(ByVal title As String)
        Try
            Dim li As ListViewItem = lstView.Items.Add(title)
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub IPRangeList_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.Control Then
            Select Case e.KeyCode
                Case Keys.E
                    mnuIPRangeEdit.PerformClick()
                Case Keys.N
                    ' Called directly rather than through PerformClick, because the menu item is
                    ' hidden and lblAdd shares this handler.
                    mnuIPRangeNew_Click(Nothing, Nothing)
                Case Keys.A
                    SelectAllItems()
            End Select
        Else
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Enter follows the double-click path, so it edits only when something is
                    ' selected.
                    lstView_DoubleClick(Nothing, Nothing)
                Case Keys.Delete
                    mnuIPRangeDelete.PerformClick()
            End Select
        End If
    End Sub

    Private Sub lstView_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstView.DoubleClick
        If lstView.SelectedItems.Count = 0 Then Exit Sub
        mnuIPRangeEdit.PerformClick()
    End Sub


    Private Sub lstView_ItemSelectionChanged(sender As Object, e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs) Handles lstView.ItemSelectionChanged
        OnItemSelectionChanged(sender, e)
    End Sub
    Private Sub OnItemSelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.ListViewItemSelectionChangedEventArgs)
        Try
            ' Edit needs exactly one selected row. Delete is decided by the first selected row
            ' only: it must be tagged with type "R".
            Dim selCounts As Integer = lstView.SelectedItems.Count
            Dim isChecked As Boolean = selCounts > 0
            ToggleMenu(True)
            mnuIPRangeEdit.Enabled = isChecked
            mnuIPRangeDelete.Enabled = isChecked
            If selCounts > 1 Then
                mnuIPRangeEdit.Enabled = False
            End If

            If selCounts > 0 Then
                ' A header or placeholder row hides the edit and delete menus and separator
                ' entirely, rather than just disabling them.
                If String.IsNullOrEmpty(lstView.SelectedItems(0).Tag) Then
                    ToggleMenu(False)
                    mnuIPRangeEdit.Enabled = False
                    mnuIPRangeDelete.Enabled = False
                    Exit Sub
                End If
                If Split(lstView.SelectedItems(0).Tag.ToString(), "||")(1) <> "R" Then
                    mnuIPRangeDelete.Enabled = False
                End If
            End If

            ToggleIPRangeNewMenu()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub


    Private Sub ToggleMenu(ByVal val As Boolean)
        mnuIPRangeEdit.Visible = val
        mnuIPRangeDelete.Visible = val
        tstripSeparator.Visible = val
    End Sub

    ''' <summary>
    ''' For now, we decided to have only 1 for each
    ''' </summary>
    Private Sub ToggleIPRangeNewMenu()

    End Sub

    Private Function IsIPRangeReached() As Boolean
        Return lstView.Items.Count >= _totalNetwork
    End Function

    Private Sub mnuIPRangeNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIPRangeNew.Click, lblAdd.Click
        ' Counts all rows, not just ranges (see _totalNetwork).
        If IsIPRangeReached() Then
            MsgBox("Networks reached limit!")
            Exit Sub
        End If
        Dim dlg As IPRangeDetail = New IPRangeDetail()
        Try
            Me.Cursor = Cursors.WaitCursor
            With dlg
                ' A Tag of 0 opens the dialog in add mode. After OK, the dialog's Tag supplies the
                ' new ID for the row's "ID||Type" Tag.
                .Tag = 0
                .Text = "Add New Networks"
                If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                    Dim li As ListViewItem = New ListViewItem
                    li.IndentCount = 1
                    li.Text = .txtName.Text
                    li.ImageIndex = CInt(.lblNetwork.Tag) - 1
                    li.Tag = String.Format("{0}||{1}", .Tag, .IPRangeType)
                    li.SubItems.Add(.NetworkIPRange)
                    ' Inserting before the last four rows puts the new range at the end of the
                    ' authorized group. With 2 ranges the count is 7, so the row goes to index 3,
                    ' right after the existing two.
                    lstView.Items.Insert(lstView.Items.Count - 4, li)
                    ToggleIPRangeNewMenu()
                    WebAPIClient.UpdateNetworks()

                    ' The inserted row pushes the placeholder down, so the overlay must move with
                    ' it.
                    ResetRemoteSessionCheckboxLocation()
                End If
            End With
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Me.Cursor = Cursors.Default
        dlg.Dispose()
        dlg = Nothing
    End Sub


    Private Sub mnuIPRangeEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIPRangeEdit.Click
        If (lstView.Items.Count = 0) Then Exit Sub
        If (lstView.SelectedItems.Count = 0) Then Exit Sub
        Dim data() As String = Split(lstView.SelectedItems(0).Tag.ToString(), "||")
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The "O" row opens the user-based remote dialog, and other types open the address
            ' dialog. Both receive the ID through Tag and update the row in place on OK.
            If data(1) = "O" Then
                Dim dlg As New IPRangeRemoteDetail()
                With dlg
                    .Tag = data(0)
                    .Text = "Edit Networks"
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        With lstView.SelectedItems(0)
                            .Text = dlg.lblName.Text
                            .ImageIndex = CInt(dlg.lblNetwork.Tag) - 1
                            .SubItems(1).Text = dlg.GetSelectedUsersForDisplay()

                            WebAPIClient.UpdateNetworks()
                        End With
                    End If
                End With
                dlg.Dispose()
            Else
                Dim dlg As New IPRangeDetail()
                With dlg
                    .Tag = data(0)
                    .Text = "Edit Networks"
                    If .ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                        With lstView.SelectedItems(0)
                            .Text = dlg.txtName.Text
                            .ImageIndex = CInt(dlg.lblNetwork.Tag) - 1
                            .SubItems(1).Text = dlg.NetworkIPRange

                            WebAPIClient.UpdateNetworks()
                        End With
                    End If
                End With
                dlg.Dispose()
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub mnuIPRangeDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuIPRangeDelete.Click
        If (lstView.Items.Count = 0) Then Exit Sub
        If (lstView.SelectedItems.Count = 0) Then Exit Sub
        Try
            If MsgBox("Are you sure to delete this item(s) ?", MsgBoxStyle.YesNo, "Networks") = MsgBoxResult.Yes Then
                ' Only ranges tagged "R" are deleted, and each row is removed only when
                ' gLS.DeleteIPRange reports success. Other selected rows stay in place.
                DeleteIPRange(True)
                WebAPIClient.UpdateNetworks()
                ResetRemoteSessionCheckboxLocation()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Networks")
        End Try
    End Sub

    Private Sub DeleteIPRange(ByVal isDelete As Boolean)
        Try
            Dim toBeDeletedList As New List(Of Long)
            For Each item As ListViewItem In lstView.SelectedItems
                If Not String.IsNullOrEmpty(item.Tag) Then
                    Dim data() As String = Split(item.Tag.ToString(), "||")
                    If data(1) = "R" Then
                        Dim IPRangeID As Long
                        ' A non-numeric ID parses to 0, which is still passed to the delete call.
                        Long.TryParse(data(0), IPRangeID)
                        toBeDeletedList.Add(IPRangeID)
                        If gLS.DeleteIPRange(IPRangeID) Then
                            item.Remove()
                        End If
                    End If
                End If
            Next
            ToggleIPRangeNewMenu()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "Networks")
        End Try
    End Sub

    Function GetSelectedUsersForDisplay(userType As String, ipRangeUsers As List(Of OM.OMLSDB.DTO.IPRangeUser)) As String
        Dim str = ", "
        ' For type "U", display names are sorted and joined. For example, users "Zed" and "Ann"
        ' give "Ann, Zed". Any other type shows "All Users".
        If userType = "U" Then
            Return String.Join(str, ipRangeUsers.OrderBy(Function(u) u.DisplayName).Select(Of String)(Function(u) u.DisplayName).ToArray)
        End If
        Return "All Users"
    End Function
#End Region

#Region "Sorting"
    Private Sub lstView_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles lstView.ColumnClick
    End Sub
    ''' <summary>
    ''' The sort direction is recorded in the header text itself. The first click on a column
    ''' prefixes "&gt; " and sorts ascending. A repeat click on that column sees "&gt; ", strips it,
    ''' adds "&lt; " and sorts descending. A further click on "&lt; " goes back to ascending.
    ''' Clicking a different column strips the old prefix and starts ascending.
    ''' </summary>
    Private Sub SortingListView(ByVal lst As ListView, ByVal e As System.Windows.Forms.ColumnClickEventArgs)
        Dim new_sorting_column As ColumnHeader = lst.Columns(e.Column)
        Dim sort_order As System.Windows.Forms.SortOrder
        If m_SortingColumn Is Nothing Then
            sort_order = SortOrder.Ascending
        Else
            If new_sorting_column.Equals(m_SortingColumn) Then
                If m_SortingColumn.Text.StartsWith("> ") Then
                    sort_order = SortOrder.Descending
                Else
                    sort_order = SortOrder.Ascending
                End If
            Else
                sort_order = SortOrder.Ascending
            End If

            m_SortingColumn.Text = m_SortingColumn.Text.Substring(2)
        End If

        m_SortingColumn = new_sorting_column
        If sort_order = System.Windows.Forms.SortOrder.Ascending Then
            m_SortingColumn.Text = "> " + m_SortingColumn.Text
        Else
            m_SortingColumn.Text = "< " + m_SortingColumn.Text
        End If

        lst.ListViewItemSorter = New ListViewComparer(e.Column, sort_order)
        lst.Sort()
    End Sub
#End Region

#Region "Networks"


    Private Sub ToggleIPRangeList(ByVal val As Boolean)
        lstView.Enabled = val
        chkShowRemoteSession.Enabled = val
    End Sub

    Private Sub SaveSettings(ByVal val As Boolean)
        Try
            ' Reloading first makes the stored file the base, so only "IPRange" changes when it is
            ' stored again.
            ConfigOpt.Reload()
            ConfigOpt.SetOption("IPRange", CStr(val))
            ConfigOpt.Store()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Persists the choice, enables or disables the list and checkbox to match, and then pushes the
    ''' network state through WebAPIClient.
    ''' </summary>
    Private Sub chkNetworks_OnChecked(val As Boolean) Handles chkNetworks.OnChecked
        Try
            SaveSettings(val)
            ToggleIPRangeList(val)
            WebAPIClient.UpdateNetworks()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub chkShowRemoteSession_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowRemoteSession.CheckedChanged
        Try
            SaveTerminalClient()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub SaveTerminalClient()
        Try
            ConfigOpt.SetOption("TerminalClient", CStr(chkShowRemoteSession.Checked))
            ConfigOpt.Store()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub lblRemoteSessionIcon_Click(sender As Object, e As EventArgs) Handles lblRemoteSessionIcon.Click
        Try
            ' Toggling the checkbox raises its CheckedChanged event, so clicking the icon also
            ' saves the "TerminalClient" option.
            chkShowRemoteSession.Checked = Not chkShowRemoteSession.Checked
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub
#End Region
End Class
