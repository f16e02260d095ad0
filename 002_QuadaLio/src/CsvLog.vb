Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Text

''' <summary>
''' Reads the chat log and status files the link server writes. A line holds the fields in
''' CsvLogEnum order, separated by commas. The server writes the fields bare (the first one is
''' read as a date as it stands), with the characters that would break a line or a field escaped:
''' '&amp;' as "&amp;#38;", ',' as "&amp;#44;", CR as "&amp;#13;" and LF as "&amp;#10;".
''' ReadReplaceData undoes that (a field written in CSV quotes is read too).
''' Chat logs of one user or room are kept in one file per month: &lt;folder&gt;\yyyyMM.csv.
''' </summary>
Public Class CsvLog

    ''' <summary>
    ''' CsvLogDetails' property or field for each CsvLogEnum position.
    ''' </summary>
    Private Shared ReadOnly _members As MemberInfo() =
        [Enum].GetNames(GetType(CsvLogEnum)).Select(Function(n) GetType(CsvLogDetails).GetMember(n)(0)).ToArray()

    Public Shared Function ReadReplaceData(ByVal s As String) As String
        If String.IsNullOrEmpty(s) Then Return String.Empty
        If s.Length >= 2 AndAlso s.StartsWith("""") AndAlso s.EndsWith("""") Then
            s = s.Substring(1, s.Length - 2).Replace("""""", """")
        End If
        Return s.Replace("&#44;", ",").Replace("&#13;", vbCr).Replace("&#10;", vbLf).Replace("&#38;", "&")
    End Function

    ''' <summary>
    ''' Rows of the monthly files in the folder whose CreatedTime falls on a day from startDate to
    ''' endDate, in file order. SortMonth is the file's month; SortNumber counts the lines from the
    ''' file's end (the newest is 1), as ViewLog orders by it descending to go oldest first.
    ''' </summary>
    Public Shared Function ReadLog(ByVal path As String, ByVal startDate As Date, ByVal endDate As Date) As List(Of CsvLogDetails)
        Dim logs As New List(Of CsvLogDetails)
        Try
            Dim month As New Date(startDate.Year, startDate.Month, 1)
            While month <= endDate
                Dim sortMonth As String = month.ToString("yyyyMM", CultureInfo.InvariantCulture)
                Dim file As String = IO.Path.Combine(path, sortMonth & ".csv")
                If IO.File.Exists(file) Then ReadFile(file, sortMonth, startDate.Date, endDate.Date, logs)
                month = month.AddMonths(1)
            End While
        Catch ex As Exception
            Func.AppendFile("CsvLog.ReadLog", ex)
        End Try
        Return logs
    End Function

    Private Shared Sub ReadFile(ByVal file As String, ByVal sortMonth As String, ByVal startDate As Date, ByVal endDate As Date, ByVal logs As List(Of CsvLogDetails))
        Dim lines As New List(Of String)
        ' The server may be appending to the file while it is read.
        Using fs As New FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite Or FileShare.Delete)
            Using reader As New StreamReader(fs, Encoding.UTF8)
                Dim line As String = reader.ReadLine()
                While line IsNot Nothing
                    lines.Add(line)
                    line = reader.ReadLine()
                End While
            End Using
        End Using
        For i As Integer = 0 To lines.Count - 1
            If lines(i).Length = 0 Then Continue For
            Dim log As CsvLogDetails = ToLogDetails(lines(i).Split(","c))
            log.CreatedDateOnly = ConvertDateString(log.CreatedTime).Date
            log.SortMonth = sortMonth
            log.SortNumber = lines.Count - i
            If log.CreatedDateOnly >= startDate AndAlso log.CreatedDateOnly <= endDate Then logs.Add(log)
        Next
    End Sub

    Private Shared Function ToLogDetails(ByVal fields As String()) As CsvLogDetails
        Dim log As New CsvLogDetails
        For i As Integer = 0 To Math.Min(fields.Length, _members.Length) - 1
            Dim value As String = ReadReplaceData(fields(i))
            If TypeOf _members(i) Is PropertyInfo Then
                DirectCast(_members(i), PropertyInfo).SetValue(log, value, Nothing)
            Else
                DirectCast(_members(i), FieldInfo).SetValue(log, value)
            End If
        Next
        Return log
    End Function

End Class
