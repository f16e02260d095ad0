Imports System.Runtime.CompilerServices

Public Module CTrimExtension

    ''' <summary>
    ''' Trims a pasted value: Nothing gives "", and whitespace (including tabs, line breaks and
    ''' non-breaking spaces), control characters and zero-width characters are removed from both
    ''' ends. Characters inside the text are left as they are.
    ''' </summary>
    <Extension()>
    Public Function CTrim(ByVal s As String) As String
        If s Is Nothing Then Return String.Empty
        Dim first As Integer = 0
        Dim last As Integer = s.Length - 1
        While first <= last AndAlso IsTrimChar(s(first))
            first += 1
        End While
        While last >= first AndAlso IsTrimChar(s(last))
            last -= 1
        End While
        Return s.Substring(first, last - first + 1)
    End Function

    Private Function IsTrimChar(ByVal c As Char) As Boolean
        Return Char.IsWhiteSpace(c) OrElse Char.IsControl(c) OrElse c = ChrW(&H200B) OrElse c = ChrW(&H200C) OrElse c = ChrW(&H200D) OrElse c = ChrW(&HFEFF)
    End Function

End Module
