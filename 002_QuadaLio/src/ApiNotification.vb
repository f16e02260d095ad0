Imports System.Net

''' <summary>
''' HTML of a notification posted through the web API, as shown in the chat log.
''' </summary>
Public Class ApiNotification

    ''' <summary>
    ''' msg is HTML already (encoded, links made). The title defaults to the sender; color is the
    ''' API's colour, shown as the box's left border.
    ''' </summary>
    Public Shared Function GetNotificationMessage(ByVal fromName As String, ByVal chatTime As Date, ByVal msg As String, ByVal color As String,
                                                  ByVal title As String, ByVal showTime As Boolean) As String
        If String.IsNullOrEmpty(title) Then title = fromName
        If String.IsNullOrEmpty(color) Then color = "#1a73e8"
        Return String.Format("<div class='api_notify' style='border-left:4px solid {0};padding:4px 8px;margin:4px 0'>" &
                             "<div class='api_title'><b>{1}</b></div>{2}<div class='api_msg'>{3}</div></div>",
                             WebUtility.HtmlEncode(color), WebUtility.HtmlEncode(title),
                             If(showTime, "<div class='msg_time'>" & ToFullDateTimeFormat(chatTime) & "</div>", ""), msg)
    End Function

End Class
