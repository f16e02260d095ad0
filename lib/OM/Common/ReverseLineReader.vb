Imports System.IO
Imports System.Text

Namespace OM.FileReader

    ''' <summary>
    ''' The lines of a UTF-8 text file from the last to the first. The file is read backwards in
    ''' blocks while enumerating, so the newest entries of a long log come first without reading
    ''' the whole file. Lines end with "\n" or "\r\n"; a final line break gives no empty last line.
    ''' </summary>
    Public Class ReverseLineReader
        Implements IEnumerable(Of String)

        Private Const BlockSize As Integer = 4096
        Private ReadOnly _path As String

        Public Sub New(ByVal path As String)
            _path = path
        End Sub

        Public Iterator Function GetEnumerator() As IEnumerator(Of String) Implements IEnumerable(Of String).GetEnumerator
            ' Shared read, so a log that the service is still writing can be read.
            Using fs As New FileStream(_path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
                Dim pos As Long = fs.Length
                If pos = 0 Then Return
                Dim block(BlockSize - 1) As Byte
                ' Bytes of the current line, collected from its end backwards.
                Dim lineBytes As New List(Of Byte)
                Dim seenBreak As Boolean = False

                While pos > 0
                    Dim count As Integer = CInt(Math.Min(BlockSize, pos))
                    pos -= count
                    fs.Position = pos
                    Dim read As Integer = 0
                    While read < count
                        Dim n As Integer = fs.Read(block, read, count - read)
                        If n <= 0 Then Throw New EndOfStreamException(_path)
                        read += n
                    End While

                    For i As Integer = count - 1 To 0 Step -1
                        ' Byte 10 never occurs inside a UTF-8 multi-byte character.
                        If block(i) = 10 Then
                            If seenBreak OrElse lineBytes.Count > 0 Then
                                Yield ToLine(lineBytes)
                            End If
                            seenBreak = True
                            lineBytes.Clear()
                        Else
                            lineBytes.Add(block(i))
                        End If
                    Next
                End While

                Dim first As String = ToLine(lineBytes)
                If first.Length > 0 AndAlso first(0) = ChrW(&HFEFF) Then first = first.Substring(1)
                Yield first
            End Using
        End Function

        Private Shared Function ToLine(ByVal reversed As List(Of Byte)) As String
            Dim bytes As Byte() = reversed.ToArray()
            Array.Reverse(bytes)
            Dim length As Integer = bytes.Length
            If length > 0 AndAlso bytes(length - 1) = 13 Then length -= 1
            Return Encoding.UTF8.GetString(bytes, 0, length)
        End Function

        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function

    End Class

End Namespace
