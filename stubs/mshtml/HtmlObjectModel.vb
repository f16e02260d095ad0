' Stand-in for the mshtml interop assembly (Microsoft.mshtml, not served here). It declares the
' interfaces of the Internet Explorer engine's HTML object model that the server manager uses
' (DeviceHistory.vb, NotesDetail.vb), with only the members those files use. There is no engine
' here: under Mono WebBrowser.Document stays Nothing, so no object ever implements them.

Namespace mshtml

    ''' <summary>The document of a page (WebBrowser.Document.DomDocument).</summary>
    Public Interface IHTMLDocument2
        ''' <summary>"On" while the document is editable, otherwise "Off" or "Inherit".</summary>
        Property designMode As String
        ''' <summary>Adds a style sheet to the document, loaded from href when it is not empty, at index in the sheet list.</summary>
        Function createStyleSheet(ByVal bstrHref As String, ByVal lIndex As Integer) As IHTMLStyleSheet
    End Interface

    ''' <summary>One style sheet of a document.</summary>
    Public Interface IHTMLStyleSheet
        ''' <summary>The whole text of the sheet (the manager sets it late-bound).</summary>
        Property cssText As String
    End Interface

    ''' <summary>Second interface of a style sheet object; the manager only casts to it.</summary>
    Public Interface IHTMLStyleSheet2
    End Interface

    ''' <summary>A script element; text is the script source.</summary>
    Public Interface IHTMLScriptElement
        Property text As String
    End Interface

    ''' <summary>One element of the page.</summary>
    Public Interface IHTMLElement
        Property className As String
        Property id As String
        ReadOnly Property tagName As String
        ReadOnly Property parentElement As IHTMLElement
    End Interface

    ''' <summary>The event object passed to a document event handler.</summary>
    Public Interface IHTMLEventObj
        ''' <summary>Mouse button pressed: 1 left, 2 right, 4 middle.</summary>
        ReadOnly Property button As Integer
        ReadOnly Property clientX As Integer
        ReadOnly Property clientY As Integer
        ReadOnly Property ctrlKey As Boolean
        Property keyCode As Integer
        ReadOnly Property srcElement As IHTMLElement
    End Interface

End Namespace
