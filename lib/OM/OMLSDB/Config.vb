Imports System.IO

Namespace OM.OMLSDB

    ''' <summary>Where the database files live: the folder of OM.dll, which both programs share.</summary>
    Public Class Config

        Private Shared Function DataFolder() As String
            Return Path.GetDirectoryName(GetType(Config).Assembly.Location)
        End Function

        Public Shared Function GetSQLitePath() As String
            Return Path.Combine(DataFolder(), "OMLs.db3")
        End Function

        ''' <summary>The file of database type "C"; opened through SQLite as well.</summary>
        Public Shared Function GetSqlCePath() As String
            Return Path.Combine(DataFolder(), "OMLs.sdf")
        End Function

        Public Shared Function GetOutputCalendarPath() As String
            Return Path.Combine(DataFolder(), "OMCalendar.db3")
        End Function

    End Class

End Namespace
