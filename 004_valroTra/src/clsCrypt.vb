Imports System
Imports System.Linq
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO


Friend Class clsCrypt
    Implements ICrypt

#Region " Declarations "

    'Constants
    Friend Const _passPhrase As String = "PASSPHRASE_PLACEHOLDER"      ' can be any string
    Friend Const _saltValue As String = "valroTra - Outlook AddIn Suite"           ' can be any string
    Friend Const _passwordIterations As Integer = 2                ' can be any number
    Friend Const _initVector As String = "IV_PLACEHOLDER16"       ' must be 16 bytes
    Friend Const _keySize As Integer = 256                         ' can be 192 or 128

#End Region

#Region " Methods "

    ' AES cryptography code based on articles at -> http://www.obviex.com/Samples/Encryption.aspx
    Private Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Try

            ' Convert strings into byte arrays
            ' Let us assume that strings only contain ASCII codes.
            ' If strings include Unicode characters, use Unicode, UTF7, or UTF8
            ' encoding
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)

            ' Convert the salt value into a byte array.
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

            ' Convert our plaintext into a byte array.
            ' Let us assume that plaintext contains UTF8-encoded characters.
            Dim plainTextBytes As Byte() = Encoding.UTF8.GetBytes(plainText)

            ' First, we must create a password, from which the key will be 
            ' derived. This password will be generated from the specified 
            ' passphrase and salt value. Password creation can be done in
            ' several iterations.
            Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate encryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim encryptor As ICryptoTransform = symmetricKey.CreateEncryptor(keyBytes, initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As New MemoryStream()

            ' Define cryptographic stream (always use Write mode for encryption).
            Dim cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)

            ' Start encrypting.
            cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)

            ' Finish encrypting.
            cryptoStream.FlushFinalBlock()

            ' Convert our encrypted data from a memory stream into a byte array.
            Dim cipherTextBytes As Byte() = memoryStream.ToArray()

            ' Close both streams.
            memoryStream.Close()
            cryptoStream.Close()

            ' Convert encrypted data into a base64-encoded string.
            Dim cipherText As String = Convert.ToBase64String(cipherTextBytes)

            ' Return encrypted string.
            Encrypt = cipherText

        Catch
            Encrypt = Nothing
        End Try

    End Function

    ' AES cryptography code based on articles at -> http://www.obviex.com/Samples/Encryption.aspx
    Friend Function Encrypt(ByVal plainText As String) As String Implements ICrypt.Encrypt
        Encrypt = Encrypt(plainText, _passPhrase, _saltValue, _passwordIterations, _initVector, _keySize)
    End Function

    ' AES cryptography code based on articles at -> http://www.obviex.com/Samples/Encryption.aspx
    Private Function Decrypt(ByVal cipherText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String

        Try

            ' Convert strings defining encryption key characteristics into byte
            ' arrays.
            Dim initVectorBytes As Byte() = Encoding.ASCII.GetBytes(initVector)
            Dim saltValueBytes As Byte() = Encoding.ASCII.GetBytes(saltValue)

            ' Convert our ciphertext into a byte array.
            Dim cipherTextBytes As Byte() = Convert.FromBase64String(cipherText)

            ' First, we must create a password, from which the key will be 
            ' derived. This password will be generated from the specified 
            ' passphrase and salt value. Password creation can be done in
            ' several iterations.
            Dim password As New Rfc2898DeriveBytes(passPhrase, saltValueBytes, passwordIterations)

            ' Use the password to generate pseudo-random bytes for the encryption
            ' key. Specify the size of the key in bytes (instead of bits).
            Dim keyBytes As Byte() = password.GetBytes(keySize / 8)

            ' Create uninitialized Rijndael encryption object.
            Dim symmetricKey As New RijndaelManaged()

            ' It is reasonable to set encryption mode to Cipher Block Chaining
            ' (CBC). Use default options for other symmetric key parameters.
            symmetricKey.Mode = CipherMode.CBC

            ' Generate decryptor from the existing key bytes and initialization 
            ' vector. Key size will be defined based on the number of the key 
            ' bytes.
            Dim decryptor As ICryptoTransform = symmetricKey.CreateDecryptor(keyBytes, initVectorBytes)

            ' Define memory stream which will be used to hold encrypted data.
            Dim memoryStream As New MemoryStream(cipherTextBytes)

            ' Define cryptographic stream (always use Read mode for decryption).
            Dim cryptoStream As New CryptoStream(memoryStream, decryptor, CryptoStreamMode.Read)

            ' Since at this point we don't know what the size of decrypted data
            ' will be, allocate the buffer long enough to hold ciphertext;
            ' plaintext is never longer than ciphertext.
            Dim plainTextBytes(cipherTextBytes.Length) As Byte

            ' Start decrypting.
            Dim decryptedByteCount As Integer = cryptoStream.Read(plainTextBytes, 0, plainTextBytes.Length)

            ' Close both streams.
            memoryStream.Close()
            cryptoStream.Close()

            ' Convert decrypted data into a string. 
            ' Let us assume that the original plaintext string was UTF8-encoded.
            Dim plainText As String = Encoding.UTF8.GetString(plainTextBytes, 0, decryptedByteCount)

            ' Return decrypted string.
            Decrypt = plainText

        Catch
            Decrypt = Nothing
        End Try

    End Function

    ' AES cryptography code based on articles at -> http://www.obviex.com/Samples/Encryption.aspx
    Friend Function Decrypt(ByVal cipherText As String) As String Implements ICrypt.Decrypt
        Decrypt = Decrypt(cipherText, _passPhrase, _saltValue, _passwordIterations, _initVector, _keySize)
    End Function

#End Region

End Class
