''' <summary>
''' Answer of the update server to a licence details question (JSON).
''' </summary>
Public Class LicenseDetailsResponse
    ''' <summary>
    ''' Date the licence's update period was renewed to.
    ''' </summary>
    Public Property SRenewDate As String
End Class
