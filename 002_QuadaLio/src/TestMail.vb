''' <summary>
''' Sends one test e-mail to an address the user types, using SMTP settings given at construction.
''' The result is recorded in the SMTPStatus option. That option is set to False and stored before
''' sending. It becomes True only if MailHelper.SendMail returns without throwing, so a failed send
''' leaves it False.
''' </summary>
Public Class TestMail

    Dim _server, _userName, _password, _fromName, _fromEmail As String
    Dim _port As Integer
    Dim _isSSL As Boolean

    ''' <summary>
    ''' Only copies the settings into fields for btnSend_Click and does not check them.
    ''' </summary>
    Sub New(ByVal server As String, ByVal userName As String, ByVal password As String, ByVal fromName As String, ByVal fromEmail As String, ByVal port As Integer, ByVal isSSL As Boolean)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _server = server
        _userName = userName
        _password = password
        _fromName = fromName
        _fromEmail = fromEmail
        _port = port
        _isSSL = isSSL

    End Sub

    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click

        Try
            Me.Cursor = Cursors.WaitCursor
            btnSend.Enabled = False
            Dim subject As String = "Test e-mail"
            Dim body As String = "Test e-mail from Output Messenger Sever Manager"

            ConfigOpt.SetOption("SMTPStatus", False)
            ConfigOpt.Store()

            MailHelper.SendMail(_server, _userName, _password, _fromName, _fromEmail, _port, _isSSL, txtToEmail.Text, subject, body, False)
            MsgBox("Mail Sent Successfully!")

            ConfigOpt.SetOption("SMTPStatus", True)
            ConfigOpt.Store()

        Catch ex As Exception
            ' Adds the inner exception's message on a new line, so the box shows the cause under
            ' the outer message.
            Dim errMsg As String = ex.Message
            If ex.InnerException IsNot Nothing Then
                errMsg = errMsg & vbNewLine & ex.InnerException.Message
            End If
            MsgBox(errMsg)
            txtToEmail.Focus()
        End Try
        ' Runs after success and after failure alike, restoring the cursor and re-enabling the
        ' button disabled at the start.
        Me.Cursor = Cursors.Default
        btnSend.Enabled = True
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
