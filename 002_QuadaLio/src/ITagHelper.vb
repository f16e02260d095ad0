''' <summary>
''' Declares a Boolean check on two strings, plus read-write date, two string and Boolean flag
''' properties.
''' </summary>
Public Interface ITagHelper
    Function Matched(ByVal arg1 As String, ByVal arg2 As String) As Boolean
    Property BDate() As Date
    Property EMsg() As String
    Property AMsg() As String
    Property IsEx() As Boolean
End Interface
