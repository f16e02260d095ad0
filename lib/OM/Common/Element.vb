Imports System.Security
Imports System.Text

Namespace OM.Packet.protocol

    ''' <summary>
    ''' An XML element of the packet stream: tag name, attributes (in order), child elements and
    ''' text Value. ToString gives the element's XML.
    ''' </summary>
    Public Class Element
        Inherits Node

        Private ReadOnly _attributes As New List(Of KeyValuePair(Of String, String))
        Private ReadOnly _children As New List(Of Element)

        Public Sub New()
        End Sub

        Public Sub New(ByVal tagName As String)
            Me.TagName = tagName
        End Sub

        ''' <summary>
        ''' The element's qualified name as written in the XML, e.g. "message" or "vCard".
        ''' </summary>
        Public Property TagName As String

        Friend ReadOnly Property ChildNodes As List(Of Element)
            Get
                Return _children
            End Get
        End Property

        Friend Sub AddChild(ByVal child As Element)
            _children.Add(child)
        End Sub

        ''' <summary>
        ''' Takes over name, attributes, children and text of another element (used to re-type a
        ''' parsed element, e.g. an IQ as VcardIq).
        ''' </summary>
        Friend Sub CopyFrom(ByVal other As Element)
            TagName = other.TagName
            Value = other.Value
            _attributes.Clear()
            _attributes.AddRange(other._attributes)
            _children.Clear()
            _children.AddRange(other._children)
        End Sub

        ''' <summary>
        ''' The attribute's value, or Nothing when the element has no such attribute.
        ''' </summary>
        Public Function GetAttribute(ByVal name As String) As String
            For Each a In _attributes
                If a.Key = name Then Return a.Value
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' Sets (or replaces) an attribute; the value is stored as its text.
        ''' </summary>
        Public Sub SetAttribute(ByVal name As String, ByVal value As Object)
            Dim text As String = If(value Is Nothing, String.Empty, value.ToString())
            For i As Integer = 0 To _attributes.Count - 1
                If _attributes(i).Key = name Then
                    _attributes(i) = New KeyValuePair(Of String, String)(name, text)
                    Exit Sub
                End If
            Next
            _attributes.Add(New KeyValuePair(Of String, String)(name, text))
        End Sub

        ''' <summary>
        ''' The first direct child with this tag name, or Nothing.
        ''' </summary>
        Public Function SelectSingleElement(ByVal name As String) As Element
            For Each child In _children
                If child.TagName = name Then Return child
            Next
            Return Nothing
        End Function

        ''' <summary>
        ''' The first direct child of type T (e.g. the Vcard of an IQ), or Nothing.
        ''' </summary>
        Public Function SelectSingleElement(Of T As Element)() As T
            For Each child In _children
                If TypeOf child Is T Then Return DirectCast(child, T)
            Next
            Return Nothing
        End Function

        Public Overrides Function ToString() As String
            Dim sb As New StringBuilder()
            sb.Append("<").Append(TagName)
            For Each a In _attributes
                sb.Append(" ").Append(a.Key).Append("=""").Append(SecurityElement.Escape(a.Value)).Append("""")
            Next
            If String.IsNullOrEmpty(Value) AndAlso _children.Count = 0 Then
                Return sb.Append(" />").ToString()
            End If
            sb.Append(">")
            If Not String.IsNullOrEmpty(Value) Then sb.Append(SecurityElement.Escape(Value))
            For Each child In _children
                sb.Append(child.ToString())
            Next
            Return sb.Append("</").Append(TagName).Append(">").ToString()
        End Function

    End Class

End Namespace
