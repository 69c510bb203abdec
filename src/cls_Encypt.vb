Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Reversible encryption of the stored passwords: AES with the key below and a random IV put
''' before the cipher text, all as Base64, which sits safely in an XML attribute and an INI value.
''' </summary>
Public Class cls_Encypt
    Private Shared ReadOnly Key As Byte() = SHA256.Create().ComputeHash(Encoding.UTF8.GetBytes("velriLin.NetworkDrives"))

    Public Shared Function EncryptText(ByVal Text As String) As String
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = Key
            Dim plain As Byte() = Encoding.UTF8.GetBytes(Text)
            Dim cipher As Byte() = aesAlg.CreateEncryptor().TransformFinalBlock(plain, 0, plain.Length)
            Return Convert.ToBase64String(aesAlg.IV.Concat(cipher).ToArray())
        End Using
    End Function

    ''' <summary>
    ''' "" (or Nothing) gives "".
    ''' </summary>
    Public Shared Function DecryptText(ByVal Text As String) As String
        If String.IsNullOrEmpty(Text) Then Return ""
        Dim data As Byte() = Convert.FromBase64String(Text)
        Using aesAlg As Aes = Aes.Create()
            aesAlg.Key = Key
            aesAlg.IV = data.Take(16).ToArray()
            Return Encoding.UTF8.GetString(aesAlg.CreateDecryptor().TransformFinalBlock(data, 16, data.Length - 16))
        End Using
    End Function
End Class
