Namespace OM.OMCommon

    ''' <summary>
    ''' The registry table a RegistryHelper call works on (the same sections as RegistrySection).
    ''' </summary>
    Public Enum RegistryEnum
        Settings
        Screen
    End Enum

End Namespace
