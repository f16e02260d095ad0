Namespace OM.OMLSDB.DTO

    Public Class ChatRoom
        Public Property ChatRoomID As Long
        Public Property CompanyID As Long
        Public Property RoomKey As String
        Public Property RoomName As String
        ''' <summary>Display name of the member with role "O".</summary>
        Public Property OwnerName As String
        Public Property PhotoKey As String
        Public Property UpdatedDate As Date?
        Public Property UserCount As Integer
        Public Property AdminOnlyChat As Boolean?
        Public Property LeaveRoom As Boolean?
        Public Property ChatRoomUserList As New List(Of ChatRoomUser)
    End Class

    Public Class ChatRoomUser
        Public Property UserID As Long?
        Public Property UserKey As String
        Public Property UserDisplayName As String
        ''' <summary>"O" owner, "A" admin, "M" member.</summary>
        Public Property Role As String
    End Class

End Namespace
