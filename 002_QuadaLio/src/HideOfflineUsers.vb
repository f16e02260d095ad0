''' <summary>
''' Holds an ID, a name and three Boolean flags as public read-write properties; a new instance
''' starts with zero, empty and False values.
''' </summary>
Public Class HideOfflineUsers
    Public Property ID As Integer
    Public Property Name As String
    Public Property HideOffline As Boolean
    Public Property IsFemale As Boolean
    Public Property IsGroup As Boolean

    Public Sub New()
        ID = 0
        Name = String.Empty
        HideOffline = False
        IsFemale = False
        IsGroup = False
    End Sub
End Class
