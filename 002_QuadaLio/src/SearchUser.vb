''' <summary>
''' Plain data holder of read-write auto-properties, with no behavior or validation of its own.
''' </summary>
Public Class SearchUser
    Public Property UserId As Long
    Public Property Name As String
    Public Property OriginalName As String
    Public Property UserKey As String
    Public Property IsGroup As Boolean = False
    Public Property IsCustomGroup As Boolean = False
    Public Property IsChatRoom As Boolean
    Public Property Role As String
    ''' <summary>
    ''' Starts True, unlike the Boolean flags above, which all start False, IsChatRoom through the
    ''' language default.
    ''' </summary>
    Public Property CanDelete As Boolean = True
    Public Property Rank As Long
End Class
