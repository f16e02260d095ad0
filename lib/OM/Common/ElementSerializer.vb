Imports System.IO
Imports System.Xml
Imports OM.OMCommon
Imports OM.Packet.protocol
Imports OM.Packet.protocol.client
Imports OM.Packet.protocol.iq

Namespace OM.Packet.util

    ''' <summary>
    ''' Turns XML into the packet model: "message" becomes Message, "iq" IQ (VcardIq when it holds
    ''' a vCard), "vCard" Vcard, anything else Element. Parsing is done by System.Xml.XmlReader.
    ''' </summary>
    Public Class ElementSerializer

        ''' <summary>
        ''' The first element of the XML text as T, or Nothing when it is no T or the text is not XML.
        ''' </summary>
        Public Shared Function DeSerializeElement(Of T As Element)(ByVal xml As String) As T
            Try
                Dim settings As New XmlReaderSettings With {.ConformanceLevel = ConformanceLevel.Fragment, .DtdProcessing = DtdProcessing.Prohibit}
                Using reader As XmlReader = XmlReader.Create(New StringReader(xml), settings)
                    If reader.MoveToContent() <> XmlNodeType.Element Then Return Nothing
                    Return TryCast(ReadElement(reader), T)
                End Using
            Catch ex As Exception
                AppendFile("DeSerializeElement", ex)
                Return Nothing
            End Try
        End Function

        ''' <summary>
        ''' Reads the element the reader stands on, up to and including its end tag, and no
        ''' further (the stream parser must not wait for data after the element).
        ''' </summary>
        Friend Shared Function ReadElement(ByVal reader As XmlReader) As Element
            Dim root As Element = Nothing
            Dim open As New Stack(Of Element)
            Do
                Select Case reader.NodeType
                    Case XmlNodeType.Element
                        Dim el As Element = CreateElement(reader)
                        If open.Count = 0 Then
                            root = el
                        Else
                            open.Peek().AddChild(el)
                        End If
                        If Not reader.IsEmptyElement Then
                            open.Push(el)
                        ElseIf open.Count = 0 Then
                            Exit Do
                        End If
                    Case XmlNodeType.Text, XmlNodeType.CDATA, XmlNodeType.SignificantWhitespace
                        If open.Count > 0 Then open.Peek().Value &= reader.Value
                    Case XmlNodeType.EndElement
                        open.Pop()
                        If open.Count = 0 Then Exit Do
                End Select
            Loop While reader.Read()

            Dim iqPacket As IQ = TryCast(root, IQ)
            If iqPacket IsNot Nothing AndAlso iqPacket.SelectSingleElement(Of Vcard)() IsNot Nothing Then
                Return New VcardIq(iqPacket)
            End If
            Return root
        End Function

        ''' <summary>
        ''' The typed element for the start tag the reader stands on, with its attributes.
        ''' </summary>
        Friend Shared Function CreateElement(ByVal reader As XmlReader) As Element
            Dim el As Element
            Select Case reader.LocalName
                Case "message"
                    el = New Message()
                Case "iq"
                    el = New IQ()
                Case "vCard"
                    el = New Vcard()
                Case Else
                    el = New Element()
            End Select
            el.TagName = reader.Name
            If reader.MoveToFirstAttribute() Then
                Do
                    el.SetAttribute(reader.Name, reader.Value)
                Loop While reader.MoveToNextAttribute()
                reader.MoveToElement()
            End If
            Return el
        End Function

    End Class

End Namespace
