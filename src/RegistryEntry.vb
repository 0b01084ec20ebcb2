''' <summary>
''' One program entry read by info_sistem_form (name, version, whether it is a system update).
''' </summary>
Public NotInheritable Class RegistryEntry
    Private _nume As String
    Private _versiune As String
    Private _actualizare As Boolean

    Public Sub New(ByVal nume As String, ByVal versiune As String, ByVal actualizare As Boolean)
        _nume = nume
        _versiune = versiune
        _actualizare = actualizare
    End Sub

    Public Function GetName() As String
        Return _nume
    End Function

    Public Function GetVersion() As String
        Return _versiune
    End Function

    Public Function GetIsUpdate() As Boolean
        Return _actualizare
    End Function

    ''' <summary>
    ''' The programs in the machine's uninstall list (HKLM, read through the remote registry): name,
    ''' version (the window's second column) and whether the entry is a system update. Entries
    ''' marked as system components are listed only with includeHidden. Nothing when the registry
    ''' cannot be read; the window handles Nothing.
    ''' </summary>
    Public Shared Function ListFromRemoteMachine(ByVal machine As String, ByVal includeHidden As Boolean) As List(Of RegistryEntry)
        Dim programe As New List(Of RegistryEntry)
        Try
            Using baza As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenRemoteBaseKey(Microsoft.Win32.RegistryHive.LocalMachine, machine)
                Using lista As Microsoft.Win32.RegistryKey = baza.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall")
                    For Each nume_cheie As String In lista.GetSubKeyNames()
                        Using cheie As Microsoft.Win32.RegistryKey = lista.OpenSubKey(nume_cheie)
                            Dim nume As String = Convert.ToString(cheie.GetValue("DisplayName"))
                            Dim ascuns As Boolean = Convert.ToInt32(cheie.GetValue("SystemComponent", 0)) = 1
                            If nume = String.Empty Or (ascuns And Not includeHidden) Then Continue For
                            Dim actualizare As Boolean = cheie.GetValue("ParentKeyName") IsNot Nothing Or Convert.ToString(cheie.GetValue("ReleaseType")).Contains("Update")
                            programe.Add(New RegistryEntry(nume, Convert.ToString(cheie.GetValue("DisplayVersion")), actualizare))
                        End Using
                    Next
                End Using
            End Using
        Catch ex As Exception
            Return Nothing
        End Try
        Return programe
    End Function
End Class
