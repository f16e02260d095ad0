Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json

''' <summary>
''' HTML pieces, styles and scripts of the log, device history and notes views. Images are embedded
''' as data: URIs, so the pages need no files.
''' </summary>
Public Class HtmlHelper

    Private Shared ReadOnly _lock As New Object
    ''' <summary>
    ''' User image tags by photo key; cleared when a log page is finished.
    ''' </summary>
    Private Shared ReadOnly _userImages As New Dictionary(Of String, String)
    Private Shared _bulletImage As String
    Private Shared _normalCallImage As String
    Private Shared _missedCallImage As String

    Public Shared Sub ClearUsersAndRooms()
        SyncLock _lock
            _userImages.Clear()
        End SyncLock
    End Sub

#Region "Images"

    ''' <summary>
    ''' A data: URI of the image, PNG, JPEG or GIF after the file name's extension.
    ''' </summary>
    Public Shared Function EmbedImageToSourcePath(ByVal img As Image, ByVal fileName As String) As String
        Dim format As ImageFormat = ImageFormat.Png
        Dim mime As String = "image/png"
        Select Case Path.GetExtension(If(fileName, "")).ToLowerInvariant()
            Case ".gif"
                format = ImageFormat.Gif : mime = "image/gif"
            Case ".jpg", ".jpeg"
                format = ImageFormat.Jpeg : mime = "image/jpeg"
        End Select
        Using ms As New MemoryStream
            img.Save(ms, format)
            Return String.Format("data:{0};base64,{1}", mime, Convert.ToBase64String(ms.ToArray()))
        End Using
    End Function

    Public Shared Function EmbedImageToHtmlImage(ByVal img As Image, ByVal fileName As String, ByVal title As String, ByVal align As String) As String
        Return String.Format("<img src='{0}' title='{1}' align='{2}' />", EmbedImageToSourcePath(img, fileName), WebUtility.HtmlEncode(title), align)
    End Function

    ''' <summary>
    ''' An image file embedded at the given size.
    ''' </summary>
    Public Shared Function EmbedImageToHtmlImage(ByVal path As String, ByVal title As String, ByVal align As String, ByVal width As Short, ByVal height As Short) As String
        Dim mime As String = "image/" & IO.Path.GetExtension(path).TrimStart("."c).ToLowerInvariant().Replace("jpg", "jpeg")
        Dim src As String = String.Format("data:{0};base64,{1}", mime, Convert.ToBase64String(File.ReadAllBytes(path)))
        Return String.Format("<img src='{0}' title='{1}' align='{2}' width='{3}' height='{4}' />", src, WebUtility.HtmlEncode(title), align, width, height)
    End Function

    ''' <summary>
    ''' The user's photo (or the default figure) as a 24 x 24 image tag.
    ''' </summary>
    Public Shared Function GetUserImage(ByVal photoKey As String, ByVal align As String) As String
        Dim key As String = If(photoKey, String.Empty) & "|" & align
        SyncLock _lock
            Dim tag As String = Nothing
            If _userImages.TryGetValue(key, tag) Then Return tag
        End SyncLock
        Dim photo As Image = Nothing
        Try
            If Not String.IsNullOrEmpty(photoKey) Then
                Dim file As String = ImageHandler.GetSmallImagePath(photoKey)
                If IO.File.Exists(file) Then photo = ImageHandler.ImageFromStream(file)
            End If
        Catch ex As Exception
            Func.AppendFile("GetUserImage", ex)
        End Try
        Dim isOwnPhoto As Boolean = photo IsNot Nothing
        If Not isOwnPhoto Then photo = My.Resources.Male_online
        Dim html As String
        Using bmp As New Bitmap(24, 24)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.InterpolationMode = InterpolationMode.HighQualityBicubic
                g.DrawImage(photo, 0, 0, 24, 24)
            End Using
            html = String.Format("<img class='userimg' src='{0}' width='24' height='24' align='{1}' />", EmbedImageToSourcePath(bmp, "user.png"), align)
        End Using
        If isOwnPhoto Then photo.Dispose()
        SyncLock _lock
            _userImages(key) = html
        End SyncLock
        Return html
    End Function

    Public Shared Function GetBulletImage(ByVal title As String, ByVal cls As String) As String
        If _bulletImage Is Nothing Then _bulletImage = DrawDot(8, Color.FromArgb(160, 160, 160))
        Return String.Format("<img class='{0}' src='{1}' title='{2}' />", cls, _bulletImage, WebUtility.HtmlEncode(title))
    End Function

    ''' <summary>
    ''' Source of the icon of a call that took place (a data: URI).
    ''' </summary>
    Public Shared Function GetNormalCallImage() As String
        If _normalCallImage Is Nothing Then _normalCallImage = DrawDot(16, Color.FromArgb(67, 160, 71))
        Return _normalCallImage
    End Function

    ''' <summary>
    ''' Source of the icon of a missed call (a data: URI).
    ''' </summary>
    Public Shared Function GetMissedCallImage() As String
        If _missedCallImage Is Nothing Then _missedCallImage = DrawDot(16, Color.FromArgb(229, 57, 53))
        Return _missedCallImage
    End Function

    Private Shared Function DrawDot(ByVal size As Integer, ByVal clr As Color) As String
        Using bmp As New Bitmap(size, size)
            Using g As Graphics = Graphics.FromImage(bmp)
                g.SmoothingMode = SmoothingMode.AntiAlias
                Using b As New SolidBrush(clr)
                    g.FillEllipse(b, 0, 0, size - 1, size - 1)
                End Using
            End Using
            Return EmbedImageToSourcePath(bmp, "dot.png")
        End Using
    End Function

#End Region

#Region "Log pieces"

    ''' <summary>
    ''' A file sent through a plugin: its type icon and name.
    ''' </summary>
    Public Shared Function GetPluginFileHTML(ByVal msg As String) As String
        Return String.Format("<div class='plugin_file'><img src='{0}' align='middle' /> <span class='filename'>{1}</span></div>",
                             ImageHandler.GetExtensionImgString(msg), WebUtility.HtmlEncode(msg))
    End Function

    ''' <summary>
    ''' The reactions to a message: each emoji with the number of users who chose it. reactions is
    ''' the list of reaction rows (CsvLogDetails with IsReactedMessage "1", MessageID of the message,
    ''' Message the emoji); Nothing or no rows for the message give "".
    ''' </summary>
    Public Shared Function GetReactedEmojiHtml(ByVal log As CentralLog, ByVal messageID As String, ByVal reactions As Object, ByVal isGroup As Boolean) As String
        Dim rows As IEnumerable(Of CsvLogDetails) = TryCast(reactions, IEnumerable(Of CsvLogDetails))
        If rows Is Nothing OrElse String.IsNullOrEmpty(messageID) Then Return String.Empty
        Dim groups = (From r In rows Where r.IsReactedMessage = "1" AndAlso r.MessageID = messageID AndAlso Not String.IsNullOrEmpty(r.Message)
                      Group r By r.Message Into Count()).ToList()
        If groups.Count = 0 Then Return String.Empty
        Dim sb As New StringBuilder("<div class='reactions'>")
        For Each g In groups
            sb.AppendFormat("<span class='reaction'>{0} {1}</span>", log.ReplaceEmojiSymbolToImage(WebUtility.HtmlEncode(g.Message)), g.Count)
        Next
        Return sb.Append("</div>").ToString()
    End Function

    ''' <summary>
    ''' A reply row's Message is JSON (JsonMessage): the reply text and the quoted messages. On
    ''' success replyLog is the parsed message and the quote block is returned; otherwise replyLog
    ''' is Nothing and "" is returned. message may come HTML-encoded with BR tags.
    ''' </summary>
    Public Shared Function GetReplyMessage(ByVal messageID As String, ByRef replyLog As JsonMessage, ByVal message As String, ByVal userID As Long,
                                           ByVal s As String, ByVal replyMessageID As String, ByVal x As Object, ByVal color As String) As String
        replyLog = Nothing
        If String.IsNullOrEmpty(message) Then Return String.Empty
        Dim json As String = message.Trim()
        If Not json.StartsWith("{") Then Return String.Empty
        If json.StartsWith("{&quot;") Then
            json = WebUtility.HtmlDecode(json.Replace("<BR>", vbCrLf).Replace("&emsp;", vbTab).Replace("&nbsp;", " "))
        End If
        Try
            replyLog = JsonConvert.DeserializeObject(Of JsonMessage)(json)
        Catch ex As Exception
            replyLog = Nothing
        End Try
        If replyLog Is Nothing OrElse replyLog.UsersMessages Is Nothing OrElse replyLog.UsersMessages.Count = 0 Then
            replyLog = Nothing
            Return String.Empty
        End If
        Dim sb As New StringBuilder
        sb.AppendFormat("<div class='reply_box {0}' id='r_{1}'>", color, WebUtility.HtmlEncode(replyMessageID))
        For Each m As JsonMessageDetails In replyLog.UsersMessages
            Dim text As String = WebUtility.HtmlEncode(m.Message).Replace(vbCrLf, "<BR>").Replace(vbLf, "<BR>")
            If m.IsFile = "1" OrElse m.IsDriveFile = "1" Then text = "[File] " & text
            sb.AppendFormat("<div class='reply_name'>{0} <span class='reply_time'>{1}</span></div><div class='reply_text'>{2}</div>",
                            WebUtility.HtmlEncode(m.Displayname), WebUtility.HtmlEncode(m.Date), text)
        Next
        Return sb.Append("</div>").ToString()
    End Function

#End Region

#Region "Device history"

    Public Shared Function GetDeviceHistoryCSS() As String
        Return "body{font-family:'Segoe UI',Arial,sans-serif;font-size:13px;color:#333;margin:0;padding:0}" &
               ".loading{text-align:center;padding:20px}" &
               ".greybg{background-color:#f5f5f5}" &
               ".row-sep{height:1px;background-color:#e0e0e0}" &
               ".username{padding:8px 10px 4px 10px;font-weight:bold}" &
               ".username img{margin-right:6px;vertical-align:middle}" &
               ".ucount{font-weight:normal;color:#888}" &
               ".device-row{display:table;width:100%;padding:4px 10px 4px 40px;box-sizing:border-box}" &
               ".photo-container{display:table-cell;width:36px;vertical-align:top}" &
               ".device-img img{width:24px;height:24px}" &
               ".device-container{display:table-cell;padding-bottom:6px;border-bottom:1px dotted #ddd}" &
               ".device-container.last-row{border-bottom:none}" &
               ".title{display:block;font-weight:bold;text-transform:capitalize}" &
               ".line-display{color:#555}" &
               ".line-display.sep{display:inline-block;width:1px;height:10px;margin:0 6px;background-color:#bbb}" &
               ".login-active{display:block;color:#2e7d32}" &
               ".logged-time{display:block;color:#888}" &
               ".key-img{cursor:pointer;vertical-align:middle;margin-left:6px}" &
               ".alert-msg{text-align:center;color:#888;padding:30px}"
    End Function

    ''' <summary>
    ''' clearpassword: clears a device's saved password through the host (ChatScriptHelper) and
    ''' removes its key icon. clearimgkey: the same for a row's id (the context menu). Scrolling to
    ''' the end asks the host for the next page.
    ''' </summary>
    Public Shared Function GetDeviceHistoryJS() As String
        Return "function clearpassword(img, userid, deviceid){" &
               " window.external.ClearPassword(String(userid), String(deviceid));" &
               " if(img && img.parentNode){ img.parentNode.removeChild(img); } }" & vbLf &
               "function clearimgkey(deviceid){" &
               " var row = document.getElementById(deviceid); if(!row){ return; }" &
               " var imgs = row.getElementsByTagName('img');" &
               " for(var i = 0; i < imgs.length; i++){ if(imgs[i].className == 'key-img'){ imgs[i].click(); return; } }" &
               " window.external.ClearPassword('0', String(deviceid)); }" & vbLf &
               "window.onscroll = function(){" &
               " var d = document.documentElement, b = document.body;" &
               " var top = d.scrollTop || b.scrollTop, height = d.scrollHeight || b.scrollHeight, view = d.clientHeight || b.clientHeight;" &
               " if(top + view >= height - 5){ window.external.NextPage(); } };"
    End Function

#End Region

#Region "Notes"

    Public Shared Function GetStyles() As String
        Return "body{font-family:'Segoe UI',Arial,sans-serif;font-size:13px;margin:6px;word-wrap:break-word}" &
               "p{margin:0}a{color:#1a73e8}" &
               "img{max-width:100%}"
    End Function

    Public Shared Function GetNotesCSS() As String
        Return "body{color:#000;background-color:#fff;min-height:100px;outline:none}" &
               "ul,ol{margin-top:0;margin-bottom:0}" &
               "table{border-collapse:collapse}td{border:1px solid #ccc;padding:2px 4px}"
    End Function

    ''' <summary>
    ''' changebodycolor: shows the placeholder text ("details") in light grey.
    ''' </summary>
    Public Shared Function GetJavascript() As String
        Return "function changebodycolor(){ document.body.style.color = '#d3d3d3'; }"
    End Function

#End Region

End Class
