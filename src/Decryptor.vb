Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts (cr, Encrypt) and decrypts (cs, Decrypt, Decript_3DES_cu_parola_de_criptare) the
''' stored passwords and dates with TripleDES under one key, so that what one side encrypts the
''' other gives back. Empty text and Nothing stay empty.
''' </summary>
<Serializable()>
Public NotInheritable Class Decryptor
    Private Const parola_de_criptare As String = "WindowsApplication1.Decryptor"

    Private Shared Function creeaza_3DES() As TripleDESCryptoServiceProvider
        Dim des As New TripleDESCryptoServiceProvider
        Using md5 As New MD5CryptoServiceProvider
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(parola_de_criptare))
        End Using
        des.Mode = CipherMode.ECB
        des.Padding = PaddingMode.PKCS7
        Return des
    End Function

    Public Function cr(ByVal text As String) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty
        Using des As TripleDESCryptoServiceProvider = creeaza_3DES()
            Dim octeti As Byte() = Encoding.UTF8.GetBytes(text)
            Return Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(octeti, 0, octeti.Length))
        End Using
    End Function

    Public Function cs(ByVal text As String) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty
        Using des As TripleDESCryptoServiceProvider = creeaza_3DES()
            Dim octeti As Byte() = Convert.FromBase64String(text)
            Return Encoding.UTF8.GetString(des.CreateDecryptor().TransformFinalBlock(octeti, 0, octeti.Length))
        End Using
    End Function

    Public Function Encrypt(ByVal text As String) As String
        Return cr(text)
    End Function

    Public Function Decrypt(ByVal text As String) As String
        Return cs(text)
    End Function

    Public Function Decript_3DES_cu_parola_de_criptare(ByVal text As String) As String
        Return cs(text)
    End Function
End Class
