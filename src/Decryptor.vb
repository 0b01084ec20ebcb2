Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts (cr, Encrypt) and decrypts (cs, Decrypt, Decript_3DES_cu_parola_de_criptare) the
''' stored passwords and dates with CryptoHelper's TripleDES under one key, so that what one side
''' encrypts the other gives back. Empty text and Nothing stay empty.
''' </summary>
<Serializable()>
Public NotInheritable Class Decryptor
    Private Const parola_de_criptare As String = "WindowsApplication1.Decryptor"

    Public Function cr(ByVal text As String) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty
        Return New CryptoHelper().Encrypt(text, parola_de_criptare)
    End Function

    Public Function cs(ByVal text As String) As String
        If String.IsNullOrEmpty(text) Then Return String.Empty
        Using des As TripleDESCryptoServiceProvider = CryptoHelper.creeaza_3DES(parola_de_criptare)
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
