Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.IO

Public Class ImageHandler

    Private Shared ReadOnly _imageExtensions As String() = {".jpg", ".jpeg", ".png", ".gif", ".bmp"}
    Private Shared ReadOnly _extensionImages As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>
    ''' Writes src scaled to fit width x height (aspect kept, never enlarged) to dest, as PNG when the
    ''' source is PNG or GIF and as JPEG otherwise. src is not kept open, so it may be deleted next.
    ''' </summary>
    Public Shared Sub Resize(ByVal src As String, ByVal width As Integer, ByVal height As Integer, ByVal dest As String)
        Using img As Image = ImageFromStream(src)
            Dim w As Short = CShort(Math.Min(width, Short.MaxValue))
            Dim h As Short = CShort(Math.Min(height, Short.MaxValue))
            FitSize(img.Width, img.Height, w, h)
            Using bmp As New Bitmap(w, h)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.InterpolationMode = InterpolationMode.HighQualityBicubic
                    g.DrawImage(img, 0, 0, w, h)
                End Using
                Dim format As ImageFormat = ImageFormat.Jpeg
                If img.RawFormat.Equals(ImageFormat.Png) OrElse img.RawFormat.Equals(ImageFormat.Gif) Then format = ImageFormat.Png
                bmp.Save(dest, format)
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Loads an image without keeping the file locked.
    ''' </summary>
    Public Shared Function ImageFromStream(ByVal path As String) As Image
        Dim ms As New MemoryStream(File.ReadAllBytes(path))
        ' The stream stays with the image: GDI+ reads from it as long as the image lives.
        Return Image.FromStream(ms)
    End Function

    ''' <summary>
    ''' The small copy of a user's photo, or the photo itself when there is no small copy.
    ''' </summary>
    Public Shared Function GetSmallImagePath(ByVal photoKey As String) As String
        Dim fileName As String = String.Format("{0}.jpg", photoKey)
        Dim small As String = Path.Combine(PHOTO_SMALL_PATH, fileName)
        If File.Exists(small) Then Return small
        Return Path.Combine(PHOTO_PATH, fileName)
    End Function

    ''' <summary>
    ''' On entry width and height are the box to show the image in; on return, the image's size
    ''' scaled to fit that box with its aspect kept (never enlarged).
    ''' </summary>
    Public Shared Sub GetAvgSize(ByVal path As String, ByRef width As Short, ByRef height As Short)
        Try
            Using img As Image = ImageFromStream(path)
                FitSize(img.Width, img.Height, width, height)
            End Using
        Catch ex As Exception
            Func.AppendFile("GetAvgSize", ex)
        End Try
    End Sub

    ''' <summary>
    ''' A data: URI of an icon for the file's type: a page with the extension written on it.
    ''' </summary>
    Public Shared Function GetExtensionImgString(ByVal fileName As String) As String
        Dim ext As String = Path.GetExtension(If(fileName, "")).TrimStart("."c).ToUpperInvariant()
        If ext.Length > 4 Then ext = ext.Substring(0, 4)
        SyncLock _extensionImages
            Dim uri As String = Nothing
            If _extensionImages.TryGetValue(ext, uri) Then Return uri
            Using bmp As New Bitmap(32, 32)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.SmoothingMode = SmoothingMode.AntiAlias
                    g.FillRectangle(Brushes.White, 5, 1, 22, 30)
                    g.DrawRectangle(Pens.Gray, 5, 1, 22, 30)
                    Using f As New Font(FontFamily.GenericSansSerif, 6.5F, FontStyle.Bold, GraphicsUnit.Point)
                        Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                        g.DrawString(ext, f, Brushes.SteelBlue, New RectangleF(0, 8, 32, 18), sf)
                    End Using
                End Using
                uri = HtmlHelper.EmbedImageToSourcePath(bmp, "file.png")
            End Using
            _extensionImages(ext) = uri
            Return uri
        End SyncLock
    End Function

    Public Shared Function IsValidImageExtension(ByVal fileName As String) As Boolean
        Return _imageExtensions.Contains(Path.GetExtension(If(fileName, "")).ToLowerInvariant())
    End Function

    Private Shared Sub FitSize(ByVal imgWidth As Integer, ByVal imgHeight As Integer, ByRef width As Short, ByRef height As Short)
        If imgWidth <= 0 OrElse imgHeight <= 0 Then Return
        Dim scale As Double = Math.Min(1.0, Math.Min(width / imgWidth, height / imgHeight))
        width = CShort(Math.Max(1, Math.Round(imgWidth * scale)))
        height = CShort(Math.Max(1, Math.Round(imgHeight * scale)))
    End Sub

End Class
