''' <summary>
''' Holds a poll's question, options and multi-answer setting; Options starts as Nothing.
''' </summary>
Public Class PollDetails
    Public Question As String
    Public Options As List(Of String)
    Public MultiAnswer As String
End Class
