Imports OM.OMLSDB.DTO

''' <summary>
''' The SSL strip above the API key list: whether the server's Web API listens over https, and
''' with which certificate (a thumbprint from the machine store, or " " for the built-in one). The
''' choice is the company setting of big type "APISSLCertificate" (empty means no SSL). Saving
''' asks the server to restart its Web API; the last SSL error the server reported is shown.
''' </summary>
Public Class ApiSSLControl
    Private Const CERT_BIG_TYPE As String = "APISSLCertificate"
    Private _certificate As String = String.Empty
    Private _loading As Boolean

    Private Sub ApiSSLControl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            _loading = True
            Dim cert As Settings = gLS.GetSettingsByBigType(COMPANY_ID, CERT_BIG_TYPE)
            _certificate = If(cert Is Nothing OrElse cert.Value Is Nothing, String.Empty, cert.Value)
            chkSSL.Checked = _certificate.Length > 0
            Dim err As Settings = gLS.GetSettingsByBigType(COMPANY_ID, "ApiSSLError")
            lblError.Text = If(err Is Nothing, String.Empty, err.Value)
            ShowCertificate()
        Catch ex As Exception
            Func.AppendFile("ApiSSLControl_Load", ex)
        Finally
            _loading = False
        End Try
    End Sub

    Private Sub ShowCertificate()
        lnkCertificate.Enabled = chkSSL.Checked
        If Not chkSSL.Checked OrElse _certificate.Length = 0 Then
            lnkCertificate.Text = "Select certificate"
        ElseIf _certificate.Trim.Length = 0 Then
            lnkCertificate.Text = "Certificate: built-in"
        Else
            lnkCertificate.Text = "Certificate: " & _certificate
        End If
    End Sub

    Private Sub chkSSL_CheckedChanged(sender As Object, e As EventArgs) Handles chkSSL.CheckedChanged
        If _loading Then Return
        ' Turning SSL on needs a certificate; cancelling the choice turns it off again.
        If chkSSL.Checked AndAlso _certificate.Length = 0 AndAlso Not SelectCertificate() Then
            chkSSL.Checked = False
        End If
        ShowCertificate()
    End Sub

    Private Sub lnkCertificate_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkCertificate.LinkClicked
        SelectCertificate()
        ShowCertificate()
    End Sub

    Private Function SelectCertificate() As Boolean
        Try
            Using frm As New frmSSLSetting With {.CertificateType = CERT_BIG_TYPE, .ShowInTaskbar = False, .StartPosition = FormStartPosition.CenterScreen}
                frm.ShowDialog(Me)
                If frm.IsCancel Then Return False
                Dim value As String = CStr(frm.cboCertificates.SelectedValue)
                If String.IsNullOrEmpty(value) Then Return False
                _certificate = value
                Return True
            End Using
        Catch ex As Exception
            Func.AppendFile("ApiSSLControl.SelectCertificate", ex)
            Return False
        End Try
    End Function

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            Cursor = Cursors.WaitCursor
            Dim value As String = If(chkSSL.Checked, _certificate, String.Empty)
            gLS.SaveSettings(New Settings With {.CompanyID = COMPANY_ID, .BigType = CERT_BIG_TYPE, .Value = value})
            SetWebApiSSL()
            ' The server restarts its Web API with the stored certificate.
            WebAPIClient.RestartWebApi(CBool(ConfigOpt.GetOption("WebAPI", False)), IS_SSL_WEB_API)
            lblError.Text = String.Empty
        Catch ex As Exception
            Func.AppendFile("ApiSSLControl.Save", ex)
            MsgBox(ex.Message)
        Finally
            Cursor = Cursors.Default
        End Try
    End Sub
End Class
