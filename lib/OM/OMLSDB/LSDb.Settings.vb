Imports OM.OMLSDB.DTO

Namespace OM.OMLSDB

    ''' <summary>Settings, companies, plugins, API keys, user photos and drive files.</summary>
    Partial Public Class LSDb

#Region "Settings"

        Private Const SettingColumns As String = "SELECT CompanyID, Type, BigType, Value FROM Settings "

        Public Function GetSettings(ByVal companyID As Integer, ByVal type As String) As Settings
            Return Query(Of Settings)(SettingColumns & "WHERE CompanyID = @p0 AND Type = @p1 ORDER BY SettingID", companyID, type).FirstOrDefault()
        End Function

        Public Function GetSettings(ByVal companyID As Integer, ByVal types As String()) As List(Of Settings)
            Dim args As New List(Of Object) From {companyID}
            Return Query(Of Settings)(SettingColumns & "WHERE CompanyID = @p0 AND Type IN (" & InList(args, types) & ") ORDER BY SettingID", args.ToArray())
        End Function

        ''' <summary>The first setting of the type, whatever the company.</summary>
        Public Function GetSettings(ByVal type As String) As Settings
            Return Query(Of Settings)(SettingColumns & "WHERE Type = @p0 ORDER BY SettingID", type).FirstOrDefault()
        End Function

        Public Function GetSettingsByBigType(ByVal companyID As Integer, ByVal bigType As String) As Settings
            Return Query(Of Settings)(SettingColumns & "WHERE CompanyID = @p0 AND BigType = @p1 ORDER BY SettingID", companyID, bigType).FirstOrDefault()
        End Function

        Public Function GetSettingsByBigTypes(ByVal companyID As Integer, ByVal ParamArray bigTypes As String()) As List(Of Settings)
            Dim args As New List(Of Object) From {companyID}
            Return Query(Of Settings)(SettingColumns & "WHERE CompanyID = @p0 AND BigType IN (" & InList(args, bigTypes) & ") ORDER BY SettingID", args.ToArray())
        End Function

        Public Sub SaveSettings(ByVal settings As List(Of Settings))
            For Each s As Settings In settings
                SaveSettings(s)
            Next
        End Sub

        Public Sub SaveSettings(ByVal setting As Settings)
            SaveSettings(CInt(setting.CompanyID), setting.Type, setting.Value, setting.BigType, String.Empty)
        End Sub

        ''' <summary>Updates the row with the same company, type, big type and sub key, or adds it.</summary>
        Public Sub SaveSettings(ByVal companyID As Integer, ByVal type As String, ByVal value As String, ByVal bigType As String, ByVal subKey As String)
            Dim args As Object() = {companyID, If(type, ""), If(bigType, ""), If(subKey, ""), value}
            If Exec("UPDATE Settings SET Value = @p4 WHERE CompanyID = @p0 AND IFNULL(Type, '') = @p1 AND IFNULL(BigType, '') = @p2 AND IFNULL(SubKey, '') = @p3", args) = 0 Then
                Exec("INSERT INTO Settings (CompanyID, Type, BigType, SubKey, Value) VALUES (@p0, @p1, @p2, @p3, @p4)", args)
            End If
        End Sub

#End Region

#Region "Company"

        ''' <summary>Updates the company with c.CompanyID (the first company, created with the database, has ID 0, the manager's COMPANY_ID at start), or adds one when there is none; returns its ID.</summary>
        Public Function AddCompany(ByVal c As Company) As Integer
            If Exec("UPDATE Companies SET CompanyName = @p1, LinkserverRegistrationID = @p2 WHERE CompanyID = @p0", c.CompanyID, c.CompanyName, c.LinkserverRegistrationID) > 0 Then
                Return CInt(c.CompanyID)
            End If
            Return CInt(Insert("INSERT INTO Companies (CompanyName, LinkserverRegistrationID) VALUES (@p0, @p1)", c.CompanyName, c.LinkserverRegistrationID))
        End Function

        ''' <summary>The company with this ID, or the first company when there is none.</summary>
        Public Function GetDefaultCompany(ByVal companyID As Integer) As Company
            Return Query(Of Company)("SELECT * FROM Companies ORDER BY CASE WHEN CompanyID = @p0 THEN 0 ELSE 1 END, CompanyID", companyID).FirstOrDefault()
        End Function

        Public Function GetFirstCompanyID() As Integer
            Return CInt(If(Scalar("SELECT MIN(CompanyID) FROM Companies"), 0))
        End Function

#End Region

#Region "Plugins"

        ''' <summary>Adds the enabled plugin and sets p.PluginID to its new ID.</summary>
        Public Sub AddPlugin(ByVal p As Plugins)
            p.PluginID = Insert("INSERT INTO Plugins (Title, PhysicalPath) VALUES (@p0, @p1)", p.Title, p.PhysicalPath)
        End Sub

        Public Sub DeletePlugin(ByVal pluginID As Integer)
            Exec("DELETE FROM Plugins WHERE PluginID = @p0", pluginID)
        End Sub

        Public Function GetPlugins() As List(Of Plugins)
            Return Query(Of Plugins)("SELECT * FROM Plugins ORDER BY PluginID")
        End Function

#End Region

#Region "API keys"

        ''' <summary>Adds the key when a.ApikeyID is 0, otherwise updates it; returns a with its ID.</summary>
        Public Function AddAPI(ByVal a As API) As API
            Dim args As Object() = {a.CompanyID, a.Apikey, a.Name, a.Permissions, a.Comments, a.Template, a.IsDefault, a.ApikeyID}
            If a.ApikeyID > 0 Then
                Exec("UPDATE APIKeys SET CompanyID = @p0, Apikey = @p1, Name = @p2, Permissions = @p3, Comments = @p4, Template = @p5, IsDefault = @p6 WHERE ApikeyID = @p7", args)
            Else
                a.ApikeyID = Insert("INSERT INTO APIKeys (CompanyID, Apikey, Name, Permissions, Comments, Template, IsDefault) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)", args.Take(7).ToArray())
            End If
            Return a
        End Function

        Public Function GetAPIByID(ByVal id As Object) As API
            Return Query(Of API)("SELECT * FROM APIKeys WHERE ApikeyID = @p0", CLng(Val(id))).FirstOrDefault()
        End Function

        Public Function GetAPIList(ByVal companyID As Integer) As API()
            Return Query(Of API)("SELECT * FROM APIKeys WHERE CompanyID = @p0 ORDER BY Name", companyID).ToArray()
        End Function

        ''' <summary>True when another key (not apiID) already has this name.</summary>
        Public Function CheckAPIExists(ByVal apiID As Object, ByVal apiName As String) As Boolean
            Return CLng(Scalar("SELECT COUNT(*) FROM APIKeys WHERE Name = @p0 AND ApikeyID <> @p1", apiName, CLng(Val(apiID)))) > 0
        End Function

        Public Function DeleteAPI(ByVal id As Object) As Boolean
            Return Exec("DELETE FROM APIKeys WHERE ApikeyID = @p0", CLng(Val(id))) > 0
        End Function

        ''' <summary>Moves every API key to this company.</summary>
        Public Sub ChangeAPIToCompany(ByVal companyID As Integer)
            Exec("UPDATE APIKeys SET CompanyID = @p0 WHERE CompanyID IS NULL OR CompanyID <> @p0", companyID)
        End Sub

        ''' <summary>The ID of the company's default key; 0 when it has none yet.</summary>
        Public Function GetDefaultApiId(ByVal companyID As Integer) As Long
            Return CLng(If(Scalar("SELECT MIN(ApikeyID) FROM APIKeys WHERE CompanyID = @p0 AND IsDefault = 1", companyID), 0L))
        End Function

#End Region

#Region "Photos and drive files"

        ''' <summary>Stores the user's photo, replacing an earlier one.</summary>
        Public Sub AddPhoto(ByVal p As Photo)
            Exec("DELETE FROM Photos WHERE UserID = @p0", p.UserID)
            Exec("INSERT INTO Photos (UserID, PhotoKey, PhotoFormat) VALUES (@p0, @p1, @p2)", p.UserID, p.PhotoKey, p.PhotoFormat)
        End Sub

        ''' <summary>A new photo file name for the user, e.g. "12_20240131154502123".</summary>
        Public Function GeneratePhotoKey(ByVal userID As Integer) As String
            Return String.Format("{0}_{1:yyyyMMddHHmmssfff}", userID, Now)
        End Function

        Public Function GetPhotoKey(ByVal userID As Object) As String
            Return CStr(Scalar("SELECT PhotoKey FROM Photos WHERE UserID = @p0", CLng(Val(userID))))
        End Function

        Public Function GetDriveFileByFileKeyOnly(ByVal fileKey As String) As DriveFiles
            Return Query(Of DriveFiles)("SELECT FilePath FROM DriveFiles WHERE FileKey = @p0", fileKey).FirstOrDefault()
        End Function

#End Region

    End Class

End Namespace
