Namespace OM.OMLSDB.DTO

    ''' <summary>A row of Users; GroupName and UserPhoto are filled by the queries that join them.</summary>
    Public Class User
        Public Property UserID As Long
        Public Property DisplayName As String
        Public Property LoginName As String
        Public Property Active As Boolean
        ''' <summary>Group IDs separated by ";" that a manager who is not manager for all may see.</summary>
        Public Property CustomDepartments As String
        Public Property Gender As String
        Public Property GroupId As Long?
        Public Property GroupName As String
        Public Property IsManagerForAll As Boolean?
        Public Property LastLoggedIn As Date
        Public Property MobilePhone As String
        ''' <summary>Above 0 for a user of a linked remote server.</summary>
        Public Property RemoteUserID As Long
        ''' <summary>"A" admin, "M" manager, anything else a plain user.</summary>
        Public Property Role As String
        Public Property UserKey As String
        Public Property UserPhoto As Photo
    End Class

    ''' <summary>One status change of a user, as the server logs it in the daily status files.</summary>
    Public Class UserStatus
        Public Property UserStatusId As Long
        Public Property UserID As Long
        Public Property DisplayName As String
        Public Property Status As String
        Public Property StatusDate As Date?
        ''' <summary>StatusDate without the time; set by the reports for grouping, not stored.</summary>
        Public Property StatusDateOnly As Date
        Public Property NetworkID As Long
        Public Property NetworkName As String
        Public Property DeviceID As String
        Public Property IsMobile As Boolean?
    End Class

    Public Class Photo
        Public Property UserID As Long
        ''' <summary>File name without extension under the photo folders.</summary>
        Public Property PhotoKey As String
        Public Property PhotoFormat As String
    End Class

    ''' <summary>A device a user signed in from; DeviceInfo holds the device details as JSON.</summary>
    Public Class DeviceInfo
        Public Property DeviceInfoID As Long
        Public Property UserID As Long
        ''' <summary>Key of a "keep me signed in" session; empty once cleared.</summary>
        Public Property AccessKey As String
        Public Property DeviceInfo As String
        Public Property LastLoginDate As Date
    End Class

End Namespace
