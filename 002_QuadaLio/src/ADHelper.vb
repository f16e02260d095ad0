Imports System.DirectoryServices
Imports Newtonsoft.Json

''' <summary>
''' "Sync with Active Directory": reads the people of the directory named by the option LDAPHOSTNAME
''' (under the ADOU container when set, with the ADUserName/ADPassword login when ADWithLogin is
''' set) and hands them to the link server, which adds or updates the users (command "updatead",
''' Arg2 = the users as JSON, Arg3 = "sync"). The group of a user is the attribute chosen in
''' ADDepartment (department, physicalDeliveryOfficeName, or the user's domain).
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

            Dim users As New List(Of ImportUser)
            Using root As New DirectoryEntry(String.Format("LDAP://{0}/{1}", host, baseDN), userName, password)
                Using searcher As New DirectorySearcher(root, "(objectClass=person)")
                    searcher.PageSize = 500
                    For Each name As String In {"sAMAccountName", "uid", "displayName", "cn", "mail", "mobile", "telephoneNumber", "title", "distinguishedName", groupAttribute}
                        searcher.PropertiesToLoad.Add(name)
                    Next
                    Using results As SearchResultCollection = searcher.FindAll()
                        For Each r As SearchResult In results
                            Dim login As String = FirstOf(r, "sAMAccountName", "uid")
                            ' Computer accounts (Active Directory) end with "$".
                            If String.IsNullOrEmpty(login) OrElse login.EndsWith("$") Then Continue For
                            Dim domain As String = GetDomain(FirstOf(r, "distinguishedName"), r.Path)
                            users.Add(New ImportUser With {
                                .LoginName = login,
                                .DisplayName = If(FirstOf(r, "displayName", "cn"), login),
                                .Email = FirstOf(r, "mail"),
                                .Phone = FirstOf(r, "mobile", "telephoneNumber"),
                                .Title = FirstOf(r, "title"),
                                .GroupName = If(groupAttribute.Equals("Domain", StringComparison.OrdinalIgnoreCase), domain, FirstOf(r, groupAttribute)),
                                .IsActiveDirectoryUser = True,
                                .ADDomainName = domain})
                        Next
                    End Using
                End Using
            End Using

            Dim reply As String = WebAPIClient.AccessApi(WebApiType.UpdateActiveDirectory, COMPANY_ID, JsonConvert.SerializeObject(users), "sync", threadCall:=False)
            If reply Is Nothing Then
                MsgBox(String.Format("{0} directory users were read, but the server could not be reached.", users.Count), MsgBoxStyle.Exclamation, "Server Manager")
            End If
        Catch ex As Exception
            Func.AppendFile("SyncWithAD", ex)
            MsgBox("Active Directory sync failed: " & ex.Message, MsgBoxStyle.Exclamation, "Server Manager")
        End Try
    End Sub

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
            Using searcher As New DirectorySearcher(root, "(objectClass=*)", {"defaultNamingContext", "namingContexts"}, SearchScope.Base)
                Dim r As SearchResult = searcher.FindOne()
                If r IsNot Nothing Then Return If(FirstOf(r, "defaultNamingContext", "namingContexts"), String.Empty)
            End Using
        End Using
        Return String.Empty
    End Function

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
