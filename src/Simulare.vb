' Previews a copy or ZIP backup, or a sync, without writing anything, and reports the result
' through shared events. The sync constructor only summarises the counters of a Sincronizare
' object. The backup constructor walks the source tree recursively: for each file it builds the
' destination path and opens the source with the chosen stream settings, then closes it at once.
' Each failure is tallied in exceptii. The tallies decide whether a success or a warning summary
' is raised. The walk keeps its current file in the inherited fields _fisier_sursa and
' _fisier_destinatie, so one instance should run one walk at a time.
Imports System.IO

<Serializable()> _
Public NotInheritable Class Simulare
    Inherits parametrii_generali

    Public Delegate Sub ErrorHandler(ByVal mesaj As String)
    Public Delegate Sub WarningHandler(ByVal mesaj As String)
    ''' <summary>
    ''' The last argument is passed as True with informational messages and False with the warning
    ''' summary.
    ''' </summary>
    Public Delegate Sub InfoHandler(ByVal text As String, ByVal caption As String, ByVal buttons As MessageBoxButtons, ByVal icon As MessageBoxIcon, ByVal defaultButton As Boolean)
    ''' <summary>
    ''' Events are Shared, so every listener receives the messages of every Simulare instance; the
    ''' Add and Remove methods below wire them up.
    ''' </summary>
    Public Shared Event erori As ErrorHandler
    Public Shared Event atentionari As WarningHandler
    Public Shared Event info As InfoHandler

    Public Shared Sub AddWarningHandler(ByVal value As WarningHandler)
        AddHandler atentionari, value
    End Sub
    Public Shared Sub RemoveWarningHandler(ByVal value As WarningHandler)
        RemoveHandler atentionari, value
    End Sub
    Public Shared Sub AddErrorHandler(ByVal value As ErrorHandler)
        AddHandler erori, value
    End Sub
    Public Shared Sub RemoveErrorHandler(ByVal value As ErrorHandler)
        RemoveHandler erori, value
    End Sub
    Public Shared Sub AddInfoHandler(ByVal value As InfoHandler)
        AddHandler info, value
    End Sub
    Public Shared Sub RemoveInfoHandler(ByVal value As InfoHandler)
        RemoveHandler info, value
    End Sub

    ''' <summary>
    ''' Obiect cu ajutorul caruia se specifica informatii despre erorile aparute in cadrul procesului de simulare
    ''' </summary>
    Public exceptii As directoare.exceptii = New directoare.exceptii
    ''' <summary>
    ''' Subdirector temporar de lucru
    ''' </summary>
    Private variabila_temp As System.IO.DirectoryInfo
    ''' <summary>
    ''' Replaced in the backup constructor with the source stream settings of whichever operation is
    ''' chosen; the default instance is used only if that value is Nothing.
    ''' </summary>
    Private param_streamuri As streamuri.Parametrii_stream = New streamuri.Parametrii_stream


    Public Sub New(ByVal directorSursa As System.IO.DirectoryInfo, ByVal directorDestinatie As System.IO.DirectoryInfo, ByVal p As Sincronizare.Parametrii)
        ' The preview only reads counters that the Sincronizare constructor has filled; nothing is
        ' copied here.
        Dim oper As Sincronizare = New Sincronizare(directorSursa, directorDestinatie, p, False)
        ' A zero count of change applications is treated as the two trees being identical.
        If oper.numara_de_cate_ori_applyingchange_este_lansat = 0 Then
            RaiseEvent info("Toate fisierele existente sunt identice!", StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information, True)
        Else
            RaiseEvent info("Fisierele care vor fi modificate in cadrul actiunii de sincronizare sunt: " + vbNewLine + "Noi: " + oper.numarator_operatii_in_curs.NewFiles.ToString + vbNewLine + "Stergeri: " + oper.numarator_operatii_in_curs.stergeri.ToString + vbNewLine + "Redenumiri: " + oper.numarator_operatii_in_curs.redenumiri.ToString + vbNewLine + "Suprascrieri: " + oper.numarator_operatii_in_curs.suprascrieri.ToString + vbNewLine + "Volum total: " + oper.numarator_operatii_in_curs.dimensiune_total, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information, True)
        End If
    End Sub

    Public Sub New(ByVal directorSursa As System.IO.DirectoryInfo, ByVal directorDestinatie As System.IO.DirectoryInfo, ByVal parametrii_Copiere As Copiere.parametrii, ByVal param_Zip As ZIP.Parametrii, ByVal tipul_de_operatie As Backup.BackupType)

        ' These calls must come before the walk, which builds every destination path from the
        ' inherited _sursa and _destinatie.
        Me.SourceDirectory(directorSursa)
        Me.DestinationDirectory(directorDestinatie)

        If tipul_de_operatie = Backup.BackupType.Copiere Then
            param_streamuri = parametrii_Copiere.parametrii_stream_sursa
        Else
            param_streamuri = param_Zip.parametrii_stream_sursa
        End If

        Try
            ' The destination argument is passed down unchanged; paths are rebuilt from
            ' _destinatie inside the walk.
            simuleazaCopiereDirector(directorSursa.FullName, directorDestinatie.FullName)
            ' Success needs all six counters at zero. Missing files or folders are only warned
            ' about and never block it.
            If exceptii.GetFileInUseCount() = 0 And exceptii.GetPathTooLongFileCount() = 0 And exceptii.GetPathTooLongDirectoryCount() = 0 And exceptii.GetUnauthorizedFileCount() = 0 And exceptii.GetUnauthorizedDirectoryCount() = 0 And exceptii.GetGeneralExceptionCount() = 0 Then
                RaiseEvent info("Actiunea de simulare pentru directorul: " + directorSursa.FullName + " a fost executata cu succes!" & vbNewLine & "Nu au fost gasite erori", StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information, True)
            Else
                RaiseEvent info(StringTable.LookupString(382206577) & directorSursa.FullName & StringTable.LookupString(382206905) & exceptii.GetFileInUseCount().ToString & StringTable.LookupString(382206962) & exceptii.GetPathTooLongDirectoryCount() & StringTable.LookupString(382206755) & exceptii.GetPathTooLongFileCount() & StringTable.LookupString(382206807) & exceptii.GetUnauthorizedDirectoryCount() & StringTable.LookupString(382213248) & exceptii.GetUnauthorizedFileCount(), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation, False)
            End If
        Catch ex As Threading.ThreadAbortException

        Catch ex As Exception
            ' Shown directly instead of through the info event, so it appears even when no handler
            ' is attached.
            MessageBox.Show(ex.Message & ex.StackTrace, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

        End Try
    End Sub


    ''' <summary>
    ''' Recurses into subdirectories before handling files. Each call catches its own errors, so a
    ''' failing subfolder is tallied and its siblings are still processed.
    ''' </summary>
    Private Sub simuleazaCopiereDirector(ByVal folderSursa As String, ByVal folderDestinatie As String)

        Try
            ' The relative part keeps the source root's own name. Example: with _sursa
            ' C:\Date\Proiect, LastIndexOf("\") is 7, Substring(8) of C:\Date\Proiect\a gives
            ' Proiect\a, and with _destinatie D:\Backup the result is D:\Backup\Proiect\a.
            variabila_temp = New System.IO.DirectoryInfo(System.IO.Path.Combine(_destinatie.FullName, folderSursa.Substring(_sursa.FullName.LastIndexOf("\") + 1)))
            Dim director As String
            ' If listing this folder fails, the outer catches run and none of this folder's files
            ' are checked.
            For Each director In System.IO.Directory.GetDirectories(folderSursa)
                simuleazaCopiereDirector(director, folderDestinatie)
            Next
            Dim fisier As String
            For Each fisier In System.IO.Directory.GetFiles(folderSursa)
                _fisier_sursa = New System.IO.FileInfo(fisier)
                Try
                    ' Same mapping as for folders: C:\Date\Proiect\a\b.txt becomes
                    ' D:\Backup\Proiect\a\b.txt.
                    _fisier_destinatie = New System.IO.FileInfo(System.IO.Path.Combine(_destinatie.FullName, _fisier_sursa.FullName.Substring(_sursa.FullName.LastIndexOf("\") + 1)))
                Catch ex As Threading.ThreadAbortException

                Catch ex As System.IO.PathTooLongException
                    exceptii.SetPathTooLongFileCount(exceptii.GetPathTooLongFileCount() + 1)
                    RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(_fisier_sursa.FullName, ex.Message))
                    ' A file whose destination path is too long is skipped without the open test.
                    Continue For
                End Try
                simuleazaCopiereFisier(_fisier_sursa.FullName, _fisier_destinatie.FullName)
            Next
        Catch ex As System.IO.DirectoryNotFoundException
            ' A vanished folder produces a warning only and does not touch any counter.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatNoticeMessage(folderSursa, ex.Message))
        Catch ex As System.IO.PathTooLongException
            exceptii.SetPathTooLongDirectoryCount(exceptii.GetPathTooLongDirectoryCount() + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(folderSursa, ex.Message))
        Catch ex As UnauthorizedAccessException
            exceptii.SetUnauthorizedDirectoryCount(exceptii.GetUnauthorizedDirectoryCount() + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(ex.Message))
        Catch ex As Exception
            ' Any other failure, an I/O error included, is counted, so the preview does not report
            ' success. Languages other than Ro and En raise no error event.
            exceptii.SetGeneralExceptionCount(exceptii.GetGeneralExceptionCount() + 1)
            If limba.GetCurrentLanguage() = limba.limbi_disponibile.Ro Then
                RaiseEvent erori("EROARE CRITICA!" & vbNewLine & "Copiere A esuat!" & vbNewLine & ex.Message)
            ElseIf limba.GetCurrentLanguage() = limba.limbi_disponibile.En Then
                RaiseEvent erori("CRITICAL ERROR!" & vbNewLine & "COPY FAILED!" & vbNewLine & ex.Message)
            End If
        Finally
            ' Runs when every call returns, recursive ones included, so after a subfolder the
            ' parent restarts its own file loop with fresh values.
            If _fisier_sursa IsNot Nothing Then
                _fisier_sursa = Nothing
            End If
            If _fisier_destinatie IsNot Nothing Then
                _fisier_destinatie = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opening the source with the same access, share mode and buffer size as the real copy shows
    ''' whether that copy could read it. The handle is closed straight away and no data is read.
    ''' </summary>
    Private Sub simuleazaCopiereFisier(ByVal FisierSursa As String, ByVal FisierDestinatie As String)

        Try
            'Simulare creare fisier

            Dim file_stream As System.IO.FileStream = New System.IO.FileStream(FisierSursa, System.IO.FileMode.Open, param_streamuri.GetFileAccess(), param_streamuri.GetFileShare(), param_streamuri.GetBufferSize())
            file_stream.Close()

        Catch ex As System.IO.FileNotFoundException
            ' A file deleted since the listing is warned about but not counted, so it does not
            ' block success.
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatLabeledMessage(FisierSursa, ex.Message))
        Catch ex As UnauthorizedAccessException
            exceptii.SetUnauthorizedFileCount(exceptii.GetUnauthorizedFileCount() + 1)
            ' Removes the unreadable file's size from the expected total; the length comes from
            ' the shared _fisier_sursa set by the caller.
            copiere_stream.SetTotalSize(copiere_stream.GetTotalSize() - _fisier_sursa.Length)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatSimpleMessage(ex.Message))
        Catch ex As System.IO.PathTooLongException
            exceptii.SetPathTooLongFileCount(exceptii.GetPathTooLongFileCount() + 1)
            copiere_stream.SetTotalSize(copiere_stream.GetTotalSize() - _fisier_sursa.Length)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatPairMessage(System.IO.Path.Combine(FisierDestinatie, FisierSursa), ex.Message))
        Catch ex As Exception
            ' Every remaining failure, sharing violations included, is counted as a file in use.
            exceptii.SetFileInUseCount(exceptii.GetFileInUseCount() + 1)
            RaiseEvent atentionari(directoare.exceptii.mesaje.FormatAlertMessage(FisierSursa, ex.Message))
        Finally

        End Try
    End Sub


End Class
