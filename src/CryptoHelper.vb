Imports System.Security.Cryptography
Imports System.Text

''' <summary>
''' Encrypts a text under a key given by the caller (SystemReports: the computer code and the key
''' for an owner's name). TripleDES in ECB mode under the MD5 of the key, with no random part, so
''' the same text and key always give the same Base64 text; the caller hashes that result.
''' </summary>
Public NotInheritable Class CryptoHelper

    Public Function Encrypt(ByVal plain As String, ByVal key As String) As String
        Using des As TripleDESCryptoServiceProvider = creeaza_3DES(key)
            Dim octeti As Byte() = Encoding.UTF8.GetBytes(plain)
            Return Convert.ToBase64String(des.CreateEncryptor().TransformFinalBlock(octeti, 0, octeti.Length))
        End Using
    End Function

    ''' <summary>The cipher both this class and Decryptor use: TripleDES, ECB, PKCS7, MD5 of the key.</summary>
    Friend Shared Function creeaza_3DES(ByVal key As String) As TripleDESCryptoServiceProvider
        Dim des As New TripleDESCryptoServiceProvider
        Using md5 As New MD5CryptoServiceProvider
            des.Key = md5.ComputeHash(Encoding.UTF8.GetBytes(key))
        End Using
        des.Mode = CipherMode.ECB
        des.Padding = PaddingMode.PKCS7
        Return des
    End Function

End Class
