Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of setting values: AES-256 (CBC, PKCS7) with the SHA-256 of the key string
''' as key and a random IV written before the cipher text; the result is Base64 text.
''' </summary>
Public Module modSettingEnc

    ''' <summary>
    ''' An empty or missing value stays empty, so an unset option reads back as empty.
    ''' </summary>
    Public Function EncryptStr(ByVal s As String, ByVal key As String) As String
        If String.IsNullOrEmpty(s) Then Return String.Empty
        Using aes As Aes = CreateAes(key)
            aes.GenerateIV()
            Using ms As New MemoryStream
                ms.Write(aes.IV, 0, aes.IV.Length)
                Using cs As New CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim data As Byte() = Encoding.UTF8.GetBytes(s)
                    cs.Write(data, 0, data.Length)
                End Using
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Returns "" for empty text and for text that does not decrypt with this key.
    ''' </summary>
    Public Function DecryptStr(ByVal s As String, ByVal key As String) As String
        If String.IsNullOrEmpty(s) Then Return String.Empty
        Try
            Dim data As Byte() = Convert.FromBase64String(s)
            Using aes As Aes = CreateAes(key)
                Dim ivLength As Integer = aes.BlockSize \ 8
                If data.Length <= ivLength Then Return String.Empty
                Dim iv(ivLength - 1) As Byte
                Array.Copy(data, iv, ivLength)
                aes.IV = iv
                Using dec As ICryptoTransform = aes.CreateDecryptor()
                    Dim plain As Byte() = dec.TransformFinalBlock(data, ivLength, data.Length - ivLength)
                    Return New UTF8Encoding(False, True).GetString(plain)
                End Using
            End Using
        Catch ex As Exception
            Return String.Empty
        End Try
    End Function

    Private Function CreateAes(ByVal key As String) As Aes
        Dim aes As Aes = Aes.Create()
        Using sha As SHA256 = SHA256.Create()
            aes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(If(key, String.Empty)))
        End Using
        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        Return aes
    End Function

End Module
