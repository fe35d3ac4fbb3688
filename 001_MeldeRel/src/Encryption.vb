Imports System.IO
Imports System.Security.Cryptography

''' <summary>
''' Encrypted file format of the .cfg files: a 16-byte IV, then AES (CBC, PKCS7) of a marker and
''' the data, keyed by the SHA-256 of the caller's key string. The marker tells a wrong key, or a
''' file that is not encrypted, from a good one.
''' </summary>
Public Module Encryption

    Private ReadOnly Marker As Byte() = System.Text.Encoding.ASCII.GetBytes("MELDEREL-CFG")
    Private _aes As SymmetricAlgorithm

    ''' <summary>
    ''' Called once at startup, before the first SaveFile or LoadFile.
    ''' </summary>
    Public Sub Init()
        _aes = Aes.Create()
        _aes.Mode = CipherMode.CBC
        _aes.Padding = PaddingMode.PKCS7
    End Sub

    Private Function KeyBytes(ByVal key As String) As Byte()
        Using sha As SHA256 = SHA256.Create()
            Return sha.ComputeHash(System.Text.Encoding.UTF8.GetBytes(key))
        End Using
    End Function

    ''' <summary>
    ''' Encrypts the whole of data (whatever its position) into fileName. False on any failure.
    ''' </summary>
    Public Function SaveFile(ByVal fileName As String, ByVal key As String, ByVal data As MemoryStream) As Boolean
        Try
            _aes.GenerateIV()
            Dim iv As Byte() = _aes.IV
            Using fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
                fs.Write(iv, 0, iv.Length)
                Using cs As New CryptoStream(fs, _aes.CreateEncryptor(KeyBytes(key), iv), CryptoStreamMode.Write)
                    cs.Write(Marker, 0, Marker.Length)
                    Dim bytes As Byte() = data.ToArray()
                    cs.Write(bytes, 0, bytes.Length)
                End Using
            End Using
            Return True
        Catch ex As Exception
            Console.WriteLine("Encryption.SaveFile " & fileName & ": " & ex.Message)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the content of fileName into output and rewinds it: as stored when plain is True,
    ''' else decrypted with key. False, with output left unread, for a file that does not decrypt
    ''' with that key (another key, or a plain file).
    ''' </summary>
    Public Function LoadFile(ByVal fileName As String, ByVal key As String, ByVal output As MemoryStream, ByVal plain As Boolean) As Boolean
        Dim bytes As Byte() = File.ReadAllBytes(fileName)
        If plain Then
            output.Write(bytes, 0, bytes.Length)
            output.Position = 0
            Return True
        End If

        If bytes.Length < 32 Then Return False
        Dim iv(15) As Byte
        Array.Copy(bytes, iv, 16)
        Dim clear As Byte()
        Try
            Using decryptor As ICryptoTransform = _aes.CreateDecryptor(KeyBytes(key), iv)
                clear = decryptor.TransformFinalBlock(bytes, 16, bytes.Length - 16)
            End Using
        Catch ex As Exception
            Return False
        End Try
        If clear.Length < Marker.Length Then Return False
        For i As Integer = 0 To Marker.Length - 1
            If clear(i) <> Marker(i) Then Return False
        Next
        output.Write(clear, Marker.Length, clear.Length - Marker.Length)
        output.Position = 0
        Return True
    End Function

End Module
