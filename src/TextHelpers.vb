''' <summary>
''' FormatMacAddress inserts a colon after every two characters, so "001A2B3C4D5E" becomes
''' "00:1A:2B:3C:4D:5E". ComputeMd5Hash hashes the ASCII bytes of its input with MD5 and returns 32
''' lowercase hex digits. ResourceBase gives subclasses one protected string from StringTable.
''' </summary>
Friend NotInheritable Class TextHelpers

    Public Shared Function FormatMacAddress(ByVal fizic As String) As String
        Dim pos As Integer = 2
        Dim length As Integer = fizic.Length
        While pos < length
            fizic = fizic.Insert(pos, ":")
            length += 1
            pos += 3
        End While
        Return fizic
    End Function

    Public Shared Function ComputeMd5Hash(ByVal lic As String) As String
        Dim value As String
        Dim cript As System.Security.Cryptography.MD5CryptoServiceProvider
        cript = New System.Security.Cryptography.MD5CryptoServiceProvider
        Dim Msg() As Byte
        Msg = System.Text.Encoding.ASCII.GetBytes(lic)
        Msg = cript.ComputeHash(Msg)
        value = String.Empty
        Dim byte2 As Byte
        For Each byte2 In Msg
            value = (value & byte2.ToString("x2"))
        Next
        Return value
    End Function

End Class

Friend NotInheritable Class ResourceBase
    Protected _resourceText As String = StringTable.LookupString(382298226)
End Class
