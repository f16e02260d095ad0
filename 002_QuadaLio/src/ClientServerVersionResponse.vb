''' <summary>
''' Answer of the update server to a version check (JSON, read by OnlineServerClientVersion.GetVersions).
''' </summary>
Public Class ClientServerVersionResponse
    Public Property ServerVersion As String
    Public Property ServerPath As String
    Public Property Server64BitPath As String
    Public Property Server_Notes_Path As String
    Public Property ServerReleaseDate As String
    Public Property ClientVersion As String
    Public Property ClientPath As String
    Public Property Client64BitPath As String
    Public Property Client_Notes_Path As String
    ''' <summary>
    ''' Set by the server when users beyond the licence are to be made inactive.
    ''' </summary>
    Public Property TN As Boolean
End Class
