Imports System.Net
Imports System.Net.Mail

Public Class MailHelper

    ''' <summary>
    ''' Sends one mail through the SMTP server; errors are left to the caller. Without a user name
    ''' the server is used without logging in.
    ''' </summary>
    Public Shared Sub SendMail(ByVal server As String, ByVal userName As String, ByVal password As String, ByVal fromName As String,
                               ByVal fromEmail As String, ByVal port As Integer, ByVal isSSL As Boolean, ByVal toEmail As String,
                               ByVal subject As String, ByVal body As String, ByVal isHtml As Boolean)
        Using msg As New MailMessage()
            msg.From = New MailAddress(fromEmail, fromName)
            For Each address As String In toEmail.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
                msg.To.Add(address.Trim())
            Next
            msg.Subject = subject
            msg.Body = body
            msg.IsBodyHtml = isHtml
            Using client As New SmtpClient(server, port)
                client.EnableSsl = isSSL
                If Not String.IsNullOrEmpty(userName) Then
                    client.UseDefaultCredentials = False
                    client.Credentials = New NetworkCredential(userName, password)
                End If
                client.Send(msg)
            End Using
        End Using
    End Sub

End Class
