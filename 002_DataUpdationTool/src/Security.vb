Imports System.Text
Imports System.Security.Cryptography

Public Class Security

    ''' <summary>
    ''' Fixed 8-byte IV, matching the 64-bit Triple DES block size; psEncrypt and psDecrypt share it
    ''' and lscryptoKey, so changing either leaves earlier ciphertext unreadable.
    ''' </summary>
    Private Shared lbtVector() As Byte = {&HF0, &H3, &H2D, &H1D, _
     &H0, &H4C, &HAD, &H3B}
    Private Shared lscryptoKey As String = "YOUR_CRYPTO_KEY"

    Public Shared Function psDecrypt(ByVal sQueryString As String) As String


        Dim lbtDecrypt() As Byte
        Dim lobjProvider As New TripleDESCryptoServiceProvider
        Dim lobjHashMD5 As New MD5CryptoServiceProvider

        Try

            lbtDecrypt = Convert.FromBase64String(sQueryString)
            ' The 16-byte MD5 hash of the ASCII key string becomes the Triple DES key, so both
            ' methods derive the same key on every call.
            lobjProvider.Key = lobjHashMD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(lscryptoKey))
            lobjProvider.IV = lbtVector
            ' Input must be Base64 text from psEncrypt: other text raises FormatException, and a
            ' wrong key or damaged data fails padding with CryptographicException.
            Return ASCIIEncoding.ASCII.GetString(lobjProvider.CreateDecryptor().TransformFinalBlock(lbtDecrypt, 0, lbtDecrypt.Length))

        Catch ex As Exception
            Throw ex
        Finally

            ' Clear runs whether the transform succeeded or threw, releasing key material held by
            ' both providers.
            lobjProvider.Clear()
            lobjHashMD5.Clear()
            lobjProvider = Nothing
            lobjHashMD5 = Nothing

        End Try

    End Function

    Public Shared Function psEncrypt(ByVal sInputVal As String) As String


        Dim lbtEncrypt() As Byte

        Dim lobjProvider As New TripleDESCryptoServiceProvider
        Dim lobjHashMD5 As New MD5CryptoServiceProvider


        Try

            ' ASCII encoding turns characters above 127 into '?', so such text does not come back
            ' unchanged from psDecrypt.
            lbtEncrypt = ASCIIEncoding.ASCII.GetBytes(sInputVal)
            lobjProvider.Key = lobjHashMD5.ComputeHash(ASCIIEncoding.ASCII.GetBytes(lscryptoKey))
            lobjProvider.IV = lbtVector
            sInputVal = Convert.ToBase64String(lobjProvider.CreateEncryptor().TransformFinalBlock(lbtEncrypt, 0, lbtEncrypt.Length))
            Return sInputVal

        Catch exCrypto As CryptographicException
            Throw exCrypto
        Catch exFormatException As FormatException
            Throw exFormatException
        Catch ex As Exception
            Throw ex
        Finally

            lobjProvider.Clear()
            lobjHashMD5.Clear()
            lobjProvider = Nothing
            lobjHashMD5 = Nothing

        End Try

    End Function

End Class
