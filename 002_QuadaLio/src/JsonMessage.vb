''' <summary>
''' Holds a message and a list of per-user entries; UsersMessages is a public field that starts as
''' an empty list, so entries can be added without creating it.
''' </summary>
Public Class JsonMessage
    Public Property Message As String
    Public UsersMessages As List(Of JsonMessageDetails) = New List(Of JsonMessageDetails)()
End Class
''' <summary>
''' Every property, including the flag-like ones, is a string that defaults to empty.
''' </summary>
Public Class JsonMessageDetails
    Public Property Displayname As String = String.Empty
    Public Property [Date] As String = String.Empty
    Public Property Message As String = String.Empty
    Public Property IsFile As String = String.Empty
    Public Property IsDriveFile As String = String.Empty
    Public Property IsQuoteSelect As String = String.Empty
End Class
