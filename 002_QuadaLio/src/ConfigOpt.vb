Imports System.IO
Imports System.Reflection
Imports System.Xml.Linq

''' <summary>
''' Options kept in ConfigOpt.xml in the program's folder (the folder of the entry assembly). The
''' server manager and the link server service sit in one folder and share the file. Each option is
''' one element: &lt;Option Name="WebAPIPort" Value="14125" /&gt;. A missing file reads as no options;
''' Store creates it.
''' </summary>
Public Class ConfigOpt

    Public Const FILE_NAME As String = "ConfigOpt.xml"

    Private Shared ReadOnly _lock As New Object
    Private Shared _options As Dictionary(Of String, String)

    Public Shared ReadOnly Property FilePath As String
        Get
            Dim entry As Assembly = Assembly.GetEntryAssembly()
            Dim dir As String = If(entry IsNot Nothing, Path.GetDirectoryName(entry.Location), AppDomain.CurrentDomain.BaseDirectory)
            Return Path.Combine(dir, FILE_NAME)
        End Get
    End Property

    ''' <summary>
    ''' Returns the stored text, or the default as text when the option is not set.
    ''' </summary>
    Public Shared Function GetOption(ByVal name As String, ByVal defaultValue As Object) As String
        SyncLock _lock
            If _options Is Nothing Then Load()
            Dim value As String = Nothing
            If _options.TryGetValue(name, value) Then Return value
        End SyncLock
        If defaultValue Is Nothing Then Return Nothing
        Return CStr(defaultValue)
    End Function

    ''' <summary>
    ''' Changes the option in memory only; Store writes it to the file.
    ''' </summary>
    Public Shared Sub SetOption(ByVal name As String, ByVal value As Object)
        SyncLock _lock
            If _options Is Nothing Then Load()
            _options(name) = If(value Is Nothing, String.Empty, CStr(value))
        End SyncLock
    End Sub

    ''' <summary>
    ''' Reads the file again, dropping changes not stored yet.
    ''' </summary>
    Public Shared Sub Reload()
        SyncLock _lock
            Load()
        End SyncLock
    End Sub

    Public Shared Sub Store()
        SyncLock _lock
            Try
                If _options Is Nothing Then Load()
                Dim root As New XElement("ConfigOpt")
                For Each kv In _options
                    root.Add(New XElement("Option", New XAttribute("Name", kv.Key), New XAttribute("Value", kv.Value)))
                Next
                Dim doc As New XDocument(root)
                doc.Save(FilePath)
            Catch ex As Exception
                Func.AppendFile("ConfigOpt.Store", ex)
            End Try
        End SyncLock
    End Sub

    Private Shared Sub Load()
        Dim options As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        Dim err As Exception = Nothing
        Try
            Dim file As String = FilePath
            If IO.File.Exists(file) Then
                For Each el As XElement In XDocument.Load(file).Root.Elements("Option")
                    Dim name As String = CStr(el.Attribute("Name"))
                    If Not String.IsNullOrEmpty(name) Then options(name) = If(CStr(el.Attribute("Value")), String.Empty)
                Next
            End If
        Catch ex As Exception
            err = ex
        End Try
        ' Set before logging, so a logger that reads options finds them loaded.
        _options = options
        If err IsNot Nothing Then Func.AppendFile("ConfigOpt.Load", err)
    End Sub

End Class
