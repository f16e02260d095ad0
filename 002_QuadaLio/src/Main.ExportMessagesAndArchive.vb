' Handlers on the main form export chat rooms to a CSV file, process server notifications, sync
' users with AD, set up the two-way authentication choices, embed the device history view, save
' window and grid preferences, and open archive settings. Server messages reach the form through
' OnMessage, which hands them to ProcessMessage on the UI thread. ProcessMessage routes them by
' their cmd and smtype attributes. Handlers that can fail log through Func.AppendFile; the export
' and archive handlers also show the message to the user.
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports OM.Plugin
Imports OM.Packet
Imports OM.OMLSDB
Imports OM.OMLSDB.DTO
Imports System.Text
Imports LINQtoCSV
Imports OM.FileReader
Imports clientMessage = OM.Packet.protocol.client.Message

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Enum APITabEnum As Integer
        Plugins = 0
        API = 1
    End Enum

    Public Enum ServiceCategory As Integer
        ServiceName = 0
        DisplayName = 1
        Description = 2
        Port = 3
        ExePath = 4
        IsPlugin = 5
        Arguments = 6
        FailureBatchFile = 7
    End Enum

    Public Enum ServiceType As Integer
        OUMServer = 0
        VoipServer = 1
        Apache = 2
        MySQL = 3
        Obo = 4
    End Enum

    Private Enum UsersEnum As Integer
        DisplayName = 0
        LoginName = 1
        Group = 2
        Phone = 3
    End Enum

    Private Delegate Sub SetTextDelegate(ctl As Control, ByVal text As String)
    Private Delegate Sub SetColorDelegate(ctl As Control, ByVal clr As Color)

    Private Sub lblExport_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblExport.Click

        Try

            ' The label is disabled and a wait cursor shown while the export runs, so it cannot be
            ' clicked again; the Finally block restores both, even on error.
            lblExport.Enabled = False
            Cursor = Cursors.WaitCursor

            ' Export chat rooms with members

            Dim sb As New Text.StringBuilder()

            ' The header has five columns, in the same order as the five quoted fields written for
            ' each room.
            Dim columnNames As String() = {"Chat Room Name", "Owner", "Members Count", "Last Updated", "Members"}
            sb.AppendLine(String.Join(",", columnNames))

            ' Each room comes with its member list, which gives both the Members Count and the
            ' Members columns.
            Dim chatRooms As ChatRoom() = gLS.GetChatRoomListWithUsers(COMPANY_ID)

            For Each chatRoom As ChatRoom In chatRooms
                ' Every field is quoted so the comma-separated member names stay in one column.
                ' The date uses the invariant culture so the file looks the same on every machine.
                ' A room whose UpdatedDate has no value gets an empty Last Updated field.
                sb.AppendLine(String.Format("""{0}"",""{1}"",""{2}"",""{3}"",""{4}""", chatRoom.RoomName, chatRoom.OwnerName, chatRoom.ChatRoomUserList.Count, If(chatRoom.UpdatedDate.HasValue, chatRoom.UpdatedDate.Value.ToString("yyyy-MM-dd", Globalization.CultureInfo.InvariantCulture), ""), String.Join(", ", chatRoom.ChatRoomUserList.Select(Function(r) r.UserDisplayName).ToArray())))
            Next

            ' The save dialog opens only after the whole CSV has been built; if the user cancels,
            ' the text is discarded and nothing is written.
            Dim sfdSaveFileDialog As SaveFileDialog = New SaveFileDialog()
            sfdSaveFileDialog.Filter = "CSV files (*.csv)|*.csv"
            sfdSaveFileDialog.FileName = "ChatRooms.csv"

            If (sfdSaveFileDialog.ShowDialog() = DialogResult.OK) Then
                ' Passing False overwrites any existing file at the chosen path rather than
                ' appending to it.
                Using sw As IO.StreamWriter = New IO.StreamWriter(sfdSaveFileDialog.FileName, False)
                    sw.WriteLine(sb.ToString())
                End Using
            End If

        Catch ex As Exception
            Func.AppendFile("lblExport_Click", ex)
            MsgBox(ex.Message)
        Finally
            lblExport.Enabled = True
            Cursor = Cursors.Default
        End Try


    End Sub

    'Refresh Status
    Private Sub OnMessage(m As clientMessage)
        Try
            ' BeginInvoke queues ProcessMessage on the form's UI thread and returns at once, so
            ' the caller's thread is not blocked; errors raised inside ProcessMessage are caught
            ' there, not here.
            Me.BeginInvoke(New MethodInvoker(Sub() Me.ProcessMessage(m)))
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub ProcessMessage(m As clientMessage)
        Try
            Dim cmd As Short
            ' If the cmd attribute is missing or not a number, TryParse leaves cmd at 0, so the
            ' message fails the 254 check and is ignored.
            Short.TryParse(m.GetAttribute("cmd"), cmd)

            If cmd = 254 Then
                Dim subtype As String = m.GetAttribute("smtype")
                ' Lowercasing makes the subtype match case-insensitive, so "ServerStatus" reaches
                ' the first case; a missing subtype matches no case and is ignored.
                If subtype IsNot Nothing Then
                    subtype = subtype.ToLower
                End If

                Select Case subtype
                    Case "serverstatus"
                        UpdateStatus(m.Body)

                    Case "refreshnotificationremoteserver"
                        ' The plugin host first checks for plugin updates and then raises the
                        ' new-version notification.
                        MAIN_PLUGIN_HOST.RaiseCheckPluginUpdates(Nothing)
                        MAIN_PLUGIN_HOST.RaiseNewVersionNotification()

                End Select
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lnkSyncAD_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lnkSyncAD.Click
        Try
            ' The sync runs on the UI thread with the link disabled; the user list is reloaded
            ' only when the sync succeeds, and the catch re-enables the link on failure.
            lnkSyncAD.Enabled = False
            ADHelper.SyncWithAD()
            lnkSyncAD.Enabled = True
            LoadUsers()
        Catch ex As Exception
            Func.AppendFile(ex)
            lnkSyncAD.Enabled = True
        End Try
    End Sub

    Private Sub LoadTwoWayAuthentication()
        Try
            ' Column V holds the stored value and T the shown text, matching ValueMember and
            ' DisplayMember below.
            Dim dt As New DataTable
            dt.Columns.Add("V")
            dt.Columns.Add("T")

            AddNewItemInDataTable(dt, "All Users", "All")
            AddNewItemInDataTable(dt, "Only Admin/Managers", "A")

            cboTwoWayAuthentication.DisplayMember = "T"
            cboTwoWayAuthentication.ValueMember = "V"
            cboTwoWayAuthentication.DataSource = dt

            ' "All Users" is selected by default.
            cboTwoWayAuthentication.SelectedValue = "All"
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub chkTwoWayAuthentication_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkTwoWayAuthentication.CheckedChanged
        ' The scope combo can be changed only while two-way authentication is checked.
        cboTwoWayAuthentication.Enabled = chkTwoWayAuthentication.Checked
    End Sub

    Private Sub DeviceHistoryToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles DeviceHistoryToolStripMenuItem.Click
        Try
            ResetButtons()

            If pnlExtension.Visible = False Then
                pnlExtension.Visible = True
            End If

            Dim frm As New DeviceHistory()
            ' A form must have TopLevel set to False before it can be added as a child control of
            ' the panel.
            frm.TopLevel = False
            frm.Dock = DockStyle.Fill

            pnlExtension.Controls.Add(frm)
            frm.Show()
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub Main_SizeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SizeChanged
        Try

            ' The maximized flag is saved only when the state changes to one that is not
            ' minimized. For example, Normal to Maximized saves True, but Maximized to Minimized
            ' and back to Maximized saves nothing, because _lastWindowState stays Maximized.
            If _lastWindowState <> WindowState AndAlso WindowState <> FormWindowState.Minimized Then
                RegistryHelper.SetValue("Screen", RegistryKeyword.IS_MAXIMIZED, IIf(WindowState = FormWindowState.Maximized, True, False))
                _lastWindowState = WindowState
            End If

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub SetDefaultCboRows()
        Try
            ' The default is 50 rows; a stored value is used only if Val reads it as a positive
            ' number, so an empty or non-numeric entry keeps 50.
            cboUserRows.Text = 50
            Dim defVal As String = RegistryHelper.GetValue("Screen", RegistryKeyword.ROWS, "")
            If Val(defVal) > 0 Then
                cboUserRows.Text = defVal
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub lblArchive_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnArchive.Click
        Try
            Dim archiveForm As New ArchiveSettings
            ' The dialog opens modally with this form as its owner, so the main form cannot be
            ' used until it closes.
            archiveForm.ShowDialog(Me)

        Catch ex As Exception
            Func.AppendFile(ex)
            MsgBox(ex.Message)
        End Try
    End Sub

End Class
