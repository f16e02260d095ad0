Imports System.DirectoryServices
Imports OM.OMLSDB.DTO

''' <summary>
''' "Sync with Active Directory": reads the people of the directory named by the option LDAPHOSTNAME
''' (under the ADOU container when set, with the ADUserName/ADPassword login when ADWithLogin is
''' set) and adds them to the database, or updates the user of the same login name. The department
''' of a user is the attribute chosen in ADDepartment (department, physicalDeliveryOfficeName, or
''' the user's domain); a department not there yet is added.
''' </summary>
Public Class ADHelper

    Public Shared Sub SyncWithAD()
        Try
            Dim host As String = ConfigOpt.GetOption("LDAPHOSTNAME", "")
            If String.IsNullOrEmpty(host) Then Exit Sub

            Dim options As List(Of OM.OMLSDB.DTO.Settings) = gLS.GetSettingsByBigTypes(COMPANY_ID, "ADWithLogin", "ADUserName", "ADPassword", "ADDepartment", "ADOU")
            Dim getValue = Function(type As String) As String
                               Dim s = If(options, New List(Of OM.OMLSDB.DTO.Settings)).FirstOrDefault(Function(o) o.BigType = type)
                               Return If(s Is Nothing OrElse s.Value Is Nothing, String.Empty, s.Value)
                           End Function
            Dim userName As String = Nothing, password As String = Nothing
            If OM.OMCommon.Func.CStrToBoolean(getValue("ADWithLogin")) Then
                userName = getValue("ADUserName")
                password = DecryptStr(getValue("ADPassword"), "OM")
            End If
            Dim groupAttribute As String = getValue("ADDepartment")
            If String.IsNullOrEmpty(groupAttribute) Then groupAttribute = "department"

            Dim baseDN As String = getValue("ADOU")
            If String.IsNullOrEmpty(baseDN) Then baseDN = GetNamingContext(host, userName, password)

            Dim groups As List(Of Group) = gLS.GetGroups(COMPANY_ID)
            Dim users As New List(Of User)(gLS.GetUserList(COMPANY_ID))
            Using root As New DirectoryEntry(String.Format("LDAP://{0}/{1}", host, baseDN), userName, password)
                Dim searcher As New DirectorySearcher(root, "(objectClass=person)")
                Try
                    searcher.PageSize = 500
                    For Each name As String In {"sAMAccountName", "uid", "displayName", "cn", "mobile", "telephoneNumber", "distinguishedName", groupAttribute}
                        searcher.PropertiesToLoad.Add(name)
                    Next
                    Using results As SearchResultCollection = searcher.FindAll()
                        For Each r As SearchResult In results
                            Dim login As String = FirstOf(r, "sAMAccountName", "uid")
                            ' Computer accounts (Active Directory) end with "$".
                            If String.IsNullOrEmpty(login) OrElse login.EndsWith("$") Then Continue For
                            Dim u As User = users.FirstOrDefault(Function(x) String.Equals(x.LoginName, login, StringComparison.OrdinalIgnoreCase))
                            If u Is Nothing Then
                                u = New User With {.LoginName = login, .Gender = "M", .Role = "U", .Active = True}
                                users.Add(u)
                            End If
                            u.DisplayName = If(FirstOf(r, "displayName", "cn"), login)
                            u.MobilePhone = If(FirstOf(r, "mobile", "telephoneNumber"), u.MobilePhone)
                            Dim groupName As String = If(groupAttribute.Equals("Domain", StringComparison.OrdinalIgnoreCase), GetDomain(FirstOf(r, "distinguishedName"), r.Path), FirstOf(r, groupAttribute))
                            If Not String.IsNullOrEmpty(groupName) Then u.GroupId = GetGroupID(groups, groupName)
                            If u.UserID = 0 Then
                                gLS.AddUser(COMPANY_ID, u)
                            Else
                                gLS.UpdateUser(u)
                            End If
                            WebAPIClient.UpdateUser(CStr(u.UserID))
                        Next
                    End Using
                Finally
                    Close(searcher)
                End Try
            End Using
        Catch ex As Exception
            Func.AppendFile("SyncWithAD", ex)
            MsgBox("Active Directory sync failed: " & ex.Message, MsgBoxStyle.Exclamation, "Server Manager")
        End Try
    End Sub

    ''' <summary>The department of this name (any case), added when there is none.</summary>
    Private Shared Function GetGroupID(ByVal groups As List(Of Group), ByVal name As String) As Long
        Dim g As Group = groups.FirstOrDefault(Function(x) String.Equals(x.GroupName, name, StringComparison.OrdinalIgnoreCase))
        If g Is Nothing Then
            g = New Group With {.CompanyID = COMPANY_ID, .GroupName = name, .RemoteDesktop = True, .VoiceChat = True, .VideoChat = True}
            gLS.AddGroup(g)
            groups.Add(g)
        End If
        Return g.GroupID
    End Function

    Private Shared Function FirstOf(ByVal r As SearchResult, ByVal ParamArray names As String()) As String
        For Each name As String In names
            If r.Properties.Contains(name) AndAlso r.Properties(name).Count > 0 Then
                Dim value As String = CStr(r.Properties(name)(0))
                If Not String.IsNullOrEmpty(value) Then Return value
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The directory's default naming context (Active Directory), or its first naming context.
    ''' </summary>
    Private Shared Function GetNamingContext(ByVal host As String, ByVal userName As String, ByVal password As String) As String
        Using root As New DirectoryEntry("LDAP://" & host, userName, password)
            Dim searcher As New DirectorySearcher(root, "(objectClass=*)", {"defaultNamingContext", "namingContexts"}, SearchScope.Base)
            Try
                Dim r As SearchResult = searcher.FindOne()
                If r IsNot Nothing Then Return If(FirstOf(r, "defaultNamingContext", "namingContexts"), String.Empty)
            Finally
                Close(searcher)
            End Try
        End Using
        Return String.Empty
    End Function

    ''' <summary>
    ''' Mono's LDAP client can throw while closing a connection that its reader thread has already
    ''' closed; the search is over by then.
    ''' </summary>
    Private Shared Sub Close(ByVal searcher As DirectorySearcher)
        Try
            searcher.Dispose()
        Catch ex As NullReferenceException
        End Try
    End Sub

    ''' <summary>
    ''' "DC=corp,DC=example,DC=com" parts of the entry's name as "corp.example.com".
    ''' </summary>
    Private Shared Function GetDomain(ByVal dn As String, ByVal path As String) As String
        If String.IsNullOrEmpty(dn) Then dn = If(path, String.Empty).Substring(If(path, String.Empty).LastIndexOf("/"c) + 1)
        Return String.Join(".", dn.Split(","c).Select(Function(p) p.Trim()).
                                 Where(Function(p) p.StartsWith("DC=", StringComparison.OrdinalIgnoreCase)).
                                 Select(Function(p) p.Substring(3)).ToArray())
    End Function

End Class
