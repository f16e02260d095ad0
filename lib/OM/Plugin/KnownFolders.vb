Namespace OM.Plugin
    Public Class KnownFolders
        ''' <summary>For example ProgramData gives C:\ProgramData on Windows and /usr/share under Mono.</summary>
        Public Shared Function GetPath(ByVal folder As KnownFolder) As String
            Return Environment.GetFolderPath(CType(folder, Environment.SpecialFolder))
        End Function
    End Class
End Namespace
