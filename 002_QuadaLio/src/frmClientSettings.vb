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
End Class
