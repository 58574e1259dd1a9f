Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Decrypts the UID and PWD config values: AES-256 in CBC mode with PKCS7 padding, the key the
''' SHA-256 hash of the passphrase's UTF-8 bytes, the IV the init vector's 16 ASCII bytes. The
''' values are Base64 text, and the result is UTF-8 text.
''' </summary>
Public Class SecureLogin
    Private bytKey() As Byte
    Private bytInitVector() As Byte

    Public Sub New(ByVal strPassPhrase As String, ByVal strInitVector As String)
        Using objHash As SHA256 = SHA256.Create()
            bytKey = objHash.ComputeHash(Encoding.UTF8.GetBytes(strPassPhrase))
        End Using
        bytInitVector = Encoding.ASCII.GetBytes(strInitVector)
    End Sub

    Public Function Decrypt(ByVal strCipherText As String) As String
        Dim bytCipherText() As Byte = Convert.FromBase64String(strCipherText)

        Using objAes As Aes = Aes.Create()
            objAes.Mode = CipherMode.CBC
            objAes.Padding = PaddingMode.PKCS7
            Using objDecryptor As ICryptoTransform = objAes.CreateDecryptor(bytKey, bytInitVector)
                Return Encoding.UTF8.GetString(objDecryptor.TransformFinalBlock(bytCipherText, 0, bytCipherText.Length))
            End Using
        End Using
    End Function
End Class
