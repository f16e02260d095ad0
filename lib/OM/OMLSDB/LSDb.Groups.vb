Imports OM.OMLSDB.DTO

Namespace OM.OMLSDB

    ''' <summary>Departments (table UserGroups) with their restrictions, client settings and networks.</summary>
    Partial Public Class LSDb

#Region "Departments"

        Public Function GetGroup(ByVal groupID As Short) As Group
            Return WithRestrictions(Query(Of Group)("SELECT * FROM UserGroups WHERE GroupID = @p0", groupID)).FirstOrDefault()
        End Function

        Public Function GetGroupList(ByVal companyID As Integer) As Group()
            Return GetGroups(companyID).ToArray()
        End Function

        ''' <summary>One page of the company's departments whose name contains displayName.</summary>
        Public Function GetGroupList(ByVal companyID As Integer, ByVal pageIndex As Integer, ByVal pageSize As Integer, ByVal sortName As String, ByVal sortOrder As String, ByRef totalRows As Integer, ByVal displayName As String) As Group()
            Return WithRestrictions(Page(Of Group)("*", "FROM UserGroups WHERE CompanyID = @p0 AND GroupName LIKE @p1", OrderBy(sortName, sortOrder, "GroupName", "GroupID"),
                                                   pageIndex, pageSize, totalRows, companyID, "%" & displayName & "%")).ToArray()
        End Function

        Public Function GetGroups(ByVal companyID As Integer) As List(Of Group)
            Return WithRestrictions(Query(Of Group)("SELECT * FROM UserGroups WHERE CompanyID = @p0 ORDER BY GroupName", companyID))
        End Function

        Public Function GetGroupsCount() As Integer
            Return CInt(Scalar("SELECT COUNT(*) FROM UserGroups"))
        End Function

        ''' <summary>Fills RestrictionGroups (Type empty) and HiddenGroups (Type "H") with the restriction departments' names.</summary>
        Private Function WithRestrictions(ByVal groups As List(Of Group)) As List(Of Group)
            Dim all As List(Of GroupRestriction) = Query(Of GroupRestriction)("SELECT r.GroupID, r.RestrictionGroupID, r.Type, g.GroupName AS DisplayName " &
                "FROM GroupRestrictions r JOIN UserGroups g ON g.GroupID = r.RestrictionGroupID ORDER BY g.GroupName")
            For Each g As Group In groups
                g.RestrictionGroups = all.Where(Function(r) r.GroupID = g.GroupID AndAlso r.Type <> "H").ToList()
                g.HiddenGroups = all.Where(Function(r) r.GroupID = g.GroupID AndAlso r.Type = "H").ToList()
            Next
            Return groups
        End Function

        ''' <summary>Adds the department with its restrictions; returns the new ID.</summary>
        Public Function AddGroup(ByVal g As Group) As Integer
            g.GroupID = Insert("INSERT INTO UserGroups (CompanyID, GroupName, FilterType, BlockFile, RemoteDesktop, VoiceChat, VideoChat) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
                               g.CompanyID, g.GroupName, g.FilterType, g.BlockFile, g.RemoteDesktop, g.VoiceChat, g.VideoChat)
            SaveRestrictions(g)
            Return CInt(g.GroupID)
        End Function

        Public Sub UpdateGroup(ByVal g As Group)
            Exec("UPDATE UserGroups SET GroupName = @p1, FilterType = @p2, BlockFile = @p3, RemoteDesktop = @p4, VoiceChat = @p5, VideoChat = @p6 WHERE GroupID = @p0",
                 g.GroupID, g.GroupName, g.FilterType, g.BlockFile, g.RemoteDesktop, g.VoiceChat, g.VideoChat)
            SaveRestrictions(g)
        End Sub

        Private Sub SaveRestrictions(ByVal g As Group)
            Exec("DELETE FROM GroupRestrictions WHERE GroupID = @p0", g.GroupID)
            Dim rows As IEnumerable(Of GroupRestriction) = If(g.RestrictionGroups, New List(Of GroupRestriction)).Concat(If(g.HiddenGroups, New List(Of GroupRestriction)))
            ExecBatch("INSERT INTO GroupRestrictions (GroupID, RestrictionGroupID, Type) VALUES (@p0, @p1, @p2)",
                      rows.Select(Function(r) New Object() {g.GroupID, r.RestrictionGroupID, If(r.Type, "")}))
        End Sub

        ''' <summary>Deletes the department and every restriction naming it; its users are left without a department.</summary>
        Public Function DeleteGroup(ByVal companyID As Integer, ByVal groupID As Object) As Boolean
            Dim id As Long = CLng(Val(groupID))
            If Exec("DELETE FROM UserGroups WHERE CompanyID = @p0 AND GroupID = @p1", companyID, id) = 0 Then Return False
            Exec("DELETE FROM GroupRestrictions WHERE GroupID = @p0 OR RestrictionGroupID = @p0", id)
            Exec("UPDATE Users SET GroupID = NULL WHERE GroupID = @p0", id)
            Return True
        End Function

        ''' <summary>The company's client switches; all on when none are stored.</summary>
        Public Function GetClientSettings(ByVal companyID As Integer) As ClientSettings
            Return If(Query(Of ClientSettings)("SELECT * FROM ClientSettings WHERE CompanyID = @p0", companyID).FirstOrDefault(),
                      New ClientSettings With {.RemoteDesktop = True, .VoiceChat = True, .VideoChat = True})
        End Function

        Public Sub SaveClientSettings(ByVal companyID As Integer, ByVal cs As ClientSettings)
            Exec("DELETE FROM ClientSettings WHERE CompanyID = @p0", companyID)
            Exec("INSERT INTO ClientSettings (CompanyID, RemoteDesktop, VoiceChat, VideoChat) VALUES (@p0, @p1, @p2, @p3)", companyID, cs.RemoteDesktop, cs.VoiceChat, cs.VideoChat)
        End Sub

#End Region

#Region "Networks"

        ''' <summary>
        ''' Adds the network when r.IPRangeID is 0, otherwise updates it; returns its ID.
        ''' </summary>
        Public Function AddIPRange(ByVal r As IPRange) As Long
            Dim args As Object() = {r.CompanyID, r.Name, r.Value, r.UserType, r.NetworkID, r.UpdatedDate, r.Type, r.IPRangeID}
            If r.IPRangeID > 0 Then
                Exec("UPDATE IPRanges SET CompanyID = @p0, Name = @p1, Value = @p2, UserType = @p3, NetworkID = @p4, UpdatedDate = @p5, Type = @p6 WHERE IPRangeID = @p7", args)
                Return r.IPRangeID
            End If
            Return Insert("INSERT INTO IPRanges (CompanyID, Name, Value, UserType, NetworkID, UpdatedDate, Type) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", args.Take(7).ToArray())
        End Function

        ''' <summary>Replaces the network's users with userIDs (a Long array; Nothing for none).</summary>
        Public Sub AddIPRangeUser(ByVal ipRangeID As Long, ByVal userIDs As Object)
            Exec("DELETE FROM IPRangeUsers WHERE IPRangeID = @p0", ipRangeID)
            If userIDs Is Nothing Then Return
            ExecBatch("INSERT INTO IPRangeUsers (IPRangeID, UserID) VALUES (@p0, @p1)", CType(userIDs, IEnumerable).Cast(Of Object).Select(Function(u) New Object() {ipRangeID, CLng(u)}))
        End Sub

        Public Function DeleteIPRange(ByVal ipRangeID As Long) As Boolean
            Exec("DELETE FROM IPRangeUsers WHERE IPRangeID = @p0", ipRangeID)
            Return Exec("DELETE FROM IPRanges WHERE IPRangeID = @p0", ipRangeID) > 0
        End Function

        Public Function GetIPRange(ByVal companyID As Integer, ByVal ipRangeID As Long) As IPRange
            Return WithUsers(Query(Of IPRange)("SELECT * FROM IPRanges WHERE CompanyID = @p0 AND IPRangeID = @p1", companyID, ipRangeID)).FirstOrDefault()
        End Function

        Public Function GetIPRangeList(ByVal companyID As Integer) As IPRange()
            Return Query(Of IPRange)("SELECT * FROM IPRanges WHERE CompanyID = @p0 ORDER BY IPRangeID", companyID).ToArray()
        End Function

        Public Function GetIPRangeListWithUsers(ByVal companyID As Integer) As IPRange()
            Return WithUsers(GetIPRangeList(companyID).ToList()).ToArray()
        End Function

        Private Function WithUsers(ByVal ranges As List(Of IPRange)) As List(Of IPRange)
            For Each r As IPRange In ranges
                r.IPRangeUserList = Query(Of IPRangeUser)("SELECT u.UserID, u.DisplayName FROM IPRangeUsers r JOIN Users u ON u.UserID = r.UserID WHERE r.IPRangeID = @p0 ORDER BY u.DisplayName", r.IPRangeID)
            Next
            Return ranges
        End Function

        ''' <summary>The network icons the company's other networks use (all but ipRangeID).</summary>
        Public Function GetIPRangeNetworkIDs(ByVal companyID As Integer, ByVal ipRangeID As Long) As Long()
            Return Query(Of IPRange)("SELECT NetworkID FROM IPRanges WHERE CompanyID = @p0 AND IPRangeID <> @p1", companyID, ipRangeID).Select(Function(r) r.NetworkID).ToArray()
        End Function

#End Region

    End Class

End Namespace
