' Builds a zip archive with SharpZipLib from either a whole directory tree or a single file, and
' does all of the work inside the constructor, so callers read the outcome afterwards from the
' public flags and counters and receive messages through the shared events. Each constructor
' checks that both drives are ready, that the target archive does not exist yet and that free
' space exceeds the margin. It then decides whether snapshot reading is usable, opens the output
' stream, sets the entry-name prefix length and password through ConfigureStream, and hands off to
' ArchiveDirectory or the file routines. ArchiveFileViaVss copies a file out of a snapshot into
' one temporary file and archives that copy under the original name. Both constructors end by
' finishing the archive if it was opened, releasing the snapshot and deleting the temporary file.
Imports System.IO

Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
<Serializable()> _
Public NotInheritable Class ZIP
    Inherits parametrii_generali

    ''' <summary>
    ''' Outcome record filled while the constructor runs: target-exists and fatal-error flags plus
    ''' counts of skipped files and directories, read by the caller once New returns.
    ''' </summary>
    Public exceptii As New directoare.exceptii

    ''' <summary>
    ''' Open only between the free-space check and the constructor's Finally; every entry is written
    ''' here, and it is set back to Nothing after Finish and Close.
    ''' </summary>
    Private stream_destinatie As ZipOutputStream
    Private stream_sursa_zip As ZipInputStream

    ''' <summary>
    ''' Options passed to the constructor; ReleaseResources clears it at the end, so the instance
    ''' cannot archive again.
    ''' </summary>
    Private param_zip As ZIP.Parametrii
    ''' <summary>
    ''' Set only by the directory constructor; when True, files are read through the snapshot alone,
    ''' and a fatal error stops the remaining files of a directory.
    ''' </summary>
    Private numai_vss As Boolean = False
    Private apeleaza_recursiv As Boolean = True
    ''' <summary>
    ''' Reused for every entry; each new ZipEntry replaces the previous one after PutNextEntry.
    ''' </summary>
    Private punct_intrare_zip As ZipEntry

    ''' <summary>
    ''' Number of leading characters cut from each full path to form the entry name; ConfigureStream
    ''' sets it before the first entry is written.
    ''' </summary>
    Private trimlength As Integer
    Private variabila_temp_director As DirectoryInfo
    Private variabila_Temp_fisier As FileInfo
    ''' <summary>
    ''' One temporary file shared by all snapshot copies; it is deleted before each copy and again
    ''' in the constructors' Finally, so only one copy exists at a time.
    ''' </summary>
    Private cale_fisier_temp As String = String.Empty
    Private vss As New Copiere.AlphaVSS
    ''' <summary>
    ''' Recomputed by both constructors before any file is archived; ArchiveFileViaVss checks it to
    ''' decide between copying from a snapshot and skipping the file.
    ''' </summary>
    Private poate_fi_folosit_vss As Boolean = True
    ''' <summary>
    ''' Copied from the snapshot helper after each snapshot copy, so they hold its running totals
    ''' rather than per-file values.
    ''' </summary>
    Public nr_fisiere_succes_vss, nr_fisiere_fail_vss As Integer
    Public eroare_la_montare_vss As Boolean = False
    ''' <summary>
    ''' Archives a directory tree; doar_vss forces every file through the snapshot, while
    ''' utilizare_vss only permits it as a fallback for files that cannot be opened directly.
    ''' </summary>
    Public Sub New(ByVal director_sursa As DirectoryInfo, ByVal director_destinatie As DirectoryInfo, ByVal parametri As ZIP.Parametrii, ByVal utilizare_vss As Boolean, ByVal doar_vss As Boolean)
        Try
            numai_vss = doar_vss
            param_zip = parametri
            SourceDirectory(director_sursa)
            DestinationDirectory(director_destinatie)
            ' The archive is named after the source directory plus a fixed suffix and placed
            ' directly in the destination directory.
            DestinationFile(New FileInfo(Path.Combine(director_destinatie.FullName, _sursa.Name & StringTable.LookupString(382331798))))

            If New DriveInfo(_sursa.Root.ToString).IsReady And New DriveInfo(_destinatie.Root.ToString).IsReady Then
                ' An existing archive is never overwritten: the flag is set, a warning is raised
                ' and nothing is created.
                If DestinationFile().Exists Then
                    exceptii.SetTargetExists(True)
                    RaiseEvent atentionari(StringTable.LookupString(382208837) & DestinationFile().FullName & StringTable.LookupString(382333494))
                    Exit Sub
                Else
                    ' The temporary copy goes into the destination directory unless the options
                    ' turn off the default and name a folder of their own.
                    If param_zip.implicit_cale_fisier_temp = True Then
                        cale_fisier_temp = Path.Combine(director_destinatie.FullName, StringTable.LookupString(382208883))
                    Else
                        cale_fisier_temp = Path.Combine(param_zip.cale_fisier_temp, StringTable.LookupString(382208883))
                    End If


                    ' A size of zero means no summary was supplied, so the tree is measured here;
                    ' the result becomes the progress total that skipped files are later
                    ' subtracted from.
                    If param_zip.info_sursa.dimensiune = 0 Then
                        param_zip.info_sursa = directoare.GetDirectorySummary(_sursa.FullName)
                    End If
                    copiere_stream.SetTotalSize(param_zip.info_sursa.dimensiune)


                    ' The free-space and VSS checks run before the archive file is created, so a
                    ' refused run leaves no archive behind.
                    If New DriveInfo(director_destinatie.Root.ToString).AvailableFreeSpace > param_zip.marja_spatiu_liber_pe_disc Then
                        If utilizare_vss = True Then
                            ' Snapshot reading needs a fixed drive whose file-system name matches
                            ' a string-table value and an available snapshot service; all three
                            ' operands are evaluated because And does not short-circuit.
                            If New DriveInfo(_sursa.Root.ToString).DriveType = DriveType.Fixed And New DriveInfo(_sursa.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable = True Then
                                poate_fi_folosit_vss = True
                            Else
                                poate_fi_folosit_vss = False
                                If vss.IsVssAvailable = False Then
                                    RaiseEvent atentionari(StringTable.LookupString(382333527))
                                Else
                                    RaiseEvent atentionari(StringTable.LookupString(382333929) & _sursa.Root.ToString & StringTable.LookupString(382329062) & New DriveInfo(_sursa.Root.ToString).DriveType.ToString & StringTable.LookupString(382333729) & New DriveInfo(_sursa.Root.ToString).DriveFormat & StringTable.LookupString(382333737))
                                End If
                                ' In snapshot-only mode no file can be read any other way, so the
                                ' run ends as fatal before the archive file is created.
                                If numai_vss = True Then
                                    exceptii.SetFatalError(True)
                                    Exit Sub
                                End If
                            End If
                        Else
                            poate_fi_folosit_vss = False
                        End If
                        ' The archive file is created only here, after every check has passed;
                        ' ConfigureStream must run before ArchiveDirectory so that trimlength and
                        ' the password are in place for the first entry.
                        stream_destinatie = New ZipOutputStream(File.Create(_fisier_destinatie.FullName))
                        ConfigureStream(_sursa.FullName, parametri)
                        ArchiveDirectory(_sursa.FullName)

                    Else

                        exceptii.SetFatalError(True)
                        ' Reports the destination drive, its free space and the required margin,
                        ' so the user sees by how much the check failed.
                        RaiseEvent atentionari(directoare.exceptii.mesaje.FormatDetailedMessage(director_destinatie.Root.ToString, String.Empty, String.Empty))
                        RaiseEvent atentionari(StringTable.LookupString(382209775) & directoare.FormatSize(New DriveInfo(director_destinatie.Root.ToString).AvailableFreeSpace) & StringTable.LookupString(382282868))
                        RaiseEvent atentionari(StringTable.LookupString(382209540) & directoare.FormatSize(param_zip.marja_spatiu_liber_pe_disc) & StringTable.LookupString(382282868))
                    End If

                End If
            Else
                ' Only one drive is named: the source if it is not ready, otherwise the
                ' destination.
                If New DriveInfo(_sursa.Root.ToString).IsReady = False Then
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _sursa.Root.ToString & StringTable.LookupString(382294781))
                Else
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _destinatie.Root.ToString & StringTable.LookupString(382294781))
                End If
                exceptii.SetFatalError(True)
            End If
        Catch exep As System.Threading.ThreadAbortException
            RaiseEvent atentionari(StringTable.LookupString(382209081) & Now().ToLongDateString & StringTable.LookupString(382333729) & Now.ToLongTimeString & StringTable.LookupString(382209109))
            Exit Sub

        Catch exep As Exception
            exceptii.SetFatalError(True)
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                ' Romanian output includes the source and stack trace, while English output
                ' carries only the message; any other language raises no error event.
                RaiseEvent erori(StringTable.LookupString(382207104) & exep.Message & exep.Source & exep.StackTrace & StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382207179) & exep.Message & StringTable.LookupString(382335595))
            End If


        Finally
            ' Finish writes the archive's closing directory; the nested Finally makes sure the
            ' file handle is closed even if Finish throws.
            If stream_destinatie IsNot Nothing Then
                Try
                    stream_destinatie.Finish()
                Finally
                    stream_destinatie.Close()
                    stream_destinatie.Dispose()
                    stream_destinatie = Nothing
                End Try
            End If
            ' The snapshot must be released before ReleaseResources sets vss to Nothing; swapping
            ' these two calls would call a method on Nothing.
            vss.ReleaseSnapshot()
            ReleaseResources()
            If File.Exists(cale_fisier_temp) Then
                Try
                    IO.File.Delete(cale_fisier_temp)
                    RaiseEvent atentionari(StringTable.LookupString(382206995) & cale_fisier_temp)
                Catch exep As Exception
                    RaiseEvent atentionari(StringTable.LookupString(382207018) & cale_fisier_temp & StringTable.LookupString(382290914) & exep.Message)
                End Try
            End If


        End Try
    End Sub

    ''' <summary>
    ''' Archives one file; unlike the directory constructor, this one leaves numai_vss at False and,
    ''' in snapshot-only mode, calls ArchiveFileViaVss directly.
    ''' </summary>
    Public Sub New(ByVal fisier_sursa As FileInfo, ByVal director_destinatie As DirectoryInfo, ByVal parametri As ZIP.Parametrii, ByVal utilizare_vss As Boolean, ByVal doar_vss As Boolean)
        Try
            DestinationDirectory(director_destinatie)
            SourceFile(fisier_sursa)
            DestinationFile(New FileInfo(Path.Combine(director_destinatie.FullName, _fisier_sursa.Name & StringTable.LookupString(382331798))))
            param_zip = parametri

            If New DriveInfo(_fisier_sursa.Directory.Root.ToString).IsReady And New DriveInfo(_destinatie.Root.ToString).IsReady Then
                If DestinationFile().Exists Then
                    exceptii.SetTargetExists(True)
                    RaiseEvent atentionari(StringTable.LookupString(382208837) & DestinationFile().FullName & StringTable.LookupString(382333494))
                    Exit Sub
                Else
                    ' The temp-folder choice here depends only on whether cale_fisier_temp is
                    ' empty; implicit_cale_fisier_temp is not read.
                    If param_zip.cale_fisier_temp = String.Empty Then
                        cale_fisier_temp = Path.Combine(director_destinatie.FullName, StringTable.LookupString(382208883))
                    Else
                        cale_fisier_temp = Path.Combine(param_zip.cale_fisier_temp, StringTable.LookupString(382208883))
                    End If


                    If param_zip.info_sursa.dimensiune = 0 Then
                        ' The file's own length becomes the progress total when no size was
                        ' supplied.
                        param_zip.info_sursa.dimensiune = _fisier_sursa.Length
                    End If
                    copiere_stream.SetTotalSize(param_zip.info_sursa.dimensiune)

                    If New DriveInfo(director_destinatie.Root.ToString).AvailableFreeSpace > param_zip.marja_spatiu_liber_pe_disc Then
                        If utilizare_vss = True Then
                            If New DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveType = DriveType.Fixed And New DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable = True Then
                                poate_fi_folosit_vss = True
                            Else
                                ' When snapshots are unusable this constructor goes on anyway; in
                                ' snapshot-only mode ArchiveFileViaVss then only reduces the
                                ' progress total and writes no entry.
                                poate_fi_folosit_vss = False
                                If vss.IsVssAvailable = False Then
                                    RaiseEvent atentionari(StringTable.LookupString(382333527))
                                Else
                                    RaiseEvent atentionari(StringTable.LookupString(382333929) & _fisier_sursa.Directory.Root.ToString & StringTable.LookupString(382329062) & New DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveType.ToString & StringTable.LookupString(382333729) & New DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveFormat & StringTable.LookupString(382333737))
                                End If
                            End If
                        Else
                            poate_fi_folosit_vss = False
                        End If
                        stream_destinatie = New ZipOutputStream(File.Create(_fisier_destinatie.FullName))
                        ' trimlength is taken from the file's parent, so an entry for
                        ' C:\Data\f.txt is named f.txt.
                        ConfigureStream(_fisier_sursa.FullName, parametri)
                        If doar_vss = False Then
                            ArchiveFile(_fisier_sursa.FullName, String.Empty)
                        Else
                            ArchiveFileViaVss(_fisier_sursa.FullName, String.Empty)
                        End If

                    Else

                        exceptii.SetFatalError(True)
                        RaiseEvent atentionari(directoare.exceptii.mesaje.FormatDetailedMessage(director_destinatie.Root.ToString, String.Empty, String.Empty))
                        RaiseEvent atentionari(StringTable.LookupString(382209775) & directoare.FormatSize(New DriveInfo(director_destinatie.Root.ToString).AvailableFreeSpace) & StringTable.LookupString(382282868))
                        RaiseEvent atentionari(StringTable.LookupString(382209540) & directoare.FormatSize(param_zip.marja_spatiu_liber_pe_disc) & StringTable.LookupString(382282868))
                    End If
                End If
            Else
                If New DriveInfo(_fisier_sursa.Directory.Root.ToString).IsReady = False Then
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _fisier_sursa.Directory.Root.ToString & StringTable.LookupString(382294781))
                Else
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _fisier_destinatie.Directory.Root.ToString & StringTable.LookupString(382294781))
                End If

                exceptii.SetFatalError(True)
            End If
        Catch exep As System.Threading.ThreadAbortException
            RaiseEvent atentionari(StringTable.LookupString(382209081) & Now().ToLongDateString & StringTable.LookupString(382333729) & Now.ToLongTimeString & StringTable.LookupString(382209109))
            Exit Sub

        Catch exep As FileNotFoundException
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(_fisier_sursa.FullName, exep.Message))

        Catch exep As PathTooLongException
            ' The reported path joins the destination folder with the part of the source path that
            ' follows the first occurrence of a string-table marker.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(Path.Combine(_destinatie.FullName, _fisier_sursa.FullName.Substring(_fisier_sursa.FullName.IndexOf(StringTable.LookupString(382281184)) + 1)), exep.Message))

        Catch exep As Exception
            exceptii.SetFatalError(True)
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382207056) & exep.Message & StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382207395) & exep.Message & StringTable.LookupString(382335595))
            End If


        Finally
            ' In snapshot-only mode the public success count is reset to zero on exit.
            If doar_vss = True Then nr_fisiere_succes_vss = 0
            If stream_destinatie IsNot Nothing Then
                Try
                    stream_destinatie.Finish()
                Finally
                    stream_destinatie.Close()
                    stream_destinatie.Dispose()
                    stream_destinatie = Nothing
                End Try
            End If
            vss.ReleaseSnapshot()
            ReleaseResources()

            If File.Exists(cale_fisier_temp) Then
                Try
                    IO.File.Delete(cale_fisier_temp)
                    RaiseEvent atentionari(StringTable.LookupString(382206995) & cale_fisier_temp)
                Catch exep As Exception
                    RaiseEvent atentionari(StringTable.LookupString(382207018) & cale_fisier_temp & StringTable.LookupString(382290914) & exep.Message)
                End Try
            End If


        End Try
    End Sub


    ''' <summary>
    ''' The events are Shared, so a handler attached once receives messages from every instance;
    ''' handlers must be attached before New, because all archiving happens inside the constructor.
    ''' </summary>
    Public Shared Event erori As ErrorHandler
    Public Shared Event atentionari As WarningHandler
    Public Shared Event info As InfoHandler
    ''' <summary>
    ''' Raised with True just before a temporary snapshot copy is archived and with False just after
    ''' it.
    ''' </summary>
    Public Shared Event arhivare_fisier_temp_Vss As TempArchiveHandler

    Public Shared Sub AddErrorHandler(ByVal value As ErrorHandler)
        AddHandler erori, value
    End Sub
    Public Shared Sub RemoveErrorHandler(ByVal value As ErrorHandler)
        RemoveHandler erori, value
    End Sub
    Public Shared Sub AddWarningHandler(ByVal value As WarningHandler)
        AddHandler atentionari, value
    End Sub
    Public Shared Sub RemoveWarningHandler(ByVal value As WarningHandler)
        RemoveHandler atentionari, value
    End Sub
    Public Shared Sub AddTempArchiveHandler(ByVal value As TempArchiveHandler)
        AddHandler arhivare_fisier_temp_Vss, value
    End Sub
    Public Shared Sub RemoveTempArchiveHandler(ByVal value As TempArchiveHandler)
        RemoveHandler arhivare_fisier_temp_Vss, value
    End Sub

    Public Delegate Sub ErrorHandler(ByVal mesaj As String)
    Public Delegate Sub WarningHandler(ByVal mesaj As String)
    Public Delegate Sub InfoHandler(ByVal mesaj As String)
    Public Delegate Sub TempArchiveHandler(ByVal arhivare_in_curs As Boolean)


    <Serializable()> _
    Public Class Parametrii
        Public Enum OperationKind
            Arhivare = 0
            Dezarhivare = 1
        End Enum

        ''' <summary>
        ''' Default operation kind; this class's own code never reads it.
        ''' </summary>
        Public Property tipul As OperationKind = OperationKind.Arhivare
        Private _parola_zip As String = String.Empty
        Public Property parola_zip As String
            Get
                Return _parola_zip
            End Get
            Set(value As String)
                _parola_zip = value
            End Set
        End Property
        ''' <summary>
        ''' Passed unchanged to SetLevel on the output stream; it defaults to 5.
        ''' </summary>
        Public Property nivel_compresie As Integer = 5
        Public Property tip_arhivare_NET As Boolean = False

        ''' <summary>
        ''' Supplies the FileAccess, FileShare and buffer size used when ArchiveFile opens each
        ''' source file.
        ''' </summary>
        Public Property parametrii_stream_sursa As New streamuri.Parametrii_stream
        Public Property marja_spatiu_liber_pe_disc_MB As Long = 50
        ''' <summary>
        ''' Computed once from the default of 50 MB, which gives 52,428,800 bytes; assigning
        ''' marja_spatiu_liber_pe_disc_MB later does not change it, so set this property directly.
        ''' Free space must be strictly greater than it.
        ''' </summary>
        Public Property marja_spatiu_liber_pe_disc As Long = (1024 * 1024) * marja_spatiu_liber_pe_disc_MB
        ''' <summary>
        ''' A size of zero makes the constructors work out the total themselves.
        ''' </summary>
        Public Property info_sursa As New directoare.info_director
        Public Property cale_fisier_temp As String = String.Empty
        Public Property implicit_cale_fisier_temp As Boolean = True

    End Class

    ''' <summary>
    ''' Recurses into subdirectories before archiving the files of the current directory, so the
    ''' entries of a deeper folder come before those of its parent.
    ''' </summary>
    Private Sub ArchiveDirectory(ByVal cale_director As String)
        Dim director_gol As Boolean = True
        Try
            ' This DirectoryInfo is computed for each directory, but nothing else in this class
            ' reads it.
            variabila_temp_director = New DirectoryInfo(Path.Combine(_destinatie.FullName, cale_director.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1)))
            Dim subdirector As String
            Dim subdirectoare() As String = Directory.GetDirectories(cale_director)
            For Each subdirector In subdirectoare
                ArchiveDirectory(subdirector)
            Next
            Dim fisier As String
            Dim fisiere() As String = Directory.GetFiles(cale_director)
            ' Only thread aborts and over-long paths are caught per file; any other exception
            ' escapes to the outer handlers and ends the loop for the remaining files of this
            ' directory.
            For Each fisier In fisiere
                director_gol = False
                _fisier_sursa = New FileInfo(fisier)
                Try
                    variabila_Temp_fisier = New FileInfo(Path.Combine(_destinatie.FullName, _fisier_sursa.FullName.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1)))
                    If numai_vss = False Then
                        ArchiveFile(_fisier_sursa.FullName, String.Empty)
                    Else
                        ' Once a fatal error is set (for example, when the temporary file cannot
                        ' be deleted), the remaining files of this directory are not processed.
                        If exceptii.GetFatalError() = False Then
                            ArchiveFileViaVss(_fisier_sursa.FullName, String.Empty)
                        Else
                            Exit Sub
                        End If
                    End If
                Catch exep As System.Threading.ThreadAbortException

                Catch exep As PathTooLongException

                    With exceptii
                        .SetPathTooLongFileCount(.GetPathTooLongFileCount + 1)
                    End With
                    RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(_fisier_sursa.FullName, exep.Message))

                End Try

            Next
            ' A directory with no files and no subdirectories still gets an entry, named after its
            ' path plus a fixed suffix, so that empty folders appear in the archive.
            If director_gol = True Then
                If Directory.GetDirectories(cale_director).Length = 0 Then
                    ' The same trimlength is applied as for files, so with source C:\Data\Proj an
                    ' empty C:\Data\Proj\Empty gives an entry starting with Proj\Empty.
                    punct_intrare_zip = New ZipEntry((cale_director & StringTable.LookupString(382293471)).Remove(0, trimlength))
                    stream_destinatie.PutNextEntry(punct_intrare_zip)
                End If
            End If
        Catch exep As System.Threading.ThreadAbortException
            Exit Sub
        Catch exep As DirectoryNotFoundException
            ' A directory that has disappeared counts as fatal, while the access, long-path and
            ' I/O cases below only increase a counter and warn.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatNoticeMessage(cale_director, exep.Message))
            exceptii.SetFatalError(True)
        Catch exep As PathTooLongException
            With exceptii
                .SetPathTooLongDirectoryCount(.GetPathTooLongDirectoryCount + 1)
            End With
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(cale_director, exep.Message))

        Catch exep As UnauthorizedAccessException

            With exceptii
                .SetUnauthorizedDirectoryCount(.GetUnauthorizedDirectoryCount + 1)
            End With
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(exep.Message))
        Catch exep As IOException
            With exceptii
                .SetFileInUseCount(.GetFileInUseCount + 1)
            End With
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(cale_director, exep.Message))
        Catch exep As Exception
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382207233) & exep.Message & StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382207300) & exep.Message & StringTable.LookupString(382335595))
            End If

        Finally
            ' Resets the public success count after each directory in snapshot-only mode;
            ' director_gol is a local, so clearing it has no effect beyond this call.
            If numai_vss = True Then nr_fisiere_succes_vss = 0
            director_gol = False
        End Try
    End Sub

    ''' <summary>
    ''' nume_intrare, when given, supplies the entry name in place of the path that is actually
    ''' read; ArchiveFileViaVss uses this to store a temporary copy under its original name.
    ''' </summary>
    Private Sub ArchiveFile(ByVal cale_fisier As String, ByVal nume_intrare As String)
        ' Paths ending in the suffix used for directory entries are skipped, so they are never
        ' opened as files.
        If cale_fisier.EndsWith(StringTable.LookupString(382293471)) = False Then
            Try

                ' The source is opened before the entry is added, so a file that cannot be opened
                ' leaves no empty entry in the archive.
                Using stream_sursa As New FileStream(cale_fisier, FileMode.Open, param_zip.parametrii_stream_sursa.GetFileAccess, param_zip.parametrii_stream_sursa.GetFileShare, param_zip.parametrii_stream_sursa.GetBufferSize)
                    atribut_fisier = _fisier_sursa.Attributes
                    If nume_intrare = String.Empty Then
                        ' Entry name = full path minus trimlength characters; with trimlength 8,
                        ' C:\Data\Proj\a.txt becomes Proj\a.txt.
                        punct_intrare_zip = New ZipEntry(cale_fisier.Remove(0, trimlength))
                    Else
                        punct_intrare_zip = New ZipEntry(nume_intrare.Remove(0, trimlength))
                    End If
                    stream_destinatie.PutNextEntry(punct_intrare_zip)
                    ' The copy helper also advances the shared progress counters that
                    ' ArchiveFileViaVss later passes on to the snapshot helper.
                    copiere_stream.CopyStream(stream_sursa, stream_destinatie, False)

                End Using
            Catch exep As System.Threading.ThreadAbortException
                Exit Sub
            Catch exep As FileNotFoundException
                RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(cale_fisier, exep.Message))
                ' A file that vanished between listing and opening counts as fatal, which in
                ' snapshot-only mode stops the rest of the directory.
                exceptii.SetFatalError(True)
            Catch exep As UnauthorizedAccessException
                With exceptii
                    .SetUnauthorizedFileCount(.GetUnauthorizedFileCount + 1)
                End With
                ' A skipped file's length is taken off the progress total so that progress can
                ' still reach its end; _fisier_sursa is the file being processed even when a
                ' temporary copy is read.
                copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
                RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(exep.Message))
            Catch exep As PathTooLongException
                With exceptii
                    .SetPathTooLongFileCount(.GetPathTooLongFileCount + 1)
                End With
                copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
                RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(StringTable.LookupString(382284356) & cale_fisier & StringTable.LookupString(382207352), exep.Message))
            Catch exep As IOException
                With exceptii
                    .SetFileInUseCount(.GetFileInUseCount + 1)
                End With
                RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(cale_fisier, exep.Message))
                If numai_vss = False Then ArchiveFileViaVss(cale_fisier, nume_intrare)
            Catch exep As Exception
                RaiseEvent erori(StringTable.LookupString(382208738) & exep.Message)
            End Try
        End If
    End Sub

    Private Sub ArchiveFileViaVss(ByVal cale_fisier As String, ByVal nume_intrare As String)
        If cale_fisier.EndsWith(StringTable.LookupString(382293471)) = False Then
            ' The single temporary file must be free before a new copy is written; if it cannot be
            ' deleted, the run is marked fatal.
            If File.Exists(cale_fisier_temp) Then
                Try
                    IO.File.Delete(cale_fisier_temp)
                Catch exep As Exception
                    RaiseEvent atentionari(StringTable.LookupString(382207018) & cale_fisier_temp & StringTable.LookupString(382290914) & exep.Message)
                    exceptii.SetFatalError(True)
                    Exit Sub
                End Try
            End If

            If poate_fi_folosit_vss = True And vss.HasMountError = False Then

                ' The snapshot is mounted once, on the first file that needs it, and reused for
                ' later files until the constructor releases it.
                If vss.IsVssMounted = False Then
                    vss.MountVssSnapshot(New DirectoryInfo(cale_fisier))
                End If

                If vss.HasMountError = False Then
                    ' Giving the snapshot helper the current total and the bytes done so far lets
                    ' its own progress reporting continue from where the direct copies stopped.
                    vss.dimensiune_totala = copiere_stream.GetTotalSize
                    vss.SetBytesTransferred(copiere_stream.param_progressbar.bytes_transferati)
                    vss.CopyFileFromSnapshot(cale_fisier, cale_fisier_temp)
                    nr_fisiere_fail_vss = vss.nr_fisiere_nu_au_putut_fi_copiate_prin_vss
                    nr_fisiere_succes_vss = vss.nr_fisiere_copiate_prin_vss
                    If vss.copiere_nereusita_prin_vss = False Then
                        RaiseEvent arhivare_fisier_temp_Vss(True)
                        ' The temporary copy is read, but the original path is passed as the entry
                        ' name, so the archive shows the file where it really lives.
                        ArchiveFile(cale_fisier_temp, cale_fisier)
                        RaiseEvent arhivare_fisier_temp_Vss(False)
                    End If
                Else

                    ' After a failed mount, HasMountError makes later calls take the skip branch
                    ' below, which only subtracts each file's length from the progress total.
                    eroare_la_montare_vss = vss.HasMountError
                End If
            Else
                copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
            End If

        End If
    End Sub

    ''' <summary>
    ''' Works out how much of each full path to drop so that entry names start at the archived item.
    ''' Example: for C:\Data\Proj the parent C:\Data has 7 characters and is not the root, so 1 is
    ''' added for the separator, giving 8. For C:\Proj the parent C:\ is the root and already ends
    ''' in a separator, so the value stays 3.
    ''' </summary>
    Private Sub ConfigureStream(ByVal cale As String, ByVal parametri As ZIP.Parametrii)
        trimlength = Directory.GetParent(cale).ToString.Length
        If Directory.GetParent(cale).Name <> Directory.GetDirectoryRoot(cale) Then
            trimlength = trimlength + 1
        End If
        ' A password is set only when one was given, and surrounding spaces are trimmed first, so
        ' the password a user must type is the trimmed one.
        If parametri.parola_zip <> String.Empty Then
            stream_destinatie.Password = parametri.parola_zip.Trim

        End If
        stream_destinatie.SetLevel(parametri.nivel_compresie)
    End Sub

    ''' <summary>
    ''' Drops the options and the snapshot helper; it runs in the constructors' Finally after the
    ''' snapshot has been released, so it must stay after vss.ReleaseSnapshot.
    ''' </summary>
    Private Sub ReleaseResources()
        If param_zip IsNot Nothing Then
            param_zip = Nothing
        End If


        If vss IsNot Nothing Then
            vss = Nothing
        End If

    End Sub

End Class
