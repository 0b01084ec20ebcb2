' Runs a queued list of backup jobs on a worker thread, reports each job's result to the form's
' list view through Invoke, then removes old dated backup folders under destinations marked for
' automatic deletion. When the run was triggered automatically, it also builds a status report and
' mails it. RunBackups takes an ArrayList whose first element is the list of jobs to run and whose
' second is the list checked for errors during cleanup and summarised in the report. Progress,
' VSS, zip and FTP event handlers are attached before each job and detached in that job's Finally
' block. Fields such as _backupFinished, _hasErrors, _isRunning, _statusText and _isSendingReport
' pass state between this worker and the UI callbacks.
Imports System.Net
Imports System.Net.Mail
Imports System.Globalization

Imports System.IO

Imports System.Threading

Imports System.Text

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Declarari variabile"
#End Region

#Region "Hard Work"
    ''' <summary>
    ''' Runs off the UI thread, so every control update goes through Invoke. Jobs in element 0 run
    ''' in list order. A failing job is marked as an error and the loop moves on, so one failure
    ''' never stops the remaining jobs.
    ''' </summary>
    Private Sub RunBackups(ByVal e As Object)

        ' Reused as a pass/fail gate in both cleanup loops and reset to True before each candidate
        ' is checked.
        Dim da_drumul_la_toti_backupurile_automate As Boolean = True
        ' Holds at most one job per destination path, and only jobs whose parameters ask for
        ' automatic deletion.
        Dim list_toate_backupurile_automate_ce_se_vor_sterge As New List(Of Backup)

        ' The candidates that pass the error check in the second cleanup loop; only these folders
        ' are pruned.
        Dim toate_automat_scoase_din_lista_de_mai_sus_redondanta As New List(Of Backup)

        Dim lista_primita As New ArrayList
        ' The Object parameter is assigned straight to an ArrayList, so the caller must pass an
        ' ArrayList holding two List(Of Backup) entries.
        lista_primita = e

        For Each serializare As Backup In DirectCast(lista_primita(0), List(Of Backup))
            ' Cleared before each job; UpdateBackupRow sets it to True once the job's row has been
            ' refreshed.
            _backupFinished = False
            Me._backupJob = serializare

            ' Updates the form's controls for the job about to start, on the UI thread, before any
            ' progress events can arrive.
            Me.Invoke(New BackupItemHandler(AddressOf activare_dezactivare_optiuni_controale_la_nivel_De_Backup), serializare)

            Try
                ' Listeners are attached per job and removed in the Finally block. Without the
                ' removal, the next job would receive every progress callback twice.
                streamuri.AddProgressListener(AddressOf DispatchProgress)
                Sincronizare.AddProgressListener(AddressOf DispatchProgress)
                Copiere.AlphaVSS.AddVssProgressHandler(AddressOf DispatchProgress)
                Backup.SubscribeFinalBackupReport(AddressOf mesaj_actiune_in_log)
                Backup.SubscribeFtpProgress(AddressOf InvokeBackupStage)
                Copiere.AlphaVSS.AddVssMountHandler(AddressOf SetIsBusy)
                ZIP.AddTempArchiveHandler(AddressOf SetIsBusy)
                Backup.SubscribeFtpInfo(AddressOf BeginMarqueeProgress)

                'daca directorul de salvari nu exista, il creez
                If Not serializare.GetBackupType() = Backup.BackupType.Sincronizare Then
                    ' Non-sync jobs write under the destination plus
                    ' Backup.GetDirectoryStructure(), so that folder is created first when it is
                    ' missing.
                    If Not Directory.Exists(Path.Combine(serializare.DestinationDirectory.FullName, Backup.GetDirectoryStructure())) Then
                        Try
                            Directory.CreateDirectory(Path.Combine(serializare.DestinationDirectory.FullName, Backup.GetDirectoryStructure()))
                        Catch ex As Exception
                            ' If the folder cannot be created, the job is marked as an error (FTP
                            ' jobs through their upload status), stamped with the time and
                            ' skipped. Continue For inside Try still runs Finally, so the row is
                            ' updated and the handlers are detached.
                            If Not _logSink Is Nothing Then _logSink("Nu am putut sa creez directorul: " & Path.Combine(serializare.DestinationDirectory.FullName, Backup.GetDirectoryStructure()) & ". Motivul:" & _timeStamper.LongTime & vbCrLf)
                            If Not serializare.GetBackupType() = Backup.BackupType.FTP Then
                                serializare.SetStatus(Backup.tip_status.Eroare)
                            Else
                                serializare.SetFtpUploadStatus(Backup.tip_status.Eroare)
                            End If
                            ' "g" is the general short date plus short time pattern, taken here
                            ' from the ro-RO culture so the stamp does not depend on the machine's
                            ' regional settings.
                            serializare.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("g", CultureInfo.GetCultureInfo("ro-RO")))
                            Continue For
                        End Try
                    End If
                End If
                'Primul if verific daca trebuie facuta sincronizare

                If serializare.GetBackupType() = Backup.BackupType.Sincronizare Then
                    ' A sync job only runs if the drive holding its destination root reports
                    ' ready, so a removable target that is not attached fails fast instead of
                    ' failing part way through the copy.
                    Dim drive_sincroniz As New DriveInfo(serializare.DestinationDirectory.Root.Name)
                    If drive_sincroniz.IsReady Then
                        serializare.RunBackup()
                    Else
                        ' A missing drive marks the job as an error and skips it; as with every
                        ' Continue For here, Finally still reports the row.
                        If Not _logSink Is Nothing Then _logSink(" Nu am putut sa gasesc discul: " & serializare.DestinationDirectory.Root.ToString & ". Acesta trebuie sa fie plugat ")
                        serializare.SetStatus(Backup.tip_status.Eroare)
                        serializare.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("g", CultureInfo.GetCultureInfo("ro-RO")))
                        Continue For
                    End If
                Else
                    serializare.RunBackup()
                End If

            Catch eT As Threading.ThreadAbortException
            Catch ex As System.IO.IOException
                ' Any IOException is logged as the destination being full. For sync, zip and FTP
                ' jobs it also sets declansare_eroare_fatala_serializare.
                If Not _logSink Is Nothing Then _logSink(" IO Exeption. Motivul: " & serializare.DestinationDirectory.FullName & " este plin. Motivul:" & _timeStamper.LongTime & vbCrLf)
                serializare.SetStatus(Backup.tip_status.Eroare)
                serializare.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("g", CultureInfo.GetCultureInfo("ro-RO")))
                If serializare.GetBackupType() = Backup.BackupType.Sincronizare Or serializare.GetBackupType() = Backup.BackupType.Zip Or serializare.GetBackupType() = Backup.BackupType.FTP Then
                    declansare_eroare_fatala_serializare = True
                End If
            Catch ex As Exception
                ' Other failures show a modal box and mark the job as an error. FTP jobs also get
                ' an error upload status, so both the row and the report see the failure.
                MessageBox.Show(StringTable.LookupString(382294969) & ex.Message, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
                serializare.SetStatus(Backup.tip_status.Eroare)
                If serializare.GetBackupType() = Backup.BackupType.FTP Then serializare.SetFtpUploadStatus(Backup.tip_status.Eroare)
                serializare.SetPerformedDate(My.Computer.Clock.LocalTime.ToString("g", CultureInfo.GetCultureInfo("ro-RO")))
            Finally
                _backupFinished = False

                'Cazul backup normal

                If serializare.GetBackupType() = Backup.BackupType.FTP Then
                Else
                    Try
                        ' The third argument, GetCurrentItem, is the job's list view row index.
                        ' Exceptions from the UI call are swallowed so that a failed row update
                        ' cannot stop the remaining jobs.
                        Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), serializare.GetPerformedDate(), serializare.GetStatus(), serializare.GetCurrentItem())
                    Catch ex As Exception
                    End Try
                End If

                If serializare.GetBackupType() = Backup.BackupType.FTP Then
                    Try
                        ' FTP rows show the upload status rather than the general status.
                        Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), serializare.GetPerformedDate(), serializare.GetFtpUploadStatus(), serializare.GetCurrentItem())
                    Catch ex As Exception
                    End Try
                End If
                ' A log file whose drive is no longer ready is dropped from the job, so that later
                ' steps checking GetLogFile for Nothing skip it.
                If serializare.GetLogFile() IsNot Nothing AndAlso Not New DriveInfo(serializare.GetLogFile().Directory.Root.ToString).IsReady Then
                    serializare.SetLogFile(Nothing)
                End If
                ' When a job ended with warnings and its settings ask for it, the details window
                ' opens on its own thread so the worker can continue. IsBackground = False keeps
                ' the process alive until that thread ends.
                If (serializare.GetStatus() = Backup.tip_status.Atentionari Or serializare.GetFtpUploadStatus() = Backup.tip_status.Atentionari) And serializare.param_backup.afiseaza_fereastra_Atentionari Then
                    Dim thrd As New Thread(AddressOf ShowBackupDetails)
                    thrd.IsBackground = False
                    thrd.Start(serializare)
                End If
                ' Mirrors the subscriptions made at the top of the Try, one removal per handler.
                Backup.UnsubscribeFtpProgress(AddressOf InvokeBackupStage)
                streamuri.RemoveProgressListener(AddressOf DispatchProgress)
                Sincronizare.RemoveProgressListener(AddressOf DispatchProgress)
                Copiere.AlphaVSS.RemoveVssProgressHandler(AddressOf DispatchProgress)
                Backup.UnsubscribeFinalBackupReport(AddressOf mesaj_actiune_in_log)
                Copiere.AlphaVSS.RemoveVssMountHandler(AddressOf SetIsBusy)
                ZIP.RemoveTempArchiveHandler(AddressOf SetIsBusy)
                Backup.UnsubscribeFtpInfo(AddressOf BeginMarqueeProgress)

            End Try
        Next

        ' Written once, after every job has been attempted.
        If Not _logSink Is Nothing Then _logSink("Am terminat toate Backupurile." & _timeStamper.GetTimeSummary() & vbCrLf)


        'Inainte de a trece la stergerea automata,verific daca trebuie sa sterg Backupurile automate
        Try
            ' Warnings raised by directoare during pruning go to the application log; the handler
            ' is removed in the outer Finally.
            directoare.AddWarningHandler(AddressOf scrie_in_log_aplicatie_citeste_log_aplicatie)
            ' Keeps the first auto-delete job for each destination path, comparing full paths as
            ' exact strings. Example: jobs A and B both target D:\Bk and both have sterge_automat
            ' set; A is added, and B is then rejected because it matches A.
            For Each bakup_autom As Backup In DirectCast(lista_primita(0), List(Of Backup))
                For Each old_bck As Backup In list_toate_backupurile_automate_ce_se_vor_sterge
                    If bakup_autom.DestinationDirectory.FullName = old_bck.DestinationDirectory.FullName Then
                        da_drumul_la_toti_backupurile_automate = False
                        Exit For
                    End If
                Next

                If da_drumul_la_toti_backupurile_automate = True Then
                    If bakup_autom.param_backup.sterge_automat Then
                        list_toate_backupurile_automate_ce_se_vor_sterge.Add(bakup_autom)
                    End If
                End If
                ' Reset so that the next job is judged on its own destination.
                da_drumul_la_toti_backupurile_automate = True
            Next

            ' Each candidate is checked against the jobs in element 1 using the rule in the
            ' comment below.
            For Each old_bck As Backup In list_toate_backupurile_automate_ce_se_vor_sterge
                da_drumul_la_toti_backupurile_automate = True

                ' A folder is kept out of cleanup when any job in the second list with the same
                ' destination ended in error. Sync jobs are the exception: their errors do not
                ' block deletion, so old backups survive a failed copy, zip or FTP run. An FTP
                ' job also ends in error by its upload status alone.
                For Each backup_automat_executat As Backup In DirectCast(lista_primita(1), List(Of Backup))
                    If old_bck.DestinationDirectory.FullName = backup_automat_executat.DestinationDirectory.FullName Then
                        If (backup_automat_executat.GetStatus() = Backup.tip_status.Eroare Or (backup_automat_executat.GetFtpUploadStatus() = Backup.tip_status.Eroare And backup_automat_executat.GetBackupType() = Backup.BackupType.FTP)) And Not backup_automat_executat.GetBackupType() = Backup.BackupType.Sincronizare Then
                            If Not _logSink Is Nothing Then _logSink("Nu voi sterge directorul " & old_bck.DestinationDirectory.FullName & ", pentru ca am avut erori.")
                            da_drumul_la_toti_backupurile_automate = False
                            Exit For
                        End If
                    End If
                Next

                ' Only candidates that no matching job blocked reach the pruning step.
                If da_drumul_la_toti_backupurile_automate = True Then
                    toate_automat_scoase_din_lista_de_mai_sus_redondanta.Add(old_bck)
                    If Not _logSink Is Nothing Then _logSink("Directorul " & old_bck.DestinationDirectory.FullName)
                End If
            Next

            ' With no survivors, nothing is pruned and only a message is logged.
            If toate_automat_scoase_din_lista_de_mai_sus_redondanta.Count = 0 Then
                If Not _logSink Is Nothing Then _logSink("Nu am de sters nici o salvare!")
            Else
                For Each backup_de_sters As Backup In toate_automat_scoase_din_lista_de_mai_sus_redondanta
                    'Afisez directorul de stergere
                    Invoke(New BackupItemHandler(AddressOf ShowFolderInfo), backup_de_sters.DestinationDirectory)
                    Delay(3)
                    ' Each destination uses its own retention setting, zile_stergere, from that
                    ' job's parameters.
                    sterge_salvari(backup_de_sters.DestinationDirectory.FullName, backup_de_sters.param_backup.zile_stergere)
                Next
            End If
        Catch ex As Exception
            ' An exception here ends all remaining pruning; it is logged to the application log
            ' and not shown in a dialog.
            scrie_in_log_aplicatie_citeste_log_aplicatie(_timeStamper.LongTime & StringTable.LookupString(382293105) & ex.Message)
        Finally
            directoare.RemoveWarningHandler(AddressOf scrie_in_log_aplicatie_citeste_log_aplicatie)
            ' _hasErrors is set by UpdateBackupRow whenever a row ends in error. The report window
            ' runs on a foreground thread, so it outlives the worker.
            If _hasErrors And My.Settings.aplicatie_afis_mesaj_eroare Then
                Dim thrd As New Thread(AddressOf ShowStatusReport)
                thrd.IsBackground = False
                thrd.Start()
            End If
        End Try

        ' Cleared before the status bar refresh and the mail step, so the UI treats the run as
        ' finished from this point on.
        _isRunning = False
        Try
            'In status bar le denot ca am terminat
            Invoke(New UiActionHandler(AddressOf Me.controale_statusbar_mail))

            ' A report is only built for automatically triggered runs, and only when mail is not
            ' turned off.
            If _autoStartTriggered And Not My.Settings.mail_nu_trimite Then

                Dim scrie_mail As New StringBuilder


                Dim subiect_mail As String = String.Empty
                Dim au_aparut_erori As Boolean = False
                Dim au_aparut_atentionari As Boolean = False
                Dim data_de_inceput_backup_automat As String = String.Empty
                Dim este_backup_vechi As Boolean = False
                Dim data_backup As String = String.Empty


                ' The report header names the kind of run from the auto-start setting.
                If My.Settings.aplicatie_porneste_Automat Then
                    data_backup = StringTable.LookupString(382282662)
                Else
                    data_backup = StringTable.LookupString(382282676)
                End If

                scrie_mail.AppendLine("Informatii privind salvarile efectuate astazi.")
                scrie_mail.AppendLine(StringTable.LookupString(382282497))
                scrie_mail.AppendLine(My.Settings.aplicatie_descriere_locatie)
                scrie_mail.AppendLine(StringTable.LookupString(382282497))
                scrie_mail.AppendLine()
                scrie_mail.AppendLine(StringTable.LookupString(382282554) & data_backup & StringTable.LookupString(382282708) & data_si_ora_cand_a_inceput_salvarea)
                scrie_mail.AppendLine(StringTable.LookupString(382282497))

                ' Finds the worst outcome across element 1. Non-FTP jobs count by their general
                ' status. FTP jobs count as errors on either status but as warnings only by upload
                ' status. Any job not marked for backup adds a note that is appended to the
                ' subject.
                For Each backup_automat_executat As Backup In DirectCast(lista_primita(1), List(Of Backup))
                    If Not backup_automat_executat.IsMarkedForBackup() = True Then
                        este_backup_vechi = True
                        data_de_inceput_backup_automat = "(Ati bifat sa faceti copii salvari in data-urile:)"
                    End If

                    If Not backup_automat_executat.GetBackupType() = Backup.BackupType.FTP Then

                        If backup_automat_executat.GetStatus() = Backup.tip_status.Eroare Then
                            au_aparut_erori = True
                        ElseIf backup_automat_executat.GetStatus() = Backup.tip_status.Atentionari Then
                            au_aparut_atentionari = True
                        End If
                    ElseIf backup_automat_executat.GetBackupType() = Backup.BackupType.FTP Then
                        If backup_automat_executat.GetFtpUploadStatus() = Backup.tip_status.Eroare Or backup_automat_executat.GetStatus() = Backup.tip_status.Eroare Then
                            au_aparut_erori = True
                        ElseIf backup_automat_executat.GetFtpUploadStatus() = Backup.tip_status.Atentionari Then
                            au_aparut_atentionari = True
                        End If
                    End If
                Next

                'Statusul general de intrare in subiect



                If au_aparut_erori = False And au_aparut_atentionari = False Then
                    ' The subject carries one of four outcomes: Ok, error, warnings, or error and
                    ' warnings joined together.
                    subiect_mail = "Raportul salvarilor din data de: " & _timeStamper.ShortTime & StringTable.LookupString(382282708) & Backup.tip_status.Ok.ToString & StringTable.LookupString(382272087) & data_de_inceput_backup_automat
                ElseIf au_aparut_erori = True And au_aparut_atentionari = False Then
                    subiect_mail = "Raportul salvarilor din data de: " & _timeStamper.ShortTime & StringTable.LookupString(382282708) & Backup.tip_status.Eroare.ToString & StringTable.LookupString(382272087) & data_de_inceput_backup_automat
                ElseIf au_aparut_erori = False And au_aparut_atentionari = True Then
                    subiect_mail = "Raportul salvarilor din data de: " & _timeStamper.ShortTime & StringTable.LookupString(382282708) & Backup.tip_status.Atentionari.ToString & StringTable.LookupString(382272087) & data_de_inceput_backup_automat
                ElseIf au_aparut_erori = True And au_aparut_atentionari = True Then
                    subiect_mail = "Raportul salvarilor din data de: " & _timeStamper.ShortTime & StringTable.LookupString(382282708) & Backup.tip_status.Eroare.ToString & StringTable.LookupString(382293471) & Backup.tip_status.Atentionari.ToString & StringTable.LookupString(382272087) & data_de_inceput_backup_automat
                End If

                ' In effect, the mail is sent when mail_trimite is set, when mail_eroare is set
                ' and there were errors, or when mail_eroare_atentionari is set and there were
                ' errors or warnings.
                If My.Settings.mail_trimite Or (My.Settings.mail_eroare And au_aparut_erori = True) Or (My.Settings.mail_eroare_atentionari And (au_aparut_erori = True Or au_aparut_atentionari = True)) Or (My.Settings.mail_eroare_atentionari And (au_aparut_erori = True And au_aparut_atentionari = True)) Then
                    For Each serializare_automat As Backup In DirectCast(lista_primita(1), List(Of Backup))
                        ' One block per job in element 1, starting with its source folder or, for
                        ' single-file jobs, its source file.
                        If serializare_automat.IsDirectory() Then
                            scrie_mail.AppendLine(StringTable.LookupString(382288898) & serializare_automat.SourceDirectory.FullName)
                        Else
                            scrie_mail.AppendLine(StringTable.LookupString(382288898) & serializare_automat.SourceFile.FullName)
                        End If
                        If Not serializare_automat.GetBackupType() = Backup.BackupType.FTP Then
                            scrie_mail.AppendLine("Directorul sursa:" & serializare_automat.DestinationDirectory.FullName)
                        Else
                            scrie_mail.AppendLine("Calea:" & serializare_automat.DestinationDirectory.FullName)
                        End If
                        ' The log line distinguishes three cases: logging turned off, a log that
                        ' exists, and a log that is missing or was dropped earlier.
                        If serializare_automat.param_backup.scrie_log Then
                            If Not serializare_automat.GetLogFile() Is Nothing Then
                                If serializare_automat.GetLogFile().Exists Then
                                    scrie_mail.AppendLine(StringTable.LookupString(382293268) & serializare_automat.GetLogFile().FullName)
                                Else
                                    scrie_mail.AppendLine(StringTable.LookupString(382293280))
                                End If
                            Else
                                scrie_mail.AppendLine(StringTable.LookupString(382293280))
                            End If
                        Else
                            scrie_mail.AppendLine("Fisierele LOG au fost dezactivate pentru acest Backup.")
                        End If
                        scrie_mail.AppendLine("Data la care s-a facut copia:" & serializare_automat.GetPerformedDate())
                        scrie_mail.AppendLine("Tipul operatiei:" & serializare_automat.GetBackupType().ToString)
                        If serializare_automat.GetBackupType() = Backup.BackupType.FTP Then
                            scrie_mail.AppendLine("Server FTP:" & serializare_automat.param_backup.parametrii_ftp.server_ftp)
                            scrie_mail.AppendLine("Utilizator:" & serializare_automat.param_backup.parametrii_ftp.utilizator)
                        End If
                        scrie_mail.AppendLine()
                        If Not serializare_automat.GetBackupType() = Backup.BackupType.FTP Then
                            ' Jobs not marked for backup get an extra suffix after their status.
                            If serializare_automat.IsMarkedForBackup() Then
                                scrie_mail.AppendLine("Starea salvarii: " & serializare_automat.GetStatus().ToString.ToUpper)
                            Else
                                scrie_mail.AppendLine("Starea salvarii: " & serializare_automat.GetStatus().ToString.ToUpper & StringTable.LookupString(382293579))
                            End If
                        Else
                            If serializare_automat.IsMarkedForBackup() Then
                                ' FTP jobs report their upload status. On an upload error, the
                                ' general status is appended as the reason, because part of the
                                ' data may already have been uploaded.
                                scrie_mail.Append("Starea salvarii: " & serializare_automat.GetFtpUploadStatus().ToString.ToUpper)
                                If serializare_automat.GetFtpUploadStatus() = Backup.tip_status.Eroare Then scrie_mail.Append(". O parte a fost copiata, cealalta parte nu. Motiv:" & serializare_automat.GetStatus().ToString & ".")
                                scrie_mail.AppendLine()
                            Else
                                scrie_mail.Append("Starea salvarii: " & serializare_automat.GetFtpUploadStatus().ToString.ToUpper & StringTable.LookupString(382293579))
                                If serializare_automat.GetFtpUploadStatus() = Backup.tip_status.Eroare Then scrie_mail.Append(". O parte a fost copiata, cealalta parte nu. Motiv:" & serializare_automat.GetStatus().ToString & ".")
                                scrie_mail.AppendLine()
                            End If
                        End If
                        scrie_mail.AppendLine(StringTable.LookupString(382282497))
                    Next
                    scrie_mail.AppendLine()
                    ' The accumulated application log is appended when the settings ask for it.
                    If My.Settings.trimite_pe_mail_log_aplicatie Then
                        scrie_mail.Append(log_aplicatie_pt_email.ToString)
                        scrie_mail.AppendLine(StringTable.LookupString(382282497))
                        scrie_mail.AppendLine(StringTable.LookupString(382282497))
                    End If
                    scrie_mail.AppendLine()
                    scrie_mail.AppendLine("Acest mesaj ste trimis automat. Nu va fi monitorizata.")
                    scrie_mail.AppendLine("Aplicatia Zalrerel Backup. Acum, datele dvs sunt in siguranta!")
                    If au_aparut_atentionari = True Or au_aparut_erori = True Or (au_aparut_atentionari = True And au_aparut_erori = True) Then
                        ' Passes element 0, the jobs just run, so their log files can be attached.
                        SendReportMail(subiect_mail, scrie_mail, True, CType(lista_primita(0), List(Of Backup)))
                    ElseIf au_aparut_atentionari = False And au_aparut_erori = False Then
                        SendReportMail(subiect_mail, scrie_mail, False, CType(lista_primita(0), List(Of Backup)))
                    End If
                End If
            End If
        Catch eT As Threading.ThreadAbortException
        Catch ex As Exception
            ' Any failure while building or sending the report is shown in a dialog and does not
            ' stop the closing steps below.
            MessageBox.Show("Eroare declansata la trimiterea status-ului:" & Chr(2) & ex.Message, "Opss...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        'Sfarsit Hard-work
        _statusText = "Am terminat tot!"
        ' Shown after the report step. When a mail was attempted, this text was already set in the
        ' Finally of SendReportMail.
        Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)

        ' After the run there are three outcomes: schedule a shutdown after the configured
        ' interval, exit when the application was auto-started, or re-enable the controls and
        ' refresh the drive list.
        If My.Settings.inchide_calculatorul Then
            Invoke(New BackupItemHandler(AddressOf ScheduleShutdown), My.Settings.interval_inchidere)
        Else
            If My.Settings.aplicatie_porneste_Automat Then
                Invoke(New UiActionHandler(AddressOf ExitApplication))
            Else
                Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
                StartDriveListRefresh()
            End If
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Builds and sends a separate message and SmtpClient for each recipient in the
    ''' semicolon-separated setting, skipping empty entries and trimming spaces. The first exception
    ''' leaves the loop, so recipients after the failing one get nothing. _currentRecipient is a
    ''' field so that the catch blocks can name the recipient that failed.
    ''' </summary>
    Private Sub SendReportMail(ByVal subiect_mail As String, ByVal scrie_mail As StringBuilder, ByVal cu_probleme As Boolean, ByVal lista_backupuri As List(Of Backup))
        Dim destinatari() As String
        Dim atasament As Attachment
        Dim client_smtp As SmtpClient
        Dim decriptor As Decryptor
        Dim mesaj As MailMessage

        Try
            destinatari = My.Settings.adresa_mail_destinatar.Split(New Char() {";"c})
            _currentRecipient = String.Empty
            ' The field itself is the loop variable, so it still holds the failing recipient when
            ' an exception jumps to a Catch.
            For Each _currentRecipient In destinatari
                If _currentRecipient <> String.Empty Then
                    decriptor = New Decryptor()
                    ' The sender string combines lookup text, the location name and the sender
                    ' address from the settings.
                    mesaj = New MailMessage(StringTable.LookupString(382293800) & My.Settings.nume_locatie_mail & StringTable.LookupString(382293808) & My.Settings.adresa_mail_expeditor, _currentRecipient.Trim(), subiect_mail, scrie_mail.ToString())
                    client_smtp = New SmtpClient(My.Settings.server_mail, My.Settings.port_server_mail)
                    For Each backup_log As Backup In lista_backupuri
                        ' A log is attached only when its job asks for it, it still has a log
                        ' file, that file's drive is ready and the file exists. And (not AndAlso)
                        ' evaluates both of the last two checks.
                        If backup_log.param_backup.trimite_fisier_log_mail AndAlso backup_log.GetLogFile() IsNot Nothing AndAlso (New DriveInfo(backup_log.GetLogFile().Directory.Root.Name).IsReady And backup_log.GetLogFile().Exists) Then
                            atasament = New Attachment(backup_log.GetLogFile().FullName)
                            mesaj.Attachments.Add(atasament)
                        End If
                    Next
                    ' Every message is sent with high priority.
                    mesaj.Priority = MailPriority.High
                    ' Credentials are set only when both the user name and the stored password are
                    ' non-empty; the password is decrypted just before use.
                    If Not My.Settings.utilizator_mail = String.Empty And Not My.Settings.parola_mail = String.Empty Then
                        client_smtp.Credentials = New NetworkCredential(My.Settings.utilizator_mail, decriptor.Decrypt(My.Settings.parola_mail))
                    End If
                    ' Synchronous send; the worker waits here for each recipient in turn.
                    client_smtp.Send(mesaj)
                    mesaj.Dispose()
                    client_smtp.Dispose()
                    If Not _logSink Is Nothing Then _logSink(StringTable.LookupString(382293819) & _currentRecipient.Trim())
                    _statusText = StringTable.LookupString(382293885)
                End If
            Next
        Catch eT As Threading.ThreadAbortException
        Catch ex As SmtpFailedRecipientException
            ' A rejected recipient is logged along with the full recipient setting.
            If Not _logSink Is Nothing Then _logSink(StringTable.LookupString(382292134) & _currentRecipient.Trim() & StringTable.LookupString(382292192) & My.Settings.adresa_mail_destinatar)
            _statusText = StringTable.LookupString(382292007)
        Catch ex As SmtpException
            ' For other SMTP failures, the innermost exception is logged, since it usually carries
            ' the underlying socket or server message.
            Dim eroare_baza As Exception = ex.GetBaseException()
            If Not _logSink Is Nothing Then _logSink(StringTable.LookupString(382292134) & _currentRecipient.Trim() & StringTable.LookupString(382292051) & eroare_baza.Message)
            _statusText = StringTable.LookupString(382292007)
        Catch ex As Exception
            If Not _logSink Is Nothing Then _logSink(StringTable.LookupString(382292134) & _currentRecipient.Trim() & StringTable.LookupString(382292051) & ex.Message)
            _statusText = StringTable.LookupString(382292007)
        Finally
            ' The send result stays on the status bar for a moment, then the final text replaces
            ' it. _isSendingReport is cleared whatever the outcome.
            Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)
            Delay(3)
            _statusText = "Am terminat tot!"
            Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)
            _isSendingReport = False
            If mesaj IsNot Nothing Then mesaj.Dispose()
            If client_smtp IsNot Nothing Then client_smtp.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the UI thread. It writes the date text into column 3 and the status name into column
    ''' 4 of row y, and y must be a valid row index.
    ''' </summary>
    Private Sub UpdateBackupRow(ByVal e As String, ByVal r As Backup.tip_status, ByVal y As Int32)
        ListView1.Items.Item(y).SubItems.Item(3).Text = e
        ListView1.Items.Item(y).SubItems.Item(4).Text = r.ToString
        ' FontStyle.Regular is 0, so ANDing any style with it gives 0. For example, Bold (1) And 0
        ' And 0 = 0, so the row always returns to a regular font.
        ListView1.Items.Item(y).Font = New Font(ListView1.Items.Item(y).Font, (ListView1.Items.Item(y).Font.Style) And FontStyle.Regular And FontStyle.Regular)
        If r = Backup.tip_status.Eroare Then
            ListView1.Items.Item(y).ForeColor = Color.Red
            ' Read after cleanup to decide whether the status report window opens.
            _hasErrors = True
        Else
            ListView1.Items.Item(y).ForeColor = Color.Black
        End If

        ' Signals that this job's row has been updated, then refreshes the controls. This call is
        ' already on the UI thread, so the nested Invoke runs synchronously.
        _backupFinished = True
        Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
    End Sub
    Private Sub SetIsBusy(ByVal e As Boolean)
        ' Set by the VSS mount and temporary archive events, so the form can tell when a long
        ' blocking step is under way.
        _isSyncBusy = e
    End Sub
    Private Sub BeginMarqueeProgress(ByVal e As String)
        ' FTP info events can arrive off the UI thread, so the text is marshalled across before
        ' any control is touched.
        Invoke(New ProgressTextHandler(AddressOf ShowMarqueeProgress), e)
    End Sub
    Private Sub ShowMarqueeProgress(ByVal e As String)
        Try
            ' The value is reset before switching to marquee style, and StatusLabel4 is hidden,
            ' since an unknown-length step shows no count.
            ProgressBar1.Value = 0
            StatusLabel2.Text = e
            ProgressBar1.Style = ProgressBarStyle.Marquee
            StatusLabel4.Visible = False
        Catch ex As Exception
            MessageBox.Show("Eroare declansata la evenimentul 'Sincronizare' :" & Chr(2) & ex.Message, "Opss...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes subfolders of director_stergere whose names start with the lookup prefix and whose
    ''' text after the first three characters parses as a date at least zile_stergere days old.
    ''' Example: with 7, a folder dated eight days ago qualifies and one dated six days ago does
    ''' not. With 0, every dated folder up to today qualifies.
    ''' </summary>
    Public Sub sterge_salvari(ByVal director_stergere As String, ByVal zile_stergere As Decimal)
        Dim directoare_de_sters As List(Of String)
        Dim data_director As DateTime
        Dim directoare_gasite() As String
        Dim sterg_director As directoare

        Try
            directoare_de_sters = New List(Of String)
            ' Only direct subfolders are checked; nested folders are never candidates on their
            ' own.
            directoare_gasite = Directory.GetDirectories(director_stergere)
            For Each director As String In directoare_gasite
                If New DirectoryInfo(director).Name.StartsWith(StringTable.LookupString(382292365)) AndAlso TryParseBackupDate(New DirectoryInfo(director).Name.Substring(3), data_director) Then
                    ' The Decimal retention value is passed to AddDays, and the comparison with
                    ' the parsed date uses <=, so a folder dated exactly on the cut-off day is
                    ' deleted.
                    If data_director <= Today.AddDays(-zile_stergere) AndAlso New DirectoryInfo(director).Exists Then
                        directoare_de_sters.Add(director)
                    End If
                End If
            Next
            ' Matches are collected first and deleted afterwards, so deleting does not change the
            ' listing being scanned.
            For Each director_sters As String In directoare_de_sters
                sterg_director = New directoare()
                sterg_director.DeleteDirectoryRecursive(director_sters)
                If Not _logSink Is Nothing Then _logSink(director_sters & StringTable.LookupString(382292375))
            Next
        Catch eT As Threading.ThreadAbortException
        Catch ex As Exception
            ' Any failure ends the remaining deletions and is shown in a dialog.
            MessageBox.Show(StringTable.LookupString(382292387) & ex.Message & StringTable.LookupString(382290914), "Opss...", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Wraps ParseExact to give a Boolean result, with one accepted format from the string table
    ''' and ro-RO culture rules. On failure, ParseExact throws before the assignment, so rezultat
    ''' keeps whatever the caller passed in.
    ''' </summary>
    Private Function TryParseBackupDate(ByVal text_data As String, ByRef rezultat As DateTime) As Boolean
        Dim formate() As String
        Try
            formate = New String() {StringTable.LookupString(382292429)}
            rezultat = DateTime.ParseExact(text_data, formate, CultureInfo.GetCultureInfo("ro-RO"), DateTimeStyles.None)
            TryParseBackupDate = True
        Catch ex As Exception
            TryParseBackupDate = False
        End Try
    End Function

End Class
