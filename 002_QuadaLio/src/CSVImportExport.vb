' Turns an array of objects into CSV text by reflecting over the public properties of the first
' element, and reads a CSV file back into a DataTable of string columns. Export wraps every header
' and value in TextQualifiers, doubles any qualifier inside a value, joins fields with
' TextDelimiter, and raises ExportProgress once after all rows are built. Import splits each line
' on a literal comma and removes double quotes; it does not read TextDelimiter, TextQualifiers or
' HasColumnHeaders.
Imports System.IO
Public Class CSVImportExport

    Public Property TextDelimiter As Char = ","c
    Public Property TextQualifiers As Char = ControlChars.Quote
    Public Property HasColumnHeaders As Boolean = True

    Public Function CsvFromDatatable(ByVal users As Object()) As String
        Dim sb As New Text.StringBuilder
        CreateRows(users, sb)
        Return sb.ToString

    End Function

    Private Function ReplaceCSVFormat(ByVal value As String) As String
        If Not String.IsNullOrEmpty(value) Then
            ' Doubling escapes an embedded qualifier, so with the default quote a"b is written as
            ' a""b.
            value = value.Replace(TextQualifiers.ToString,
                                  TextQualifiers.ToString + TextQualifiers.ToString)
        End If
        Return value
    End Function

    Public Event ExportProgress()

    Private Sub CreateRows(ByVal users As Object(), ByVal tbl As Text.StringBuilder)
        ' Columns come from the runtime type of users(0), so the array must not be empty, and
        ' every element is read with that first element's PropertyInfo objects.
        Dim t As Type = users(0).GetType()
        For Each p As System.Reflection.PropertyInfo In t.GetProperties
            tbl.Append(Me.TextQualifiers & ReplaceCSVFormat(p.Name) & Me.TextQualifiers & Me.TextDelimiter)
        Next
        If tbl.Length > 0 Then
            ' Drops the delimiter left after the last field, so "A","B", becomes "A","B".
            tbl.Remove(tbl.Length - 1, 1)
        End If
        tbl.AppendLine()

        For Each u In users
            For Each p As System.Reflection.PropertyInfo In t.GetProperties
                ' A property that holds Nothing is written as an empty quoted field.
                tbl.Append(Me.TextQualifiers & ReplaceCSVFormat(CStr(p.GetValue(u, Nothing))) & Me.TextQualifiers & Me.TextDelimiter)
            Next
            If tbl.Length > 0 Then
                tbl.Remove(tbl.Length - 1, 1)
            End If
            tbl.AppendLine()
        Next
        RaiseEvent ExportProgress()
    End Sub

    Public Function CsvToDataTable(ByVal filename As String) As DataTable
        Dim dt As New DataTable

        ' A missing name or file shows a message box and returns Nothing, while an empty file
        ' returns a DataTable with no columns.
        If String.IsNullOrEmpty(filename) Then
            MsgBox("File is required!")
            Return Nothing
        End If


        If Not File.Exists(filename) Then
            MsgBox("File not exists!")
            Return Nothing
        End If

        Using reader As New StreamReader(filename, System.Text.Encoding.UTF8)
            Dim headerLine As String = reader.ReadLine()
            If headerLine Is Nothing Then
                Return dt
            End If
            Dim headers As String() = headerLine.Split(","c)

            For Each header In headers
                dt.Columns.Add(ReplaceCsvValue(header))
            Next

            Do While Not reader.EndOfStream
                Dim rows As String() = reader.ReadLine().Split(","c)
                Dim dr As DataRow = dt.NewRow()
                ' Cells are filled by header position, so fields beyond the header count are not
                ' read.
                For i As Integer = 0 To headers.Length - 1
                    dr(i) = ReplaceCsvValue(rows(i))
                Next
                dt.Rows.Add(dr)
            Loop
        End Using

        Return dt
    End Function
    Private Function ReplaceCsvValue(ByVal val As String) As String
        ' Removes every double quote in the value, so an exported a""b is read back as ab.
        Return val.Replace(ControlChars.Quote, "")
    End Function

End Class
