Imports mshtml

''' <summary>
''' Hooks the device page's mouse-down to WebChat_mousedown, which opens the clear-token menu on a
''' right click over a device row. The browser's HtmlDocument event is used, and the handler is
''' given the page's own event object (window.event), which holds the button, the position and the
''' clicked element.
''' </summary>
Partial Class DeviceHistory

    ''' <summary>
    ''' The device list's HTML as written to the page body. Without a browser engine (Mono: Document
    ''' stays Nothing) it is kept only here.
    ''' </summary>
    Friend DevicesHtml As String = String.Empty

    ''' <summary>Replaces the page body with html (the first page), or appends html to it.</summary>
    Private Sub SetDevicesHtml(ByVal html As String, ByVal append As Boolean)
        DevicesHtml = If(append, DevicesHtml, String.Empty) & html
        If webDevices.Document Is Nothing Then Return
        With webDevices.Document.Body
            .InnerHtml = If(append, .InnerHtml, String.Empty) & html
        End With
    End Sub

    Private Sub AddDeviceHandlers()
        Try
            If webDevices.Document Is Nothing Then Return
            ' Load and the document write both call this, so any earlier hook is removed first
            ' and the handler is attached once.
            RemoveDeviceHandlers()
            AddHandler webDevices.Document.MouseDown, AddressOf webDevices_DocumentMouseDown
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub RemoveDeviceHandlers()
        Try
            If webDevices.Document Is Nothing Then Return
            RemoveHandler webDevices.Document.MouseDown, AddressOf webDevices_DocumentMouseDown
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    Private Sub webDevices_DocumentMouseDown(sender As Object, e As HtmlElementEventArgs)
        Try
            Dim evt As IHTMLEventObj = GetDeviceEventObject()
            If evt IsNot Nothing Then WebChat_mousedown(evt)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The event object of the event being handled (window.event), read late-bound from the
    ''' page's window. Nothing when there is no page.
    ''' </summary>
    Private Function GetDeviceEventObject() As IHTMLEventObj
        If webDevices.Document Is Nothing OrElse webDevices.Document.Window Is Nothing Then Return Nothing
        Dim win As Object = webDevices.Document.Window.DomWindow
        If win Is Nothing Then Return Nothing
        Return TryCast(win.[event], IHTMLEventObj)
    End Function
End Class
