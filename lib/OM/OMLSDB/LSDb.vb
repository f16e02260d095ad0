Imports System.Data.Common
Imports System.Globalization
Imports System.Reflection
Imports Mono.Data.Sqlite

Namespace OM.OMLSDB

    ''' <summary>
    ''' The server's database: users, departments, chat rooms, networks, settings and the rest.
    ''' A SQLite file (created with its tables on first use), or MySQL or SQL Server through a
    ''' connection string. The members are spread over the LSDb.*.vb files by subject; this file
    ''' holds the connection, the query helpers and the SQLite schema.
    ''' SQL values are always passed as parameters named @p0, @p1, ... in argument order.
    ''' </summary>
    Partial Public Class LSDb

        Private ReadOnly _provider As Provider.ProviderEnum

        Public Property ConnectionString As String

        ''' <summary>Opens (and creates when missing) the SQLite file at sqlitePath.</summary>
        Public Sub New(ByVal sqlitePath As String)
            _provider = Provider.ProviderEnum.SQLite
            ConnectionString = SQLiteConnectionString(sqlitePath)
            CreateSchema(ConnectionString)
        End Sub

        ''' <summary>MySQL (its missing tables are created); an empty port means the server's default.</summary>
        Public Sub New(ByVal host As String, ByVal port As String, ByVal dbName As String, ByVal user As String, ByVal pwd As String)
            _provider = Provider.ProviderEnum.MySQL
            Dim b As New DbConnectionStringBuilder()
            b("Server") = host
            If Not String.IsNullOrEmpty(port) Then b("Port") = port
            b("Database") = dbName
            b("Uid") = user
            b("Pwd") = pwd
            ConnectionString = b.ConnectionString
            CreateSchema(ConnectionString, _provider)
        End Sub

        ''' <summary>SQL Server; connString is the server (data source) name.</summary>
        Public Sub New(ByVal connString As String, ByVal dbName As String, ByVal user As String, ByVal pwd As String)
            _provider = Provider.ProviderEnum.SQLServer
            Dim b As New DbConnectionStringBuilder()
            b("Data Source") = connString
            b("Initial Catalog") = dbName
            b("User ID") = user
            b("Password") = pwd
            ConnectionString = b.ConnectionString
        End Sub

        Public Shared Function SQLiteConnectionString(ByVal path As String) As String
            Dim b As New DbConnectionStringBuilder()
            b("Data Source") = path
            b("Version") = 3
            Return b.ConnectionString
        End Function

#Region "Query helpers"

        Private Function Open() As DbConnection
            Return OpenConnection(_provider, ConnectionString)
        End Function

        ''' <summary>MySQL is loaded by name from MySql.Data.dll next to the program, so OM.dll needs no reference to it.</summary>
        Friend Shared Function OpenConnection(ByVal provider As Provider.ProviderEnum, ByVal connString As String) As DbConnection
            Dim cn As DbConnection
            Select Case provider
                Case OMLSDB.Provider.ProviderEnum.MySQL
                    cn = CType(Activator.CreateInstance(Type.GetType("MySql.Data.MySqlClient.MySqlConnection, MySql.Data", True)), DbConnection)
                Case OMLSDB.Provider.ProviderEnum.SQLServer, OMLSDB.Provider.ProviderEnum.MSSql
                    cn = New SqlClient.SqlConnection()
                Case Else
                    cn = New SqliteConnection()
            End Select
            cn.ConnectionString = connString
            cn.Open()
            ' An ID of 0 is kept as given (the first company has ID 0), as SQLite does.
            If provider = OMLSDB.Provider.ProviderEnum.MySQL Then Command(cn, "SET SESSION sql_mode = CONCAT(@@sql_mode, ',NO_AUTO_VALUE_ON_ZERO')", New Object() {}).ExecuteNonQuery()
            Return cn
        End Function

        Friend Shared Function Command(ByVal cn As DbConnection, ByVal sql As String, ByVal args As Object()) As DbCommand
            Dim cmd As DbCommand = cn.CreateCommand()
            cmd.CommandText = sql
            For i As Integer = 0 To args.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i
                p.Value = ToDb(args(i))
                cmd.Parameters.Add(p)
            Next
            Return cmd
        End Function

        ''' <summary>Dates are stored as "yyyy-MM-dd HH:mm:ss" text and flags as 1/0.</summary>
        Private Shared Function ToDb(ByVal v As Object) As Object
            If v Is Nothing Then Return DBNull.Value
            If TypeOf v Is Date Then Return DateString(CDate(v))
            If TypeOf v Is Boolean Then Return If(CBool(v), 1, 0)
            Return v
        End Function

        Private Shared Function DateString(ByVal d As Date) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Private Function Exec(ByVal sql As String, ByVal ParamArray args As Object()) As Integer
            Using cn = Open(), cmd = Command(cn, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Runs one statement once per argument row, in one transaction.</summary>
        Private Sub ExecBatch(ByVal sql As String, ByVal rows As IEnumerable(Of Object()))
            Using cn = Open(), tr = cn.BeginTransaction()
                For Each r As Object() In rows
                    Using cmd = Command(cn, sql, r)
                        cmd.Transaction = tr
                        cmd.ExecuteNonQuery()
                    End Using
                Next
                tr.Commit()
            End Using
        End Sub

        ''' <summary>The first column of the first row, Nothing for no row or NULL.</summary>
        Private Function Scalar(ByVal sql As String, ByVal ParamArray args As Object()) As Object
            Using cn = Open(), cmd = Command(cn, sql, args)
                Dim v As Object = cmd.ExecuteScalar()
                Return If(IsDBNull(v), Nothing, v)
            End Using
        End Function

        ''' <summary>Runs an INSERT and returns the new row's identity.</summary>
        Private Function Insert(ByVal sql As String, ByVal ParamArray args As Object()) As Long
            Using cn = Open()
                Using cmd = Command(cn, sql, args)
                    cmd.ExecuteNonQuery()
                End Using
                Dim lastID As String = "SELECT last_insert_rowid()"
                If _provider = OMLSDB.Provider.ProviderEnum.MySQL Then lastID = "SELECT LAST_INSERT_ID()"
                If _provider = OMLSDB.Provider.ProviderEnum.SQLServer Then lastID = "SELECT SCOPE_IDENTITY()"
                Using cmd = Command(cn, lastID, New Object() {})
                    Return CLng(cmd.ExecuteScalar())
                End Using
            End Using
        End Function

        ''' <summary>Maps each row to a new T, setting the public property named like each column (any case).</summary>
        Private Function Query(Of T As New)(ByVal sql As String, ByVal ParamArray args As Object()) As List(Of T)
            Dim list As New List(Of T)
            Using cn = Open(), cmd = Command(cn, sql, args), rd = cmd.ExecuteReader()
                While rd.Read()
                    Dim item As New T
                    For i As Integer = 0 To rd.FieldCount - 1
                        Dim p As PropertyInfo = GetType(T).GetProperty(rd.GetName(i), BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase)
                        If p IsNot Nothing AndAlso Not rd.IsDBNull(i) Then p.SetValue(item, ConvertTo(rd.GetValue(i), p.PropertyType), Nothing)
                    Next
                    list.Add(item)
                End While
            End Using
            Return list
        End Function

        Private Shared Function ConvertTo(ByVal v As Object, ByVal t As Type) As Object
            t = If(Nullable.GetUnderlyingType(t), t)
            If TypeOf v Is String Then
                If t Is GetType(Date) Then Return Date.Parse(CStr(v), CultureInfo.InvariantCulture)
                If t Is GetType(Boolean) Then Return CStr(v) = "1" OrElse String.Equals(CStr(v), "True", StringComparison.OrdinalIgnoreCase)
            End If
            Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
        End Function

        ''' <summary>
        ''' One page (pageIndex from 1) of "SELECT columns fromWhere orderBy"; totalRows gets the
        ''' count of all matching rows. A pageSize of 0 or less returns every row.
        ''' </summary>
        Private Function Page(Of T As New)(ByVal columns As String, ByVal fromWhere As String, ByVal orderBy As String, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRows As Integer, ByVal ParamArray args As Object()) As List(Of T)
            totalRows = CInt(Scalar("SELECT COUNT(*) " & fromWhere, args))
            Dim sql As String = String.Format("SELECT {0} {1}{2}", columns, fromWhere, orderBy)
            If pageSize <= 0 Then Return Query(Of T)(sql, args)
            Dim pageArgs As New List(Of Object)(args)
            pageArgs.Add(pageSize)
            pageArgs.Add((Math.Max(pageIndex, 1) - 1) * pageSize)
            Return Query(Of T)(String.Format("{0} LIMIT @p{1} OFFSET @p{2}", sql, args.Length, args.Length + 1), pageArgs.ToArray())
        End Function

        ''' <summary>
        ''' " ORDER BY column ASC|DESC" for the column whose name (after any "alias.") equals
        ''' sortName; the first column when none does, so only known columns reach the SQL.
        ''' </summary>
        Private Shared Function OrderBy(ByVal sortName As String, ByVal sortOrder As String, ByVal ParamArray columns As String()) As String
            Dim col As String = columns.FirstOrDefault(Function(c) String.Equals(c.Substring(c.IndexOf("."c) + 1), sortName, StringComparison.OrdinalIgnoreCase))
            Return String.Format(" ORDER BY {0} {1}", If(col, columns(0)), If(String.Equals(sortOrder, "desc", StringComparison.OrdinalIgnoreCase), "DESC", "ASC"))
        End Function

        ''' <summary>"@pN,@pN+1,..." for the values, which are appended to args (for IN lists).</summary>
        Private Shared Function InList(ByVal args As List(Of Object), ByVal values As IEnumerable) As String
            Dim names As New List(Of String)
            For Each v As Object In values
                names.Add("@p" & args.Count)
                args.Add(v)
            Next
            Return String.Join(",", names.ToArray())
        End Function

#End Region

#Region "Schema"

        ''' <summary>The tables, in the order MigrateCommon copies them.</summary>
        Friend Shared ReadOnly TableNames As String() = {"Companies", "Settings", "Users", "Photos", "UserGroups", "GroupRestrictions",
            "ClientSettings", "ChatRooms", "ChatRoomUsers", "IPRanges", "IPRangeUsers", "UserStatus", "DeviceInfos", "Notes", "NotesUsers",
            "Plugins", "APIKeys", "DriveFiles"}

        ''' <summary>
        ''' Creates the missing tables of a SQLite (or MySQL) database, the first company and the network
        ''' entry for all other networks (Type "O", all users) that the network list always shows.
        ''' </summary>
        Friend Shared Sub CreateSchema(ByVal connString As String, Optional ByVal provider As Provider.ProviderEnum = OMLSDB.Provider.ProviderEnum.SQLite)
            Const ddl As String = "
CREATE TABLE IF NOT EXISTS Companies (CompanyID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyName TEXT, LinkserverRegistrationID TEXT);
CREATE TABLE IF NOT EXISTS Settings (SettingID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, Type TEXT, BigType TEXT, SubKey TEXT, Value TEXT);
CREATE TABLE IF NOT EXISTS Users (UserID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, UserKey TEXT, LoginName TEXT COLLATE NOCASE,
  DisplayName TEXT COLLATE NOCASE, Password TEXT, Email TEXT, Title TEXT, Gender TEXT, GroupID INTEGER, Role TEXT, MobilePhone TEXT,
  Active INTEGER DEFAULT 1, LastLoggedIn TEXT, RemoteUserID INTEGER DEFAULT 0, IsManagerForAll INTEGER, CustomDepartments TEXT);
CREATE TABLE IF NOT EXISTS Photos (UserID INTEGER PRIMARY KEY, PhotoKey TEXT, PhotoFormat TEXT);
CREATE TABLE IF NOT EXISTS UserGroups (GroupID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, GroupName TEXT COLLATE NOCASE, FilterType TEXT,
  BlockFile INTEGER DEFAULT 0, RemoteDesktop INTEGER DEFAULT 1, VoiceChat INTEGER DEFAULT 1, VideoChat INTEGER DEFAULT 1);
CREATE TABLE IF NOT EXISTS GroupRestrictions (GroupID INTEGER, RestrictionGroupID INTEGER, Type TEXT);
CREATE TABLE IF NOT EXISTS ClientSettings (CompanyID INTEGER PRIMARY KEY, RemoteDesktop INTEGER, VoiceChat INTEGER, VideoChat INTEGER);
CREATE TABLE IF NOT EXISTS ChatRooms (ChatRoomID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, RoomKey TEXT, RoomName TEXT COLLATE NOCASE,
  PhotoKey TEXT, UpdatedDate TEXT, AdminOnlyChat INTEGER, LeaveRoom INTEGER);
CREATE TABLE IF NOT EXISTS ChatRoomUsers (ChatRoomID INTEGER, UserID INTEGER, UserKey TEXT, Role TEXT);
CREATE TABLE IF NOT EXISTS IPRanges (IPRangeID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, Name TEXT, Value TEXT, Type TEXT, UserType TEXT,
  NetworkID INTEGER, UpdatedDate TEXT);
CREATE TABLE IF NOT EXISTS IPRangeUsers (IPRangeID INTEGER, UserID INTEGER);
CREATE TABLE IF NOT EXISTS UserStatus (UserStatusID INTEGER PRIMARY KEY AUTOINCREMENT, UserID INTEGER, StatusDate TEXT, DisplayName TEXT, Status TEXT,
  NetworkID INTEGER, NetworkName TEXT, DeviceID TEXT, IsMobile INTEGER);
CREATE INDEX IF NOT EXISTS IX_UserStatus_Date ON UserStatus (StatusDate);
CREATE TABLE IF NOT EXISTS DeviceInfos (DeviceInfoID INTEGER PRIMARY KEY AUTOINCREMENT, UserID INTEGER, AccessKey TEXT, DeviceInfo TEXT, LastLoginDate TEXT);
CREATE TABLE IF NOT EXISTS Notes (NoteID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, Title TEXT, Description TEXT, LastModifiedBy INTEGER,
  MessageID TEXT, UpdatedDate TEXT);
CREATE TABLE IF NOT EXISTS NotesUsers (NoteID INTEGER, UserID INTEGER, Role TEXT, IsActive INTEGER);
CREATE TABLE IF NOT EXISTS Plugins (PluginID INTEGER PRIMARY KEY AUTOINCREMENT, Title TEXT, PhysicalPath TEXT);
CREATE TABLE IF NOT EXISTS APIKeys (ApikeyID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, Apikey TEXT, Name TEXT COLLATE NOCASE, Permissions TEXT,
  Comments TEXT, Template TEXT, IsDefault INTEGER DEFAULT 0);
CREATE TABLE IF NOT EXISTS DriveFiles (DriveFileID INTEGER PRIMARY KEY AUTOINCREMENT, CompanyID INTEGER, FileKey TEXT, FilePath TEXT);
INSERT INTO Companies (CompanyID, CompanyName) SELECT 0, NULL WHERE NOT EXISTS (SELECT 1 FROM Companies);
INSERT INTO IPRanges (CompanyID, Name, Value, Type, UserType, NetworkID, UpdatedDate)
  SELECT c.CompanyID, 'Other Networks', '', 'O', 'A', 1, datetime('now', 'localtime') FROM (SELECT MIN(CompanyID) AS CompanyID FROM Companies) c
  WHERE NOT EXISTS (SELECT 1 FROM IPRanges WHERE Type = 'O');"
            Dim sql As String = ddl
            If provider = OMLSDB.Provider.ProviderEnum.MySQL Then
                sql = ddl.Replace("INTEGER PRIMARY KEY AUTOINCREMENT", "BIGINT PRIMARY KEY AUTO_INCREMENT").Replace(" COLLATE NOCASE", "").
                    Replace("(StatusDate)", "(StatusDate(19))").Replace("datetime('now', 'localtime')", "NOW()")
            End If
            Using cn = OpenConnection(provider, connString), cmd = Command(cn, sql, New Object() {})
                cmd.ExecuteNonQuery()
            End Using
        End Sub

#End Region

    End Class

End Namespace
