Imports System.Text
Imports System.Text.RegularExpressions

Public Class StringHelper

    ''' <summary>
    ''' Convert Url
    ''' </summary>
    Public Shared Function ConvertUrl(msg As String) As String
        Dim pattern As String = "<a\b[^>]*href=['|""](?<href>(.*?))['|""]>(?<url>(.*?))</a>"
        Dim reg As New Regex(pattern, RegexOptions.IgnoreCase)
        Try
            msg = reg.Replace(msg, "<u><a onclick='openinnewtab(""$1"")' style='color:blue;cursor:hand;'>$2</a></u>")

        Catch ex As Exception
        End Try

        Return msg
    End Function

    Public Shared Function ReplaceNewlineToBR(content As String)
        content = content.Replace(vbCrLf, "<BR>").Replace(vbTab, "&emsp;")
        Return System.Text.RegularExpressions.Regex.Replace(content, "\s{2}", "&nbsp;&nbsp;")

    End Function

    Public Shared Function ReplaceNewlineToBROnly(content As String)
        Return content.Replace(vbCrLf, "<BR>")

    End Function

    Public Shared Function ReplaceBRToNewline(content As String)
        Return content.Replace("<br>", vbCrLf).Replace("<BR>", vbCrLf).Replace("&nbsp;", " ")
    End Function

    Public Shared Function FormatDate(dt As DateTime) As [String]
        Return dt.ToString("MM/dd/yyyy")
    End Function

    Public Shared Function FileName(content As String) As String
        Dim result As String = content
        Dim rgMatch As Match = Regex.Match(content, "\[File:(?<filename>.*)-\s*.*\]", RegexOptions.IgnoreCase)
        If rgMatch.Success Then
            result = rgMatch.Groups("filename").Value.Trim()

        End If

        Return result
    End Function

    Public Shared Function NotesReplaceData(msg As String) As String
        If msg Is Nothing Then
            Return ""

        End If

        Return msg.Replace(">C>", ",").Replace(">CRLF>", vbCrLf).Replace("""", "").Replace(">DOQS>", """")

    End Function

End Class
