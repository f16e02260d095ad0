Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text
Imports System.Text.RegularExpressions

Namespace OM.OMCommon

    ''' <summary>
    ''' Shared helpers of both programs: the log file, conversions and small string functions.
    ''' </summary>
    Public Module Func

        Private ReadOnly _logLock As New Object()

        ''' <summary>
        ''' The log is "&lt;entry assembly name&gt;.log" in the program's folder, e.g. QuadaLio.log.
        ''' </summary>
        Private Function LogFilePath() As String
            Dim entry As Assembly = Assembly.GetEntryAssembly()
            Dim name As String = If(entry Is Nothing, "OM", entry.GetName().Name)
            Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, name & ".log")
        End Function

        Public Sub AppendFile(ByVal ex As Exception)
            AppendFile(String.Empty, ex)
        End Sub

        Public Sub AppendFile(ByVal s As String, ByVal ex As Exception)
            Dim text As String = s
            If ex IsNot Nothing Then
                ' ToString carries the type, the message, inner exceptions and the stack trace.
                text = If(String.IsNullOrEmpty(s), "", s & ": ") & ex.ToString()
            End If
            AppendFile(text)
        End Sub

        ''' <summary>
        ''' Appends one timestamped line. Logging never throws: a failed write is dropped.
        ''' </summary>
        Public Sub AppendFile(ByVal s As String)
            Try
                SyncLock _logLock
                    File.AppendAllText(LogFilePath(), Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & s & Environment.NewLine)
                End SyncLock
            Catch
            End Try
        End Sub

        Public Function BytesToString(ByVal b As Byte()) As String
            Return Encoding.UTF8.GetString(b)
        End Function

        Public Function StringToBytes(ByVal s As String) As Byte()
            Return Encoding.UTF8.GetBytes(s)
        End Function

        ''' <summary>
        ''' Boolean as a bit: 1 or 0.
        ''' </summary>
        Public Function CBit(ByVal b As Boolean) As Integer
            Return If(b, 1, 0)
        End Function

        ''' <summary>
        ''' A bit or boolean text ("1", "0", "True", "False") as Boolean; Nothing, DBNull and
        ''' anything else give False.
        ''' </summary>
        Public Function CBitToBoolean(ByVal s As Object) As Boolean
            If s Is Nothing OrElse IsDBNull(s) Then Return False
            Dim t As String = CStr(s).Trim()
            Dim n As Integer
            If Integer.TryParse(t, n) Then Return n <> 0
            Dim b As Boolean
            Return Boolean.TryParse(t, b) AndAlso b
        End Function

        ''' <summary>
        ''' A stored setting ("True"/"False", "1"/"0") as Boolean; empty gives False.
        ''' </summary>
        Public Function CStrToBoolean(ByVal s As String) As Boolean
            Return CBitToBoolean(s)
        End Function

        ''' <summary>
        ''' Deletes the file if it exists; a failure is only logged.
        ''' </summary>
        Public Sub DeleteFile(ByVal path As String)
            Try
                If File.Exists(path) Then
                    File.Delete(path)
                End If
            Catch ex As Exception
                AppendFile("DeleteFile " & path, ex)
            End Try
        End Sub

        Public Function HttpHtmlEncode(ByVal s As String) As String
            Return Net.WebUtility.HtmlEncode(s)
        End Function

        ''' <summary>
        ''' True when the text holds Hebrew or Arabic letters, so it is shown right to left.
        ''' </summary>
        Public Function IsRTL(ByVal s As String) As Boolean
            If String.IsNullOrEmpty(s) Then Return False
            Return Regex.IsMatch(s, "[\p{IsHebrew}\p{IsArabic}\p{IsArabicPresentationForms-A}\p{IsArabicPresentationForms-B}]")
        End Function

        ''' <summary>
        ''' Deterministic keyed digest of s: the hex of HMAC-SHA256(key, s). Equal inputs give equal
        ''' results, and the result is safe in file names and URLs.
        ''' </summary>
        Public Function Encrypt(ByVal s As String, ByVal key As String) As String
            Using hmac As New HMACSHA256(Encoding.UTF8.GetBytes(key))
                Dim hash As Byte() = hmac.ComputeHash(Encoding.UTF8.GetBytes(s))
                Return BitConverter.ToString(hash).Replace("-", "").ToLowerInvariant()
            End Using
        End Function

        ''' <summary>
        ''' The message of the exception followed by those of its inner exceptions, one per line.
        ''' </summary>
        Public Function GetErrorMessage(ByVal ex As Exception) As String
            If ex Is Nothing Then Return String.Empty
            Dim sb As New StringBuilder(ex.Message)
            Dim inner As Exception = ex.InnerException
            While inner IsNot Nothing
                sb.AppendLine().Append(inner.Message)
                inner = inner.InnerException
            End While
            Return sb.ToString()
        End Function

    End Module

End Namespace
