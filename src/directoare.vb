' Sizes folders and files, turns byte counts into scaled units, builds paths, deletes folder trees
' and counts the failures met while doing so. Three shared multicast delegate lists take
' subscribers through the synchronized Add and Remove methods. DeleteDirectoryRecursive raises the
' warning list and increments counters on its instance's exceptii object. GetDirectorySummary and
' GetFileSummary fill info_director and info_fisier, whose text methods pass sizes through
' FormatSize. exceptii keeps per-instance counters, reset by its constructor, plus one shared VSS
' counter. mesaje assembles text according to the language that limba reports.
Imports System.Management
Imports System.IO
Imports System.Threading
Imports System.Globalization
Imports System.Runtime.CompilerServices
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib

''' <summary>
''' Mostly shared helpers; only excep and DeleteDirectoryRecursive belong to an instance, so failure
''' counts are kept per directoare object.
''' </summary>
<Serializable()> Public NotInheritable Class directoare

    '
    'declaratia de Eveniment de Eroare
    '
    Public Delegate Sub ErrorHandler(ByVal e As String)
    ''' <summary>
    ''' Holds the combined subscriber list, or Nothing when there are none. Combine with Nothing
    ''' returns the other delegate, so the first Add stores value itself, and removing the last
    ''' subscriber leaves Nothing again.
    ''' </summary>
    Private Shared eroriEvent As ErrorHandler

    ''' <summary>
    ''' Synchronized on a shared method locks on the type. The read-combine-write of the field
    ''' therefore cannot interleave with another Add or Remove and drop a subscriber.
    ''' </summary>
    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub AddErrorHandler(ByVal value As ErrorHandler)
        ' Adding the same handler twice makes it run twice per raise; Remove takes out one
        ' occurrence, the last one added.
        eroriEvent = CType([Delegate].Combine(eroriEvent, value), ErrorHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub RemoveErrorHandler(ByVal value As ErrorHandler)
        eroriEvent = CType([Delegate].Remove(eroriEvent, value), ErrorHandler)
    End Sub

    '
    'declaratia de Eveniment de Atentionare
    '
    Public Delegate Sub WarningHandler(ByVal e As String)
    ''' <summary>
    ''' This is the list DeleteDirectoryRecursive raises. Readers copy it to a local before the null
    ''' test, so a Remove that lands between the test and the call cannot cause a call through
    ''' Nothing.
    ''' </summary>
    Private Shared atentionariEvent As WarningHandler

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub AddWarningHandler(ByVal value As WarningHandler)
        atentionariEvent = CType([Delegate].Combine(atentionariEvent, value), WarningHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub RemoveWarningHandler(ByVal value As WarningHandler)
        atentionariEvent = CType([Delegate].Remove(atentionariEvent, value), WarningHandler)
    End Sub

    '
    'declaratia de Eveniment de aglomerare info
    '
    Public Delegate Sub InfoHandler(ByVal e As String)
    ''' <summary>
    ''' Same pattern as the error and warning lists, for informational text.
    ''' </summary>
    Private Shared infoEvent As InfoHandler

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub AddInfoHandler(ByVal value As InfoHandler)
        infoEvent = CType([Delegate].Combine(infoEvent, value), InfoHandler)
    End Sub

    <MethodImpl(MethodImplOptions.Synchronized)>
    Public Shared Sub RemoveInfoHandler(ByVal value As InfoHandler)
        infoEvent = CType([Delegate].Remove(infoEvent, value), InfoHandler)
    End Sub

    ''' <summary>
    ''' One counter set per directoare instance. Counts add up across every DeleteDirectoryRecursive
    ''' call on that instance until a new exceptii is assigned.
    ''' </summary>
    Public excep As New exceptii
    ''' <summary>
    ''' GetDirectorySize declares a local of the same name, so its sums are not stored here.
    ''' </summary>
    Public Shared lngDirSize As Double
    ''' <summary>
    ''' Divides by 1024 at least once for any nonzero input, so values under 1024 bytes appear as a
    ''' fraction of the first unit: 500 gives 0.49. The unit follows the number of divisions; a
    ''' fifth or later division falls to the Case Else entry.
    ''' </summary>
    Public Shared Function FormatSize(ByVal lngByte As Double) As String
        If Not lngByte = 0 Then
            Dim l As Integer = 0
            Dim p As Integer = 1
            Dim s As Double
            Dim simbol As String = String.Empty

            ' Example: 3145728 gives 3072 on pass 1, and 3072\1024 = 3, so the loop goes on; pass
            ' 2 gives 3, and 3\1024 = 0 stops it, giving 3 with the second symbol.
            While Not p = 0
                l += 1

                s = lngByte / 1024
                lngByte = s
                ' Rounding before the integer division moves a value that would display as 1024 up
                ' a unit. For 1048575 bytes, pass 1 gives 1023.999, which rounds to 1024, so the
                ' loop goes on; pass 2 gives about 1, shown in the second unit.
                p = Math.Round(lngByte) \ 1024

                Select Case l
                    Case 1
                        simbol = StringTable.LookupString(382212301)
                    Case 2
                        simbol = StringTable.LookupString(382212308)
                    Case 3
                        simbol = StringTable.LookupString(382212319)
                    Case 4
                        simbol = StringTable.LookupString(382212326)
                    Case Else
                        simbol = StringTable.LookupString(382272132)
                End Select
            End While

            ' The number is rounded to two decimals and formatted with the current culture. The
            ' Case Else table entry is placed between the number and the unit.
            Return Math.Round(lngByte, 2).ToString + StringTable.LookupString(382272132) + simbol
        Else
            Return StringTable.LookupString(382212329)
        End If
    End Function

    '
    'Calculeaza dimensiunea unui director
    '
    Public Shared Function GetDirectorySize(ByVal strDirPath As String) As Double
        Dim lngDirSize As Double
        Dim strFile As FileInfo
        Dim strDir As DirectoryInfo
        Dim strDirInfo As New DirectoryInfo(strDirPath)

        ' The path must match its root text exactly, as in a drive with trailing separator. A root
        ' yields the volume's used space instead of a walk, so files the process cannot list are
        ' still counted.
        If strDirPath = New DirectoryInfo(strDirPath).Root.ToString Then
            lngDirSize = New DriveInfo(New DirectoryInfo(strDirPath).Root.ToString).TotalSize - New DriveInfo(New DirectoryInfo(strDirPath).Root.ToString).TotalFreeSpace
            Return lngDirSize
        End If
        ' Any failure ends the walk of this folder and returns what was summed so far. A denied
        ' listing gives 0, and a failure in GetDirectories keeps the file total. Each recursive
        ' call catches its own failures, so one bad subfolder does not stop its siblings.
        Try

            ' Get Size of Actual Files 
            For Each strFile In strDirInfo.GetFiles
                lngDirSize += strFile.Length
            Next

            ' Add the size of each subfolder 
            For Each strDir In strDirInfo.GetDirectories
                lngDirSize += GetDirectorySize(strDir.FullName)
            Next

            ' Exception handling 
        Catch ex As Exception

        End Try
        Return lngDirSize

    End Function

    '
    'Gaseste numele de directo procesat pentru obtinerea info de tip directoare.info_director
    '
    Public Shared Function GetTopLevelDirectory(ByVal cale_director As String) As String
        ' Walks up the parent chain until the parent is the root, returning the first folder below
        ' it: "C:\a\b\c.txt" becomes "C:\a\b", then "C:\a", then stops. A root has no parent; VB
        ' compares Nothing equal to String.Empty, so the root is returned as given. "C:\a" is
        ' returned unchanged.
        If Not Path.GetDirectoryName(cale_director) = String.Empty Then
            ' For a relative path the root is empty, so "a\b" climbs to "a", whose parent is
            ' empty, and stops there.
            While Not Path.GetDirectoryName(cale_director) = Path.GetPathRoot(cale_director)
                cale_director = Path.GetDirectoryName(cale_director)
            End While
        End If
        Return cale_director
    End Function

    '
    'Combina o varietate array de strings in path-uri posibile
    '
    Public Shared Function CombinePaths(ByVal paths As String()) As String
        Dim cale As String = paths(0)
        For i As Integer = 1 To paths.Length - 1 Step 1
            cale = My.Computer.FileSystem.CombinePath(cale, paths(i))
        Next
        Return cale
    End Function

    '
    'Obtine informatie despre un director
    '
    Public Shared Function GetDirectorySummary(ByVal cale_director As String) As info_director
        ' A root path skips counting and leaves both counts 0, while its size still comes from the
        ' drive's used space below. GetDirectories and GetFiles with AllDirectories throw on the
        ' first folder they cannot enter. One such folder zeroes both counts, not just its share.
        Dim info As New info_director
        If Not cale_director = New DirectoryInfo(cale_director).Root.ToString Then
            Try
                ' The tree is enumerated three times: once for folders, once for files, and once
                ' more inside GetDirectorySize.
                Dim numar_directoare As Integer = Directory.GetDirectories(cale_director, StringTable.LookupString(382212351), SearchOption.AllDirectories).Length
                Dim numar_fisiere As Integer = Directory.GetFiles(cale_director, StringTable.LookupString(382212351), SearchOption.AllDirectories).Length

                info.numar_directoare = numar_directoare
                info.numar_fisiere = numar_fisiere
            Catch ex As Exception
                info.numar_directoare = 0
                info.numar_fisiere = 0
            End Try
        End If
        ' The timestamp is taken before the size walk, so on a large tree it marks the start of
        ' the work, not its end.
        info.Timestamp = My.Computer.Clock.LocalTime
        info.dimensiune = GetDirectorySize(cale_director)


        Return info
    End Function

    '
    'Obtine informatie despre un fisier
    '
    Public Shared Function GetFileSummary(ByVal cale_fisier As String) As info_fisier
        ' A missing or unreadable file leaves a size of 0, the same as an empty file, and callers
        ' cannot tell the two apart.
        Dim info As New info_fisier
        Try
            info.dimensiune = New FileInfo(cale_fisier).Length
        Catch ex As Exception
            info.dimensiune = 0
        End Try
        info.Timestamp = My.Computer.Clock.LocalTime
        Return info
    End Function

    '
    'creaza calea directorului in care se efectueaza restaurarea directoarelor
    '
    Public Shared Function GetTimestampedName() As String
        ' Both the date part and the time part are formatted with one fixed culture, not the
        ' user's. The name therefore keeps the same shape whatever the regional settings. The time
        ' part becomes a child segment under the prefixed date segment.
        Return Path.Combine(StringTable.LookupString(382292365) + DateTime.Now.ToString(StringTable.LookupString(382292429), CultureInfo.GetCultureInfo(StringTable.LookupString(382282227))), My.Computer.Clock.LocalTime.ToString(StringTable.LookupString(382212097), CultureInfo.GetCultureInfo(StringTable.LookupString(382282227))))
    End Function

    '
    'Sterge un director recursiv
    '
    Public Sub DeleteDirectoryRecursive(ByVal cale As String)
        ' A ThreadAbortException is absorbed with no warning and no count. On the .NET Framework
        ' the runtime raises it again at the end of that catch, so the abort still goes on.
        Try
            Dim director As String
            Dim fisier As String
            For Each director In Directory.GetDirectories(cale)
                DeleteDirectoryRecursive(director)
            Next
            ' A file that cannot be deleted does not stop the loop: the first such failure is kept
            ' and reported below, once for this folder, after the other files are deleted.
            Dim eroare_fisier As Exception = Nothing
            For Each fisier In Directory.GetFiles(cale)
                Dim infoFil As New FileInfo(fisier)
                ' A file removed by someone else between the listing and this check is skipped
                ' rather than counted as a failure.
                If infoFil.Exists Then
                    Try
                        File.Delete(fisier)
                    Catch ex4 As Exception
                        If eroare_fisier Is Nothing Then eroare_fisier = ex4
                    End Try
                End If
            Next
            ' The type of the rethrown exception picks the catch below. A locked file, which
            ' raises IOException, adds to the file-in-use count. A read-only or denied file, which
            ' raises UnauthorizedAccessException, adds to the unauthorized-directory count. The
            ' rethrow also skips this folder's own deletion.
            If eroare_fisier IsNot Nothing Then Throw eroare_fisier
            ' A subfolder left behind was already reported by its own call, so this folder, no
            ' longer empty, is then kept without a second report.
            If Directory.GetFileSystemEntries(cale).Length = 0 Then Directory.Delete(cale)
        Catch ex2 As ThreadAbortException
            'Nimic
        Catch ex8 As FileNotFoundException
            ' Every warning branch puts the same string-table entry before the exception message.
            Dim nota As WarningHandler = atentionariEvent
            If nota IsNot Nothing Then
                nota(StringTable.LookupString(382214047) & ex8.Message)
            End If
        Catch ex1 As DirectoryNotFoundException
            Dim nota As WarningHandler = atentionariEvent
            If nota IsNot Nothing Then
                nota(StringTable.LookupString(382214047) & ex1.Message)
            End If
        Catch ex As IOException
            ' FileNotFoundException and DirectoryNotFoundException derive from IOException and are
            ' caught above, so they only warn. Every other IO failure lands here and is counted as
            ' a file in use. The counter goes up by reading it and writing back one more.
            excep.SetFileInUseCount(excep.GetFileInUseCount() + 1)
            Dim nota As WarningHandler = atentionariEvent
            If nota IsNot Nothing Then
                nota(StringTable.LookupString(382214047) & ex.Message)
            End If
        Catch ex2 As UnauthorizedAccessException
            ' The rethrown failure of a single file delete also lands here, so it counts under
            ' directories, not files.
            excep.SetUnauthorizedDirectoryCount(excep.GetUnauthorizedDirectoryCount() + 1)
            Dim nota As WarningHandler = atentionariEvent
            If nota IsNot Nothing Then
                nota(StringTable.LookupString(382214047) & ex2.Message)
            End If
        Catch ex3 As Exception
            Dim nota As WarningHandler = atentionariEvent
            If nota IsNot Nothing Then
                nota(StringTable.LookupString(382214047) & ex3.Message)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Per-instance failure tallies, plus one shared counter that every instance reads and writes.
    ''' The Get/Set pairs are the raw store; the lower-case functions at the end expose the same
    ''' values under other names.
    ''' </summary>
    <Serializable()> Public NotInheritable Class exceptii

        ''' <summary>
        ''' Runs once, before the type is first used. The shared VSS counter starts at 0 once and is
        ''' not reset by later instances.
        ''' </summary>
        Shared Sub New()
            SetVssCopyExceptionCount(0)
        End Sub

        ''' <summary>
        ''' Resets every instance counter and flag. The shared VSS counter is left as it is, so a
        ''' new exceptii does not clear it.
        ''' </summary>
        Public Sub New()
            SetCrcErrorCount(0)
            SetGeneralExceptionCount(0)
            SetDirectoryNotFoundCount(0)
            SetFileNotFoundCount(0)
            SetPathTooLongDirectoryCount(0)
            SetPathTooLongFileCount(0)
            SetUnauthorizedDirectoryCount(0)
            SetUnauthorizedFileCount(0)
            SetFileInUseCount(0)
            SetFatalError(False)
            SetVssCopyFailedCount(0)
            SetSizeErrorCount(0)
            SetSizeErrorCopiedCount(0)
            SetWindowsCopyInterrupted(False)
            SetTargetExists(False)
        End Sub

        Private _nr_eroare_CRC32 As Integer
        Private _nr_exceptii_generale As Integer
        Private _nr_Directory_Not_Found As Integer
        Private _nr_File_Not_Found As Integer
        Private _nr_PathTooLong_Director As Integer
        Private _nr_PathTooLong_Fisier As Integer
        Private _nr_unauthorizedaccess_Director As Integer
        Private _nr_unauthorizedaccess_Fisier As Integer
        Private _nr_fileusedbyanotherprocess As Integer
        Private _eroare_fatala As Boolean
        Private _fisiere_care_nu_au_putut_fi_copiate_prin_VSS As Integer
        Private _fisiere_eroare_dimensiune As Integer
        Private _fisiere_eroare_dimensiune_dar_copiate_prin_Vss As Integer
        Private _copiere_windows_intrerupta As Boolean

        'proprietate de verificare a existentei unui fisier sau director
        Private _directorul_sau_fisierul_exista As Boolean

        'proprietatea se verifica daca se obtine eroare la copierea unui fisier ulterior reluarii backup-ului
        'pentru copierea directoarelor a fost obtinuta o exceptie
        Private Shared _nr_exceptii_la_copiere_cu_vss As Integer

        ''' <summary>
        ''' The builders store their result in the shared mesaj before returning it. When the
        ''' current language is neither Ro nor En, no branch assigns it, and the previous call's
        ''' text, or Nothing on the first call, is returned.
        ''' </summary>
        <Serializable()> Public NotInheritable Class mesaje
            ''' <summary>
            ''' Fixed labels in Romanian and English, separate from the string-table entries the
            ''' builders use.
            ''' </summary>
            Public Const eticheta_erori As String = "Eroare!"
            Public Const eticheta_atentionari As String = "Atentionare!"
            Public Const eticheta_info As String = "Info : "
            Public Const eticheta_erori_En As String = "Error!"
            Public Const eticheta_atentionari_En As String = "Atention!"
            Public Const eticheta_info_En As String = "Info : "
            Private Shared mesaj As String

            ''' <summary>
            ''' Both languages join error, warning and info in that order, with the same table entry
            ''' before the info part and the same closing entry.
            ''' </summary>
            Public Shared Function FormatDetailedMessage(ByVal eroare As String, ByVal atentionare As String, ByVal info As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382213788) + eroare _
                          + StringTable.LookupString(382213827) + atentionare _
                          + StringTable.LookupString(382290914) + info _
                          + StringTable.LookupString(382335595)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382213857) + eroare _
                          + StringTable.LookupString(382213650) + atentionare _
                          + StringTable.LookupString(382290914) + info _
                          + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

            ''' <summary>
            ''' In Romanian only atentionare goes into the text, and in English only info; the other
            ''' argument is ignored.
            ''' </summary>
            Public Shared Function FormatLabeledMessage(ByVal atentionare As String, ByVal info As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382333290) + atentionare _
                          + StringTable.LookupString(382213691)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382214031) + info _
                          + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

            ''' <summary>
            ''' In Romanian only eroare is used, while English joins eroare and atentionare.
            ''' </summary>
            Public Shared Function FormatPairMessage(ByVal eroare As String, ByVal atentionare As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382214047) + eroare _
                          + StringTable.LookupString(382214056)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382214031) + eroare _
                          + StringTable.LookupString(382290914) + atentionare _
                          + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

            ''' <summary>
            ''' In Romanian eroare is used and in English atentionare, so the argument that appears
            ''' depends on the language.
            ''' </summary>
            Public Shared Function FormatNoticeMessage(ByVal eroare As String, ByVal atentionare As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382214010) + eroare _
                          + StringTable.LookupString(382213691)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382214031) + atentionare _
                          + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

            ''' <summary>
            ''' Wraps eroare between a language-specific opening entry and a shared closing entry.
            ''' </summary>
            Public Shared Function FormatSimpleMessage(ByVal eroare As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382212250) + eroare + StringTable.LookupString(382335595)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382214031) + eroare + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

            ''' <summary>
            ''' Both languages use info and ignore eroare; only the opening entry differs.
            ''' </summary>
            Public Shared Function FormatAlertMessage(ByVal eroare As String, ByVal info As String) As String
                If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                    mesaj = StringTable.LookupString(382214047) + info + StringTable.LookupString(382335595)
                ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                    mesaj = StringTable.LookupString(382214031) + info + StringTable.LookupString(382335595)
                End If
                Return mesaj
            End Function

        End Class

        ''' <summary>
        ''' Plain get/set pairs with no range checks. A caller raises a counter by writing back its
        ''' current value plus one.
        ''' </summary>
        Public Function GetCrcErrorCount() As Integer
            Return _nr_eroare_CRC32
        End Function

        Public Sub SetCrcErrorCount(ByVal value As Integer)
            _nr_eroare_CRC32 = value
        End Sub

        Public Function GetGeneralExceptionCount() As Integer
            Return _nr_exceptii_generale
        End Function

        Public Sub SetGeneralExceptionCount(ByVal value As Integer)
            _nr_exceptii_generale = value
        End Sub

        Public Function GetDirectoryNotFoundCount() As Integer
            Return _nr_Directory_Not_Found
        End Function

        Public Sub SetDirectoryNotFoundCount(ByVal value As Integer)
            _nr_Directory_Not_Found = value
        End Sub

        Public Function GetFileNotFoundCount() As Integer
            Return _nr_File_Not_Found
        End Function

        Public Sub SetFileNotFoundCount(ByVal value As Integer)
            _nr_File_Not_Found = value
        End Sub

        Public Function GetPathTooLongDirectoryCount() As Integer
            Return _nr_PathTooLong_Director
        End Function

        Public Sub SetPathTooLongDirectoryCount(ByVal value As Integer)
            _nr_PathTooLong_Director = value
        End Sub

        Public Function GetPathTooLongFileCount() As Integer
            Return _nr_PathTooLong_Fisier
        End Function

        Public Sub SetPathTooLongFileCount(ByVal value As Integer)
            _nr_PathTooLong_Fisier = value
        End Sub

        Public Function GetUnauthorizedDirectoryCount() As Integer
            Return _nr_unauthorizedaccess_Director
        End Function

        Public Sub SetUnauthorizedDirectoryCount(ByVal value As Integer)
            _nr_unauthorizedaccess_Director = value
        End Sub

        Public Function GetUnauthorizedFileCount() As Integer
            Return _nr_unauthorizedaccess_Fisier
        End Function

        Public Sub SetUnauthorizedFileCount(ByVal value As Integer)
            _nr_unauthorizedaccess_Fisier = value
        End Sub

        Public Function GetFileInUseCount() As Integer
            Return _nr_fileusedbyanotherprocess
        End Function

        Public Sub SetFileInUseCount(ByVal value As Integer)
            _nr_fileusedbyanotherprocess = value
        End Sub

        Public Function GetFatalError() As Boolean
            Return _eroare_fatala
        End Function

        Public Sub SetFatalError(ByVal value As Boolean)
            _eroare_fatala = value
        End Sub

        Public Function GetVssCopyFailedCount() As Integer
            Return _fisiere_care_nu_au_putut_fi_copiate_prin_VSS
        End Function

        Public Sub SetVssCopyFailedCount(ByVal value As Integer)
            _fisiere_care_nu_au_putut_fi_copiate_prin_VSS = value
        End Sub

        Public Function GetSizeErrorCount() As Integer
            Return _fisiere_eroare_dimensiune
        End Function

        Public Sub SetSizeErrorCount(ByVal value As Integer)
            _fisiere_eroare_dimensiune = value
        End Sub

        Public Function GetSizeErrorCopiedCount() As Integer
            Return _fisiere_eroare_dimensiune_dar_copiate_prin_Vss
        End Function

        Public Sub SetSizeErrorCopiedCount(ByVal value As Integer)
            _fisiere_eroare_dimensiune_dar_copiate_prin_Vss = value
        End Sub

        Public Function GetWindowsCopyInterrupted() As Boolean
            Return _copiere_windows_intrerupta
        End Function

        Public Sub SetWindowsCopyInterrupted(ByVal value As Boolean)
            _copiere_windows_intrerupta = value
        End Sub

        Public Function GetTargetExists() As Boolean
            Return _directorul_sau_fisierul_exista
        End Function

        Public Sub SetTargetExists(ByVal value As Boolean)
            _directorul_sau_fisierul_exista = value
        End Sub

        ''' <summary>
        ''' The shared counter is visible to every exceptii instance and to any thread, and only
        ''' SetVssCopyExceptionCount changes it.
        ''' </summary>
        Public Shared Function GetVssCopyExceptionCount() As Integer
            Return _nr_exceptii_la_copiere_cu_vss
        End Function

        Public Shared Sub SetVssCopyExceptionCount(ByVal value As Integer)
            _nr_exceptii_la_copiere_cu_vss = value
        End Sub

        ''' <summary>
        ''' The names Backup reads, each on the counter the workers set.
        ''' </summary>
        Public Function eroare_generala() As Boolean
            Return GetFatalError()
        End Function

        ''' <summary>
        ''' The workers mark a destination without enough free space as a fatal error.
        ''' </summary>
        Public Function eroare_folder_out_of_space() As Boolean
            Return GetFatalError()
        End Function

        ''' <summary>
        ''' The count DeleteDirectoryRecursive raises for IO failures other than the not-found
        ''' kinds.
        ''' </summary>
        Public Function eroare_fisiere_blocate_total() As Integer
            Return GetFileInUseCount()
        End Function

        ''' <summary>
        ''' Files whose copy came out with another size: besides locked files, the other kind that a
        ''' Combinat copy retries through VSS, so both are set against the VSS successes.
        ''' </summary>
        Public Function eroare_fisiere_blocate_sursa() As Integer
            Return GetSizeErrorCount() + GetSizeErrorCopiedCount()
        End Function

        Public Function eroare_fisier_sursa_nu_exista() As Integer
            Return GetFileNotFoundCount()
        End Function

        Public Function eroare_cale_sursa_prea_lunga() As Integer
            Return GetPathTooLongFileCount()
        End Function

        Public Function eroare_cale_destinatie_prea_lunga() As Integer
            Return GetPathTooLongDirectoryCount()
        End Function

        ''' <summary>
        ''' Source folders that were not found while walking the tree.
        ''' </summary>
        Public Function eroare_calea_destinatie_sursa_invalida() As Integer
            Return GetDirectoryNotFoundCount()
        End Function

        ''' <summary>
        ''' Turns the flag into 0 or 1 so it can be read like the other counts.
        ''' </summary>
        Public Function eroare_calea_destinatie_existenta() As Integer
            Return If(GetTargetExists(), 1, 0)
        End Function

        ''' <summary>
        ''' Counts denied files; DeleteDirectoryRecursive does not raise this one.
        ''' </summary>
        Public Function eroare_fisier_sursa_blocat() As Integer
            Return GetUnauthorizedFileCount()
        End Function

        ''' <summary>
        ''' Every UnauthorizedAccessException in DeleteDirectoryRecursive adds here, including one
        ''' from deleting a single file.
        ''' </summary>
        Public Function eroare_fisiere_calea_destinatie_blocata() As Integer
            Return GetUnauthorizedDirectoryCount()
        End Function

        Public Function eroare_fisiere_fail_vss_canceled() As Integer
            Return GetVssCopyFailedCount()
        End Function

        ''' <summary>
        ''' No worker sets a time limit on a file or checks the length of a relative path, so these
        ''' stay 0 and False.
        ''' </summary>
        Public Function eroare_timeout_fisier() As Integer
            Return 0
        End Function

        Public Function eroare_cale_relativa_prea_lunga() As Boolean
            Return False
        End Function

    End Class

    ''' <summary>
    ''' Filled by GetDirectorySummary; dimensiune is a byte count held as a Double, so large drive
    ''' totals fit.
    ''' </summary>
    <Serializable()> Public NotInheritable Class info_director
        Public Timestamp As DateTime
        Public numar_fisiere As Integer = 0
        Public numar_directoare As Integer = 0
        Public dimensiune As Double = 0

        Public Function ToDetailedString() As String
            ' Shows the raw byte number, then the same value through FormatSize, then the file and
            ' folder counts, each between table entries.
            Return StringTable.LookupString(382213450) + dimensiune.ToString + StringTable.LookupString(382328895) + FormatSize(dimensiune) + StringTable.LookupString(382213479) + numar_fisiere.ToString + StringTable.LookupString(382328915) + numar_directoare.ToString + StringTable.LookupString(382213480)
        End Function

        Public Function ToSummaryString() As String
            ' Both counts are 0 for an empty folder, for a root path, and after a counting
            ' failure. In each of these cases only the formatted size is shown.
            If numar_fisiere = 0 And numar_directoare = 0 Then
                Return FormatSize(dimensiune)
            Else
                Return FormatSize(dimensiune) + StringTable.LookupString(382213765) + numar_fisiere.ToString + StringTable.LookupString(382213772) + numar_directoare.ToString + StringTable.LookupString(382213480)
            End If
        End Function

    End Class

    ''' <summary>
    ''' Filled by GetFileSummary; a size of 0 may also stand for a file that could not be read.
    ''' </summary>
    <Serializable()> Public NotInheritable Class info_fisier
        Public Timestamp As DateTime
        Public dimensiune As Double = 0

        Public Function ToDetailedString() As String
            ' Like the folder version, but without counts: raw bytes, then the formatted size.
            Return StringTable.LookupString(382213450) + dimensiune.ToString + StringTable.LookupString(382328895) + FormatSize(dimensiune) + StringTable.LookupString(382281008)
        End Function

        Public Function ToSummaryString() As String
            Return FormatSize(dimensiune)
        End Function

    End Class

End Class
