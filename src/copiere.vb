Imports System.IO

''' <summary>
''' Every copying method is private and reached only from the constructors. After New returns, the
''' caller reads exceptii, nr_fisiere_succes_vss, nr_fisiere_fail_vss and eroare_la_montare_vss.
''' </summary>
<Serializable()> _
Public NotInheritable Class Copiere
    Inherits parametrii_generali
    ''' <summary>
    ''' The events are Shared, so a handler receives messages from every Copiere instance and stays
    ''' attached, keeping its target object referenced, until it is removed. Several error paths
    ''' pick their text by limba.GetCurrentLanguage and raise erori only for Ro or En.
    ''' </summary>
    Public Shared Event erori As ErrorHandler
    Public Shared Event atentionari As WarningHandler
    Public Shared Event info As InfoHandler

    ''' <summary>
    ''' Because the copy runs inside the constructor, handlers must be attached through these
    ''' wrappers before New is called, or they miss the messages of that run.
    ''' </summary>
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
    ''' <summary>
    ''' Per-instance results of the run. SetTargetExists and SetFatalError record why no copy was
    ''' attempted, and the other counters record per-file and per-folder failures.
    ''' </summary>
    Public exceptii As New directoare.exceptii
    ''' <summary>
    ''' Holds the same parametrii object the caller passed, so the forced mode and the refreshed
    ''' info_sursa set here are visible to the caller. finalizare_copiere sets it to Nothing.
    ''' </summary>
    Private param_copiere As parametrii
    ''' <summary>
    ''' Copied from vss after each snapshot retry in CopiereFD_cu_VSS_Backup_Restore. They stay 0
    ''' when no retry happened, and the folder VSS mode does not update them.
    ''' </summary>
    Public nr_fisiere_succes_vss As Integer = 0
    Public nr_fisiere_fail_vss As Integer = 0
    'folderul se copiaza integral
    Sub New(ByVal info_director_sursa As IO.DirectoryInfo, ByVal info_director_destinatie As IO.DirectoryInfo, ByVal parametri_copiere As parametrii, ByVal se_va_folosi_VSS As Boolean, ByVal numai_prin_vss As Boolean)

        'setam _sursa si destinatie
        If parametri_copiere.tip_copiere <> parametrii.TransferMode.Windows Then
            ' Windows mode is never changed. Without VSS, Normal is forced. With VSS and
            ' numai_prin_vss, VSS is forced. Otherwise the passed mode is kept, Combinat by default.
            ' The caller's parametrii object is modified in place.
            If se_va_folosi_VSS = False Then
                parametri_copiere.tip_copiere = parametrii.TransferMode.Normal
            ElseIf numai_prin_vss Then
                parametri_copiere.tip_copiere = parametrii.TransferMode.VSS
            End If
        End If
        ' These two calls must come before anything reads _sursa or _destinatie below, because the
        ' drive checks and the path arithmetic all use those fields.
        SourceDirectory(info_director_sursa)
        DestinationDirectory(info_director_destinatie)

        param_copiere = parametri_copiere
        ' If either drive is not ready, nothing is copied and neither the mode dispatch nor
        ' finalizare_copiere runs. The Else branch reports the drive and sets a fatal error.
        If New IO.DriveInfo(_sursa.Root.ToString).IsReady And New IO.DriveInfo(_destinatie.Root.ToString).IsReady Then
            ' Windows mode skips the size summary, the existence check and the free-space check.
            ' It hands the whole folder to the shell copy under _destinatie, using the source
            ' folder's name.
            If param_copiere.tip_copiere <> parametrii.TransferMode.Windows Then
                ' A dimensiune of 0 is taken as not yet measured, so the tree is summarised here.
                ' A caller that already filled info_sursa avoids a second walk.
                If param_copiere.info_sursa.dimensiune = 0 Then
                    param_copiere.info_sursa = directoare.GetDirectorySummary(_sursa.FullName)
                End If
                ' copiere_stream and vss get the same total, so the percentage computed by either
                ' copy path divides by the same number.
                copiere_stream.SetTotalSize(param_copiere.info_sursa.dimensiune)
                vss.dimensiune_totala = param_copiere.info_sursa.dimensiune
                'verificam daca exista deja directorul destinatie (sursa nu este radacina discului)
                If New IO.DirectoryInfo(IO.Path.Combine(_destinatie.FullName, info_director_sursa.FullName.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1))).Exists And info_director_sursa.FullName <> info_director_sursa.Root.ToString Then
                    ' An existing target stops the copy without a fatal error; only the flag and
                    ' the warning record it.
                    exceptii.SetTargetExists(True)
                    RaiseEvent atentionari(StringTable.LookupString(382333675) + IO.Path.Combine(_destinatie.FullName, info_director_sursa.FullName.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1)) + StringTable.LookupString(382333494))
                Else
                    'verificam spatiul sa vedem daca este mai mare decat cel ocupat de fisierul care urmeaza sa fie copiat
                    If param_copiere.info_sursa.dimensiune < New IO.DriveInfo(_destinatie.Root.ToString).AvailableFreeSpace - param_copiere.marja_spatiu_liber_pe_disc Then
                        ' The Finally below runs on every exit from this Try, including the Exit
                        ' Sub calls in the VSS branch and a thread abort.
                        Try
                            Select Case param_copiere.tip_copiere
                                Case parametrii.TransferMode.Normal
                                    ' Normal leaves poate_fi_folosit_vss False, so copiere_fisiere
                                    ' has no snapshot fallback and size mismatches are only
                                    ' counted.
                                    copiere_directoare(_sursa.FullName, _destinatie.FullName)
                                Case parametrii.TransferMode.Combinat
                                    ' The snapshot fallback is enabled only for a fixed drive
                                    ' whose uppercased file system name equals the looked-up
                                    ' string, and only when IsVssAvailable returns True.
                                    If New IO.DriveInfo(_sursa.Root.ToString).DriveType = IO.DriveType.Fixed And New IO.DriveInfo(_sursa.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable Then
                                        poate_fi_folosit_vss = True
                                    Else
                                        poate_fi_folosit_vss = False
                                        If vss.IsVssAvailable = False Then
                                            ' Without the fallback, Combinat still copies. The
                                            ' warning only tells whether VSS itself or the drive
                                            ' type and format ruled it out.
                                            RaiseEvent atentionari(StringTable.LookupString(382333527))
                                        Else
                                            RaiseEvent atentionari(StringTable.LookupString(382333929) + _sursa.Root.ToString + StringTable.LookupString(382329062) + New IO.DriveInfo(_sursa.Root.ToString).DriveType.ToString + StringTable.LookupString(382333729) + New IO.DriveInfo(_sursa.Root.ToString).DriveFormat + StringTable.LookupString(382333737))
                                        End If
                                    End If
                                    ' The streaming walk runs in both outcomes. A snapshot is
                                    ' mounted only when the first file needs a retry.
                                    copiere_directoare(_sursa.FullName, _destinatie.FullName)
                                Case parametrii.TransferMode.VSS
                                    Try
                                        ' Pure VSS mode uses the same eligibility test but, unlike
                                        ' Combinat, gives up instead of streaming.
                                        If New IO.DriveInfo(_sursa.Root.ToString).DriveType = IO.DriveType.Fixed And New IO.DriveInfo(_sursa.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable Then
                                            poate_fi_folosit_vss = True
                                        Else
                                            poate_fi_folosit_vss = False
                                            If vss.IsVssAvailable = False Then
                                                RaiseEvent atentionari(StringTable.LookupString(382333527))
                                                ' Exit Sub leaves through the Finally, so the
                                                ' summary refresh, ReleaseSnapshot and
                                                ' finalizare_copiere still run; the same holds for
                                                ' the Exit Sub below.
                                                Exit Sub
                                            Else
                                                RaiseEvent atentionari(StringTable.LookupString(382333929) + _sursa.Root.ToString + StringTable.LookupString(382329062) + New IO.DriveInfo(_sursa.Root.ToString).DriveType.ToString + StringTable.LookupString(382333729) + New IO.DriveInfo(_sursa.Root.ToString).DriveFormat + StringTable.LookupString(382333737))
                                            End If
                                            Exit Sub
                                        End If
                                        'creem shadow copy pt. director
                                        vss.MountVssSnapshot(_sursa)
                                        ' A failed mount is caught inside MountVssSnapshot, which
                                        ' clears the mounted flag. The walk still runs, and each
                                        ' CopyFileFromSnapshot call then tries its own mount.
                                        copiere_directoare_cu_VSS(_sursa.FullName, _destinatie.FullName)
                                    Catch ex As Threading.ThreadAbortException
                                    Catch ex As Exception
                                        ' Failures from mounting or walking the tree are reported
                                        ' here and do not reach the outer general handler. The
                                        ' empty abort handler above lets the runtime raise the
                                        ' abort again to the outer Catch.
                                        If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                                            RaiseEvent erori(StringTable.LookupString(382209173) + ex.Message + StringTable.LookupString(382335595))
                                        ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                                            RaiseEvent erori(StringTable.LookupString(382209253) + ex.Message + StringTable.LookupString(382335595))
                                        End If
                                    End Try
                            End Select
                        Catch exc_tread As Threading.ThreadAbortException
                            ' The runtime raises a ThreadAbortException again after this handler.
                            ' The Finally therefore runs and the abort continues past the
                            ' constructor after this warning with the current date and time.
                            RaiseEvent atentionari(StringTable.LookupString(382209081) & Now().ToLongDateString & StringTable.LookupString(382333729) & Now.ToLongTimeString & StringTable.LookupString(382209109))
                        Catch e As Exception
                            ' Unlike the VSS branch handler, this outer general message carries no
                            ' exception text.
                            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                                RaiseEvent erori(StringTable.LookupString(382209484))
                            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                                RaiseEvent erori(StringTable.LookupString(382209366))
                            End If
                        Finally
                            ' Runs even after errors or an abort, refreshing info_sursa on the
                            ' caller's object from the source as it is now. It must come before
                            ' finalizare_copiere, which sets param_copiere to Nothing.
                            param_copiere.info_sursa = directoare.GetDirectorySummary(_sursa.FullName)
                            ' In Normal mode, and in Combinat runs that never mounted, no backup
                            ' components exist and the call does nothing.
                            vss.ReleaseSnapshot()
                            ' Sets vss and param_copiere to Nothing, so the instance cannot run
                            ' another copy.
                            finalizare_copiere()
                        End Try
                    Else
                        ' Not enough room: the formatted drive message, then the free space and
                        ' the margin, both formatted by directoare.FormatSize, and finally the run
                        ' is marked fatal.
                        RaiseEvent atentionari(directoare.exceptii.mesaje.FormatDetailedMessage(_destinatie.Root.ToString, String.Empty, String.Empty))
                        RaiseEvent atentionari(StringTable.LookupString(382209775) + directoare.FormatSize(New IO.DriveInfo(_destinatie.Root.ToString).AvailableFreeSpace) + StringTable.LookupString(382282868))
                        RaiseEvent atentionari(StringTable.LookupString(382209540) + directoare.FormatSize(param_copiere.marja_spatiu_liber_pe_disc) + StringTable.LookupString(382282868))
                        exceptii.SetFatalError(True)
                    End If
                End If
            Else
                'metoda copiere s folosit in sistem special windows
                Copiere_directoare_Windows_method(_sursa.FullName, IO.Path.Combine(_destinatie.FullName, _sursa.Name))
            End If

        Else
            'director dispozitiv neconectat
            If New IO.DriveInfo(_sursa.Root.ToString).IsReady = False Then
                ' Source readiness is tested first, so when both drives are missing only the
                ' source root is reported.
                RaiseEvent atentionari(StringTable.LookupString(382294756) & _sursa.Root.ToString & StringTable.LookupString(382294781))
            Else
                RaiseEvent atentionari(StringTable.LookupString(382294756) & _destinatie.Root.ToString & StringTable.LookupString(382294781))
            End If
            'mesaj & opreste executia thread
            exceptii.SetFatalError(True)
        End If
    End Sub
    ''' <summary>
    ''' This constructor copies a single file. Unlike the folder constructor, it takes no VSS-only
    ''' flag, so with VSS allowed the passed mode is kept as is.
    ''' </summary>
    Sub New(ByVal info_fisier_sursa As IO.FileInfo, ByVal info_director_destinatie As IO.DirectoryInfo, ByVal parametri_copiere As parametrii, ByVal se_va_folosi_VSS As Boolean)
        ' The whole single-file run sits in one Try. Exceptions raised outside copiere_fisiere,
        ' such as those from building the paths or from the drive checks, end as warnings or
        ' errors instead of escaping New.
        Try
            'setam _sursa si destinatie
            If parametri_copiere.tip_copiere <> parametrii.TransferMode.Windows Then
                If se_va_folosi_VSS = False Then
                    parametri_copiere.tip_copiere = parametrii.TransferMode.Normal
                End If
            End If
            ' SourceFile must come first because the destination file name is taken from
            ' _fisier_sursa.Name.
            SourceFile(info_fisier_sursa)
            DestinationFile(New IO.FileInfo(IO.Path.Combine(info_director_destinatie.FullName, _fisier_sursa.Name)))

            'setparam copiere
            param_copiere = parametri_copiere

            ' CopiereFD_cu_VSS_Backup_Restore does nothing unless DestinationDirectory() exists,
            ' so the folder is set here even though the paths above already point into it.
            DestinationDirectory(info_director_destinatie)

            ' Readiness is tested on the roots of the two files' directories.
            If New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).IsReady And New IO.DriveInfo(_fisier_destinatie.Directory.Root.ToString).IsReady Then
                If param_copiere.tip_copiere <> parametrii.TransferMode.Windows Then
                    If param_copiere.info_sursa.dimensiune = 0 Then
                        ' Only the dimensiune member is filled, with the single file's length in
                        ' bytes, instead of replacing info_sursa with a folder summary.
                        param_copiere.info_sursa.dimensiune = _fisier_sursa.Length
                    End If
                    copiere_stream.SetTotalSize(param_copiere.info_sursa.dimensiune)
                    vss.dimensiune_totala = param_copiere.info_sursa.dimensiune
                    'verificam daca va exista calea fisierului * daca exista => eraore
                    If DestinationFile().Exists Then
                        exceptii.SetTargetExists(True)
                        RaiseEvent atentionari(StringTable.LookupString(382209571) + DestinationFile().FullName + StringTable.LookupString(382333494))
                    Else
                        'verificam spatiul sa vedem daca este mai mare decat cel ocupat de fisierul care urmeaza sa fie copiat
                        If param_copiere.info_sursa.dimensiune < New IO.DriveInfo(_fisier_destinatie.Directory.Root.ToString).AvailableFreeSpace - param_copiere.marja_spatiu_liber_pe_disc Then
                            Try
                                Select Case param_copiere.tip_copiere
                                    Case parametrii.TransferMode.Normal
                                        ' Normal streams the file with no snapshot fallback, since
                                        ' poate_fi_folosit_vss keeps its False default.
                                        copiere_fisiere(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                                    Case parametrii.TransferMode.Combinat
                                        ' Same eligibility test as the folder constructor.
                                        ' Combinat copies in either case, and only the fallback
                                        ' depends on the result.
                                        If New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveType = IO.DriveType.Fixed And New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveFormat.ToUpper = StringTable.LookupString(382333506) And vss.IsVssAvailable Then
                                            poate_fi_folosit_vss = True
                                        Else
                                            poate_fi_folosit_vss = False
                                            If vss.IsVssAvailable = False Then
                                                RaiseEvent atentionari(StringTable.LookupString(382333527))
                                            Else
                                                RaiseEvent atentionari(StringTable.LookupString(382333929) + _fisier_sursa.Directory.Root.ToString + StringTable.LookupString(382329062) + New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveType.ToString + StringTable.LookupString(382333729) + New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).DriveFormat + StringTable.LookupString(382333737))
                                            End If
                                        End If
                                        copiere_fisiere(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                                    ' Here VSS mode mounts the volume of the file's directory
                                    ' without first running the eligibility or IsVssAvailable test
                                    ' used by the folder constructor.
                                    Case parametrii.TransferMode.VSS
                                        Try
                                            'creem shadow copy pt. director
                                            vss.MountVssSnapshot(_fisier_sursa.Directory)
                                            ' The destination was checked above not to exist, so
                                            ' CopyFileFromSnapshot judges success by the file
                                            ' appearing.
                                            vss.CopyFileFromSnapshot(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                                            'demontam snapshot
                                            vss.ReleaseSnapshot()
                                        Catch ex As Threading.ThreadAbortException
                                        Catch ex As Exception
                                            ' The error text here adds ex.Source between the
                                            ' message and the closing string.
                                            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                                                RaiseEvent erori(StringTable.LookupString(382209627) & ex.Message & StringTable.LookupString(382290914) & ex.Source & StringTable.LookupString(382335595))
                                            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                                                RaiseEvent erori(StringTable.LookupString(382209964) & ex.Message & StringTable.LookupString(382290914) & ex.Source & StringTable.LookupString(382335595))
                                            End If

                                        End Try
                                End Select
                            Catch exc_tread As Threading.ThreadAbortException
                                ' As in the folder constructor, the Finally runs after this
                                ' warning and the abort then continues.
                                RaiseEvent atentionari(StringTable.LookupString(382209081) & Now().ToLongDateString & StringTable.LookupString(382333729) & Now.ToLongTimeString & StringTable.LookupString(382209109))

                            Catch ex As Exception
                                If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                                    RaiseEvent erori(StringTable.LookupString(382209797) + ex.Message + StringTable.LookupString(382335595))
                                ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                                    RaiseEvent erori(StringTable.LookupString(382209880) + ex.Message + StringTable.LookupString(382335595))
                                End If
                            Finally
                                ' Snapshots are released only when VSS use was allowed. When it
                                ' was disallowed, the mode was forced to Normal and nothing was
                                ' mounted.
                                If se_va_folosi_VSS = True Then
                                    vss.ReleaseSnapshot()
                                End If
                                ' As in the folder constructor, vss and param_copiere are dropped
                                ' at the end.
                                finalizare_copiere()
                            End Try
                        Else
                            ' Not enough room: the same three warnings as for folders, measured on
                            ' the destination file's root, followed by a fatal error.
                            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatDetailedMessage(_fisier_destinatie.Directory.Root.ToString, String.Empty, String.Empty))
                            RaiseEvent atentionari(StringTable.LookupString(382209775) + directoare.FormatSize(New IO.DriveInfo(_fisier_destinatie.Directory.Root.ToString).AvailableFreeSpace) + StringTable.LookupString(382282868))
                            RaiseEvent atentionari(StringTable.LookupString(382209540) + directoare.FormatSize(param_copiere.marja_spatiu_liber_pe_disc) + StringTable.LookupString(382282868))
                            exceptii.SetFatalError(True)
                        End If
                    End If
                Else
                    ' Windows mode copies straight to the computed destination file, without the
                    ' existence and space checks.
                    Copiere_fisier_Windows_method(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                End If
            Else
                'director dispozitiv neconectat
                If New IO.DriveInfo(_fisier_sursa.Directory.Root.ToString).IsReady = False Then
                    ' The source root is checked first, so only it is reported when both roots are
                    ' missing.
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _fisier_sursa.Directory.Root.ToString & StringTable.LookupString(382294781))
                Else
                    RaiseEvent atentionari(StringTable.LookupString(382294756) & _fisier_destinatie.Directory.Root.ToString & StringTable.LookupString(382294781))
                End If
                'mesaj & opreste executia thread
                exceptii.SetFatalError(True)
            End If
        Catch exc_tread As Threading.ThreadAbortException
        Catch exc_sistem As IO.FileNotFoundException
            'preluate din clase streamuri
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(_fisier_sursa.FullName, exc_sistem.Message))
        Catch exc_sistem As IO.PathTooLongException
            ' The path shown is _destinatie combined with the source path after the first
            ' occurrence of the looked-up string, not the last occurrence used for folders.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(IO.Path.Combine(_destinatie.FullName, _fisier_sursa.FullName.Substring(_fisier_sursa.FullName.IndexOf(StringTable.LookupString(382281184)) + 1)), exc_sistem.Message))
        Catch ex As Exception
            ' Any other failure is reported by language and not rethrown.
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382208193) + ex.Message + StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382208020) + ex.Message + StringTable.LookupString(382335595))
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Copies one folder of the tree by streaming. It creates the matching destination folder,
    ''' descends into every subfolder, then streams this folder's files through copiere_fisiere.
    ''' </summary>
    Private Sub copiere_directoare(ByVal director_sursa As String, ByVal director_destinatie As String)
        ' The destination is rebuilt from _sursa on each call. The cut position is the last
        ' occurrence of the looked-up string in _sursa.FullName, not in director_sursa, so every
        ' depth is cut at the same offset. If that position is 9, each nested path drops its first
        ' 10 characters before being combined with _destinatie.FullName.
        director_destinatie = IO.Path.Combine(Me._destinatie.FullName, director_sursa.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1))
        Try

            'cream director
            IO.Directory.CreateDirectory(director_destinatie)
            'pt fiecare director continut in acesta reapelam metoda recursiv
            Dim director As String
            ' Subfolders are copied before this folder's files, depth first. A failure while
            ' listing stops this folder's work but not that of sibling folders handled by the
            ' caller.
            For Each director In IO.Directory.GetDirectories(director_sursa)
                copiere_directoare(director, director_destinatie)
            Next
            'copiere directoare continut
            Dim fisier As String
            ' Files are listed only after all subfolders return. The Finally of those recursive
            ' calls has cleared _fisier_sursa and _fisier_destinatie, and each iteration sets them
            ' again.
            For Each fisier In IO.Directory.GetFiles(director_sursa)
                ' copiere_fisiere reads _fisier_sursa.Length in its error handlers to shrink the
                ' progress total, so the shared field must hold this file before the call.
                _fisier_sursa = New IO.FileInfo(fisier)
                Try
                    ' Same offset rule as for folders, applied to the file's full path.
                    _fisier_destinatie = New IO.FileInfo(IO.Path.Combine(Me._destinatie.FullName, _fisier_sursa.FullName.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1)))
                    atribut_fisier = _fisier_sursa.Attributes
                    copiere_fisiere(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                Catch exc_tread As Threading.ThreadAbortException
                Catch exc_sistem As IO.PathTooLongException
                    ' A path too long for one file is counted against files, and the loop goes on
                    ' to the next file. Other exceptions from this step leave the loop and end the
                    ' file copying for this folder.
                    exceptii.SetPathTooLongFileCount(exceptii.GetPathTooLongFileCount + 1)
                    RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(_fisier_sursa.FullName, exc_sistem.Message))
                End Try
            Next
        Catch exc_tread As Threading.ThreadAbortException
        Catch exc_sistem As IO.DirectoryNotFoundException
            'director inexistent
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatNoticeMessage(director_sursa, exc_sistem.Message))
            ' DirectoryNotFoundException and PathTooLongException derive from IOException. Their
            ' handlers must stay above the IOException one, or these failures would be counted as
            ' files in use.
            exceptii.SetDirectoryNotFoundCount(exceptii.GetDirectoryNotFoundCount + 1)
        Catch exc_sistem As IO.PathTooLongException
            exceptii.SetPathTooLongDirectoryCount(exceptii.GetPathTooLongDirectoryCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(director_sursa, exc_sistem.Message))
        Catch exc_sistem As UnauthorizedAccessException
            ' Access denied on the folder is counted against folders, and the folder's remaining
            ' files are not attempted.
            exceptii.SetUnauthorizedDirectoryCount(exceptii.GetUnauthorizedDirectoryCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(exc_sistem.Message))
        Catch exc_sistem As IO.IOException
            ' Any other IOException at folder level is counted with the file-in-use counter.
            exceptii.SetFileInUseCount(exceptii.GetFileInUseCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(director_sursa, exc_sistem.Message))
        Catch ex As Exception
            ' In English the error also carries the source and stack trace of the exception.
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount + 1)
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382208097) + ex.Message + StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382208418) + ex.Message + StringTable.LookupString(382290914) + ex.Source + StringTable.LookupString(382290914) + ex.StackTrace + StringTable.LookupString(382335595))
            End If
        Finally
            ' Clearing the shared file fields here leaves the parent call's fields at Nothing
            ' after each recursive return, until its own file loop sets them again.
            If _fisier_sursa IsNot Nothing Then
                _fisier_sursa = Nothing
            End If
            If _fisier_destinatie IsNot Nothing Then
                _fisier_destinatie = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Same walk as copiere_directoare, but each file is read through the mounted snapshot with
    ''' vss.CopyFileFromSnapshot. There is no IOException handler, so such errors fall to the
    ''' general handler and its counter.
    ''' </summary>
    Private Sub copiere_directoare_cu_VSS(ByVal director_sursa As String, ByVal director_destinatie As String)
        director_destinatie = IO.Path.Combine(Me._destinatie.FullName, director_sursa.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1))
        Try

            'cream director
            IO.Directory.CreateDirectory(director_destinatie)
            'pt fiecare director continut in acesta reapelam metoda recursiv
            Dim director As String
            For Each director In IO.Directory.GetDirectories(director_sursa)
                copiere_directoare_cu_VSS(director, director_destinatie)
            Next
            'copiere directoare continut
            Dim fisier As String
            ' Folders and files are listed from the live volume; only the file contents are read
            ' from the snapshot.
            For Each fisier In IO.Directory.GetFiles(director_sursa)
                _fisier_sursa = New IO.FileInfo(fisier)
                Try
                    _fisier_destinatie = New IO.FileInfo(IO.Path.Combine(Me._destinatie.FullName, _fisier_sursa.FullName.Substring(_sursa.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1)))
                    atribut_fisier = _fisier_sursa.Attributes
                    ' The snapshot copy updates vss progress and counters itself; copiere_stream
                    ' is not involved on this path.
                    vss.CopyFileFromSnapshot(_fisier_sursa.FullName, _fisier_destinatie.FullName)
                Catch exc_tread As Threading.ThreadAbortException
                Catch exc_sistem As IO.PathTooLongException
                    exceptii.SetPathTooLongFileCount(exceptii.GetPathTooLongFileCount + 1)
                    RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(_fisier_sursa.FullName, exc_sistem.Message))
                End Try
            Next
        Catch exc_tread As Threading.ThreadAbortException
        Catch exc_sistem As IO.DirectoryNotFoundException
            'director inexistent
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatNoticeMessage(director_sursa, exc_sistem.Message))
            exceptii.SetDirectoryNotFoundCount(exceptii.GetDirectoryNotFoundCount + 1)
        Catch exc_sistem As IO.PathTooLongException
            exceptii.SetPathTooLongDirectoryCount(exceptii.GetPathTooLongDirectoryCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(director_sursa, exc_sistem.Message))
        Catch exc_sistem As UnauthorizedAccessException
            exceptii.SetUnauthorizedDirectoryCount(exceptii.GetUnauthorizedDirectoryCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(exc_sistem.Message))
        Catch ex As Exception
            ' Unexpected failures are counted before the language-specific error is raised; with
            ' any other language only the counter changes.
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount + 1)
            If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                RaiseEvent erori(StringTable.LookupString(382208486) + ex.Message + StringTable.LookupString(382335595))
            ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                RaiseEvent erori(StringTable.LookupString(382208294) + ex.Message + StringTable.LookupString(382335595))
            End If
        Finally
            If _fisier_sursa IsNot Nothing Then
                _fisier_sursa = Nothing
            End If
            If _fisier_destinatie IsNot Nothing Then
                _fisier_destinatie = Nothing
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Streams one file with copiere_stream, then checks the size and CRC results. In Combinat mode
    ''' with poate_fi_folosit_vss set, a size mismatch or an IOException retries the file from the
    ''' snapshot through CopiereFD_cu_VSS_Backup_Restore. When a file is skipped, its length is
    ''' taken off copiere_stream's total.
    ''' </summary>
    Private Sub copiere_fisiere(ByVal fisier_sursa As String, ByVal fisier_destinatie As String)
        Try
            ' Access, share mode and buffer size for the source come from
            ' param_copiere.parametrii_stream_sursa, so whether a file held by another process can
            ' be opened depends on those settings.
            Using stream_sursa As New IO.FileStream(fisier_sursa, IO.FileMode.Open, param_copiere.parametrii_stream_sursa.GetFileAccess, param_copiere.parametrii_stream_sursa.GetFileShare, param_copiere.parametrii_stream_sursa.GetBufferSize)
                ' FileMode.Create creates the destination or truncates an existing file of that
                ' name.
                Using stream_destinatie As New IO.FileStream(fisier_destinatie, IO.FileMode.Create)
                    ' AreFilesSameSize and IsFileCorrupt are read from copiere_stream after both
                    ' Using blocks have closed the streams.
                    copiere_stream.CopyStream(stream_sursa, stream_destinatie, param_copiere.verifica_crc32_copiere)
                End Using
            End Using
            ' A size mismatch is handled according to poate_fi_folosit_vss. With it set, the error
            ' is raised and the file is copied again from the snapshot; without it, the mismatch
            ' is only reported and counted.
            If copiere_stream.AreFilesSameSize = False Then
                If poate_fi_folosit_vss = True Then
                    RaiseEvent erori(StringTable.LookupString(382208345) & fisier_sursa & StringTable.LookupString(382208658) & New IO.FileInfo(fisier_sursa).Length & StringTable.LookupString(382208676) & fisier_destinatie & StringTable.LookupString(382208658) & New IO.FileInfo(fisier_destinatie).Length & StringTable.LookupString(382208706))
                    CopiereFD_cu_VSS_Backup_Restore(fisier_sursa, fisier_destinatie)
                    ' copiere_nereusita_prin_vss is cleared at the start of CopyFileFromSnapshot
                    ' and set when the destination is missing afterwards. True counts a size
                    ' error; False counts a size error repaired by the snapshot copy.
                    If vss.copiere_nereusita_prin_vss = True Then
                        exceptii.SetSizeErrorCount(exceptii.GetSizeErrorCount + 1)
                    Else
                        exceptii.SetSizeErrorCopiedCount(exceptii.GetSizeErrorCopiedCount + 1)
                    End If
                ElseIf poate_fi_folosit_vss = False Then
                    RaiseEvent erori(StringTable.LookupString(382208345) & fisier_sursa & StringTable.LookupString(382208658) & New IO.FileInfo(fisier_sursa).Length & StringTable.LookupString(382208676) & fisier_destinatie & StringTable.LookupString(382208658) & New IO.FileInfo(fisier_destinatie).Length & StringTable.LookupString(382208733))
                    exceptii.SetSizeErrorCount(exceptii.GetSizeErrorCount + 1)
                End If
            End If
            ' The CRC result comes from the stream copy alone, so it is counted even when a
            ' snapshot retry followed.
            If copiere_stream.IsFileCorrupt = True Then
                exceptii.SetCrcErrorCount(exceptii.GetCrcErrorCount + 1)
                RaiseEvent erori(StringTable.LookupString(382208738) & fisier_destinatie & StringTable.LookupString(382208752))
            End If
        Catch exc_tread As Threading.ThreadAbortException
        Catch exc_sistem As IO.FileNotFoundException
            'preluate din clase streamuri
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(fisier_sursa, exc_sistem.Message))
            exceptii.SetFileNotFoundCount(exceptii.GetFileNotFoundCount + 1)
            ' The skipped file leaves the progress total: with a total of 1,000,000 bytes and a
            ' 200,000-byte file, the total becomes 800,000.
            copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
        Catch exc_sistem As UnauthorizedAccessException
            ' Access denied on a file uses the file counter, which is separate from the folder
            ' counter used by the walk.
            exceptii.SetUnauthorizedFileCount(exceptii.GetUnauthorizedFileCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(exc_sistem.Message))
            copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
        Catch exc_sistem As IO.PathTooLongException
            exceptii.SetPathTooLongFileCount(exceptii.GetPathTooLongFileCount + 1)
            copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
            ' The warning shows a destination-style path built from the text after the first
            ' occurrence of the looked-up string in the source path.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(IO.Path.Combine(_destinatie.FullName, fisier_sursa.Substring(fisier_sursa.IndexOf(StringTable.LookupString(382281184)) + 1)), exc_sistem.Message))
        Catch exc_sistem As IO.IOException
            ' FileNotFoundException and PathTooLongException are IOExceptions too, so they must be
            ' caught above. What reaches here is counted with the file-in-use counter.
            exceptii.SetFileInUseCount(exceptii.GetFileInUseCount + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(fisier_sursa, exc_sistem.Message))
            ' A snapshot retry is tried only when the fallback is enabled and no earlier mount
            ' failed; otherwise the file is dropped from the progress total.
            If poate_fi_folosit_vss Then
                If vss.HasMountError = False Then
                    CopiereFD_cu_VSS_Backup_Restore(fisier_sursa, fisier_destinatie)
                Else
                    copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
                End If
            Else
                copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
            End If
        Catch ex As Exception
            ' Unexpected failures are counted and reported without language selection.
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount + 1)
            RaiseEvent erori(StringTable.LookupString(382208738) + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Retries one file from a Volume Shadow Copy snapshot, mounting it on first use in Combinat
    ''' mode. It shares copiere_stream's byte total and transferred count with vss, so progress
    ''' continues where the stream copy left off.
    ''' </summary>
    Private Sub CopiereFD_cu_VSS_Backup_Restore(ByVal sursa_fisier As String, ByVal destinatie_fisier As String)
        ' With no existing destination folder nothing happens, not even the counter copy at the
        ' end.
        If DestinationDirectory().Exists Then
            ' Only Combinat retries from the snapshot; in any other mode the file's length leaves
            ' the progress total.
            If param_copiere.tip_copiere = parametrii.TransferMode.Combinat Then
                ' Mounting happens once per run: later retries reuse the snapshot, and after a
                ' mount error no further mount is tried. MountVssSnapshot uses only the root name
                ' of the path, so passing the file path as a DirectoryInfo selects the file's
                ' volume.
                If vss.IsVssMounted = False And vss.HasMountError = False Then
                    vss.MountVssSnapshot(New IO.DirectoryInfo(sursa_fisier))
                End If
                If vss.HasMountError = False Then
                    ' Counts are synced before the copy and written back after it. If the stream
                    ' copy had moved 400,000 bytes and the file has 100,000, vss starts at
                    ' 400,000, adds the file length when done, and 500,000 is written back to
                    ' copiere_stream.
                    vss.dimensiune_totala = copiere_stream.GetTotalSize
                    vss.SetBytesTransferred(copiere_stream.param_progressbar.bytes_transferati)
                    vss.CopyFileFromSnapshot(sursa_fisier, destinatie_fisier)
                    copiere_stream.param_progressbar.bytes_transferati = vss.GetBytesTransferred
                Else
                    ' Records the failure on this instance so the caller can see that the fallback
                    ' was unavailable.
                    eroare_la_montare_vss = vss.HasMountError
                End If
            Else
                copiere_stream.SetTotalSize(copiere_stream.GetTotalSize - _fisier_sursa.Length)
            End If
            ' The vss counters accumulate over the run, so these fields show the totals so far,
            ' not just this file.
            nr_fisiere_fail_vss = vss.nr_fisiere_nu_au_putut_fi_copiate_prin_vss
            nr_fisiere_succes_vss = vss.nr_fisiere_copiate_prin_vss

        End If
    End Sub
    ''' <summary>
    ''' Hands the folder copy to the Microsoft.VisualBasic FileSystem with all shell dialogs shown.
    ''' Because of UICancelOption.ThrowException, cancelling in the dialog raises
    ''' OperationCanceledException, which is reported as an interrupted copy.
    ''' </summary>
    Private Sub Copiere_directoare_Windows_method(ByVal sursa As String, ByVal destinatie As String)
        Try
            My.Computer.FileSystem.CopyDirectory(sursa, destinatie, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
        Catch ex As OperationCanceledException
            RaiseEvent atentionari(StringTable.LookupString(382208524))
            exceptii.SetWindowsCopyInterrupted(True)
        Catch ex As Exception
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount + 1)
            RaiseEvent erori(StringTable.LookupString(382208738) + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Single-file counterpart with its own cancel message; it sets the same interrupted flag.
    ''' </summary>
    Private Sub Copiere_fisier_Windows_method(ByVal sursa As String, ByVal destinatie As String)
        Try
            My.Computer.FileSystem.CopyFile(sursa, destinatie, Microsoft.VisualBasic.FileIO.UIOption.AllDialogs, Microsoft.VisualBasic.FileIO.UICancelOption.ThrowException)
        Catch ex As OperationCanceledException
            RaiseEvent atentionari(StringTable.LookupString(382208948))
            exceptii.SetWindowsCopyInterrupted(True)
        Catch ex As Exception
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount + 1)
            RaiseEvent erori(StringTable.LookupString(382208738) + ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Drops the references to the parameters and the snapshot helper. Any later use of vss or
    ''' param_copiere on this instance would raise NullReferenceException, so this must run last.
    ''' </summary>
    Private Sub finalizare_copiere()
        If param_copiere IsNot Nothing Then
            param_copiere = Nothing
        End If
        If vss IsNot Nothing Then
            vss = Nothing
        End If
    End Sub
    ''' <summary>
    ''' Field initialisers run before the constructor bodies, so vss exists when either constructor
    ''' seeds it. Its shared events are separate from Copiere's own.
    ''' </summary>
    Private vss As New AlphaVSS
    ''' <summary>
    ''' This is set only in Combinat and folder VSS mode. Normal mode keeps False, so a size error
    ''' there is counted as not copied, not as recovered by VSS.
    ''' </summary>
    Private poate_fi_folosit_vss As Boolean = False
    ''' <summary>
    ''' Set only by CopiereFD_cu_VSS_Backup_Restore when a mount error blocks a retry. It stays
    ''' False in pure VSS mode even if mounting fails there.
    ''' </summary>
    Public eroare_la_montare_vss As Boolean = False
    <Serializable()> _
    Public Class parametrii
        ''' <summary>
        ''' Values for tip_copiere. Windows is the only mode the constructors never change, and an
        ''' unset mode defaults to Combinat.
        ''' </summary>
        Public Enum TransferMode
            VSS = 0
            Normal = 1
            Combinat = 2
            Windows = 3
        End Enum
        ''' <summary>
        ''' Passed to copiere_stream.CopyStream; the resulting IsFileCorrupt is read after each
        ''' stream copy.
        ''' </summary>
        Public Property verifica_crc32_copiere As Boolean = False
        Public Property tip_copiere As TransferMode = TransferMode.Combinat
        Public Property parametrii_stream_sursa As New streamuri.Parametrii_stream
        ''' <summary>
        ''' The byte margin below is computed once, when the object is created: the default gives
        ''' 1,048,576 × 50 = 52,428,800 bytes. Changing the MB value later does not update it, so
        ''' set marja_spatiu_liber_pe_disc directly.
        ''' </summary>
        Public Property marja_spatiu_liber_pe_disc_MB As Long = 50
        Public Property marja_spatiu_liber_pe_disc As Long = 1048576 * marja_spatiu_liber_pe_disc_MB
        ''' <summary>
        ''' A dimensiune of 0 makes the constructors measure the source themselves, and the folder
        ''' constructor overwrites info_sursa when it finishes.
        ''' </summary>
        Public Property info_sursa As New directoare.info_director
    End Class
    <Serializable()> _
    Public NotInheritable Class AlphaVSS
        Public Shared Event erori As VssErrorHandler
        Public Shared Event info As VssInfoHandler
        Public Shared Event atentionari As VssWarningHandler
        ''' <summary>
        ''' These counts accumulate per instance; CopiereFD_cu_VSS_Backup_Restore copies them into
        ''' the outer counters.
        ''' </summary>
        Public nr_fisiere_copiate_prin_vss As Integer = 0
        Public nr_fisiere_nu_au_putut_fi_copiate_prin_vss As Integer = 0
        ''' <summary>
        ''' Result of the latest CopyFileFromSnapshot call: True when the destination file did not
        ''' exist afterwards.
        ''' </summary>
        Public copiere_nereusita_prin_vss As Boolean = False
        Public Shared Event procent_progressbar_vss As VssProgressHandler
        Public Shared Event montare_sau_demontare_vss As VssMountHandler

        ''' <summary>
        ''' These wrappers register on the shared VSS events, so they can be used before any Copiere
        ''' instance creates its AlphaVSS object.
        ''' </summary>
        Public Shared Sub AddVssErrorHandler(ByVal value As VssErrorHandler)
            AddHandler erori, value
        End Sub
        Public Shared Sub RemoveVssErrorHandler(ByVal value As VssErrorHandler)
            RemoveHandler erori, value
        End Sub
        Public Shared Sub AddVssInfoHandler(ByVal value As VssInfoHandler)
            AddHandler info, value
        End Sub
        Public Shared Sub RemoveVssInfoHandler(ByVal value As VssInfoHandler)
            RemoveHandler info, value
        End Sub
        Public Shared Sub AddVssWarningHandler(ByVal value As VssWarningHandler)
            AddHandler atentionari, value
        End Sub
        Public Shared Sub RemoveVssWarningHandler(ByVal value As VssWarningHandler)
            RemoveHandler atentionari, value
        End Sub
        Public Shared Sub AddVssProgressHandler(ByVal value As VssProgressHandler)
            AddHandler procent_progressbar_vss, value
        End Sub
        Public Shared Sub RemoveVssProgressHandler(ByVal value As VssProgressHandler)
            RemoveHandler procent_progressbar_vss, value
        End Sub
        Public Shared Sub AddVssMountHandler(ByVal value As VssMountHandler)
            AddHandler montare_sau_demontare_vss, value
        End Sub
        Public Shared Sub RemoveVssMountHandler(ByVal value As VssMountHandler)
            RemoveHandler montare_sau_demontare_vss, value
        End Sub
        ''' <summary>
        ''' Holding the delegate in a field keeps it reachable for the garbage collector while
        ''' CopyFileEx calls back into it from native code.
        ''' </summary>
        Private m_oCPR As VssCopyProgressCallback
        ''' <summary>
        ''' Starts with no bytes counted, not mounted and no mount error, so the first Combinat
        ''' retry will try to mount.
        ''' </summary>
        Public Sub New()
            SetBytesTransferred(0)
            SetVssMounted(False)
            SetMountError(False)
        End Sub
        'copiere stream fisiere
        Private Declare Auto Sub CopyFile Lib "kernel32.dll" Alias "CopyFileEx" (ByVal lpExistingFileName As String, ByVal lpNewFileName As String, ByVal lpProgressRoutine As VssCopyProgressCallback, ByVal lpData As Integer, ByVal pbCancel As Integer, ByVal dwCopyFlags As Integer)
        Private parametrii_progressbar_vss As New streamuri.ProgressBar_EventArgs
        Private Sub CopyProgress(ByVal TotalFileSize As Long, ByVal TotalBytesTransferred As Long, _
                        ByVal StreamSize As Long, ByVal StreamBytesTransferred As Long, _
                        ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, _
                        ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, _
                        ByVal lpData As Integer)
            If dimensiune_totala <> 0 Then
                parametrii_progressbar_vss.procent = Convert.ToInt32(((Me.GetBytesTransferred + StreamBytesTransferred)) / dimensiune_totala * 100)
                RaiseEvent procent_progressbar_vss(Me, parametrii_progressbar_vss)
            End If
        End Sub
        ''' <summary>
        ''' Path of the current file inside the snapshot device, built in CopyFileFromSnapshot.
        ''' </summary>
        Private sVSSFile As String
        ''' <summary>
        ''' Root name of the mounted volume, such as C:\ for a path on drive C. CopyFileFromSnapshot
        ''' replaces this text with the snapshot device path.
        ''' </summary>
        Private sVolume As String
        ''' <summary>
        ''' ID returned by AddToSnapshotSet and used to read the snapshot properties; gSnapshotSet
        ''' below identifies the whole set for deletion.
        ''' </summary>
        Private gsnapshot As Guid
        'Snapshot set ID
        Private gSnapshotSet As Guid
        'Snapshot properties
        Private oProps As Alphaleonis.Win32.Vss.VssSnapshotProperties
        'Shadow copy class
        Private oVSS As Alphaleonis.Win32.Vss.IVssBackupComponents
        ''' <summary>
        ''' Byte total used by the progress callback; a value of 0 disables progress events.
        ''' </summary>
        Public dimensiune_totala As Double = 0
        Private param_progressbar_vss As New streamuri.ProgressBar_EventArgs
        ''' <summary>
        ''' Bytes of earlier files. The callback adds the current file's bytes on top, and
        ''' CopyFileFromSnapshot adds the file's length after each copy.
        ''' </summary>
        Private _bytes_transferati_deja As Double
        Public Function GetBytesTransferred() As Double
            Return _bytes_transferati_deja
        End Function
        Public Sub SetBytesTransferred(ByVal bytes_transferati As Double)
            _bytes_transferati_deja = bytes_transferati
        End Sub
        ''' <summary>
        ''' Set True early in MountVssSnapshot and cleared by a mount failure. CopyFileFromSnapshot
        ''' mounts while it is False.
        ''' </summary>
        Private _vss_montat As Boolean
        Public Function IsVssMounted() As Boolean
            Return _vss_montat
        End Function
        Public Sub SetVssMounted(ByVal vss_montat As Boolean)
            _vss_montat = vss_montat
        End Sub
        ''' <summary>
        ''' Set True by a failed mount. While it is True, ReleaseSnapshot deletes nothing and
        ''' CopiereFD_cu_VSS_Backup_Restore makes no retries.
        ''' </summary>
        Private _eroare_la_montare_vss As Boolean
        Public Function HasMountError() As Boolean
            Return _eroare_la_montare_vss
        End Function
        Public Sub SetMountError(ByVal _are_eroare_la_montare_vss As Boolean)
            _eroare_la_montare_vss = _are_eroare_la_montare_vss
        End Sub
        ''' <summary>
        ''' Asks WMI for the looked-up management object and compares one of its properties,
        ''' uppercased, with a looked-up value; a match means unavailable. A failing query raises
        ''' erori and also reports unavailable.
        ''' </summary>
        Public Function IsVssAvailable() As Boolean
            Try
                ' crearea unei instante Managment ce executa o cerinta querry pentru a gasi daca exista obiecte disponibile
                Dim m As New System.Management.ManagementObject(StringTable.LookupString(382334677))
                'executa cerinta Get() 
                m.Get()
                If m.Item(StringTable.LookupString(382334698)).ToString.ToUpper = StringTable.LookupString(382334714) Then
                    Return False
                Else
                    Return True
                End If
            Catch ex As Exception
                RaiseEvent erori(StringTable.LookupString(382334475) + ex.Message)
                Return False
            End Try
        End Function
        ''' <summary>
        ''' Progress routine handed to CopyFileEx: percent = (bytes of earlier files + bytes of this
        ''' file so far) / dimensiune_totala × 100. With 400,000 earlier, 50,000 so far and a total
        ''' of 1,000,000, it reports 45.
        ''' </summary>
        Private Function VSS_Backup_Restore_eveniment_schimbare_stare_copiere(ByVal TotalFileSize As Long, ByVal TotalBytesTransferred As Long, ByVal StreamSize As Long, ByVal StreamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer
            If dimensiune_totala <> 0 Then
                param_progressbar_vss.procent = Convert.ToInt32(((Me.GetBytesTransferred + TotalBytesTransferred)) / dimensiune_totala * 100)
                RaiseEvent procent_progressbar_vss(Me, param_progressbar_vss)
            End If
            ' CopyFileEx goes on copying only when the progress routine returns PROGRESS_CONTINUE (0).
            Return 0
        End Function
        ''' <summary>
        ''' Creates a shadow copy of the whole volume holding the given path, in the order the VSS
        ''' backup API needs: initialise, set backup state, gather writer metadata, start a set, add
        ''' the volume, prepare, take the snapshot, read its properties. Each asynchronous step is
        ''' waited for and disposed before the next one starts.
        ''' </summary>
        Public Sub MountVssSnapshot(ByVal info_director_sursa As IO.DirectoryInfo)
            ' Listeners are told a mount is starting; the matching False comes from the Finally in
            ' CopyFileFromSnapshot, not from this method.
            RaiseEvent montare_sau_demontare_vss(True)

            Try
                RaiseEvent info(StringTable.LookupString(382281192) + Now.ToLongTimeString + StringTable.LookupString(382334530))

                'Load VSS Managed wrapper assembly
                Dim oVssImplementation As Alphaleonis.Win32.Vss.IVssImplementation = Alphaleonis.Win32.Vss.VssUtils.LoadImplementation()
                ' The mounted flag is set before components exist. The Catch clears it.
                SetVssMounted(True)
                'Create VSS Class 
                oVSS = oVssImplementation.CreateVssBackupComponents()
                oVSS.InitializeForBackup(Nothing)
                ' No component selection, bootable system state included, full backup type, no
                ' partial-file support.
                oVSS.SetBackupState(False, True, Alphaleonis.Win32.Vss.VssBackupType.Full, False)
                Using t As Alphaleonis.Win32.Vss.IVssAsync = oVSS.GatherWriterMetadata() : t.Wait() : End Using


                'snapshot set
                gSnapshotSet = oVSS.StartSnapshotSet()
                'add volume 
                sVolume = info_director_sursa.Root.Name
                ' Guid.Empty lets VSS choose the provider; the returned ID is needed for
                ' GetSnapshotProperties below.
                gsnapshot = oVSS.AddToSnapshotSet(sVolume, Guid.Empty)
                'prepare for backup
                Using t As Alphaleonis.Win32.Vss.IVssAsync = oVSS.PrepareForBackup() : t.Wait() : End Using
                'do snapshot set
                Using t As Alphaleonis.Win32.Vss.IVssAsync = oVSS.DoSnapshotSet() : t.Wait() : End Using
                'get properties
                oProps = oVSS.GetSnapshotProperties(gsnapshot)
                RaiseEvent info(StringTable.LookupString(382281192) + Now.ToLongTimeString + StringTable.LookupString(382334562))

            Catch ex As Exception
                ' A failure is reported through erori only when the language is Ro; callers detect
                ' it through HasMountError.
                If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                    RaiseEvent erori(StringTable.LookupString(382334893) & ex.Message + StringTable.LookupString(382335595))
                End If
                ' The flags are set first, so they hold even if AbortBackup throws.
                Try
                    SetVssMounted(False)
                    SetMountError(True)
                    'sters saved copy
                    oVSS.AbortBackup()
                    oVSS.Dispose()
                Catch ex_dez As Exception
                    RaiseEvent info(StringTable.LookupString(382332931) & ex_dez.Message)
                End Try
            End Try
        End Sub
        Public Sub ReleaseSnapshot()
            ' After a mount error nothing is deleted here. After a release oVSS is Nothing, so a
            ' second call does nothing.
            If oVSS IsNot Nothing And HasMountError() = False Then
                Try
                    'sters snapshot
                    oVSS.DeleteSnapshotSet(gSnapshotSet, True)
                    oVSS.Dispose()
                    oVSS = Nothing
                    RaiseEvent info(StringTable.LookupString(382281192) + Now.ToLongTimeString + StringTable.LookupString(382332973))
                Catch ex As Exception
                    If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                        RaiseEvent erori(StringTable.LookupString(382333038) & ex.Message & StringTable.LookupString(382290914) & ex.StackTrace & StringTable.LookupString(382335595))
                    ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                        RaiseEvent erori(StringTable.LookupString(382333364) & ex.Message & ex.StackTrace & StringTable.LookupString(382335595))
                    End If

                Finally
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Copies one file from the mounted snapshot, mounting first if needed. The CopyFileEx
        ''' return value is discarded, so success is judged by whether the destination exists
        ''' afterwards.
        ''' </summary>
        Public Sub CopyFileFromSnapshot(ByVal sFileName As String, ByVal sDestinationName As String)
            copiere_nereusita_prin_vss = False
            'Initializare progressbar 
            m_oCPR = AddressOf VSS_Backup_Restore_eveniment_schimbare_stare_copiere
            ' With no mount yet, the file's own directory selects the volume.
            If IsVssMounted() = False Then
                MountVssSnapshot(New IO.FileInfo(sFileName).Directory)
            End If

            Try
                ' Raised True for each file and paired with False in the Finally.
                RaiseEvent montare_sau_demontare_vss(True)
                param_progressbar_vss.fisier_in_curs = sFileName
                ' The file must lie on the mounted volume, because only the root text sVolume is
                ' replaced by the snapshot device path plus the looked-up string. With sVolume set
                ' to C:\, a file C:\a\b.txt becomes that device prefix followed by a\b.txt.
                sVSSFile = sFileName.Replace(sVolume, oProps.SnapshotDeviceObject & StringTable.LookupString(382281184))


                'Copiaza fisierul din shadow copy
                CopyFile(sVSSFile, sDestinationName, m_oCPR, 0, 0, 0)

                ' CopyFileEx is called with copy flags 0, which replace an existing destination
                ' such as a partial stream copy, and with a cancel argument of 0, which means no
                ' cancel flag.
                If New IO.FileInfo(sDestinationName).Exists Then
                    copiere_nereusita_prin_vss = False
                    RaiseEvent info(sFileName & StringTable.LookupString(382333437))
                    nr_fisiere_copiate_prin_vss += 1
                Else
                    RaiseEvent info(sFileName & StringTable.LookupString(382333236))
                    nr_fisiere_nu_au_putut_fi_copiate_prin_vss += 1
                    copiere_nereusita_prin_vss = True
                End If
                ' Progress advances by the source file's length whether or not the copy succeeded,
                ' keeping later percentages aligned with the shared total.
                Me.SetBytesTransferred(Me.GetBytesTransferred + New IO.FileInfo(sFileName).Length)

            Catch ex As Threading.ThreadAbortException
            Catch ex As Exception
                ' These failures go to the counter on directoare.exceptii itself, not to the
                ' Copiere instance's exceptii; with other languages only the counter changes.
                directoare.exceptii.SetVssCopyExceptionCount(directoare.exceptii.GetVssCopyExceptionCount + 1)
                If limba.GetCurrentLanguage = limba.limbi_disponibile.Ro Then
                    RaiseEvent atentionari(StringTable.LookupString(382333290) + sFileName + StringTable.LookupString(382333576) & ex.Message + StringTable.LookupString(382335595))
                ElseIf limba.GetCurrentLanguage = limba.limbi_disponibile.En Then
                    RaiseEvent atentionari(StringTable.LookupString(382333619) + sFileName + StringTable.LookupString(382333640) & ex.Message + StringTable.LookupString(382335595))
                End If
            Finally
                ' Signals the end of each file copy, even after an exception.
                RaiseEvent montare_sau_demontare_vss(False)
            End Try
        End Sub
        ''' <summary>
        ''' Single-string delegates for the VSS message events. VssMountHandler receives True at
        ''' mount start and at each copy start, and False at each copy end.
        ''' </summary>
        Public Delegate Sub VssErrorHandler(ByVal mesaj As String)
        Public Delegate Sub VssInfoHandler(ByVal mesaj As String)
        Public Delegate Sub VssWarningHandler(ByVal mesaj As String)
        Public Delegate Sub VssMountHandler(ByVal montat As Boolean)
        Public Delegate Sub VssProgressHandler(ByVal sender As Object, ByVal e As streamuri.ProgressBar_EventArgs)
        ''' <summary>
        ''' Type of m_oCPR, passed as lpProgressRoutine to the CopyFile declaration.
        ''' </summary>
        Friend Delegate Function VssCopyProgressCallback(ByVal TotalFileSize As Long, ByVal TotalBytesTransferred As Long, ByVal StreamSize As Long, ByVal StreamBytesTransferred As Long, ByVal dwStreamNumber As Integer, ByVal dwCallbackReason As Integer, ByVal hSourceFile As Integer, ByVal hDestinationFile As Integer, ByVal lpData As Integer) As Integer
    End Class
    ''' <summary>
    ''' Message delegates for the Copiere events. Each receives the finished text, already chosen by
    ''' language where the code selects one.
    ''' </summary>
    Public Delegate Sub ErrorHandler(ByVal mesaj As String)
    Public Delegate Sub WarningHandler(ByVal mesaj As String)
    Public Delegate Sub InfoHandler(ByVal mesaj As String)
End Class
