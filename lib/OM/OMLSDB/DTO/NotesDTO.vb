Namespace OM.OMLSDB.DTO

    Public Class Notes
        Public Property NoteID As Long
        Public Property CompanyID As Long
        Public Property Title As String
        ''' <summary>The note as HTML.</summary>
        Public Property Description As String
        Public Property LastModifiedBy As Long
        Public Property MessageID As String
        Public Property NotesUserList As New List(Of NotesUser)
    End Class

    Public Class NotesUser
        Public Property NoteID As Long
        Public Property UserID As Long
        Public Property Role As String
        Public Property IsActive As Boolean
    End Class

End Namespace
