Imports System.Globalization
Imports System.IO
Imports OM.OMLSDB.DTO

Namespace OM.OMLSDB

    ''' <summary>Users, their devices and their status history.</summary>
    Partial Public Class LSDb

#Region "Users"

        ''' <summary>A user without department reads GroupID 0, as the reports' department filters expect.</summary>
        Private Const UserColumns As String = "u.UserID, u.UserKey, u.LoginName, u.DisplayName, u.Gender, IFNULL(u.GroupID, 0) AS GroupID, g.GroupName, u.Role, u.MobilePhone, " &
            "u.Active, u.LastLoggedIn, u.RemoteUserID, u.IsManagerForAll, u.CustomDepartments "
        Private Const UserFrom As String = "FROM Users u LEFT JOIN UserGroups g ON g.GroupID = u.GroupID "

        ''' <summary>
        ''' The user, or Nothing. ID 0 is the administrator working in the manager (ADMIN_USER_ID),
        ''' who has no row and no department limits.
        ''' </summary>
        Public Function GetUser(ByVal userID As Long) As User
            If userID = 0 Then Return New User()
            Return Query(Of User)("SELECT " & UserColumns & UserFrom & "WHERE u.UserID = @p0", userID).FirstOrDefault()
        End Function

        Public Function GetUserList(ByVal companyID As Integer) As User()
            Return Query(Of User)("SELECT " & UserColumns & UserFrom & "WHERE u.CompanyID = @p0 ORDER BY u.DisplayName", companyID).ToArray()
        End Function

        Public Function GetUserList(ByVal userIDs As String()) As User()
            Dim args As New List(Of Object)
            Dim ids As String = InList(args, userIDs.Select(Function(s) CLng(s)))
            Return Query(Of User)("SELECT " & UserColumns & UserFrom & "WHERE u.UserID IN (" & ids & ") ORDER BY u.DisplayName", args.ToArray()).ToArray()
        End Function

        ''' <summary>
        ''' One page of the company's users, optionally of one department (groupID above 0) and
        ''' with displayName contained in their display name.
        ''' </summary>
        Public Function GetUserList(ByVal companyID As Integer, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByVal sortName As String, ByVal sortOrder As String, ByRef totalRows As Integer, ByVal groupID As Object, ByVal displayName As String) As User()
            Dim where As String = UserFrom & "WHERE u.CompanyID = @p0 AND (@p1 = 0 OR u.GroupID = @p1) AND u.DisplayName LIKE @p2"
            Return Page(Of User)(UserColumns, where, OrderBy(sortName, sortOrder, "u.DisplayName", "u.LoginName", "u.UserID", "g.GroupName", "u.MobilePhone", "u.LastLoggedIn"),
                                 pageIndex, pageSize, totalRows, companyID, CLng(Val(groupID)), "%" & displayName & "%").ToArray()
        End Function

        ''' <summary>Adds the user to the company with a new user key; returns the new UserID.</summary>
        Public Function AddUser(ByVal companyID As Integer, ByVal u As User) As Long
            If String.IsNullOrEmpty(u.UserKey) Then u.UserKey = Guid.NewGuid().ToString("N")
            u.UserID = Insert("INSERT INTO Users (CompanyID, UserKey, LoginName, DisplayName, Gender, GroupID, Role, MobilePhone, Active) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8)",
                              companyID, u.UserKey, u.LoginName, u.DisplayName, u.Gender, u.GroupId, u.Role, u.MobilePhone, u.Active)
            Return u.UserID
        End Function

        Public Sub UpdateUser(ByVal u As User)
            Exec("UPDATE Users SET LoginName = @p1, DisplayName = @p2, Gender = @p3, GroupID = @p4, Role = @p5, MobilePhone = @p6, Active = @p7 WHERE UserID = @p0",
                 u.UserID, u.LoginName, u.DisplayName, u.Gender, u.GroupId, u.Role, u.MobilePhone, u.Active)
        End Sub

        ''' <summary>The company's users with UserPhoto set for those who have a photo.</summary>
        Public Function GetUserListWithPhoto(ByVal companyID As Integer) As User()
            Dim users As User() = GetUserList(companyID)
            Dim photos As Dictionary(Of Long, Photo) = Query(Of Photo)("SELECT * FROM Photos").ToDictionary(Function(p) p.UserID)
            For Each u As User In users
                If photos.ContainsKey(u.UserID) Then u.UserPhoto = photos(u.UserID)
            Next
            Return users
        End Function

        Public Function GetUserDisplayName(ByVal userID As Long) As String
            Return CStr(Scalar("SELECT DisplayName FROM Users WHERE UserID = @p0", userID))
        End Function

        ''' <summary>The number of active users (the count the licence limits).</summary>
        Public Function GetUsersCount() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM Users WHERE Active = 1"))
        End Function

        Public Function GetAllUsersCount() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM Users"))
        End Function

        ''' <summary>Deletes the users with their photos, devices and memberships.</summary>
        Public Sub DeleteUser(ByVal userIDs As List(Of Long))
            For Each table As String In {"Photos", "DeviceInfos", "ChatRoomUsers", "IPRangeUsers", "NotesUsers", "Users"}
                ExecBatch("DELETE FROM " & table & " WHERE UserID = @p0", userIDs.Select(Function(id) New Object() {id}))
            Next
        End Sub

        ''' <summary>Sets every user inactive.</summary>
        Public Sub UpdateToInactiveUsers()
            Exec("UPDATE Users SET Active = 0")
        End Sub

        ''' <summary>Sets LastLoggedIn from the status lines of the daily status files.</summary>
        Public Sub UpdateLastLoggedInFromFile()
            If Not Directory.Exists(StatusFolder()) Then Return
            For Each f As String In Directory.GetFiles(StatusFolder(), "*.csv")
                UpdateLastLoggedIn(ReadStatusFile(f))
            Next
        End Sub

        ''' <summary>Each user's latest status other than Offline becomes LastLoggedIn when later than the stored one.</summary>
        Private Sub UpdateLastLoggedIn(ByVal states As List(Of UserStatus))
            ExecBatch("UPDATE Users SET LastLoggedIn = @p1 WHERE UserID = @p0 AND (LastLoggedIn IS NULL OR LastLoggedIn < @p1)",
                      From s In states Where s.Status <> "Offline" Group s By s.UserID Into Last = Max(s.StatusDate.Value) Select New Object() {UserID, Last})
        End Sub

#End Region

#Region "Devices"

        ''' <summary>Clears the "keep me signed in" key of one of the user's devices.</summary>
        Public Sub ClearDeviceAccessKeyByInfoID(ByVal userID As Object, ByVal deviceInfoID As Object)
            Exec("UPDATE DeviceInfos SET AccessKey = '' WHERE DeviceInfoID = @p0 AND UserID = @p1", CLng(Val(deviceInfoID)), CLng(Val(userID)))
        End Sub

        ''' <summary>One entry per user whose DeviceInfoID holds the user's number of devices.</summary>
        Public Function GetDeviceCountByUser() As List(Of DeviceInfo)
            Return Query(Of DeviceInfo)("SELECT UserID, COUNT(*) AS DeviceInfoID FROM DeviceInfos GROUP BY UserID")
        End Function

        ''' <summary>One page of the users' devices, by user and then the latest sign-in first.</summary>
        Public Function GetDeviceInfos(ByVal userIDs As Long(), ByVal pageIndex As Integer, ByVal pageSize As Integer, ByRef totalRows As Integer) As List(Of DeviceInfo)
            Dim args As New List(Of Object)
            Dim where As String = "FROM DeviceInfos WHERE UserID IN (" & InList(args, If(userIDs, New Long() {})) & ")"
            Return Page(Of DeviceInfo)("*", where, " ORDER BY UserID, LastLoginDate DESC", pageIndex, pageSize, totalRows, args.ToArray())
        End Function

#End Region

#Region "Status history"

        ''' <summary>StatusHistory in the program folder, where the server writes one yyyyMMdd.csv per day.</summary>
        Public Shared Function StatusFolder() As String
            Return Path.Combine(Path.GetDirectoryName(GetType(LSDb).Assembly.Location), "StatusHistory")
        End Function

        ''' <summary>
        ''' Copies the lines of the daily status files that are later than the latest stored status
        ''' into UserStatus (from today's file on when none is stored); the files stay as the server
        ''' wrote them. So the table holds whole days from its first copy on, and the reports read
        ''' the files only for the days before the earliest stored one.
        ''' </summary>
        Public Sub AddUserStatusFromFile()
            If Not Directory.Exists(StatusFolder()) Then Return
            Dim latest As Object = Scalar("SELECT MAX(StatusDate) FROM UserStatus")
            Dim since As Date = If(latest Is Nothing, Now.Date, CDate(ConvertTo(latest, GetType(Date))))
            ' Lines of the latest stored second may be stored already.
            Dim stored As List(Of String) = Query(Of UserStatus)("SELECT UserID, Status FROM UserStatus WHERE StatusDate = @p0", since).Select(Function(s) s.UserID & s.Status).ToList()
            Dim networks As List(Of IPRange) = Query(Of IPRange)("SELECT Name, NetworkID FROM IPRanges")
            For Each f As String In Directory.GetFiles(StatusFolder(), "*.csv")
                Dim day As Date
                If Not Date.TryParseExact(Path.GetFileNameWithoutExtension(f), "yyyyMMdd", CultureInfo.InvariantCulture, DateTimeStyles.None, day) OrElse day < since.Date Then Continue For
                Try
                    Dim states As List(Of UserStatus) = ReadStatusFile(f).Where(Function(s) s.StatusDate.Value > since OrElse (s.StatusDate.Value = since AndAlso Not stored.Contains(s.UserID & s.Status))).ToList()
                    For Each s As UserStatus In states
                        Dim n As IPRange = networks.FirstOrDefault(Function(r) r.Name = s.NetworkName)
                        If n IsNot Nothing Then s.NetworkID = n.NetworkID
                    Next
                    ExecBatch("INSERT INTO UserStatus (UserID, StatusDate, DisplayName, Status, NetworkID, NetworkName, DeviceID, IsMobile) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
                              states.Select(Function(s) New Object() {s.UserID, s.StatusDate, s.DisplayName, s.Status, s.NetworkID, s.NetworkName, s.DeviceID, s.IsMobile}))
                    UpdateLastLoggedIn(states)
                Catch ex As Exception
                    OM.OMCommon.Func.AppendFile("AddUserStatusFromFile " & f, ex)
                End Try
            Next
        End Sub

        ''' <summary>
        ''' Reads the lines "UserID,StatusDate,DisplayName,Status[,Network[,DeviceID],IsMobile]" of a
        ''' status file (fields may be quoted, commas written as "&amp;#44;"); bad lines are skipped.
        ''' The server may be writing the file, so it is read shared. IsMobile is the last field, as
        ''' the work-time report reads it.
        ''' </summary>
        Private Shared Function ReadStatusFile(ByVal path As String) As List(Of UserStatus)
            Dim list As New List(Of UserStatus)
            For Each line As String In New OM.FileReader.ReverseLineReader(path).Reverse()
                Dim f As String() = line.Split(","c).Select(Function(x) x.Trim(""""c).Replace("&#44;", ",").Replace("&#38;", "&")).ToArray()
                Dim d As Date
                If f.Length < 4 OrElse Not IsNumeric(f(0)) OrElse Not (Date.TryParseExact(f(1), "yyyyMMddHHmmss", CultureInfo.InvariantCulture, DateTimeStyles.None, d) OrElse
                        Date.TryParse(f(1), CultureInfo.InvariantCulture, DateTimeStyles.None, d)) Then Continue For
                Dim s As New UserStatus With {.UserID = CLng(f(0)), .StatusDate = d, .DisplayName = f(2), .Status = f(3)}
                If f.Length > 4 Then s.NetworkName = f(4)
                If f.Length > 5 Then
                    s.DeviceID = f(5)
                    s.IsMobile = OM.OMCommon.Func.CBitToBoolean(f(f.Length - 1))
                End If
                list.Add(s)
            Next
            Return list
        End Function

        ''' <summary>
        ''' The stored statuses of the users from startDate to the end of endDate's day, optionally
        ''' of one status; DisplayName is the user's current name.
        ''' </summary>
        Public Function GetUserStatusHistory(ByVal userIDs As Long(), ByVal status As String, ByVal startDate As Date, ByVal endDate As Date) As List(Of UserStatus)
            Dim args As New List(Of Object) From {If(status, ""), startDate.Date, endDate.Date.AddDays(1)}
            Dim ids As String = InList(args, If(userIDs, New Long() {}))
            If ids = "" Then Return New List(Of UserStatus)
            Return Query(Of UserStatus)("SELECT s.UserStatusID AS UserStatusId, s.UserID, IFNULL(u.DisplayName, s.DisplayName) AS DisplayName, s.Status, s.StatusDate, " &
                "s.NetworkID, s.NetworkName, s.DeviceID, s.IsMobile FROM UserStatus s LEFT JOIN Users u ON u.UserID = s.UserID " &
                "WHERE (@p0 = '' OR s.Status = @p0) AND s.StatusDate >= @p1 AND s.StatusDate < @p2 AND s.UserID IN (" & ids & ") ORDER BY s.StatusDate, s.UserStatusID", args.ToArray())
        End Function

#End Region

    End Class

End Namespace
