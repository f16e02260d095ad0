''' <summary>
''' String constants give the keys for a user's ID and role properties, and one-letter role codes; a
''' list item pairs a role name with a value.
''' </summary>
Public Class DBNotesUserProperty
    Public Const UserID As String = "UserID"
    Public Const Role As String = "Role"
End Class

Public Class UserListItem
    Public Property RoleName As String
    Public Property RoleValue As String
End Class

Public Class RoleType
    Public Const Read As String = "R"
    Public Const Write As String = "W"
    Public Const Owner As String = "O"
End Class
