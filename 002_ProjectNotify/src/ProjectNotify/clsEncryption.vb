Imports System.Security.Cryptography
Imports System.Text

Namespace ProjectNotify
''' <summary>
''' Encrypts text for the service with AES: the key is the UTF-8 bytes of the shared key text
''' (32 characters give AES-256). The result is Base64 of a fresh IV followed by the cipher text.
''' </summary>
Public Class clsEncryption
    Private ReadOnly key As Byte()

    Public Sub New(ByVal key As String)
        Me.key = Encoding.UTF8.GetBytes(key)
    End Sub

    Public Function EncryptData(ByVal plaintext As String) As String
        Using aes As Aes = Aes.Create()
            aes.Key = key
            aes.GenerateIV()
            Using ms As New IO.MemoryStream()
                ms.Write(aes.IV, 0, aes.IV.Length)
                Using cs As New CryptoStream(ms, aes.CreateEncryptor(), CryptoStreamMode.Write)
                    Dim data As Byte() = Encoding.UTF8.GetBytes(plaintext)
                    cs.Write(data, 0, data.Length)
                End Using
                Return Convert.ToBase64String(ms.ToArray())
            End Using
        End Using
    End Function
End Class
End Namespace
