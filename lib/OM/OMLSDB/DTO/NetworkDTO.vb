Namespace OM.OMLSDB.DTO

    ''' <summary>A network: Type "R" an authorized IP range, "O" the single entry for all other networks.</summary>
    Public Class IPRange
        Public Property IPRangeID As Long
        Public Property CompanyID As Long
        Public Property Name As String
        ''' <summary>The addresses and ranges, separated by "; ".</summary>
        Public Property Value As String
        Public Property Type As String
        ''' <summary>"A" all users, "U" only the users in IPRangeUserList.</summary>
        Public Property UserType As String
        ''' <summary>Icon number, 1 to 17.</summary>
        Public Property NetworkID As Long
        Public Property UpdatedDate As Date
        Public Property IPRangeUserList As New List(Of IPRangeUser)
    End Class

    Public Class IPRangeUser
        Public Property UserID As Long
        Public Property DisplayName As String
    End Class

End Namespace
