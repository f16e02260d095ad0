' Holds the fields of one imported user and saves a photo for a user ID. UpdateUserPhoto does
' nothing when no bytes are given or when the user's current photo key already has a file under
' PHOTO_PATH. Otherwise it makes a new key, writes the bytes to a temp file, has
' ImageHandler.Resize produce PHOTO_PATH/<key>.jpg from it with 200 and 200, and records the key
' through gLS.AddPhoto. Any exception goes to Func.AppendFile and is not raised again.
Imports OM.OMCommon
Public Class ImportUser
    Public Property LoginName As String = String.Empty
    Public Property DisplayName As String = String.Empty
    Public Property GroupName As String = String.Empty
    Public Property Email As String = String.Empty
    ''' <summary>
    ''' Unlike the other strings, Phone has no default and stays Nothing unless it is set.
    ''' </summary>
    Public Property Phone As String
    Public Property Gender As String = String.Empty
    Public Property Password As String = String.Empty
    Public Property Role As String = String.Empty
    Public Property Title As String = String.Empty
    Public Property IsSelect As Boolean = False
    Public Property Photo As Byte()
    Public Property IsActiveDirectoryUser As Boolean = False
    Public Property ADDomainName As String = String.Empty
    Public Shared Sub UpdateUserPhoto(ByVal userID As Long, ByVal photo As Byte())
        Try
            If photo Is Nothing Then
                Return
            End If
            Dim photoKey As String = gLS.GetPhotoKey(userID)
            Dim f As String
            Dim tmpF As String
            If Not String.IsNullOrEmpty(photoKey) Then
                f = IO.Path.Combine(PHOTO_PATH, String.Format("{0}.jpg", photoKey))
                If IO.File.Exists(f) Then 'already had photo
                    Return
                End If
                Func.DeleteFile(f)
            End If
            ' A user ID above Integer.MaxValue makes CInt throw, so the Catch logs it and no photo
            ' is saved.
            photoKey = gLS.GeneratePhotoKey(CInt(userID))
            tmpF = IO.Path.Combine(PHOTO_PATH, "temp", String.Format("{0}.jpg", photoKey))
            If IO.File.Exists(tmpF) Then
                IO.File.Delete(tmpF)
            End If

            f = IO.Path.Combine(PHOTO_PATH, String.Format("{0}.jpg", photoKey))

            ' The Using block closes the temp file before Resize reads it.
            Using fileStream As IO.FileStream = IO.File.Create(tmpF)
                fileStream.Write(photo, 0, photo.Length)
            End Using
            If IO.File.Exists(tmpF) Then
                If IO.File.Exists(f) Then
                    IO.File.Delete(f)
                End If
                ImageHandler.Resize(tmpF, 200, 200, f)
            End If

            Dim objPhoto As New OM.OMLSDB.DTO.Photo
            objPhoto.UserID = userID
            ' PhotoFormat comes from the target path, so it is always ".jpg" whatever format the
            ' bytes are in.
            objPhoto.PhotoFormat = IO.Path.GetExtension(f)
            objPhoto.PhotoKey = photoKey
            gLS.AddPhoto(objPhoto)
        Catch ex As Exception
            Func.AppendFile(ex)
        End Try
    End Sub
End Class
