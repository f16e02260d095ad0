' Provides a dialog for editing a named list of network addresses (single IPv4 addresses, IPv4
' ranges and IPv6 addresses) linked to a network image, and saves it through gLS. The record id
' lives in the form's Tag, and the chosen network id lives in lblNetwork.Tag. Loading splits the
' stored semicolon-separated value into the list view. Double-clicking a row copies it into the
' entry boxes and stores its index in lblAdd.Tag, so the next add click replaces that row instead
' of appending. OK joins the rows back into one string and passes an IPRange to gLS.AddIPRange.
Imports OM.OMLSDB.DTO

Public Class IPRangeDetail
    ''' <summary>
    ''' The Select Case blocks compare these values against the text of the cboIPV items; the
    ''' double-click handler assumes IPv4 is at index 0 and IPv6 is at index 1.
    ''' </summary>
    Public Class IPVType
        Public Const IPV4 As String = "IPv4"
        Public Const IPV6 As String = "IPv6"
    End Class

    ''' <summary>
    ''' Compared against the cboIPRange items; the double-click handler assumes Single is at index 0
    ''' and Range is at index 1.
    ''' </summary>
    Public Class IPV4Type
        Public Const [Single] As String = "Single"
        Public Const Range As String = "Range"
    End Class

    ''' <summary>
    ''' LoadData sets this to "R" before reading a record, then replaces it with the record's Type
    ''' when one is found.
    ''' </summary>
    Private _IPRangeType As String

    ''' <summary>
    ''' Holds the last list string loaded by LoadIPList or built by GetIPList.
    ''' </summary>
    Private _NetworkIPRange As String


    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.DoubleBuffered = True
        modCommon.DoubleBuffered(lsvIP)
    End Sub

    ''' <summary>
    ''' The id is kept in the form's Tag, and Val turns it back into a number; a Tag that reads as 0
    ''' means a new record.
    ''' </summary>
    Private Property IPRangeID() As Long
        Get
            Return Val(Tag)
        End Get
        Set(ByVal value As Long)
            Tag = value
        End Set
    End Property

    Public Property IPRangeType As String
        Get
            Return _IPRangeType
        End Get
        Set(value As String)
            _IPRangeType = value
        End Set
    End Property

    Public Property NetworkIPRange As String
        Get
            Return _NetworkIPRange
        End Get
        Set(ByVal value As String)
            _NetworkIPRange = value
        End Set
    End Property

    ''' <summary>
    ''' Both combos are set to index 0 before loading, which raises their SelectedValueChanged
    ''' handlers and shows the IPv4 single panel first.
    ''' </summary>
    Private Sub IPRangeDetail_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        cboIPV.SelectedIndex = 0
        cboIPRange.SelectedIndex = 0
        LoadData()
    End Sub

    Sub LoadData()
        Try
            IPRangeType = "R"
            ' Only an existing id is looked up; if no record is found, the name and list stay
            ' empty.
            If IPRangeID > 0 Then
                Dim rangeItem = gLS.GetIPRange(COMPANY_ID, IPRangeID)
                If rangeItem IsNot Nothing Then
                    txtName.Text = rangeItem.Name
                    IPRangeType = rangeItem.Type
                    lblNetwork.Tag = rangeItem.NetworkID
                    lblNetwork.Image = cboNetworkImage.GetImage(rangeItem.NetworkID)
                    LoadIPList(rangeItem.Value)
                End If
            End If

            ' The network ids returned for this company and range are hidden from the image
            ' picker.
            Dim excludeNetworkIds() As Long = gLS.GetIPRangeNetworkIDs(COMPANY_ID, IPRangeID)
            cboNetworkImage.ExcludeNetworkIds(excludeNetworkIds)

            ' Nothing compared with a Long means 0, so only new records get a default network;
            ' GetVisibleImage fills networkIDNewDevice with the id of the image it returns.
            If IPRangeID = Nothing Then
                'so defaul first visible network image will be selected
                Dim networkIDNewDevice As Long
                lblNetwork.Image = cboNetworkImage.GetVisibleImage(excludeNetworkIds, networkIDNewDevice)
                lblNetwork.Tag = networkIDNewDevice
            End If
            txtName.Select()
        Catch ex As Exception
            AppendFile("SaveNotes", ex)
        End Try
    End Sub

    Private Sub LoadIPList(networkIPs As String)
        NetworkIPRange = networkIPs
        lsvIP.SuspendLayout()

        Try
            Dim aryIPs() As String = Split(networkIPs, ";")
            lsvIP.Items.Clear()
            Dim li As ListViewItem
            For Each s As String In aryIPs
                If Not String.IsNullOrEmpty(s) Then
                    li = New ListViewItem()
                    li.Text = s.Trim
                    lsvIP.Items.Add(li)
                End If
            Next
        Catch ex As Exception
            AppendFile(ex)
        End Try

        lsvIP.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Each row is written as "text; ", and the last two characters are cut off, so rows a, b, c
    ''' give "a; b; c"; an empty list gives an empty string, and an exception makes the function
    ''' return Nothing.
    ''' </summary>
    Private Function GetIPList() As String
        Try
            Dim sb = New Text.StringBuilder
            For Each li As ListViewItem In lsvIP.Items
                sb.AppendFormat("{0}; ", li.Text)
            Next

            If sb.Length > 0 Then sb.Remove(sb.Length - 2, 2)
            NetworkIPRange = sb.ToString
            Return NetworkIPRange
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    Private Sub DeleteIP()
        Try
            If lsvIP.SelectedItems.Count = 0 Then Exit Sub
            If MessageBox.Show("Are you sure to delete the selected item(s)?",
            "Output Messenger", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                If lsvIP.SelectedItems.Count > 0 Then
                    For Each li As ListViewItem In lsvIP.SelectedItems
                        If li Is Nothing Then Exit Sub
                        lsvIP.Items.Remove(li)
                    Next
                End If
            End If

            ' Edit mode is cleared after any delete attempt because removing rows shifts the index
            ' stored in lblAdd.Tag.
            lblAdd.Tag = String.Empty
            HideDelete()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub btnOk_Click(sender As System.Object, e As System.EventArgs) Handles btnOk.Click
        ' A blank or whitespace-only name stops the save and marks the box through the error
        ' provider.
        If Trim$(txtName.Text).Length = 0 Then
            errP.SetError(txtName, "Required!")
            Exit Sub
        Else
            errP.SetError(txtName, "")
        End If

        Try
            Me.Cursor = Cursors.WaitCursor

            Dim networkID As Short
            ' A Tag that does not parse as a Short leaves networkID at 0.
            Short.TryParse(lblNetwork.Tag, networkID)


            ' The value is rebuilt from the list view at save time, so unsaved text still in the
            ' entry boxes is not included.
            Dim rangeItem = New IPRange With {.CompanyID = COMPANY_ID, .IPRangeID = IPRangeID, .Name = txtName.Text,
        .Value = GetIPList, .UserType = String.Empty, .Type = "R", .NetworkID = networkID, .UpdatedDate = Now}


            ' The id returned by AddIPRange is written back to the form's Tag before the dialog
            ' closes with OK.
            IPRangeID = gLS.AddIPRange(rangeItem)

            Me.Cursor = Cursors.Default
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Me.Cursor = Cursors.Default

            ' On failure the dialog stays open, and the message includes the inner exception's
            ' message when there is one.
            If ex.InnerException Is Nothing Then
                MsgBox(ex.Message)
            Else
                MsgBox(ex.Message & "-" & ex.InnerException.Message)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub


    Private Sub lblNetworkArrow_Click(sender As Object, e As System.EventArgs) _
           Handles lblNetworkArrow.Click, lblNetwork.Click
        '--show dropdown-----------------------------
        cboNetworkImage.Visible = Not cboNetworkImage.Visible
        ' Each click toggles the picker, and focusing it when shown lets the form's LostFocus
        ' handler hide it again.
        If cboNetworkImage.Visible Then cboNetworkImage.Focus()
    End Sub

    Private Sub HideNetworkImageContainer()
        cboNetworkImage.Visible = False
    End Sub

    Private Sub pnlNetworkImageContainer_LostFocus(sender As System.Object, e As System.EventArgs) Handles Me.LostFocus
        HideNetworkImageContainer()
    End Sub

    ''' <summary>
    ''' A click on the form or tab page also hides the picker.
    ''' </summary>
    Private Sub IPRangeDetail_MouseClick(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles TabPage1.MouseClick, Me.MouseClick
        'to make sure that otherwise this form will not receive focus and lost focus event will not be fired
        HideNetworkImageContainer()
    End Sub

    ''' <summary>
    ''' The picker reports the chosen image and id here; btnOk_Click later reads the id back from
    ''' lblNetwork.Tag.
    ''' </summary>
    Private Sub cpoNetworkImage_AssignImage(img As System.Drawing.Image, networkID As Short) Handles cboNetworkImage.AssignImage
        lblNetwork.Image = img
        lblNetwork.Tag = networkID
    End Sub

    ''' <summary>
    ''' Every panel is hidden first, and then only the one matching the selection is shown; any
    ''' value other than IPv6 is treated as IPv4 and resets the range combo to Single.
    ''' </summary>
    Private Sub cboIPV_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cboIPV.SelectedValueChanged
        Try
            cboIPRange.Visible = False
            pnlIPV6.Visible = False
            pnlIPSingle.Visible = False
            pnlIPRange.Visible = False

            Dim ipv As String = cboIPV.SelectedItem.ToString()
            Select Case ipv
                Case IPVType.IPV6
                    pnlIPV6.Visible = True
                    txtIPV6.Select()
                Case Else
                    cboIPRange.Visible = True
                    cboIPRange.SelectedIndex = 0
                    pnlIPSingle.Visible = True
                    txtIPV4Single.Select()
            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub cboIPRange_SelectedValueChanged(sender As Object, e As System.EventArgs) Handles cboIPRange.SelectedValueChanged
        Try
            pnlIPSingle.Visible = False
            pnlIPRange.Visible = False

            ' Any value other than Range shows the single-address panel.
            Dim rangeType As String = cboIPRange.SelectedItem.ToString()
            Select Case rangeType
                Case IPV4Type.Range
                    pnlIPRange.Visible = True
                    txtIPV4RangeFrom.Select()
                Case Else
                    pnlIPSingle.Visible = True
                    txtIPV4Single.Select()
            End Select
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub lblDelete_Click(sender As Object, e As System.EventArgs) Handles lblDelete.Click
        DeleteIP()
    End Sub

    Private Sub lblAdd_Click(sender As System.Object, e As System.EventArgs) Handles lblAdd.Click
        Try
            Dim ip As String
            Dim ipv As String = cboIPV.SelectedItem.ToString()
            Select Case ipv
                Case IPVType.IPV6
                    ip = txtIPV6.Text
                Case Else
                    Dim rangeType As String = cboIPRange.SelectedItem.ToString()
                    Select Case rangeType
                        Case IPV4Type.Range
                            ip = String.Format("{0} - {1}", txtIPV4RangeFrom.Text, txtIPV4RangeTo.Text)
                        Case Else
                            ip = txtIPV4Single.Text
                    End Select
            End Select

            ' In edit mode an empty entry leaves the row unchanged, while in add mode an empty
            ' entry is still appended.
            If Not String.IsNullOrEmpty(lblAdd.Tag) Then  'it is in edit mode
                If Not String.IsNullOrEmpty(ip) Then lsvIP.Items(lblAdd.Tag).Text = ip
            Else   'new item 
                lsvIP.Items.Add(ip)
            End If

            ' The button is reset to add mode and the entry boxes are cleared after every add or
            ' replace.
            lblAdd.Image = My.Resources.addIP
            lblAdd.Tag = String.Empty
            cboIPV.SelectedIndex = 0
            cboIPRange.SelectedIndex = 0

            ClearIPValue()
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Private Sub ClearIPValue()
        txtIPV6.Text = String.Empty
        txtIPV4Single.Text = String.Empty
        txtIPV4RangeFrom.Text = String.Empty
        txtIPV4RangeTo.Text = String.Empty
    End Sub

    Private Sub lsvIP_DoubleClick(sender As Object, e As System.EventArgs) Handles lsvIP.DoubleClick
        Try
            ClearIPValue()

            Dim item As ListViewItem = Nothing
            If lsvIP.SelectedItems.Count > 0 Then item = lsvIP.SelectedItems(0)
            If item Is Nothing Then Exit Sub
            Dim ip As String = item.Text

            ' The colon test runs first, so any text containing ":" is treated as IPv6 even if it
            ' also contains "-".
            If IsIPV6(ip) Then
                cboIPV.SelectedIndex = 1    '0 based
                txtIPV6.Text = ip
            Else    'v4
                If IsIPV4Range(ip) Then
                    ' cboIPV is set before cboIPRange because changing cboIPV resets cboIPRange to
                    ' Single; doing it the other way round would undo the Range selection.
                    cboIPV.SelectedIndex = 0
                    cboIPRange.SelectedIndex = 1
                    ' Only the first two pieces are used, so "a - b" fills From with "a" and To
                    ' with "b".
                    Dim range() As String = Split(ip, "-")
                    txtIPV4RangeFrom.Text = range(0).Trim
                    txtIPV4RangeTo.Text = range(1).Trim
                Else    'single
                    cboIPV.SelectedIndex = 0
                    cboIPRange.SelectedIndex = 0
                    txtIPV4Single.Text = ip
                End If
            End If

            lblAdd.Image = My.Resources.editIP
            ' The row index stored here switches lblAdd_Click into replace mode for this row.
            lblAdd.Tag = item.Index
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' On an exception, such as a null argument, the Try block returns nothing and the function
    ''' returns False.
    ''' </summary>
    Private Shared Function IsIPV6(networkIP As String) As Boolean
        Try
            Return networkIP.Contains(":")
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    Private Shared Function IsIPV4Range(networkIP As String) As Boolean
        Try
            Return networkIP.Contains("-")
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Function

    ''' <summary>
    ''' Places the delete label near the right edge of the selected row: X is the list's left plus
    ''' the item's X plus the list width minus 30, and Y is the list's top plus the item's Y plus 2.
    ''' </summary>
    Private Sub SetDeleteIconPosition(item As ListViewItem)
        Try
            HideDelete()

            If item Is Nothing Then Exit Sub
            lblDelete.Visible = True
            lblDelete.Location = New Point((Me.lsvIP.Location.X + item.Position.X) + lsvIP.Width - 30,
                                        (Me.lsvIP.Location.Y + item.Position.Y + 2))
        Catch ex As Exception
            AppendFile(ex)
        End Try
    End Sub

    Public Sub HideDelete()
        lblDelete.Visible = False
    End Sub

    ''' <summary>
    ''' The delete label follows the first selected row and disappears when nothing is selected.
    ''' </summary>
    Private Sub lsvIP_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lsvIP.SelectedIndexChanged
        If lsvIP.SelectedItems.Count > 0 Then
            SetDeleteIconPosition(lsvIP.SelectedItems(0))
        Else
            HideDelete()
        End If
    End Sub
End Class
