''' <summary>
''' First step of the paid licence check (Main.CheckVersionLicense), before the key's validator runs.
''' </summary>
Public Class TagFunc

    ''' <summary>
    ''' True when a company name is given; otherwise errMessage says why. Passing this proves
    ''' nothing about the key: the validator Main chose by the key's prefix decides.
    ''' </summary>
    Public Shared Function ProcessTag2(ByVal companyName As String, ByVal lsKey As String, ByRef errMessage As String) As Boolean
        errMessage = String.Empty
        If String.IsNullOrEmpty(CTrim(companyName)) Then
            errMessage = "Company Name is required!"
            Return False
        End If
        Return True
    End Function

End Class
