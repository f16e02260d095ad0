''' <summary>
''' A dialog that creates or edits one department group: its name, the remote desktop, voice chat,
''' video chat and block-file flags, a filter type, and two checked lists of departments. LoadData
''' reads the group whose ID is in the form's Tag, or sets defaults when Tag is not positive. It
''' then fills the restriction list, then the hidden-departments list, which is filtered by the
''' restriction list's current checks. Switching tabs saves the hidden checks in _hiddenDepartments
''' and rebuilds that list. On OK the collected data goes to gLS for an add or an update, and
''' RESTRICTIONGROUPS receives the chosen department names.
''' </summary>
Public Class frmGroup
    ''' <summary>
    ''' Filled by btnOk_Click for the caller: empty when no filter type is chosen, otherwise the
    ''' checked names joined with ", ", for example "Sales, Support".
    ''' </summary>
    Public RESTRICTIONGROUPS As String
    ''' <summary>
    ''' Image indexes passed to ListView.Items.Add; both lists here use GROUP.
    ''' </summary>
    Public Enum IMAGE
        USER = 0
        GROUP = 1
    End Enum
    ''' <summary>
    ''' Last mouse position at which a tooltip was set, so repeated MouseMove events at the same
    ''' point do not reset it.
    ''' </summary>
    Private _lastX As Integer
    Private _lastY As Integer
    ''' <summary>
    ''' Turns the checked items of either list into DTOs, with the ID taken from the item Tag and
    ''' the name from the item text. For lstUsers it returns Nothing while "none" is selected. Type
    ''' "H" marks hidden departments and is empty for restrictions. After a logged exception the
    ''' function also returns Nothing.
    ''' </summary>
    Private Function CollectGroupRestriction(ByVal lstView As ListView) As List(Of OM.OMLSDB.DTO.GroupRestriction)
        Try
            If lstView.Name = lstUsers.Name AndAlso optNoneGroup.Checked Then Return Nothing
            Dim t As String = ""
            If lstView.Name = lstHiddenDepartments.Name Then t = "H"
            Dim l = New List(Of OM.OMLSDB.DTO.GroupRestriction)
            For Each itm As ListViewItem In lstView.CheckedItems
                l.Add(New OM.OMLSDB.DTO.GroupRestriction With {
                      .RestrictionGroupID = itm.Tag, .DisplayName = itm.Text, .Type = t})
            Next
            Return l
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function
    ''' <summary>
    ''' Maps the selected radio button to "GG" or "DG", or to an empty string for none. LoadData
    ''' maps these codes back to the radio buttons.
    ''' </summary>
    Public Function GetFilterType() As String
        Try
            Dim t As String
            If optGrandGroup.Checked Then
                t = "GG"
            ElseIf optDeniedGroup.Checked Then
                t = "DG"
            Else
                t = String.Empty
            End If
            Return t
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function
    Sub LoadData()
        Try
            Dim gr As OM.OMLSDB.DTO.Group
            gr = New OM.OMLSDB.DTO.Group
            GroupTabControl.SelectedIndex = 0
            txtGroupName.Select()
            ' A positive Tag means edit. Otherwise gr stays a new empty Group, and its lists still
            ' feed the two loads below.
            If Val(Me.Tag) > 0 Then
                gr = gLS.GetGroup(CShort(Me.Tag))
                txtGroupName.Text = gr.GroupName
                txtGroupName.Tag = gr.GroupName
                txtGroupName.SelectAll()
                chkBlockFiles.Checked = gr.BlockFile
                chkRemoteDesktop.Checked = gr.RemoteDesktop
                chkVoiceChat.Checked = gr.VoiceChat
                chkVideoChat.Checked = gr.VideoChat
                ' Any code other than "GG" or "DG" selects none.
                Select Case gr.FilterType
                    Case "GG"
                        optGrandGroup.Checked = True
                    Case "DG"
                        optDeniedGroup.Checked = True
                    Case Else
                        optNoneGroup.Checked = True
                End Select
            Else
                chkRemoteDesktop.Checked = True
                chkVoiceChat.Checked = True
                chkVideoChat.Checked = True
            End If
            ' Order matters: LoadHiddenDepartments reads lstUsers' checks and _hiddenDepartments,
            ' so both must be set first.
            LoadListView(gr.RestrictionGroups)
            _hiddenDepartments = gr.HiddenGroups
            LoadHiddenDepartments()
            ' Features switched off company-wide disable their checkbox but keep the loaded value.
            ' The panel tooltips below explain the disabled state.
            Dim clsett As OM.OMLSDB.DTO.ClientSettings = gLS.GetClientSettings(COMPANY_ID)
            If Not clsett.RemoteDesktop Then chkRemoteDesktop.Enabled = False
            If Not clsett.VoiceChat Then chkVoiceChat.Enabled = False
            If Not clsett.VideoChat Then chkVideoChat.Enabled = False
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub LoadListView(ByVal gr As List(Of OM.OMLSDB.DTO.GroupRestriction))
        Try
            ' Lists every company group and checks those whose ID appears in gr. When gr is
            ' Nothing, nothing is checked.
            Dim grps = gLS.GetGroupList(COMPANY_ID)
            lstUsers.Columns.Clear()
            lstUsers.Columns.Add("Department", lstUsers.Width - 25, HorizontalAlignment.Left)
            lstUsers.Sorting = SortOrder.None
            lstUsers.Items.Clear()
            For Each g As OM.OMLSDB.DTO.Group In grps
                Dim itm As ListViewItem = lstUsers.Items.Add(g.GroupName, IMAGE.GROUP)
                itm.Tag = g.GroupID
                If Not gr Is Nothing AndAlso gr.Where(Function(r) r.RestrictionGroupID = g.GroupID).Count > 0 Then
                    itm.Checked = True
                End If
            Next
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    ''' <summary>
    ''' One handler serves all three radio buttons.
    ''' </summary>
    Private Sub optGrandGroup_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optNoneGroup.CheckedChanged, optDeniedGroup.CheckedChanged, optGrandGroup.CheckedChanged
        Try
            EnableRestriction()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub EnableRestriction()
        Try
            If optNoneGroup.Checked Then
                lstUsers.Enabled = False
            Else
                lstUsers.Enabled = True
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub lstUsers_ItemChecked(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstUsers.ItemChecked
        Try
            ' Bold marks checked items. This also runs when LoadListView sets Checked.
            e.Item.Font = New Font(Me.lstUsers.Font, IIf(e.Item.Checked, FontStyle.Bold, FontStyle.Regular))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            RESTRICTIONGROUPS = String.Empty
            ' The name is required, and whitespace alone counts as empty.
            If Trim(txtGroupName.Text).Length = 0 Then
                errP.SetError(txtGroupName, "Required!")
                Exit Sub
            Else
                errP.SetError(txtGroupName, "")
            End If
            Cursor = Cursors.WaitCursor
            ' Commas become spaces, so the comma never appears inside a name in the ", "-joined
            ' RESTRICTIONGROUPS.
            If txtGroupName.Text.Contains(",") = True Then txtGroupName.Text = Replace(txtGroupName.Text, ",", " ")
            Dim gr As New OM.OMLSDB.DTO.Group With {
                .CompanyID = COMPANY_ID,
                .GroupID = Me.Tag,
                .GroupName = txtGroupName.Text,
                .BlockFile = chkBlockFiles.Checked,
                .RemoteDesktop = chkRemoteDesktop.Checked,
                .VoiceChat = chkVoiceChat.Checked,
                .VideoChat = chkVideoChat.Checked,
                .FilterType = GetFilterType()}
            ' With no filter type, RestrictionGroups is not set and RESTRICTIONGROUPS stays empty.
            If Not String.IsNullOrEmpty(gr.FilterType) Then
                gr.RestrictionGroups = CollectGroupRestriction(lstUsers)
                RESTRICTIONGROUPS = String.Join(", ", gr.RestrictionGroups.Select(Function(r) r.DisplayName).ToArray())
            End If
            ' Hidden departments are saved whatever the filter type, taken from the list's current
            ' checks.
            gr.HiddenGroups = CollectGroupRestriction(lstHiddenDepartments)
            ' Tag 0 means a new group. The ID returned by AddGroup is stored in Tag for the
            ' caller. Updates also notify WebAPIClient with the group ID.
            If Me.Tag = 0 Then
                Me.Tag = gLS.AddGroup(gr)
            Else
                gLS.UpdateGroup(gr)
                WebAPIClient.UpdateGroup(gr.GroupID)
            End If
            Cursor = Cursors.Default
            DialogResult = System.Windows.Forms.DialogResult.OK
            Close()
        Catch ex As Exception
            Cursor = Cursors.Default
            If ex.InnerException Is Nothing = True Then
                MsgBox(ex.Message)
            Else
                MsgBox(ex.Message & "-" & ex.InnerException.Message)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub
    ''' <summary>
    ''' The tooltip hangs on the surrounding panel, since a disabled checkbox raises no mouse events
    ''' of its own.
    ''' </summary>
    Private Sub pnlDesktopSharing_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlDesktopSharing.MouseMove
        If chkRemoteDesktop.Enabled = False Then Me.ShowToolTip(sender, e, "Desktop Sharing is disabled in Client Settings")
    End Sub
    Private Sub pnlVoiceChat_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles pnlVoiceChat.MouseMove
        If chkVoiceChat.Enabled = False Then Me.ShowToolTip(sender, e, "Voice Chat is disabled in Client Settings")
    End Sub
    Private Sub pnlVideoChat_MouseMove(sender As Object, e As MouseEventArgs) Handles pnlVideoChat.MouseMove
        If chkVideoChat.Enabled = False Then Me.ShowToolTip(sender, e, "Video Chat is disabled in Client Settings")
    End Sub
    Private Sub ShowToolTip(sender As Object, e As MouseEventArgs, ByVal caption As String)
        Try
            ' The tooltip is set only when the pointer has moved.
            If e.X <> _lastX OrElse e.Y <> _lastY Then
                Me.ToolTip1.SetToolTip(sender, caption)
                _lastX = e.X
                _lastY = e.Y
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

#Region " Tab Hidden Departments "
    ''' <summary>
    ''' Holds hidden-department selections between rebuilds of lstHiddenDepartments.
    ''' </summary>
    Private _hiddenDepartments As List(Of OM.OMLSDB.DTO.GroupRestriction)
    Private Sub LoadHiddenDepartments()
        Try
            ' The restriction list's current checks decide which departments can be hidden.
            ' Example: with groups 1, 2 and 3 and only 2 checked, "GG" lists 2, "DG" lists 1 and
            ' 3, and none lists all three.
            Dim gr = CollectGroupRestriction(lstUsers)
            Dim res() As Long = New Long() {}
            ' res stays empty when no filter type is selected.
            If Not gr Is Nothing Then res = gr.Select(Function(r) r.RestrictionGroupID).ToArray()
            Dim grps = gLS.GetGroupList(COMPANY_ID)
            If optGrandGroup.Checked Then
                grps = grps.Where(Function(g) res.Contains(g.GroupID)).ToArray()
            ElseIf optDeniedGroup.Checked Then
                grps = grps.Where(Function(g) Not res.Contains(g.GroupID)).ToArray()
            End If
            lstHiddenDepartments.View = View.Details
            lstHiddenDepartments.Columns.Clear()
            lstHiddenDepartments.Columns.Add("Department", lstHiddenDepartments.Width - 50, HorizontalAlignment.Left)
            ' The narrow second column holds the eye icon. OwnerDraw routes all drawing through
            ' the two Draw handlers below.
            lstHiddenDepartments.Columns.Add("", 25, HorizontalAlignment.Left)
            lstHiddenDepartments.Sorting = SortOrder.None
            lstHiddenDepartments.OwnerDraw = True
            lstHiddenDepartments.Items.Clear()

            For Each g As OM.OMLSDB.DTO.Group In grps
                Dim itm As ListViewItem = lstHiddenDepartments.Items.Add(g.GroupName, IMAGE.GROUP)
                itm.Tag = g.GroupID
                ' An empty subitem gives column 1 a cell to draw in.
                itm.SubItems.Add("")
                ' Re-checks items from the cache. A cached ID that is no longer listed is not
                ' shown, and it is dropped the next time the list is collected.
                If Not _hiddenDepartments Is Nothing AndAlso _hiddenDepartments.Where(Function(r) r.RestrictionGroupID = g.GroupID).Count > 0 Then
                    itm.Checked = True
                End If
            Next
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub lstHiddenDepartments_DrawSubItem(sender As Object, e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lstHiddenDepartments.DrawSubItem
        Try
            ' Column 1 shows a crossed eye when the item is checked (hidden) and an open eye when
            ' it is not. Other columns use default drawing.
            If e.ColumnIndex = 1 Then
                e.DrawBackground()
                If e.Item.Checked Then
                    e.Graphics.DrawImage(My.Resources.eye_cross_g_12, e.Bounds.Location)
                Else
                    e.Graphics.DrawImage(My.Resources.eye_gn_12, e.Bounds.Location)
                End If
            Else
                e.DrawDefault = True
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub lstHiddenDepartments_DrawColumnHeader(sender As Object, e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lstHiddenDepartments.DrawColumnHeader
        Try
            ' Header text is drawn 3 pixels right and 1 up within its bounds, vertically centred.
            Dim rc As Rectangle = e.Bounds
            rc.X += 3
            rc.Y -= 1
            Dim f As Font = lstHiddenDepartments.Font
            TextRenderer.DrawText(e.Graphics, e.Header.Text, f, rc, SystemColors.ControlText, TextFormatFlags.VerticalCenter)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Private Sub DepartmentTabControl_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles DepartmentTabControl.SelectedIndexChanged
        Try
            ' On the change to tab 0 the list still holds the hidden-tab checks, so they are
            ' cached. Entering tab 1 rebuilds the list so it follows any edits to the
            ' restrictions.
            Select Case DepartmentTabControl.SelectedIndex
                Case 0
                    _hiddenDepartments = CollectGroupRestriction(lstHiddenDepartments)
                Case 1
                    LoadHiddenDepartments()
            End Select
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
#End Region

End Class
