Imports System.IO
Imports System.Net
Imports System.Security.Cryptography.X509Certificates

Public Class CertificateHelper

    ''' <summary>
    ''' Certificate file of the Apple push gateway connection (PushNotificationServices), in the
    ''' program's folder.
    ''' </summary>
    Public Const APPLE_CERTIFICATE_FILE As String = "appleclient.p12"

    ''' <summary>
    ''' Fetches the company's Apple push certificate from the update server (GET
    ''' api/applecertificate, the .p12 file as body) and keeps it in the program's folder. No answer
    ''' leaves the present file as it is.
    ''' </summary>
    Public Shared Sub UpdateAppleCertificate(ByVal companyName As String, ByVal lsKey As String)
        Try
            Dim url As String = String.Format("{0}api/applecertificate?companyname={1}&lskey={2}", OnlineServerClientVersion.GetUpdateServer(),
                                              Uri.EscapeDataString(If(companyName, "")), Uri.EscapeDataString(If(lsKey, "")))
            Dim data As Byte()
            Using client As New WebClient()
                data = client.DownloadData(url)
            End Using
            If data IsNot Nothing AndAlso data.Length > 0 Then
                File.WriteAllBytes(Path.Combine(My.Application.Info.DirectoryPath, APPLE_CERTIFICATE_FILE), data)
            End If
        Catch ex As WebException
            ' Not offered for this licence, or the server is not reachable.
        Catch ex As Exception
            Func.AppendFile("UpdateAppleCertificate", ex)
        End Try
    End Sub

    ''' <summary>
    ''' Adds the certificate of a .pfx/.p12 file, with its private key, to the given store.
    ''' </summary>
    Public Shared Sub ImportCert(ByVal location As StoreLocation, ByVal storeName As StoreName, ByVal path As String, ByVal password As String)
        Try
            Dim flags As X509KeyStorageFlags = X509KeyStorageFlags.PersistKeySet Or X509KeyStorageFlags.Exportable
            If location = StoreLocation.LocalMachine Then flags = flags Or X509KeyStorageFlags.MachineKeySet
            Dim cert As New X509Certificate2(path, password, flags)
            Dim store As New X509Store(storeName, location)
            store.Open(OpenFlags.ReadWrite)
            Try
                store.Add(cert)
            Finally
                store.Close()
            End Try
        Catch ex As Exception
            Func.AppendFile("ImportCert", ex)
        End Try
    End Sub

    ''' <summary>
    ''' True when the file opens with the password and holds a private key, as the SSL listener
    ''' needs; otherwise the reason is shown.
    ''' </summary>
    Public Shared Function CheckCertificate(ByVal path As String, ByVal password As String) As Boolean
        Try
            Dim cert As New X509Certificate2(path, password)
            If cert.HasPrivateKey Then Return True
            MsgBox("The certificate has no private key!", MsgBoxStyle.Exclamation, "Server Manager")
        Catch ex As Exception
            MsgBox("Invalid certificate or password: " & ex.Message, MsgBoxStyle.Exclamation, "Server Manager")
        End Try
        Return False
    End Function

    Public Shared Function GetCertThumbPrint(ByVal path As String, ByVal password As String) As String
        Try
            Return New X509Certificate2(path, password).Thumbprint
        Catch ex As Exception
            Func.AppendFile("GetCertThumbPrint", ex)
        End Try
        Return String.Empty
    End Function

End Class
