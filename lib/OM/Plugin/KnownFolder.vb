Namespace OM.Plugin
    ''' <summary>Folders KnownFolders.GetPath names; each value is the matching Environment.SpecialFolder.</summary>
    Public Enum KnownFolder
        ProgramData = Environment.SpecialFolder.CommonApplicationData
    End Enum
End Namespace
