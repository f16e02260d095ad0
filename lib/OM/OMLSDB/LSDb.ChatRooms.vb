Imports OM.OMLSDB.DTO

Namespace OM.OMLSDB

    ''' <summary>Chat rooms with their members, and notes with the users they are shared with.</summary>
    Partial Public Class LSDb

#Region "Chat rooms"

        ''' <summary>A room's columns plus its member count and the display name of its owner (role "O").</summary>
        Private Const RoomColumns As String = "r.*, (SELECT COUNT(*) FROM ChatRoomUsers cu WHERE cu.ChatRoomID = r.ChatRoomID) AS UserCount, " &
            "(SELECT u.DisplayName FROM ChatRoomUsers cu JOIN Users u ON u.UserID = cu.UserID WHERE cu.ChatRoomID = r.ChatRoomID AND cu.Role = 'O' LIMIT 1) AS OwnerName"

        ''' <summary>Adds the room when r.ChatRoomID is 0, otherwise updates it (UpdatedDate now when not given); returns the stored room.</summary>
        Public Function AddChatRoom(ByVal r As ChatRoom) As ChatRoom
            Dim args As Object() = {r.CompanyID, r.RoomKey, r.RoomName, r.PhotoKey, If(r.UpdatedDate, Now), r.AdminOnlyChat, r.LeaveRoom, r.ChatRoomID}
            Dim id As Long = r.ChatRoomID
            If id > 0 Then
                Exec("UPDATE ChatRooms SET CompanyID = @p0, RoomKey = @p1, RoomName = @p2, PhotoKey = @p3, UpdatedDate = @p4, AdminOnlyChat = @p5, LeaveRoom = @p6 WHERE ChatRoomID = @p7", args)
            Else
                id = Insert("INSERT INTO ChatRooms (CompanyID, RoomKey, RoomName, PhotoKey, UpdatedDate, AdminOnlyChat, LeaveRoom) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", args.Take(7).ToArray())
            End If
            Return GetChatRoomByRoomID(id)
        End Function

        ''' <summary>Replaces the room's members with userIDs, written "id|key|role;id|key|role".</summary>
        Public Sub AddChatRoomUser(ByVal chatRoomID As Object, ByVal userIDs As String)
            Dim id As Long = CLng(Val(chatRoomID))
            Exec("DELETE FROM ChatRoomUsers WHERE ChatRoomID = @p0", id)
            ExecBatch("INSERT INTO ChatRoomUsers (ChatRoomID, UserID, UserKey, Role) VALUES (@p0, @p1, @p2, @p3)",
                      From m In userIDs.Split(";"c) Where m <> "" Let f = m.Split("|"c) Select New Object() {id, CLng(f(0)), f(1), f(2)})
        End Sub

        ''' <summary>True when another room (not id) already has this name.</summary>
        Public Function CheckChatRoom(ByVal id As Object, ByVal name As String) As Boolean
            Return CLng(Scalar("SELECT COUNT(*) FROM ChatRooms WHERE RoomName = @p0 AND ChatRoomID <> @p1", name, CLng(Val(id)))) > 0
        End Function

        Public Function DeleteChatRoomByRoomId(ByVal roomID As Object, ByVal companyID As Integer) As Boolean
            Dim id As Long = CLng(Val(roomID))
            If Exec("DELETE FROM ChatRooms WHERE ChatRoomID = @p0 AND CompanyID = @p1", id, companyID) = 0 Then Return False
            Exec("DELETE FROM ChatRoomUsers WHERE ChatRoomID = @p0", id)
            Return True
        End Function

        ''' <summary>Clears the photo of the room with this room key.</summary>
        Public Sub DeleteChatRoomPhoto(ByVal chatRoomID As Object)
            Exec("UPDATE ChatRooms SET PhotoKey = NULL WHERE RoomKey = @p0", CStr(chatRoomID))
        End Sub

        ''' <summary>The room with its members, or Nothing.</summary>
        Public Function GetChatRoomByRoomID(ByVal roomID As Object) As ChatRoom
            Return WithMembers(Query(Of ChatRoom)("SELECT " & RoomColumns & " FROM ChatRooms r WHERE r.ChatRoomID = @p0", CLng(Val(roomID)))).FirstOrDefault()
        End Function

        ''' <summary>One page of the company's rooms whose name contains name.</summary>
        Public Function GetChatRoomListWithUserCount(ByVal companyID As Integer, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByVal sortName As String, ByVal sortOrder As String, ByRef totalRows As Integer, ByVal name As String) As List(Of ChatRoom)
            Return Page(Of ChatRoom)(RoomColumns, "FROM ChatRooms r WHERE r.CompanyID = @p0 AND r.RoomName LIKE @p1", OrderBy(sortName, sortOrder, "r.RoomName", "r.UpdatedDate", "r.ChatRoomID"),
                                     pageIndex, pageSize, totalRows, companyID, "%" & name & "%")
        End Function

        Public Function GetChatRoomListWithUsers(ByVal companyID As Integer) As ChatRoom()
            Return WithMembers(Query(Of ChatRoom)("SELECT " & RoomColumns & " FROM ChatRooms r WHERE r.CompanyID = @p0 ORDER BY r.RoomName", companyID)).ToArray()
        End Function

        Private Function WithMembers(ByVal rooms As List(Of ChatRoom)) As List(Of ChatRoom)
            For Each r As ChatRoom In rooms
                r.ChatRoomUserList = RoomMembers("cu.ChatRoomID = @p0", r.ChatRoomID)
            Next
            Return rooms
        End Function

        Private Function RoomMembers(ByVal where As String, ByVal arg As Object) As List(Of ChatRoomUser)
            Return Query(Of ChatRoomUser)("SELECT cu.UserID, cu.UserKey, cu.Role, u.DisplayName AS UserDisplayName FROM ChatRoomUsers cu " &
                "LEFT JOIN Users u ON u.UserID = cu.UserID WHERE " & where & " ORDER BY u.DisplayName", arg)
        End Function

        ''' <summary>The photo key of the room with this room key.</summary>
        Public Function GetChatRoomPhotoKey(ByVal chatRoomID As Object) As String
            Return CStr(Scalar("SELECT PhotoKey FROM ChatRooms WHERE RoomKey = @p0", CStr(chatRoomID)))
        End Function

        Public Function GetChatRoomsCount() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM ChatRooms"))
        End Function

        Public Function GetChatRoomUser(ByVal roomKey As String) As List(Of ChatRoomUser)
            Return RoomMembers("cu.ChatRoomID IN (SELECT ChatRoomID FROM ChatRooms WHERE RoomKey = @p0)", roomKey)
        End Function

        Public Function GetChatRoomUserWithDisplayname(ByVal roomKey As String) As List(Of ChatRoomUser)
            Return GetChatRoomUser(roomKey)
        End Function

        Public Sub UpdateChatRoomPhotoKey(ByVal roomKey As String, ByVal photoKey As String)
            Exec("UPDATE ChatRooms SET PhotoKey = @p1 WHERE RoomKey = @p0", roomKey, photoKey)
        End Sub

#End Region

#Region "Notes"

        Public Function AddNote(ByVal n As Notes) As Long
            n.NoteID = Insert("INSERT INTO Notes (CompanyID, Title, Description, LastModifiedBy, MessageID, UpdatedDate) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
                              n.CompanyID, n.Title, n.Description, n.LastModifiedBy, n.MessageID, Now)
            SaveNoteUsers(n)
            Return n.NoteID
        End Function

        ''' <summary>The note with the users it is shared with, or Nothing.</summary>
        Public Function GetNote(ByVal noteID As Long) As Notes
            Dim n As Notes = Query(Of Notes)("SELECT * FROM Notes WHERE NoteID = @p0", noteID).FirstOrDefault()
            If n IsNot Nothing Then n.NotesUserList = Query(Of NotesUser)("SELECT * FROM NotesUsers WHERE NoteID = @p0", noteID)
            Return n
        End Function

        ''' <summary>The company's notes, each with the users it is shared with.</summary>
        Public Function GetNotesList(ByVal companyID As Integer) As List(Of Notes)
            Dim notes As List(Of Notes) = Query(Of Notes)("SELECT * FROM Notes WHERE CompanyID = @p0", companyID)
            For Each n As Notes In notes
                n.NotesUserList = Query(Of NotesUser)("SELECT * FROM NotesUsers WHERE NoteID = @p0", n.NoteID)
            Next
            Return notes
        End Function

        ''' <summary>Saves title, text and editor, and replaces the shared users; the MessageID stays.</summary>
        Public Sub UpdateNote(ByVal n As Notes)
            Exec("UPDATE Notes SET Title = @p1, Description = @p2, LastModifiedBy = @p3, UpdatedDate = @p4 WHERE NoteID = @p0", n.NoteID, n.Title, n.Description, n.LastModifiedBy, Now)
            SaveNoteUsers(n)
        End Sub

        Private Sub SaveNoteUsers(ByVal n As Notes)
            Exec("DELETE FROM NotesUsers WHERE NoteID = @p0", n.NoteID)
            ExecBatch("INSERT INTO NotesUsers (NoteID, UserID, Role, IsActive) VALUES (@p0, @p1, @p2, @p3)",
                      If(n.NotesUserList, New List(Of NotesUser)).Select(Function(u) New Object() {n.NoteID, u.UserID, u.Role, u.IsActive}))
        End Sub

#End Region

    End Class

End Namespace
