Imports OM.OMLSDB.DTO

''' <summary>
''' Company-wide client features: remote desktop, voice chat and video chat. A feature switched
''' off here is off for every department (the department dialog then greys it out).
''' </summary>
Public Class frmClientSettings

    Public Sub LoadData()
        Try
            Dim cs As ClientSettings = gLS.GetClientSettings(COMPANY_ID)
            If cs Is Nothing Then Return
            chkRemoteDesktop.Checked = cs.RemoteDesktop
            chkVoiceChat.Checked = cs.VoiceChat
            chkVideoChat.Checked = cs.VideoChat
        Catch ex As Exception
            Func.AppendFile("frmClientSettings.LoadData", ex)
        End Try
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Try
            Cursor = Cursors.WaitCursor
            gLS.SaveClientSettings(COMPANY_ID, New ClientSettings With {.RemoteDesktop = chkRemoteDesktop.Checked,
                                                                       .VoiceChat = chkVoiceChat.Checked,
                                                                       .VideoChat = chkVideoChat.Checked})
            ' The server drops its cached client settings and sends the new ones to the clients.
            WebAPIClient.DeleteClientSettings()
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Func.AppendFile("frmClientSettings.Save", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub lnkVoiceSettings_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkVoiceSettings.LinkClicked
        Using frm As New frmSoundSettings
            frm.ShowDialog(Me)
        End Using
    End Sub

    ''' <summary>
    ''' The departments and users the clients hide while they are offline, kept in the setting
    ''' "HideOfflineUsers" as their keys: "All", "G" and a department ID, "U" and a user ID.
    ''' </summary>
    Private Sub lnkHideOffline_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkHideOffline.LinkClicked
        Try
            Dim s As Settings = gLS.GetSettingsByBigType(COMPANY_ID, "HideOfflineUsers")
            Dim hidden As String() = If(s Is Nothing OrElse s.Value Is Nothing, "", s.Value).Split(","c)
            Dim list As New List(Of HideOfflineUsers) From {New HideOfflineUsers With {.Name = "All", .IsGroup = True}}
            list.AddRange(gLS.GetGroups(COMPANY_ID).Select(Function(g) New HideOfflineUsers With {.ID = g.GroupID, .Name = g.GroupName, .IsGroup = True}))
            list.AddRange(gLS.GetUserList(COMPANY_ID).Select(Function(u) New HideOfflineUsers With {.ID = u.UserID, .Name = u.DisplayName, .IsFemale = u.Gender = "F"}))
            For Each h As HideOfflineUsers In list
                h.HideOffline = hidden.Contains(HideOfflineKey(h))
            Next
            Using frm As New frmHideOfflineUsers With {._HideOfflineUsers = list}
                frm.ShowDialog(Me)
                ' OK hands back a new list; Cancel leaves the one given.
                If frm._HideOfflineUsers IsNot list Then
                    gLS.SaveSettings(COMPANY_ID, String.Empty, String.Join(",", frm._HideOfflineUsers.Where(Function(h) h.HideOffline).Select(AddressOf HideOfflineKey).ToArray()), "HideOfflineUsers", String.Empty)
                    WebAPIClient.DeleteClientSettings()
                End If
            End Using
        Catch ex As Exception
            Func.AppendFile("frmClientSettings.HideOffline", ex)
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Shared Function HideOfflineKey(ByVal h As HideOfflineUsers) As String
        If h.ID = 0 Then Return "All"
        Return If(h.IsGroup, "G", "U") & h.ID
    End Function
End Class
