Imports System.IO
Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Symmetric encryption with a key derived from a pass phrase: the key comes from the pass phrase,
''' salt, hash algorithm and iteration count; the text is encrypted with AES (Rijndael) in CBC mode
''' under the given initial vector and returned as Base64.
''' </summary>
Public Class encclass
    Public Shared Function Encrypt(ByVal plainText As String, ByVal passPhrase As String, ByVal saltValue As String, ByVal hashAlgorithm As String,
                                   ByVal passwordIterations As Integer, ByVal initVector As String, ByVal keySize As Integer) As String
        Dim password As New PasswordDeriveBytes(passPhrase, Encoding.ASCII.GetBytes(saltValue), hashAlgorithm, passwordIterations)
        Using symmetricKey As New RijndaelManaged With {.Mode = CipherMode.CBC}
            Using encryptor = symmetricKey.CreateEncryptor(password.GetBytes(keySize \ 8), Encoding.ASCII.GetBytes(initVector))
                Using memoryStream As New MemoryStream
                    Using cryptoStream As New CryptoStream(memoryStream, encryptor, CryptoStreamMode.Write)
                        Dim plainTextBytes = Encoding.UTF8.GetBytes(plainText)
                        cryptoStream.Write(plainTextBytes, 0, plainTextBytes.Length)
                        cryptoStream.FlushFinalBlock()
                        Return Convert.ToBase64String(memoryStream.ToArray())
                    End Using
                End Using
            End Using
        End Using
    End Function
End Class
