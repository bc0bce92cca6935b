' Encrypts and decrypts strings with AES and exchanges the ciphertext as Base64 text. The key
' comes from the EncryptionKey app setting and the IV is fixed. Encrypt and Decrypt build the key
' and IV the same way, so Decrypt can only recover text that Encrypt produced under the same key
' setting.
Imports System.IO
Imports System.Security.Cryptography

Public Class EncryptionHelper
    ''' <summary>
    ''' The UTF-8 bytes of this setting become the AES key, so they must total 16, 24 or 32 bytes or
    ''' assigning Key throws. A missing setting makes GetBytes throw instead.
    ''' </summary>
    Private Shared ReadOnly Key As String = System.Configuration.ConfigurationManager.AppSettings("EncryptionKey")
    Private Shared ReadOnly IV As String = "VECTOR_IV_16BYTE" ' This MUST be 16 bytes

    Public Shared Function Encrypt(plainText As String) As String
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = System.Text.Encoding.UTF8.GetBytes(Key)
            aesAlg.IV = System.Text.Encoding.UTF8.GetBytes(IV)

            Using encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)

                Using msEncrypt As New MemoryStream()
                    Using csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
                        Using swEncrypt As New StreamWriter(csEncrypt)
                            swEncrypt.Write(plainText)
                        End Using
                    End Using
                    ' Disposing the writer and the crypto stream flushes the final padded block,
                    ' so the array is read only after both Using blocks close. With the default
                    ' PKCS7 padding, five ASCII characters become 16 bytes, which is 24 Base64
                    ' characters.
                    Return Convert.ToBase64String(msEncrypt.ToArray())
                End Using
            End Using
        End Using
    End Function

    Public Shared Function Decrypt(cipherText As String) As String
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = System.Text.Encoding.UTF8.GetBytes(Key)
            aesAlg.IV = System.Text.Encoding.UTF8.GetBytes(IV)

            Using decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)

                Using msDecrypt As New MemoryStream(Convert.FromBase64String(cipherText))
                    Using csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
                        Using srDecrypt As New StreamReader(csDecrypt)
                            Return srDecrypt.ReadToEnd()
                        End Using
                    End Using
                End Using
            End Using
        End Using
    End Function
End Class
