' A dialog for creating or editing an IP range: it chooses who the range applies to, either all
' users or checked users, and which network it belongs to. The range ID lives in the form's Tag.
' On load, LoadData fills the user list and the network label, and it removes network IDs from the
' combo. On OK, the form builds an IPRange from the controls and saves it. The ID that comes back
' is used to save the checked users.
Imports OM.OMLSDB.DTO

Public Class IPRangeRemoteDetail
    Public Enum IMAGE
        USER
        MANAGER
        ADMIN
    End Enum
    ''' <summary>
    ''' Read through Val(Tag), so a Tag that isn't numeric reads as 0, which the code treats as a
    ''' new range.
    ''' </summary>
    Private Property IPRangeID As Long
        Get
            Return Val(Tag)
        End Get
        Set(ByVal value As Long)
            Tag = value
        End Set
    End Property

    Private Sub IPRangeDetail_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadData()
    End Sub

    Sub LoadData()
        Try
            Dim ip As New IPRange
            ' Only a positive ID is looked up. For a new range, ip stays a fresh IPRange with its
            ' default values.
            If IPRangeID > 0 Then
                ip = gLS.GetIPRange(COMPANY_ID, IPRangeID)
                If ip IsNot Nothing Then
                    lblName.Text = ip.Name

                    ' "U" pairs with the "U" that GetUserType writes on save. Any other value,
                    ' including "A", shows as all users.
                    Select Case ip.UserType
                        Case "U"
                            optSelectedUsers.Checked = True
                        Case Else
                            optAllUsers.Checked = True
                    End Select

                    lblNetwork.Tag = ip.NetworkID
                    lblNetwork.Image = cboNetworkImage.GetImage(ip.NetworkID)
                End If
            End If
            ' If the lookup returned Nothing, no user is checked.
            LoadListView(If(ip Is Nothing, Nothing, ip.IPRangeUserList))

            ' The IDs come from gLS.GetIPRangeNetworkIDs and are removed from the combo's choices.
            Dim netIDs = gLS.GetIPRangeNetworkIDs(COMPANY_ID, IPRangeID)
            cboNetworkImage.ExcludeNetworkIds(netIDs)

            ' For a new range, the label's Tag gets whatever networkID holds after
            ' GetVisibleImage, which is 0 unless the call sets it.
            If IPRangeID = 0 Then
                Dim networkID As Long
                lblNetwork.Image = cboNetworkImage.GetVisibleImage(netIDs, networkID)
                lblNetwork.Tag = networkID
            End If


        Catch ex As Exception
            ' If loading an existing range fails, OK is disabled, so a half-loaded form is never
            ' saved. A new range can still be saved.
            AppendFile("SaveNotes", ex)
            If IPRangeID > 0 Then btnOk.Enabled = False
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Cursor = System.Windows.Forms.Cursors.WaitCursor

            ' TryParse leaves networkID at 0 when the label's Tag is empty or not a Short.
            Dim networkID As Short : Short.TryParse(lblNetwork.Tag, networkID)
            Dim ip As New IPRange With {.CompanyID = COMPANY_ID,
                                        .IPRangeID = IPRangeID,
                                        .Name = lblName.Text,
                                        .Value = String.Empty,
                                        .UserType = GetUserType(),
                                        .Type = "O",
                                        .NetworkID = networkID,
                                        .UpdatedDate = Now}
            ' The returned ID replaces the form's ID, so a new range's users are linked to its
            ' saved ID.
            IPRangeID = gLS.AddIPRange(ip)

            ' Passes Nothing when all users is chosen, and an array of checked user IDs otherwise.
            gLS.AddIPRangeUser(IPRangeID, CollectSelectedUsers)

            Cursor = System.Windows.Forms.Cursors.Default
            DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            ' On failure, the cursor is reset and the dialog stays open. The inner exception's
            ' message is appended when there is one.
            Cursor = System.Windows.Forms.Cursors.Default
            If ex.InnerException Is Nothing Then
                MsgBox(ex.Message)
            Else
                MsgBox(ex.Message & "-" & ex.InnerException.Message)
            End If
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub LoadListView(ipRangeUsers As List(Of IPRangeUser))
        Dim users = gLS.GetUserList(COMPANY_ID)

        lstUsers.Columns.Clear()
        lstUsers.Columns.Add("User", lstUsers.Width - 24, HorizontalAlignment.Left)

        lstUsers.Sorting = SortOrder.None
        lstUsers.Items.Clear()

        For Each user In users
            ' The image index comes from the user's role, and the Tag keeps the UserID that
            ' CollectSelectedUsers reads back.
            Dim it = lstUsers.Items.Add(user.DisplayName, GetUserImageIndex(user.Role))
            it.Tag = user.UserID

            If ipRangeUsers IsNot Nothing Then
                ' Checked when any entry in the range's user list has this UserID.
                If ipRangeUsers.Where(Function(r) r.UserID = user.UserID).Count > 0 Then
                    it.Checked = True
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' Maps role "A" to ADMIN and "M" to MANAGER. Anything else, including Nothing, maps to USER.
    ''' </summary>
    Private Function GetUserImageIndex(ByVal role As String)
        Select Case role
            Case "A"
                Return IMAGE.ADMIN
            Case "M"
                Return IMAGE.MANAGER
            Case Else
                Return IMAGE.USER
        End Select
    End Function

    Private Sub EnableRemoteUsers()
        lstUsers.Enabled = optSelectedUsers.Checked
    End Sub

    Private Function CollectSelectedUsers() As Long()
        If optAllUsers.Checked Then
            Return Nothing

        Else
            Dim ids As New List(Of Long)
            With lstUsers.CheckedItems
                ' Each checked item's Tag is the UserID set in LoadListView.
                For Each it As ListViewItem In lstUsers.CheckedItems
                    ids.Add(it.Tag)
                Next
            End With

            Return ids.ToArray

        End If
    End Function

    Private Function CollectSelectedUsersName() As String
        If optAllUsers.Checked Then
            Return Nothing

        Else
            Dim result As New List(Of String)
            With lstUsers.CheckedItems
                For Each it As ListViewItem In lstUsers.CheckedItems
                    result.Add(it.Text)
                Next
            End With

            ' For example, checked items "A" and "B" give "A, B". With none checked, the result is
            ' an empty string.
            Return String.Join(", ", result.ToArray)

        End If
    End Function

    Public Function GetUserType() As String
        If optSelectedUsers.Checked Then
            Return "U"
        Else
            Return "A"
        End If
    End Function

    ''' <summary>
    ''' Gives "All Users" or the comma-joined checked names.
    ''' </summary>
    Public Function GetSelectedUsersForDisplay() As String
        If optSelectedUsers.Checked Then
            Return CollectSelectedUsersName()
        Else
            Return "All Users"
        End If
    End Function

    Private Sub lstUsers_ItemChecked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemCheckedEventArgs) Handles lstUsers.ItemChecked
        ' Checked users are shown in bold and unchecked users in regular weight.
        e.Item.Font = New Font(lstUsers.Font, IIf(e.Item.Checked, FontStyle.Bold, FontStyle.Regular))
    End Sub

    ''' <summary>
    ''' Both radio buttons share this handler, so the user list is enabled only while selected users
    ''' is chosen.
    ''' </summary>
    Private Sub optAllUsers_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optAllUsers.CheckedChanged, optSelectedUsers.CheckedChanged
        EnableRemoteUsers()
    End Sub

    Private Sub HideNetworkImageContainer()
        cboNetworkImage.Visible = False
    End Sub

    ''' <summary>
    ''' The form losing focus hides the network combo.
    ''' </summary>
    Private Sub pnlNetworkImageContainer_LostFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.LostFocus
        HideNetworkImageContainer()
    End Sub

    ''' <summary>
    ''' A click on the form or on TabPage1 also hides the network combo.
    ''' </summary>
    Private Sub IPRangeRemoteDetail_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick, TabPage1.MouseClick
        HideNetworkImageContainer()
    End Sub

    ''' <summary>
    ''' Picking a network in the combo stores its image and ID on the label. btnOk_Click parses that
    ''' ID from the Tag.
    ''' </summary>
    Private Sub cboNetworkImage_AssignImage(img As System.Drawing.Image, networkID As Short) Handles cboNetworkImage.AssignImage
        lblNetwork.Image = img
        lblNetwork.Tag = networkID
    End Sub
End Class
