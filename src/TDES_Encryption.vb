Imports System.IO
Imports System.IO.Compression
Imports System.Security.Cryptography
Imports System.Text

Module TDES_Encryption
    ' The key comes from the program's EncryptKey and the password; "" leaves the program's own key.
    Private Function CreateTripleDES(password As String) As TripleDES
        ' TripleDES.Create makes a random key and IV; only the key is replaced below, so the IV
        ' stays random and each Encrypt call gives different output for the same text.
        Dim tdes As TripleDES = TripleDES.Create()
        Using sha As SHA256 = SHA256.Create()
            ' SHA-256 gives 32 bytes and the first 24 form a three-key TripleDES key, so the same
            ' EncryptKey and password always rebuild the same key, which Decrypt relies on.
            tdes.Key = sha.ComputeHash(Encoding.UTF8.GetBytes(EncryptKey & password)).Take(24).ToArray()
        End Using
        Return tdes
    End Function

    ' The result holds the fresh IV and then the cipher text, in Base64.
    Public Function Encrypt(text As String, password As String) As String
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        Using tdes As TripleDES = CreateTripleDES(password), encryptor As ICryptoTransform = tdes.CreateEncryptor()
            ' The TripleDES IV is 8 bytes and the cipher text is padded to a multiple of 8, so 10
            ' bytes of text give 8 + 16 = 24 bytes, or 32 Base64 characters.
            Return Convert.ToBase64String(tdes.IV.Concat(encryptor.TransformFinalBlock(data, 0, data.Length)).ToArray())
        End Using
    End Function

    Public Function Decrypt(text As String, password As String) As String
        Dim data As Byte() = Convert.FromBase64String(text)
        Using tdes As TripleDES = CreateTripleDES(password)
            ' The first 8 bytes are the IV that Encrypt wrote in front. A wrong password gives a
            ' wrong key, and the padding check then usually throws CryptographicException.
            tdes.IV = data.Take(8).ToArray()
            Using decryptor As ICryptoTransform = tdes.CreateDecryptor()
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(data, 8, data.Length - 8))
            End Using
        End Using
    End Function

    Public Function Zip(text As String) As String
        Dim data As Byte() = Encoding.UTF8.GetBytes(text)
        Using stream As New MemoryStream
            ' The GZipStream must be closed, at the end of this inner Using, before ToArray so
            ' that its final block and footer are written; MemoryStream.ToArray still works after
            ' the stream is closed.
            Using gzip As New GZipStream(stream, CompressionMode.Compress)
                gzip.Write(data, 0, data.Length)
            End Using
            Return Convert.ToBase64String(stream.ToArray())
        End Using
    End Function

    Public Function UnZip(text As String) As Byte()
        ' This returns raw bytes rather than a string, so the caller decodes them.
        Using gzip As New GZipStream(New MemoryStream(Convert.FromBase64String(text)), CompressionMode.Decompress), stream As New MemoryStream
            gzip.CopyTo(stream)
            Return stream.ToArray()
        End Using
    End Function
End Module
