''' <summary>
''' Contract for turning a plain string into cipher text and back.
''' </summary>
Public Interface ICrypt
    Function Encrypt(ByVal plainText As String) As String
    Function Decrypt(ByVal cipherText As String) As String
End Interface
