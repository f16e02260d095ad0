Namespace OM.Plugin
    ''' <summary>What an IDisplayModule shows.</summary>
    Public Class DisplayDetails
        Public Property URL As String
    End Class
End Namespace
