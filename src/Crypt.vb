Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Decrypts licence keys: Base64 text holding a 16-byte IV and then AES-256-CBC cipher text, keyed
''' by the SHA-256 hash of the passkey.
''' </summary>
Public Class Crypt

    Private m_Key As Byte()

    Public Sub New(ByVal Passkey As String)
        Using Hash As SHA256 = SHA256.Create()
            m_Key = Hash.ComputeHash(Encoding.UTF8.GetBytes(Passkey))
        End Using
    End Sub

    ''' <summary>
    ''' Throws on text that is not Base64 or does not decrypt with this passkey.
    ''' </summary>
    Public Function DecryptData(ByVal EncryptedData As String) As String
        Dim Data As Byte() = Convert.FromBase64String(EncryptedData)
        Using Cipher As Aes = Aes.Create()
            Cipher.Key = m_Key
            Cipher.IV = Data.Take(16).ToArray()
            Using Decryptor As ICryptoTransform = Cipher.CreateDecryptor()
                Return Encoding.UTF8.GetString(Decryptor.TransformFinalBlock(Data, 16, Data.Length - 16))
            End Using
        End Using
    End Function

End Class
