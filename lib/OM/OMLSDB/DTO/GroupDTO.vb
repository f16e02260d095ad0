Namespace OM.OMLSDB.DTO

    ''' <summary>A department.</summary>
    Public Class Group
        Public Property GroupID As Long
        Public Property GroupName As String
        Public Property CompanyID As Long
        ''' <summary>"GG" grant, "DG" deny, empty for no restriction.</summary>
        Public Property FilterType As String
        Public Property BlockFile As Boolean
        Public Property RemoteDesktop As Boolean
        Public Property VoiceChat As Boolean
        Public Property VideoChat As Boolean
        ''' <summary>The departments granted or denied (restriction Type empty).</summary>
        Public Property RestrictionGroups As New List(Of GroupRestriction)
        ''' <summary>The departments hidden from this one (restriction Type "H").</summary>
        Public Property HiddenGroups As New List(Of GroupRestriction)
    End Class

    Public Class GroupRestriction
        Public Property GroupID As Long
        Public Property RestrictionGroupID As Long
        ''' <summary>Name of the restriction department.</summary>
        Public Property DisplayName As String
        Public Property Type As String
    End Class

    ''' <summary>Company-wide switches of the chat clients.</summary>
    Public Class ClientSettings
        Public Property RemoteDesktop As Boolean
        Public Property VoiceChat As Boolean
        Public Property VideoChat As Boolean
    End Class

End Namespace
