' Queries a named computer's join state once, in the constructor, through NetGetJoinInformation.
' It caches whether the computer is in a domain, and the domain name, for the two getters. The
' buffer the API hands back is released with NetApiBufferFree.
Imports System.Runtime.InteropServices

Partial Public NotInheritable Class DomainJoinInfo
    Private _domainName As String = String.Empty
    Private _isJoined As Boolean

    <DllImport("netapi32.dll", EntryPoint:="NetGetJoinInformation", CharSet:=CharSet.Unicode, SetLastError:=True)>
    Private Shared Function NetGetJoinInformation(ByVal server As String, ByRef nameBuffer As IntPtr, ByRef status As JoinStatus) As Integer
    End Function

    <DllImport("netapi32.dll", EntryPoint:="NetApiBufferFree", SetLastError:=True)>
    Private Shared Function NetApiBufferFree(ByVal buffer As IntPtr) As Integer
    End Function

    Public Sub New(ByVal computerName As String)
        Dim nameBuffer As IntPtr = IntPtr.Zero
        Dim status As JoinStatus
        ' On a nonzero return nothing is set, so the object reports not joined with an empty name.
        If NetGetJoinInformation(computerName, nameBuffer, status) = 0 Then
            If status = JoinStatus.NetSetupDomainName Then
                _isJoined = True
                _domainName = Marshal.PtrToStringUni(nameBuffer)
            End If
            NetApiBufferFree(nameBuffer)
        End If
    End Sub

    Public Function IsDomainJoined() As Boolean
        Return _isJoined
    End Function

    Public Function GetDomainName() As String
        Return _domainName
    End Function
End Class
