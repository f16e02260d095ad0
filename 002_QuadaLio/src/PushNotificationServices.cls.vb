Imports System.Net
Imports System.Net.Security
Imports System.Text
Imports System.Net.Sockets
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Authentication
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json.Serialization
Imports Google.Apis.Auth.OAuth2
Imports System.Net.Http
Imports System.Net.Http.Headers
Imports OM.OMCommon

Public Class PushNotificationServices

    Private Shared ApiKey As String = "YOUR_FCM_SERVER_KEY"
    Private Shared ApiSenderID As String = "YOUR_FCM_SENDER_ID"
    Private Shared ApiProjectID As String = "YOUR_FIREBASE_PROJECT_ID"

    Public Shared Function IsValidIPhonePushNotification(ByRef errorMessage As String) As Boolean
        IsValidIPhonePushNotification = False
        Try

            Dim isValid As Boolean = CheckPortOpenOrNot("gateway.push.apple.com", 2195, errorMessage)

            If isValid = False AndAlso String.IsNullOrEmpty(errorMessage) = True Then

                errorMessage = "Please open TCP Port 2195"

            End If

            IsValidIPhonePushNotification = isValid

        Catch ex As Exception
            AppendFile(ex)

        End Try


    End Function

    Public Shared Function ValidateServerCertificate(ByVal sender As Object, ByVal certificate As X509Certificate, ByVal chain As X509Chain, ByVal sslPolicyErrors As System.Net.Security.SslPolicyErrors) As Boolean
        Return sslPolicyErrors = System.Net.Security.SslPolicyErrors.None
    End Function

    Private Shared Function CheckPortOpenOrNot(ByVal ip As String, ByVal port As Integer, ByRef errorMessage As String) As Boolean
        CheckPortOpenOrNot = False
        Try

            Dim serverCertificate As X509Certificate2 = New X509Certificate2("appleclient.p12", "YOUR_CERTIFICATE_PASSWORD", X509KeyStorageFlags.MachineKeySet)
            Dim CertifCollection As X509Certificate2Collection = New X509Certificate2Collection(serverCertificate)
            Using client As TcpClient = New TcpClient(ip, port)
                Using sslStream As SslStream = New SslStream(client.GetStream(), False, New System.Net.Security.RemoteCertificateValidationCallback(AddressOf ValidateServerCertificate), Nothing)
                    sslStream.AuthenticateAsClient(ip, CertifCollection, SslProtocols.Default, False)
                    CheckPortOpenOrNot = True
                End Using
            End Using

        Catch ex As Exception
            Dim sblog As New StringBuilder()
            sblog.Append(ex.Message)
            If ex.InnerException IsNot Nothing Then
                sblog.Append(vbCrLf).Append(ex.InnerException)
            End If
            errorMessage = sblog.ToString()

        End Try

    End Function

    Public Shared Function IsValidAndroidPushNotification(ByRef errorMessage As String, Optional ByVal registrationID As String = "", Optional ByVal fromKey As String = "", Optional ByVal message As String = "", Optional ByVal messageCount As Integer = 0, Optional additionalMessage As String = "") As Boolean
        IsValidAndroidPushNotification = False

        Try

            ' Check Connection
            Dim credential = CType(GoogleCredential.FromJson(OM.OMCommon.Func.BytesToString(My.Resources.output_messenger_firebase_adminsdk_zvkja_adf80a302)).CreateScoped("https://www.googleapis.com/auth/firebase.messaging").UnderlyingCredential, ITokenAccess)
            Dim accessToken = credential.GetAccessTokenForRequestAsync().Result

            Dim url = String.Format("https://fcm.googleapis.com/v1/projects/{0}/messages:send", ApiProjectID)

            Dim obj = New With {
                .message = New With {
                    .token = registrationID,
                    .data = New With {
                        .body = message,
                        .jbody = additionalMessage
                    }
                }
            }

            Dim str As String = JsonConvert.SerializeObject(obj)

            Using client = New HttpClient()
                client.DefaultRequestHeaders.Authorization = New AuthenticationHeaderValue("Bearer", accessToken)
                Dim stringContent = New StringContent(str, Encoding.UTF8, "application/json")
                Dim response = client.PostAsync(url, stringContent).Result
                Dim strResponse = response.Content.ReadAsStringAsync().Result

                If response.IsSuccessStatusCode Then
                    IsValidAndroidPushNotification = True
                Else

                    Dim objResponse = ToClassObject(Of Object)(strResponse)
                    Dim obj_error = GetVals(objResponse, "error")
                    Dim error_message As String = GetVal(obj_error, "message").ToString()
                    Dim error_code As String = GetVal(obj_error, "code").ToString()

                    If error_code = "400" Then
                        IsValidAndroidPushNotification = True
                    Else
                        errorMessage = error_message
                        AppendFile(strResponse)
                    End If

                End If

            End Using

        Catch ex As Exception
            Dim sblog As New StringBuilder()
            sblog.Append(ex.Message)
            If ex.InnerException IsNot Nothing Then
                sblog.Append(vbCrLf).Append(ex.InnerException)
            End If
            errorMessage = sblog.ToString()

        End Try

        Return IsValidAndroidPushNotification
    End Function

    Public Shared Function IsValidAndroidPushNotification2(ByRef errorMessage As String, Optional ByVal registrationID As String = "", Optional ByVal fromKey As String = "", Optional ByVal message As String = "", Optional ByVal messageCount As Integer = 0, Optional additionalMessage As String = "") As Boolean
        IsValidAndroidPushNotification2 = False

        Try
            ' Check Connection

            Dim userApiKey As String = ConfigOpt.GetOption("AndroidServerKey", "")

            If String.IsNullOrEmpty(userApiKey) = False Then
                ApiKey = userApiKey
            End If

            Dim userApiSenderID As String = ConfigOpt.GetOption("AndroidSenderID", "")

            If String.IsNullOrEmpty(userApiSenderID) = False Then
                ApiSenderID = userApiSenderID
            End If

            Dim Request As HttpWebRequest = DirectCast(WebRequest.Create("https://fcm.googleapis.com/fcm/send"), HttpWebRequest)

            Dim proxy As String = ConfigOpt.GetOption("WebProxy", "")

            If String.IsNullOrEmpty(proxy) = False Then
                Dim web_proxy As New WebProxy(proxy)
                Request.Proxy = web_proxy
            End If

            ' Prepare web request...
            Request.Method = "POST"
            Request.KeepAlive = False

            Dim data As New JObject
            Dim notification As New JObject()
            notification("body") = message
            If String.IsNullOrEmpty(additionalMessage) = False Then
                notification("jbody") = additionalMessage
            End If

            data("to") = registrationID
            data("data") = notification

            If messageCount = 0 Then
                'iOS notifications can include the 'content-available' parameter to cause the Notification message to trigger the OnMessageReceived() method.
                'This is useful (for instance) when you have a refresh() method that will update your UI when sent
                data("content-available") = 1
            End If

            Dim postData As String = data.ToString(Formatting.None)

            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(postData)

            Request.ContentType = "application/json"

            Request.ContentLength = byteArray.Length

            Request.Headers.Add(HttpRequestHeader.Authorization, ("key=" + ApiKey)) 'Server API Key

            Request.Headers.Add("Sender", "id=" & ApiSenderID) 'Sednder ID

            Dim dataStream__1 As Stream = Request.GetRequestStream()

            dataStream__1.Write(byteArray, 0, byteArray.Length)

            dataStream__1.Close()

            Dim tResponse As WebResponse = Request.GetResponse()

            Dim httpResponse = DirectCast(tResponse, HttpWebResponse)

            'HTTP specifies 4 ways to specify that your API key isn't valid:

            Dim result As HttpStatusCode = httpResponse.StatusCode

            'One is a 401 code. 
            If result.Equals(HttpStatusCode.Unauthorized) OrElse result.Equals(HttpStatusCode.Forbidden) Then
                errorMessage = "Unauthorized - need new token"
            Else
                'If the response isn't 200 - something else went wrong . 
                If Not result.Equals(HttpStatusCode.OK) Then
                    errorMessage = "Response from web service isn't OK"
                End If
            End If

            'Die Antwort vom Server lesen
            If String.IsNullOrEmpty(errorMessage) = True Then

                Dim dataStream__2 As Stream = tResponse.GetResponseStream()
                Dim tReader__3 As New StreamReader(dataStream__2)

                Dim sResponseFromServer As String = tReader__3.ReadLine()
                tReader__3.Close()
                Dim json As Object = ToClassObject(Of Object)(sResponseFromServer)
                If CStr(GetVal(json, "success")).Equals("1") Then 'Else Not OK
                    IsValidAndroidPushNotification2 = True
                Else
                    ' {
                    '    "multicast_id": 7446796887007812,
                    '    "success": 0,
                    '    "failure": 1,
                    '    "canonical_ids": 0,
                    '    "results": [
                    '        {
                    '            "error": "InvalidRegistration"
                    '        }
                    '    ]
                    '}

                    Dim error_message As String = GetVal(GetVals(json, "results")(0), "error").ToString()

                    If error_message = "InvalidRegistration" Then
                        IsValidAndroidPushNotification2 = True
                    Else
                        errorMessage = error_message
                    End If

                End If
            End If

        Catch ex As Exception
            Dim sblog As New StringBuilder()
            sblog.Append(ex.Message)
            If ex.InnerException IsNot Nothing Then
                sblog.Append(vbCrLf).Append(ex.InnerException)
            End If
            errorMessage = sblog.ToString()

        End Try

    End Function

#Region "NewtonsoftJson"

    Private Shared Function ToClassObject(Of T)(ByVal s As String) As T

        Return JsonConvert.DeserializeObject(Of T)(s)

    End Function

    Private Shared Function GetVal(ByVal s As Object, ByVal k As String) As Object

        Return GetVal(s, k, "")

    End Function

    Private Shared Function GetVal(ByVal s As Object, ByVal k As String, ByVal d As Object) As Object

        If s Is Nothing OrElse s(k) Is Nothing Then
            Return d
        Else
            If s(k).value Is Nothing Then
                s(k).value = d
            End If
            Return s(k).value
        End If

    End Function

    Private Shared Function GetVals(ByVal s As Object, ByVal k As String) As Object

        If s Is Nothing OrElse s(k) Is Nothing Then
            Return Nothing
        Else
            Return s(k)
        End If

    End Function

#End Region


End Class
