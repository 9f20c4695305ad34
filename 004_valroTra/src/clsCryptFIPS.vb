Imports System.Text
Imports System.Security.Cryptography

''' <summary>
''' The FIPS counterpart of clsCrypt, used while IsFipsEncoded is set: AES-256-CBC with the key that
''' Rfc2898DeriveBytes derives from clsCrypt's passphrase, salt and iterations, clsCrypt's
''' initialisation vector and Base64 text, run by the FIPS-validated AesCryptoServiceProvider
''' instead of RijndaelManaged. Like clsCrypt it returns Nothing for a text it cannot encrypt or
''' decrypt.
''' </summary>
Friend Class clsCryptFIPS
    Implements ICrypt

    Private Function CreateAes() As AesCryptoServiceProvider
        Dim password As New Rfc2898DeriveBytes(clsCrypt._passPhrase, Encoding.ASCII.GetBytes(clsCrypt._saltValue), clsCrypt._passwordIterations)
        Dim aes As New AesCryptoServiceProvider()

        aes.Mode = CipherMode.CBC
        aes.Padding = PaddingMode.PKCS7
        aes.KeySize = clsCrypt._keySize
        aes.Key = password.GetBytes(clsCrypt._keySize \ 8)
        aes.IV = Encoding.ASCII.GetBytes(clsCrypt._initVector)
        Return aes
    End Function

    Friend Function Encrypt(ByVal plainText As String) As String Implements ICrypt.Encrypt
        Try
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)
            Using aes As AesCryptoServiceProvider = CreateAes(), encryptor As ICryptoTransform = aes.CreateEncryptor()
                Return Convert.ToBase64String(encryptor.TransformFinalBlock(plainTextBytes, 0, plainTextBytes.Length))
            End Using
        Catch
            Return Nothing
        End Try
    End Function

    Friend Function Decrypt(ByVal cipherText As String) As String Implements ICrypt.Decrypt
        Try
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)
            Using aes As AesCryptoServiceProvider = CreateAes(), decryptor As ICryptoTransform = aes.CreateDecryptor()
                Return Encoding.UTF8.GetString(decryptor.TransformFinalBlock(cipherTextBytes, 0, cipherTextBytes.Length))
            End Using
        Catch
            Return Nothing
        End Try
    End Function

End Class
