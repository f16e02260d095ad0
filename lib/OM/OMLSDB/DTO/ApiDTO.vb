Namespace OM.OMLSDB.DTO

    Public Class API
        Public Property ApikeyID As Long
        Public Property Apikey As String
        Public Property CompanyID As Long
        Public Property Name As String
        ''' <summary>APIPermissionType numbers, each followed by ",".</summary>
        Public Property Permissions As String
        Public Property Comments As String
        Public Property Template As String
        Public Property IsDefault As Boolean
    End Class

    Public Enum APIPermissionType
        GetUser
        GetAllUsers
        CreateUser
        UpdateUser
        DeleteUser
        GetUserStaus
        GetGroup
        GetAllGroups
        CreateGroup
        UpdateGroup
        DeleteGroup
        GetChatRoom
        GetAllChatRooms
        CreateChatRoom
        UpdateChatRoom
        DeleteChatRoom
        GetChatRoomLogMessage
        PersonalMessage
        SendNotification
        GetTask
        GetAllTasks
        CreateTask
        UpdateTask
        DeleteTask
        CreateReminder
        SnoozeReminder
        CreateLeave
    End Enum

End Namespace
