Imports Mono.Data.Sqlite

' modCommon.vb calls Global.modCommon.OpenCalendarDBConnection: a module of the global namespace,
' next to the project's own QuadaLio.modCommon.
Namespace Global

    Public Module modCommon

        ''' <summary>
        ''' The calendar's own database, when there is one; Nothing otherwise.
        ''' </summary>
        Public CalendarDBConnection As SqliteConnection

        ''' <summary>
        ''' Opens the calendar database at path. Nothing is created: when the file does not exist
        ''' the calendar has no database and nothing is opened.
        ''' </summary>
        Public Sub OpenCalendarDBConnection(ByVal path As String)
            Try
                If CalendarDBConnection IsNot Nothing Then
                    CalendarDBConnection.Dispose()
                    CalendarDBConnection = Nothing
                End If
                If String.IsNullOrEmpty(path) OrElse Not IO.File.Exists(path) Then Exit Sub
                Dim conn As New SqliteConnection(String.Format("Data Source={0};FailIfMissing=True", path))
                conn.Open()
                CalendarDBConnection = conn
            Catch ex As Exception
                OM.OMCommon.Func.AppendFile("OpenCalendarDBConnection", ex)
            End Try
        End Sub

    End Module

End Namespace
