Imports System.Collections.Concurrent
Imports System.IO
Imports System.Text
Imports System.Threading
Imports System.Xml
Imports BELREDOR.OMSockets
Imports OM.OMCommon
Imports OM.Packet.protocol
Imports OM.Packet.util

Namespace OM.OMSockets

    ''' <summary>
    ''' A connection whose data, once StartPushStream is called, is an XML element stream
    ''' (UTF-8): top-level elements one after another, each handed to StreamElement as soon as its
    ''' end tag has arrived. A top-level &lt;stream:stream&gt; (any "stream" element that is not
    ''' empty) is taken as the stream's root: its start tag raises StreamStart, its children are
    ''' the elements, its end tag raises StreamEnd. Malformed XML raises StreamError and closes
    ''' the connection. Before StartPushStream the bytes are raised as plain received data.
    ''' </summary>
    Public Class XmppConnection
        Inherits OMConnection

        ' Received blocks for the parser thread; an empty block marks the end of the data.
        Private _pipe As BlockingCollection(Of Byte())

        Protected ReadOnly Property IsPushStream As Boolean
            Get
                Return _pipe IsNot Nothing
            End Get
        End Property

        ''' <summary>
        ''' From now on the received bytes are parsed as the element stream. Called on the receive
        ''' thread (from a received-data handler), so no byte after the call is missed.
        ''' </summary>
        Public Sub StartPushStream()
            If _pipe IsNot Nothing Then Exit Sub
            _pipe = New BlockingCollection(Of Byte())()
            Dim t As New Thread(AddressOf ParseStream)
            t.IsBackground = True
            t.Name = "XmppConnection stream"
            t.Start()
        End Sub

        Protected Overrides Sub OnDataReceived(ByVal b As Byte())
            If _pipe IsNot Nothing Then
                _pipe.Add(b)
            Else
                MyBase.OnDataReceived(b)
            End If
        End Sub

        Public Overrides Sub Close()
            MyBase.Close()
            If _pipe IsNot Nothing Then _pipe.Add(New Byte() {})
        End Sub

        Private Sub ParseStream()
            Dim settings As New XmlReaderSettings With {.ConformanceLevel = ConformanceLevel.Fragment, .DtdProcessing = DtdProcessing.Prohibit}
            Dim root As Element = Nothing
            Try
                Using reader As XmlReader = XmlReader.Create(New PipeReader(_pipe), settings)
                    While reader.Read()
                        Select Case reader.NodeType
                            Case XmlNodeType.Element
                                If root Is Nothing AndAlso reader.Depth = 0 AndAlso reader.LocalName = "stream" AndAlso Not reader.IsEmptyElement Then
                                    root = ElementSerializer.CreateElement(reader)
                                    RaiseStreamStart(root)
                                Else
                                    RaiseStreamElement(ElementSerializer.ReadElement(reader))
                                End If
                            Case XmlNodeType.EndElement
                                ' Only the root's end tag is left over at this level.
                                RaiseStreamEnd(root)
                                root = Nothing
                        End Select
                    End While
                End Using
            Catch ex As Exception
                If Not IsClosed Then
                    AppendFile("XmppConnection.ParseStream", ex)
                    RaiseStreamError(ex)
                    Close()
                End If
            End Try
        End Sub

        ''' <summary>
        ''' The received blocks as text for the XmlReader: blocks until data arrives, decodes
        ''' UTF-8 across block borders, ends at the empty block.
        ''' </summary>
        Private Class PipeReader
            Inherits TextReader

            Private ReadOnly _blocks As BlockingCollection(Of Byte())
            Private ReadOnly _decoder As Decoder = New UTF8Encoding(False).GetDecoder()
            Private _chars As Char() = New Char() {}
            Private _pos As Integer
            Private _ended As Boolean

            Public Sub New(ByVal blocks As BlockingCollection(Of Byte()))
                _blocks = blocks
            End Sub

            Public Overrides Function Read(ByVal buffer As Char(), ByVal index As Integer, ByVal count As Integer) As Integer
                While _pos >= _chars.Length
                    If _ended Then Return 0
                    Dim b As Byte() = _blocks.Take()
                    If b.Length = 0 Then
                        _ended = True
                        Return 0
                    End If
                    _chars = New Char(_decoder.GetCharCount(b, 0, b.Length) - 1) {}
                    _decoder.GetChars(b, 0, b.Length, _chars, 0)
                    _pos = 0
                End While
                Dim n As Integer = Math.Min(count, _chars.Length - _pos)
                Array.Copy(_chars, _pos, buffer, index, n)
                _pos += n
                Return n
            End Function

        End Class

    End Class

End Namespace
