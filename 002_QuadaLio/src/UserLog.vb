''' <summary>
''' Lists users' vCard details in a grid, one row per vCard. On load the form makes sure the
''' contact-server connection is authenticated, then subscribes OnUserVCard to CSCON.VCardEvent. It
''' then asks WebAPIClient for user information. Each vCard event is handed to the UI thread and
''' added as one row. Every request first rebuilds the columns and clears the rows, so a refresh
''' replaces earlier results. Closing the form removes the handler.
''' </summary>
Public Class UserLog
    ''' <summary>
    ''' Orders the vCard fields the same way ResetUsers orders the grid columns.
    ''' </summary>
    Private Enum UserInfoEnum
        Role
        Displayname
        Version
        HostIP
        UserDomainname
        Username
        OS
        Processor
        RAM
        OSBit
    End Enum
    Private Sub UserLog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Reconnects when there is no connection object or it is not authenticated, before a
            ' handler is attached to CSCON.
            If CSCON Is Nothing OrElse CSCON.Authenticated = False Then
                CSConnection.ReConnectToContactServer()
            End If
            ' The handler is attached before the request is sent, so replies that arrive at once
            ' are not missed; FormClosed removes it again.
            AddHandler CSCON.VCardEvent, AddressOf OnUserVCard
            RequestUserInformation()
        Catch ex As Exception
            AppendFile("UserLog_Load", ex)
        End Try
    End Sub

    Private Sub UserLog_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        RemoveHandler CSCON.VCardEvent, AddressOf OnUserVCard
    End Sub

    Private Sub RequestUserInformation()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Clearing first keeps a refresh from appending duplicate rows to the previous
            ' results.
            ResetUsers()
            WebAPIClient.RequestUserInformation()
        Catch ex As Exception
            AppendFile("RequestUserInformation", ex)
        End Try
        ' The cursor is restored as soon as the request is sent, not when replies arrive, because
        ' rows come later through OnUserVCard.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub AddUserVCard(ByVal vInfo As VCardInfo)
        Try
            Dim index = dgvUserInformation.Rows.Add()
            ' Role picks the icon from ListViewSmallImageList. Cell indexes 0 to 9 must match the
            ' column order built in ResetUsers.
            DirectCast(dgvUserInformation.Rows(index).Cells(0), DataGridViewImageCell).Value = ListViewSmallImageList.Images(vInfo.Role)
            dgvUserInformation.Rows(index).Cells(1).Value = vInfo.Displayname
            dgvUserInformation.Rows(index).Cells(2).Value = vInfo.Version
            dgvUserInformation.Rows(index).Cells(3).Value = vInfo.HostIP
            dgvUserInformation.Rows(index).Cells(4).Value = vInfo.UserDomainname
            dgvUserInformation.Rows(index).Cells(5).Value = vInfo.Username
            dgvUserInformation.Rows(index).Cells(6).Value = vInfo.OS
            dgvUserInformation.Rows(index).Cells(7).Value = vInfo.Processor
            dgvUserInformation.Rows(index).Cells(8).Value = vInfo.RAM
            dgvUserInformation.Rows(index).Cells(9).Value = vInfo.OSBit
        Catch ex As Exception
            AppendFile("AddUserVCard", ex)
        End Try
    End Sub

    Private Sub OnUserVCard(ByVal vInfo As VCardInfo)
        Try
            ' Queues the row addition on the form's UI thread without waiting, because the grid
            ' may only be changed on the thread that created it.
            Me.BeginInvoke(New MethodInvoker(Sub() AddUserVCard(vInfo)))
        Catch ex As Exception
            AppendFile("RequestUserInformation", ex)
        End Try
    End Sub

    Private Sub ResetUsers()
        Try
            dgvUserInformation.Columns.Clear()
            dgvUserInformation.Rows.Clear()
            dgvUserInformation.Columns.Add(CreateColumn(New DataGridViewImageColumn, "Role", "", 20))
            dgvUserInformation.Columns.Add(CreateColumn("User", "User", 100))
            dgvUserInformation.Columns.Add(CreateColumn("OUMVersion", "OUM Version", 100))
            dgvUserInformation.Columns.Add(CreateColumn("HostIP", "Host IP", 100))
            dgvUserInformation.Columns.Add(CreateColumn("HostName", "Host Name", 100))
            dgvUserInformation.Columns.Add(CreateColumn("UserName", "User Name", 100))
            dgvUserInformation.Columns.Add(CreateColumn("OperatingSystem", "Operating System", 250))
            dgvUserInformation.Columns.Add(CreateColumn("Processor", "Processor", 300))
            dgvUserInformation.Columns.Add(CreateColumn("RAM", "RAM", 60))
            dgvUserInformation.Columns.Add(CreateColumn("OSBit", "OS Bit", 70))
            ' Freezing column 1 also freezes the role icon to its left, so both stay visible
            ' during horizontal scrolling.
            dgvUserInformation.Columns(1).Frozen = True
        Catch ex As Exception
            AppendFile(ex)
        End Try
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Overload for plain text columns that passes a new DataGridViewTextBoxColumn to the general
    ''' overload.
    ''' </summary>
    Private Function CreateColumn(ByVal name As String, ByVal headerText As String, ByVal width As Short) As DataGridViewColumn
        Return CreateColumn(New DataGridViewTextBoxColumn, name, headerText, width)
    End Function

    Private Function CreateColumn(ByVal col As DataGridViewColumn, ByVal name As String, ByVal headerText As String, ByVal width As Short) As DataGridViewColumn
        col.Name = name
        col.HeaderText = headerText
        col.Width = width
        Return col
    End Function

    ''' <summary>
    ''' The menu item and the refresh picture share this handler, and each click rebuilds the grid
    ''' and asks for the data again.
    ''' </summary>
    Private Sub mnuRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRefresh.Click, picRefresh.Click
        RequestUserInformation()
    End Sub
End Class
