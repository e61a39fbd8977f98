Imports System.Security.Cryptography
Imports System.Text

' 三次数据加密算法 (Triple DES): text and password in, Base64 cipher text out, and back.
' Key and IV come from the password alone, so the same text and password give the same cipher text.
Public Class Text3Des
    Public Shared Function EncodingText(text As String, passwd As String) As String
        Dim data() As Byte = Encoding.UTF8.GetBytes(text)
        Using des As TripleDES = CreateDes(passwd), enc As ICryptoTransform = des.CreateEncryptor()
            Return Convert.ToBase64String(enc.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    ' A wrong password throws CryptographicException; text that isn't Base64 throws FormatException.
    Public Shared Function DecodingText(text As String, passwd As String) As String
        Dim data() As Byte = Convert.FromBase64String(text)
        Using des As TripleDES = CreateDes(passwd), dec As ICryptoTransform = des.CreateDecryptor()
            Return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length))
        End Using
    End Function

    Private Shared Function CreateDes(passwd As String) As TripleDES
        Dim hash() As Byte
        Using sha As SHA256 = SHA256.Create()
            hash = sha.ComputeHash(Encoding.UTF8.GetBytes(passwd))
        End Using
        Dim des As TripleDES = TripleDES.Create()
        des.Key = hash.Take(24).ToArray()
        des.IV = hash.Skip(24).ToArray()
        des.Mode = CipherMode.CBC
        des.Padding = PaddingMode.PKCS7
        Return des
    End Function
End Class
