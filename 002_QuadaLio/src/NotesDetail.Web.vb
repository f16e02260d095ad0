Imports mshtml

''' <summary>
''' Prepares the note editor: writes the empty page, switches it to edit mode (designMode), adds
''' the note styles and script, and hooks the page events to the handlers in NotesDetail.vb. The
''' focus and key handlers are given the page's own event object (window.event).
''' </summary>
Partial Class NotesDetail

    Private _noteHtml As String = "details"

    ''' <summary>
    ''' The note's HTML: the page body's, or without a browser engine (Mono: Document stays
    ''' Nothing) the text kept here, so a note is loaded and saved with its text unchanged.
    ''' </summary>
    Private Property NoteHtml As String
        Get
            If webNote.Document Is Nothing Then Return _noteHtml
            Return webNote.Document.Body.InnerHtml
        End Get
        Set(value As String)
            _noteHtml = value
            If webNote.Document IsNot Nothing Then webNote.Document.Body.InnerHtml = value
        End Set
    End Property

    Private Sub LoadWebbrowser()
        Try
            BrowserDocumentWrite()
            ' Without a browser engine there is no page to prepare.
            If webNote.Document Is Nothing Then Return

            _htmlDocument = TryCast(webNote.Document.DomDocument, IHTMLDocument2)
            If _htmlDocument IsNot Nothing Then _htmlDocument.designMode = "On"
            LoadStyleSheet(webNote)

            AddHandler webNote.Document.Focusing, AddressOf webNote_DocumentFocusing
            AddHandler webNote.Document.LosingFocus, AddressOf webNote_DocumentLosingFocus
            AddHandler webNote.Document.Click, AddressOf webNote_MouseClick
            AddHandler webNote.Document.MouseMove, AddressOf webNote_MouseMove
            If webNote.Document.Body IsNot Nothing Then
                AddHandler webNote.Document.Body.KeyDown, AddressOf webNote_BodyKeyDown
            End If
            ' Links already in the page can be opened before the first key press.
            RecordLinkPositions()
        Catch ex As Exception
            Func.AppendFile("LoadWebbrowser", ex)
        End Try
    End Sub

    Private Sub webNote_DocumentFocusing(sender As Object, e As HtmlElementEventArgs)
        WebNote_focusin(GetNoteEventObject())
    End Sub

    Private Sub webNote_DocumentLosingFocus(sender As Object, e As HtmlElementEventArgs)
        WebNote_focusout(GetNoteEventObject())
    End Sub

    Private Sub webNote_BodyKeyDown(sender As Object, e As HtmlElementEventArgs)
        Dim evt As IHTMLEventObj = GetNoteEventObject()
        If evt IsNot Nothing Then WebNote_keydown(evt)
    End Sub

    ''' <summary>
    ''' The event object of the event being handled (window.event), read late-bound from the
    ''' page's window. Nothing when there is no page.
    ''' </summary>
    Private Function GetNoteEventObject() As IHTMLEventObj
        Try
            If webNote.Document Is Nothing OrElse webNote.Document.Window Is Nothing Then Return Nothing
            Dim win As Object = webNote.Document.Window.DomWindow
            If win Is Nothing Then Return Nothing
            Return TryCast(win.[event], IHTMLEventObj)
        Catch ex As Exception
            Func.AppendFile("GetNoteEventObject", ex)
            Return Nothing
        End Try
    End Function
End Class
