Namespace OM.OMLSDB.DTO

    Public Class Company
        Public Property CompanyID As Long
        Public Property CompanyName As String
        Public Property LinkserverRegistrationID As String
    End Class

    ''' <summary>A setting row: found by Type, or by BigType (plus a sub key) when Type is empty.</summary>
    Public Class Settings
        Public Property CompanyID As Long
        Public Property Type As String
        Public Property BigType As String
        Public Property Value As String
    End Class

    Public Class Plugins
        Public Property PluginID As Long
        Public Property Title As String
        Public Property PhysicalPath As String
    End Class

    Public Class DriveFiles
        ''' <summary>Path relative to the company's drive folder.</summary>
        Public Property FilePath As String
    End Class

End Namespace
