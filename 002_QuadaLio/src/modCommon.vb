' Holds application-wide state and helpers: the global database handle gLS, the main form gMain,
' fixed port numbers and storage path strings. OpenDBConnection must run before anything that uses
' gLS, such as SetWebApiSSL and MoveDB. The remaining routines are standalone helpers for dates,
' JSON, strings, colours, control double buffering, folder selection and a directory writability
' probe. Several helpers catch exceptions and return the type's default value instead of throwing.
' Callers must therefore be ready for Nothing, Color.Empty or a DateTime of 0001-01-01.
Option Explicit On
Imports System.IO
Imports OM.OMLSDB
Imports System.Text
Imports System.Web.Script.Serialization
Imports System.Security.Cryptography.X509Certificates
Imports System.Net.Security
Imports System.Net
Imports Newtonsoft.Json
Imports MySql.Data.MySqlClient
Imports OM.OMLSDB.DTO
Imports OM.OMLS

Module modCommon
    Public gLS As LSDb
    Public gMain As Main

    Public Const APPLICATION_SERVER_PORT As Integer = 14121
    Public Const WEB_SERVER_PORT As Integer = 14123
    Public Const WEB_API_SERVER_PORT As Integer = 14125


    Public COMPANY_ID As Integer
    Public ADMIN_USER_ID As Integer

    Public TEMP_PATH As String
    Public PHOTO_PATH As String
    Public PHOTO_SMALL_PATH As String
    Public CHATROOM_PHOTO_PATH As String
    Public CHATROOM_PHOTO_SMALL_PATH As String
    Public OFFLINE_PATH As String
    Public PLUGIN_PATH As String
    Public LOCAL_IP_ADDRESS As String

    ''' <summary>
    ''' Single-character field separator, exposed for callers that join or split delimited text.
    ''' </summary>
    Public Const SEP As String = "^"
    Public Const RestartLinkServerMsg As String = "You must restart Output Messenger Server Service for these changes to take effect."
    Public PROFILE_BIG_SIZE As Short = 1200
    Public IS_MAX_USERS As Boolean
    ''' <summary>
    ''' Uses reflection to find Entity Framework's internal LazyInternalContext type by its
    ''' assembly-qualified name. It then calls Clear on that type's static CachedModels collection.
    ''' If the type or field cannot be found, the resulting exception is swallowed and nothing is
    ''' cleared.
    ''' </summary>
    Public Sub ClearDbCompiledModelCache()
        Try
            Dim contextType As Type = Type.[GetType]("System.Data.Entity.Internal.LazyInternalContext, EntityFramework, Version=4.1.0.0, Culture=neutral, PublicKeyToken=b77a5c561934e089")
            Dim modelCacheFieldInfo As Object = contextType.GetField("CachedModels", System.Reflection.BindingFlags.Static Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.NonPublic).GetValue(Nothing)
            CType(modelCacheFieldInfo, Object).[GetType]().InvokeMember("Clear", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.InvokeMethod Or System.Reflection.BindingFlags.Public, Nothing, modelCacheFieldInfo, Nothing)
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Chooses the provider from the DatabaseType option and builds gLS from it. "D" uses the
    ''' SQLite path, "C" the SQL CE path, "M" MySQL, and any other value SQL Server. Stored
    ''' passwords are decrypted before use. After the main database, the calendar database is
    ''' opened. Any failure is reported in a message box, and gLS may then be left unassigned or
    ''' holding its earlier value.
    ''' </summary>
    Public Sub OpenDBConnection()
        Try

            Dim d As New Provider.InstallService
            Dim DatabaseType = ConfigOpt.GetOption("DatabaseType", "D")
            Select Case DatabaseType
                Case "D"
                    d.Initialize(Provider.ProviderEnum.SQLite)
                    gLS = New LSDb(Config.GetSQLitePath)
                Case "C"
                    d.Initialize(Provider.ProviderEnum.SQLiteWithCE)
                    gLS = New LSDb(Config.GetSqlCePath)
                Case "M"
                    d.Initialize(Provider.ProviderEnum.MySQL)

                    Dim connString As String = ConfigOpt.GetOption("MySQLConnection", "")
                    Dim dbName As String = ConfigOpt.GetOption("MySQLDatabase", "")
                    Dim user As String = ConfigOpt.GetOption("MySQLUsername", "")
                    Dim pwd As String = modSettingEnc.DecryptStr(ConfigOpt.GetOption("MySQLPassw", ""), "OM")
                    ' The MySQL setting is "host" or "host:port". For "dbhost:3306", arr(0) is
                    ' "dbhost" and the port is "3306". With no colon, the port stays empty.
                    Dim arr() As String = connString.Split(":"c)
                    Dim port As String = String.Empty
                    If arr.Length > 1 Then
                        port = arr(1)
                    End If
                    gLS = New LSDb(arr(0), port, dbName, user, pwd)
                Case Else
                    d.Initialize(Provider.ProviderEnum.SQLServer)
                    Dim connString As String = ConfigOpt.GetOption("SQLConnection", "")
                    Dim dbName As String = ConfigOpt.GetOption("Database", "")
                    Dim user As String = ConfigOpt.GetOption("Username", "")
                    Dim pwd As String = modSettingEnc.DecryptStr(ConfigOpt.GetOption("Passw", ""), "OM")
                    gLS = New LSDb(connString, dbName, user, pwd)
            End Select
            Global.modCommon.OpenCalendarDBConnection(Config.GetOutputCalendarPath())
        Catch ex As Exception
            MsgBox("OpenDBConnection: " & ex.Message, MsgBoxStyle.Critical, "Server Manager")
        End Try
    End Sub


    Public Function DeSerializeElement(ByVal message As String) As OM.Packet.protocol.Element
        Return OM.Packet.util.ElementSerializer.DeSerializeElement(Of OM.Packet.protocol.Element)(message)
    End Function
    ''' <summary>
    ''' Control.DoubleBuffered is protected, so it is set through reflection with NonPublic binding.
    ''' For a type without that property, pi is Nothing and SetValue throws.
    ''' </summary>
    Public Sub ControlDoubleBuffered(ByVal obj As Object, Optional ByVal val As Boolean = True)
        Dim objType As Type = obj.[GetType]()
        Dim pi As System.Reflection.PropertyInfo = objType.[GetProperty]("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        pi.SetValue(obj, val, Nothing)
    End Sub
    ''' <summary>
    ''' Creation errors are ignored, so callers cannot tell whether the directory now exists.
    ''' </summary>
    Public Sub CreateDir(ByVal path As String)
        Try
            If Not Directory.Exists(path) Then
                Directory.CreateDirectory(path)
            End If
        Catch ex As Exception

        End Try
    End Sub
    Public Class ArgType
        Public Const UNINSTALL As String = "uninstall"
        Public Const CLIENT_UPDATE As String = "cu"
        Public Const DELAY_START As String = "delay"
    End Class
    Friend Class ChatRoomUserRole
        Public Const Owner As String = "O"
        Public Const Admin As String = "A"
        Public Const Member As String = "M"
    End Class

    ''' <summary>
    ''' One shared Random instance is used, because separate instances created close together could
    ''' yield the same sequence. Random is not thread-safe, hence the SyncLock around it.
    ''' </summary>
    Private ReadOnly idRandom As New Random()
    Public Function GetUniqueAlphaNumericID() As String
        Try
            Dim chars As String
            chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789"
            Dim size As Short = CShort(chars.Length)
            Dim sb As New StringBuilder()

            SyncLock idRandom
                ' Six picks from the 36 characters; Next(0, size) returns 0 to 35, so every index
                ' is valid. IDs are random rather than checked, so duplicates are possible. On an
                ' exception, the error is logged and the function returns Nothing.
                For i As Integer = 1 To 6
                    Dim calc As Integer = idRandom.Next(0, size)
                    sb.Append(chars.Substring(calc, 1))
                Next
            End SyncLock

            Return sb.ToString()
        Catch ex As Exception
            Func.AppendFile("GetUniqueAlphaNumericID", ex)
        End Try
    End Function
    Public Sub WebBrowserVersionEmulation()
        Try
            Call InternetExplorerBrowserEmulation.SetBrowserEmulationVersion()
        Catch ex As Exception

        End Try
    End Sub
    Public Sub OpenLink(ByVal url As String)
        Try
            ' Empty or Nothing URLs are ignored. Launch failures are logged rather than raised.
            If String.IsNullOrEmpty(url) Then Exit Sub
            ' Mono (since 6.6) no longer passes a URL to the desktop's opener itself.
            If Environment.OSVersion.Platform = PlatformID.Unix Then Process.Start("xdg-open", url) Else Process.Start(url)

        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Function GetConfigCompanyName() As String
        Return modSettingEnc.DecryptStr(ConfigOpt.GetOption("CompanyName", ""), "OM")
    End Function
    ''' <summary>
    ''' ObjectToJson and JsonToObject use JavaScriptSerializer, while ToClassObject uses Json.NET.
    ''' </summary>
    Public Function ObjectToJson(Of T)(ByVal lstObj As T) As String
        Dim serializer As JavaScriptSerializer = New JavaScriptSerializer()
        Dim json As String = serializer.Serialize(lstObj)
        Return json
    End Function

    Public Function JsonToObject(Of T)(ByVal json As String) As T
        Dim js As JavaScriptSerializer = New JavaScriptSerializer()
        Dim result As T = js.Deserialize(Of T)(json)
        Return result
    End Function
    Public Function ToClassObject(Of T)(s As String) As T
        Try
            ' Any parse error returns Nothing, which is the default of T for value types.
            Dim result As T = JsonConvert.DeserializeObject(Of T)(s)
            Return result
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Public Function ToVersionString(ByVal V As Version) As String
        ' Only Major.Minor.Build are written, so the Revision component is dropped.
        Return String.Format("{0}.{1}.{2}", V.Major, V.Minor, V.Build)
    End Function
    Public Sub DoubleBufferedToAllControls(f As Form)
        ' Only the form's direct children are covered; controls nested inside panels or group
        ' boxes are not.
        For Each o As Control In f.Controls
            DoubleBuffered(o)
        Next
    End Sub
    Public Sub DoubleBuffered(ByVal obj As Object)
        Dim objType As Type = obj.[GetType]()
        Dim pi As System.Reflection.PropertyInfo = objType.[GetProperty]("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        pi.SetValue(obj, True, Nothing)
    End Sub
    Public Function ToFullDateTimeFormat(dt As DateTime) As String
        Dim str As String

        ' The day count is between calendar dates, so times of day do not matter. A future date
        ' gives a negative count and takes the Else branch.
        Dim diff As Long = DateDiff(DateInterval.Day, dt.Date, Date.Now.Date)

        Select Case diff
            Case Is = 0
                str = dt.ToShortTimeString()
            Case Is = 1
                str = String.Format("Yesterday {0}", dt.ToShortTimeString())
            Case Else
                ' Older dates get "MMM dd," plus the short time. The year is prefixed only when it
                ' differs from the current year.
                str = String.Format("{0} {1}", IIf(dt.Year <> Date.Now.Year, dt.Year & " ", "") & dt.ToString("MMM dd,"), dt.ToShortTimeString())
        End Select
        Return str

    End Function
    Function ConvertToHtmlPath(subFolder As String) As String
        ' Each backslash is doubled, so a\b becomes a\\b.
        Return subFolder.Replace("\", "\\")
    End Function
    ''' <summary>
    ''' Tries invariant-culture parsing first, then CDate, which uses the current culture. If both
    ''' fail, the function ends without a Return and yields DateTime's default, 0001-01-01.
    ''' </summary>
    Public Function ToDateTime(ByVal dt As String) As DateTime
        Try
            Return Convert.ToDateTime(dt, System.Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception

        End Try
        Try
            Return CDate(dt)
        Catch ex As Exception

        End Try

    End Function
    Public Function ConvertToLocalTime(ByVal dt As Nullable(Of Date)) As DateTime
        Try
            ' A Nullable without a value makes .Value throw. The exception is caught, and the
            ' default DateTime is returned.
            Return dt.Value.ToLocalTime()
        Catch ex As Exception

        End Try
    End Function
    Public Function ConvertToWithoutSeconds(ByVal dt As Nullable(Of Date)) As DateTime
        Try
            With dt.Value
                ' Seconds and milliseconds are dropped. The new value's Kind is Unspecified
                ' whatever the input's Kind was.
                Return New DateTime(.Year, .Month, .Day, .Hour, .Minute, 0)
            End With
        Catch ex As Exception

        End Try
    End Function
    Public Function ExReplace(val As String, oldChars As Char(), newString As String) As String
        If val Is Nothing Then Return String.Empty
        ' Because empty entries are removed, runs of old characters collapse into a single
        ' replacement and leading or trailing ones vanish. For example, ",a,,b," with ',' replaced
        ' by ";" gives "a;b".
        Return String.Join(newString, val.Split(oldChars, StringSplitOptions.RemoveEmptyEntries))
    End Function
    Public Function TTrim(ByVal val As String) As String
        Try
            If val Is Nothing Then
                Return String.Empty
            Else
                Return val.Trim
            End If
        Catch ex As Exception
            Return val
        End Try
    End Function
    Public Function ToColor(ByVal clr As String) As Color
        Try
            ' Accepts HTML-style colour text such as hex or named colours. On a parse error, the
            ' function returns Color.Empty, the default Color.
            Return ColorTranslator.FromHtml(clr)
        Catch ex As Exception

        End Try
    End Function
    Public Function ConvertDateString(ByVal sdt As String) As DateTime
        Try
            Dim ddt As DateTime
            ' On parse failure, TryParse sets ddt to DateTime.MinValue, and that is what is
            ' returned.
            DateTime.TryParse(sdt, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, ddt)
            Return ddt
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Function
    Public Sub ConvertDateStringAndAssign(ByVal sdt As String, ByRef dt As DateTime)
        Try
            ' TryParse always writes the ByRef argument, so a failed parse overwrites the caller's
            ' value with DateTime.MinValue.
            DateTime.TryParse(sdt, System.Globalization.CultureInfo.InvariantCulture, Globalization.DateTimeStyles.None, dt)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Public Function ToDateHeaderFormat(ByVal dt As DateTime) As String
        ' Produces the abbreviated month name, plus ", year" only when the year differs from the
        ' current one.
        Return dt.ToString("MMM") & IIf(dt.Year <> Date.Now.Year, ", " & dt.Year, "")
    End Function
    Public Function ToStandardDateString(ByVal dt As Date) As String
        ' The "s" pattern is the sortable yyyy-MM-ddTHH:mm:ss form, with no time zone.
        Return dt.ToString("s")
    End Function
    Public Sub ShowRestartMessage()
        MsgBox(RestartLinkServerMsg, MsgBoxStyle.Information, "Server Manager")
    End Sub
    Public IS_SSL_WEB_API As Boolean
    Public Sub SetWebApiSSL()
        Try


            Dim firstCompany = gLS.GetFirstCompanyID()
            Dim SetObj = gLS.GetSettingsByBigType(CInt(firstCompany), "APISSLCertificate")
            ' The flag is reset before the lookup, so a missing setting or an empty value leaves
            ' it False. An exception before this line leaves the previous value in place.
            IS_SSL_WEB_API = False
            If SetObj IsNot Nothing Then
                IS_SSL_WEB_API = Not String.IsNullOrEmpty(SetObj.Value)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Public Sub SetSecurityProtocol()
        Try
            System.Net.ServicePointManager.Expect100Continue = True
            ' The protocol flags are combined, allowing TLS 1.0, 1.1 and 1.2. Clearing the
            ' callback restores the framework's default certificate validation.
            System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls Or SecurityProtocolType.Tls11 Or SecurityProtocolType.Tls12
            System.Net.ServicePointManager.ServerCertificateValidationCallback = Nothing
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Public Function UTCFormatDate3(dt As Date) As String
        ' The trailing Z is literal text. The value is not converted to UTC, so callers must pass
        ' a UTC time.
        Return dt.ToString("yyyy-MM-ddTHH:mm:ss.fffZ",
               System.Globalization.CultureInfo.InvariantCulture)
    End Function
    Public Sub MoveDB()
        Try

            Dim dbProvider As String = ConfigOpt.GetOption("DatabaseType", "D")
            Dim db As String = ConfigOpt.GetOption("Database", "")
            Dim connectionPath As String
            connectionPath = Config.GetSQLitePath
            ' The destination is always Plugins\OMS.db3 under the current working directory.
            Dim destPath As String = IO.Path.Combine(Environment.CurrentDirectory, "Plugins", "OMS.db3")
            If dbProvider = "M" OrElse dbProvider = "S" Then
                If dbProvider = "M" Then db = ConfigOpt.GetOption("MySQLDatabase", "")
                Dim connStr = LSDb.SQLiteConnectionString(destPath)
                Dim ins As New Provider.InstallService
                Dim migrateMysqlData As New MigrateMySQLData(connStr)
                ins.Initialize(Provider.ProviderEnum.SQLite)
                Dim gSQLite As New LSDb(destPath)
                Dim companyID = gSQLite.GetFirstCompanyID()
                Try
                    ' Migrates data from the live database, via gLS's connection string, into the
                    ' SQLite file, with "D" as the target provider. A failure is logged and ends
                    ' the routine.
                    MigrateCommon.MigrateData(dbProvider, "D", db, CStr(gLS.ConnectionString), connStr, True)
                Catch ex As Exception
                    Func.AppendFile(ex)
                    Exit Sub
                End Try


            Else
                ' For SQLite setups the database file is copied directly. File.Copy without
                ' overwrite throws if OMS.db3 already exists, and the outer handler logs that.
                System.IO.File.Copy(connectionPath, destPath)
            End If
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
    Public Function IsDirectoryWritable(dirPath As String, Optional throwIfFails As Boolean = False) As Boolean
        Try
            ' The probe creates a randomly named file with a one-byte buffer. DeleteOnClose
            ' removes it again when the Using block disposes it.
            Using fs As FileStream = File.Create(
            Path.Combine(
                dirPath,
                Path.GetRandomFileName()
            ),
            1,
            FileOptions.DeleteOnClose)
            End Using
            Return True
        Catch
            ' The caller decides whether a failure raises the original exception or just returns
            ' False.
            If throwIfFails _
            Then Throw Else Return False
        End Try
    End Function
    Public Sub BrowseFolder(ByVal tbox As TextBox, ByVal description As String)
        Try

            Dim dlg As New System.Windows.Forms.FolderBrowserDialog
            dlg.RootFolder = System.Environment.SpecialFolder.Desktop
            If tbox.Text <> "" Then
                dlg.SelectedPath = tbox.Text
            End If
            dlg.Description = description
            If dlg.ShowDialog() = DialogResult.OK Then
                tbox.Text = dlg.SelectedPath
                ' The chosen path is written to the text box before the writability check. A
                ' read-only folder therefore stays selected, and an error message is shown.
                IsDirectoryWritable(tbox.Text, True)
            End If
            dlg = Nothing
        Catch ex As Exception
            Dim sb As New StringBuilder
            ' Access-denied errors are recognised by their message text, which works only with
            ' English-language framework messages.
            If ex.Message.Contains("Access to the path") AndAlso ex.Message.Contains("is denied") Then
                sb.AppendFormat("Access to the path '{0}' is denied.", tbox.Text)
            Else
                sb.Append(ex.Message)
            End If
            If ex.InnerException IsNot Nothing Then
                sb.Append(vbNewLine).Append(ex.InnerException)

            End If
            MsgBox(sb.ToString())

        End Try
    End Sub
End Module
