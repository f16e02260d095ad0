Imports System.Globalization
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' Questions to the update server, whose address is the option "UpdateServer". Each is an HTTP GET
''' with query parameters answered with JSON:
'''   api/versions        -> ClientServerVersionResponse
'''   api/licensedetails  -> LicenseDetailsResponse
''' An unreachable server or any answer other than 200 gives Nothing.
''' </summary>
Public Class OnlineServerClientVersion

    Public Const DEFAULT_UPDATE_SERVER As String = "http://127.0.0.1:14190/"
    Private Const TIMEOUT_MS As Integer = 15000

    Public Shared Function GetVersions(ByVal companyName As String, ByVal lsKey As String, ByVal units As Long, ByVal expiry As Date,
                                       ByVal usersCount As Integer, ByVal licences As Long, ByVal isExpired As Integer, ByVal productType As Integer) As ClientServerVersionResponse
        Try
            Dim json As String = HttpGet("api/versions",
                                         "companyname", companyName,
                                         "lskey", lsKey,
                                         "units", units.ToString(CultureInfo.InvariantCulture),
                                         "expiry", expiry.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture),
                                         "users", usersCount.ToString(CultureInfo.InvariantCulture),
                                         "licences", licences.ToString(CultureInfo.InvariantCulture),
                                         "expired", isExpired.ToString(CultureInfo.InvariantCulture),
                                         "type", productType.ToString(CultureInfo.InvariantCulture),
                                         "version", My.Application.Info.Version.ToString())
            If String.IsNullOrEmpty(json) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of ClientServerVersionResponse)(json)
        Catch ex As Exception
            Func.AppendFile("GetVersions", ex)
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' True when the online version is newer than the current one.
    ''' </summary>
    Public Shared Function IsLatestVersion(ByVal onlineVersion As Version, ByVal currentVersion As Version) As Boolean
        If onlineVersion Is Nothing OrElse currentVersion Is Nothing Then Return False
        Return onlineVersion > currentVersion
    End Function

    Public Shared Function GetLicenseDetails(ByVal companyName As String, ByVal lsKey As String) As LicenseDetailsResponse
        Try
            Dim json As String = HttpGet("api/licensedetails", "companyname", companyName, "lskey", lsKey)
            If String.IsNullOrEmpty(json) Then Return Nothing
            Return JsonConvert.DeserializeObject(Of LicenseDetailsResponse)(json)
        Catch ex As Exception
            Func.AppendFile("GetLicenseDetails", ex)
        End Try
        Return Nothing
    End Function

    Public Shared Function GetUpdateServer() As String
        Dim url As String = ConfigOpt.GetOption("UpdateServer", DEFAULT_UPDATE_SERVER)
        If String.IsNullOrEmpty(url) Then url = DEFAULT_UPDATE_SERVER
        If Not url.EndsWith("/") Then url &= "/"
        Return url
    End Function

    ''' <summary>
    ''' GET of the update server's path with name/value pairs as query. Returns the body of a 200
    ''' answer and Nothing for any other answer; a failed connection throws.
    ''' </summary>
    Friend Shared Function HttpGet(ByVal path As String, ByVal ParamArray nameValues As String()) As String
        Dim url As New StringBuilder(GetUpdateServer() & path)
        For i As Integer = 0 To nameValues.Length - 2 Step 2
            url.Append(If(i = 0, "?", "&")).Append(nameValues(i)).Append("=").Append(Uri.EscapeDataString(If(nameValues(i + 1), String.Empty)))
        Next
        Dim request As HttpWebRequest = CType(WebRequest.Create(url.ToString()), HttpWebRequest)
        request.Method = "GET"
        request.Timeout = TIMEOUT_MS
        request.ReadWriteTimeout = TIMEOUT_MS
        Try
            Using response As HttpWebResponse = CType(request.GetResponse(), HttpWebResponse)
                If response.StatusCode <> HttpStatusCode.OK Then Return Nothing
                Using reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                    Return reader.ReadToEnd()
                End Using
            End Using
        Catch ex As WebException When ex.Response IsNot Nothing
            ex.Response.Close()
            Return Nothing
        End Try
    End Function

End Class
