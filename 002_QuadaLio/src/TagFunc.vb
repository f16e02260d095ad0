''' <summary>
''' First step of the paid licence check (Main.CheckVersionLicense), before the key's validator runs.
''' </summary>
Public Class TagFunc

    Private Shared ReadOnly _keyTags As String() = {"OUMS", "OUMP", "OMP", "OMS"}

    ''' <summary>
    ''' True when a company name is given and the key carries a known format tag; otherwise
    ''' errMessage says why. Passing this proves nothing about the key itself: its validator still
    ''' decides.
    ''' </summary>
    Public Shared Function ProcessTag2(ByVal companyName As String, ByVal lsKey As String, ByRef errMessage As String) As Boolean
        errMessage = String.Empty
        If String.IsNullOrEmpty(CTrim(companyName)) Then
            errMessage = "Company Name is required!"
            Return False
        End If
        Dim key As String = CTrim(lsKey).ToUpperInvariant()
        If Not _keyTags.Any(Function(t) key.StartsWith(t)) Then
            errMessage = "Invalid Server Registration Key!"
            Return False
        End If
        Return True
    End Function

End Class
