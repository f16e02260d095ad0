Public Class PluginXMLReader

#Region "XML Nodes"

    Public Name As String = String.Empty
    Public Description As String = String.Empty
    Public Author As String = String.Empty
    Public Version As String = String.Empty
    Public [Date] As String = String.Empty
    Public URL As String = String.Empty

#End Region

    ''' <summary>
    ''' 指定場所のXMLファイルの属性達を取得
    ''' </summary>
    Public Sub ReadXMLAttributesfromXMLFile(xmlFileLocation As String)

        Try

            Name = String.Empty
            Description = String.Empty
            Author = String.Empty
            Version = String.Empty
            [Date] = String.Empty
            URL = String.Empty

            Dim xmlRdr As New System.Xml.XmlTextReader(xmlFileLocation)
            xmlRdr.WhitespaceHandling = Xml.WhitespaceHandling.None
            xmlRdr.XmlResolver = Nothing

            Do While xmlRdr.Read()
                If xmlRdr.Name.ToString() = "name" Then
                    Name = Trim(xmlRdr.ReadElementString("name").ToString())
                End If

                If xmlRdr.Name.ToString() = "description" Then
                    Description = Trim(xmlRdr.ReadElementString("description").ToString())
                End If

                If xmlRdr.Name.ToString() = "author" Then
                    Author = Trim(xmlRdr.ReadElementString("author").ToString())
                End If

                If xmlRdr.Name.ToString() = "version" Then
                    Version = Trim(xmlRdr.ReadElementString("version").ToString())
                End If

                If xmlRdr.Name.ToString() = "date" Then
                    [Date] = Trim(xmlRdr.ReadElementString("date").ToString())
                End If

                If xmlRdr.Name.ToString() = "default-url" Then
                    URL = Trim(xmlRdr.ReadElementString("default-url").ToString())
                End If

            Loop

            xmlRdr.Close()
            xmlRdr = Nothing

        Catch ex As Exception

        End Try

    End Sub

End Class
