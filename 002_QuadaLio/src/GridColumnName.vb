''' <summary>
''' Constants name the columns of a grid of users; a second class holds header texts, and its ID and
''' role strings equal the matching column names.
''' </summary>
Friend Class GridColumnName
    Public Const USER_PHOTO As String = "UserPhoto"
    Public Const USER_ID As String = "UserID"
    Public Const USER_NAME As String = "UserName"
    Public Const Role As String = "Role"
    Public Const DELETE As String = "Delete"
End Class

Friend Class GridColumnHeaderText
    Public Const EMPTY As String = ""
    Public Const USERID As String = "UserID"
    Public Const Role As String = "Role"
End Class
