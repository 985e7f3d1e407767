Imports System.Security.Cryptography
Imports System.Text


''' <summary>
''' Encrypts strings with TripleDES into Base64 and back. psEncrypt and psDecrypt derive the key the
''' same way and share lbtVector, so psDecrypt can only recover text that psEncrypt produced with
''' the same key string and vector.
''' </summary>
Public Class clsCrypto
    ''' <summary>
    ''' Eight-byte initialization vector, the block size TripleDES requires, shared by both
    ''' directions. Changing it changes the ciphertext for the same input, and strings encrypted
    ''' earlier no longer decrypt to their original text.
    ''' </summary>
    Dim lbtVector() As Byte = New Byte() {240, 3, 45, 29, 0, 76, 173, 59}

    ''' <summary>
    ''' Base64-decodes the input, decrypts it, and reads the plaintext bytes as UTF-8. Invalid
    ''' Base64 raises FormatException, and a mismatched key or vector or damaged data typically
    ''' raises CryptographicException from TransformFinalBlock.
    ''' </summary>
    Public Function psDecrypt(ByVal sQueryString As String) As String
        Dim lbtDeCryp() As Byte = Nothing
        Dim loDESProv As New TripleDESCryptoServiceProvider
        Dim loHashMD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        Dim lsSecretKey As String = "YOUR_SECRET_KEY"

        Try
            ' Decode and covert in byte array 
            lbtDeCryp = Convert.FromBase64String(sQueryString)
            ' Generasi la key di ase a la sSecretKey 
            loDESProv.Key = loHashMD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(lsSecretKey))
            ' The key set above is the 16-byte MD5 hash of the ASCII secret string, which
            ' TripleDES accepts as a two-part key.
            loDESProv.IV = lbtVector

            Dim sOutput As String = System.Text.Encoding.UTF8.GetString(loDESProv.CreateDecryptor.TransformFinalBlock(lbtDeCryp, 0, lbtDeCryp.Length))
            Return sOutput
        Catch ex As Exception
            Throw ex
        Finally
            ' Runs on success and on every rethrown exception, so provider and hash state is
            ' cleared on every path.
            loDESProv.Clear()
            loHashMD5.Clear()
            loDESProv = Nothing
            loHashMD5 = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Encrypts at most the first four characters: "ABCDEF" encrypts "ABCD", while "AB" is
    ''' encrypted whole.
    ''' </summary>
    Public Function psEncryptValTut(ByVal sInputVal As String) As String
        If sInputVal.Length >= 4 Then
            Return psEncrypt(sInputVal.Substring(0, 4))
        Else
            Return psEncrypt(sInputVal)
        End If
    End Function

    ''' <summary>
    ''' UTF-8 bytes are padded to whole 8-byte blocks (PKCS7 by default), so four ASCII characters
    ''' give 8 ciphertext bytes and a 12-character Base64 result.
    ''' </summary>
    Public Function psEncrypt(ByVal sInputVal As String) As String
        Dim lbtByteInput() As Byte = Nothing

        Dim loDESProv As New TripleDESCryptoServiceProvider
        Dim loHashMD5 As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
        Dim lsSecretKey As String = "YOUR_SECRET_KEY"

        Try
            ' Convert in byte array 
            lbtByteInput = System.Text.Encoding.UTF8.GetBytes(sInputVal)
            ' Generasi la key di ase a la sSecretKey 
            loDESProv.Key = loHashMD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(lsSecretKey))
            loDESProv.IV = lbtVector


            ' Codifica el byte array y el vector de inicialización.
            sInputVal = Convert.ToBase64String(loDESProv.CreateEncryptor.TransformFinalBlock(lbtByteInput, 0, lbtByteInput.Length))

            Return sInputVal
        Catch ex1 As CryptographicException
            Throw ex1
        Catch ex2 As FormatException
            Throw ex2
        Catch ex As Exception
            Throw ex
        Finally
            loDESProv.Clear()
            loHashMD5.Clear()
            loDESProv = Nothing
            loHashMD5 = Nothing
        End Try
    End Function

End Class
