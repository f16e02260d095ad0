Namespace OM.Packet.protocol.client

    ''' <summary>
    ''' A &lt;message&gt; element: its "type" attribute and its &lt;body&gt; text.
    ''' </summary>
    Public Class Message
        Inherits Element

        Public Sub New()
            MyBase.New("message")
        End Sub

        ''' <summary>
        ''' The "type" attribute; a missing or unknown type reads as normal.
        ''' </summary>
        Public Property Type As MessageType
            Get
                Dim t As MessageType
                If [Enum].TryParse(GetAttribute("type"), True, t) Then Return t
                Return MessageType.normal
            End Get
            Set(value As MessageType)
                SetAttribute("type", value.ToString())
            End Set
        End Property

        ''' <summary>
        ''' The text of the &lt;body&gt; child, or Nothing when there is none.
        ''' </summary>
        Public Property Body As String
            Get
                Dim b As Element = SelectSingleElement("body")
                Return If(b Is Nothing, Nothing, b.Value)
            End Get
            Set(value As String)
                Dim b As Element = SelectSingleElement("body")
                If b Is Nothing Then
                    b = New Element("body")
                    AddChild(b)
                End If
                b.Value = value
            End Set
        End Property

    End Class

End Namespace
