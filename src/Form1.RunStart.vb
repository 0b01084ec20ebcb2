' Starts a backup run from the form's task list and sends a notice mail when a run cannot start.
' RunBackup clears stale sync markers, records each row's checked state on its Backup object, and
' keeps only checked rows whose source and destination paths exist. It hands the valid list and
' the full list to RunBackups on a background thread. It also starts a second thread for the
' elapsed-time display. When nothing valid remains, or the list is empty, it resets the controls
' and calls SendReport, which builds the mail text from settings and the buffered application log.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Threading


Partial Public Class Form1
    Inherits Form



#Region "Salvare"


#End Region

    ''' <summary>
    ''' Each exit path resets _isRunning and the controls, so the form is usable again whether or
    ''' not a run starts.
    ''' </summary>
    Private Sub RunBackup()
        CheckMappedDrives()
        _logSink?.Invoke("Pornire proces de salvare.")
        ' An empty list skips everything and goes to the final Else, which reports with eroare =
        ' True.
        If ListView1.Items.Count <> 0 Then
            ' This pass covers every row, checked or not, before any selection is looked at.
            For Each item As ListViewItem In ListView1.Items
                ' For sync entries, a cm_info marker in the destination is deleted when the source
                ' has none, so the destination no longer carries a marker the source lacks.
                If (CType(item.Tag, Backup).GetBackupType() = Backup.BackupType.Sincronizare) Then
                    If Not File.Exists(System.IO.Path.Combine(CType(item.Tag, Backup).SourceDirectory.FullName, "cm_info")) Then
                        If File.Exists(System.IO.Path.Combine(CType(item.Tag, Backup).DestinationDirectory.FullName, "cm_info")) Then
                            Try
                                File.Delete(System.IO.Path.Combine(CType(item.Tag, Backup).DestinationDirectory.FullName, "cm_info"))

                                _logSink?.Invoke("Este o sincronizare steguleste fiservul pe vechiul destinatar din raport: " +
                                                        System.IO.Path.Combine(CType(item.Tag, Backup).SourceDirectory.FullName, "cm_info"))
                            Catch ex As Exception
                                ' A failed delete is only logged, and the loop moves on to the
                                ' next row.
                                _logSink?.Invoke("Eroare aplicare marcaj sincronizare din:" + System.IO.Path.Combine(CType(item.Tag, Backup).SourceDirectory.FullName, "cm_info") + vbCrLf + ex.Message)
                            End Try
                        End If
                    End If
                End If
            Next
            ' Rows exist but none is checked: this leads to the warning box in the Else branch,
            ' and no report mail is sent.
            If ListView1.CheckedItems.Count <> 0 Then
                ' _hasErrors is cleared here and set to True only on the no-valid-entries path
                ' below.
                _isRunning = True
                _hasErrors = False
                Dim backup_config As Backup = New Backup()
                Dim ArrayListExchnageData As ArrayList = New ArrayList()
                Dim liste_ver_items_checked As List(Of Backup) = New List(Of Backup)()

                Dim l_tot_status As List(Of Backup) = New List(Of Backup)()

                ' The thread is created now but started only if at least one checked entry passes
                ' the path checks.
                BackupThread = New Threading.Thread(AddressOf RunBackups)

                ' Every row's Backup gets its checked state and goes into l_tot_status, so the
                ' worker can see selected and unselected entries alike.
                For Each item As ListViewItem In ListView1.Items
                    backup_config = CType(item.Tag, Backup)
                    If item.Checked Then
                        backup_config.SetMarkedForBackup(True)
                    Else
                        backup_config.SetMarkedForBackup(False)
                    End If
                    l_tot_status.Add(backup_config)
                Next

                ' Only checked rows are validated; item.Text is the source path and SubItems(1) is
                ' the destination directory.
                For Each item As ListViewItem In ListView1.CheckedItems
                    backup_config = CType(item.Tag, Backup)
                    If backup_config.IsDirectory() Then
                        ' Both paths must exist for a directory entry to be queued; otherwise the
                        ' entry is marked as failed and left out of liste_ver_items_checked.
                        If New IO.DirectoryInfo(item.Text).Exists = True And New IO.DirectoryInfo(item.SubItems(1).Text).Exists = True Then
                            ' The row index is stored so later UpdateBackupRow calls, which
                            ' receive GetCurrentItem, can find this row again.
                            backup_config.SetCurrentItem(item.Index)
                            liste_ver_items_checked.Add(backup_config)
                            _logSink?.Invoke("Adaugat pentru backup(soucempty): " + backup_config.SourceDirectory.FullName +
                                                          " Destinatie: " + backup_config.DestinationDirectory.FullName + " Tip: " + backup_config.GetBackupType().ToString + " Destination empty?:")
                            ' FTP entries are judged by their upload status and all other types by
                            ' the general status, so a previous error shows in red either way.
                            If (backup_config.GetStatus() = Backup.tip_status.Eroare And backup_config.GetBackupType() <> Backup.BackupType.FTP) Or
                                (backup_config.GetFtpUploadStatus() = Backup.tip_status.Eroare And backup_config.GetBackupType() = Backup.BackupType.FTP) Then
                                ' FontStyle.Regular is zero, so the And gives a regular style and
                                ' clears any strikeout or italic left by an earlier failed run.
                                item.Font = New Font(item.Font, item.Font.Style And FontStyle.Regular And FontStyle.Regular)
                                item.ForeColor = Color.Red
                            Else
                                item.Font = New Font(item.Font, item.Font.Style And FontStyle.Regular And FontStyle.Regular)
                                item.ForeColor = Color.Black
                            End If
                            item.Checked = True
                        Else
                            backup_config.SetCurrentItem(item.Index)
                            _logSink?.Invoke("Nu exista:" + backup_config.SourceDirectory.FullName +
                                                          " Destinatie: " + backup_config.DestinationDirectory.FullName + " Tip: " + backup_config.GetBackupType().ToString + " Destination empty?:")
                            ' A missing path means no backup runs, so the log file is cleared and
                            ' the time of the check becomes the performed date.
                            backup_config.SetLogFile(Nothing)
                            Dim aux As Date = My.Computer.Clock.LocalTime

                            ' The en-US culture keeps the "/" date separator and 24-hour time,
                            ' whatever the user's regional settings are.
                            backup_config.SetPerformedDate(aux.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            If backup_config.GetBackupType() <> Backup.BackupType.FTP Then
                                backup_config.SetStatus(Backup.tip_status.Eroare)
                                Try

                                    ' The row is updated through Me.Invoke so the change runs on
                                    ' the UI thread; any exception from that call is ignored.
                                    Me.Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), New Object() {backup_config.GetPerformedDate(), backup_config.GetStatus(), backup_config.GetCurrentItem()})
                                Catch ex As Exception

                                End Try
                            ElseIf backup_config.GetBackupType() = Backup.BackupType.FTP Then
                                ' FTP entries set both statuses to error, but the row shows the
                                ' upload status, matching the colour rule above.
                                backup_config.SetFtpUploadStatus(Backup.tip_status.Eroare)
                                backup_config.SetStatus(Backup.tip_status.Eroare)

                                Try
                                    Me.Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), New Object() {backup_config.GetPerformedDate(), backup_config.GetFtpUploadStatus(), backup_config.GetCurrentItem()})
                                Catch ex As Exception

                                End Try
                            End If
                            ' Failed rows stay checked but are struck through, italic and red, so
                            ' they are still visible in the list yet were not queued.
                            item.Font = New System.Drawing.Font(item.Font, (item.Font.Style Or System.Drawing.FontStyle.Strikeout Or System.Drawing.FontStyle.Italic))
                            item.ForeColor = Color.Red
                            item.Checked = True
                        End If
                    Else
                        ' File entries need an existing source file plus an existing destination
                        ' directory; the rest follows the directory branch.
                        If New IO.FileInfo(item.Text).Exists = True And New IO.DirectoryInfo(item.SubItems(1).Text).Exists = True Then
                            backup_config.SetCurrentItem(item.Index)
                            liste_ver_items_checked.Add(backup_config)
                            _logSink?.Invoke("Adaugat pentru backup(soucenik: " + backup_config.SourceFile.FullName +
                                                          " Destinatie: " + backup_config.DestinationDirectory.FullName + " Tip: " + backup_config.GetBackupType().ToString + " Destination empty?:")
                            If (backup_config.GetStatus() = Backup.tip_status.Eroare And backup_config.GetBackupType() <> Backup.BackupType.FTP) Or
                                (backup_config.GetFtpUploadStatus() = Backup.tip_status.Eroare And backup_config.GetBackupType() = Backup.BackupType.FTP) Then
                                item.Font = New Font(item.Font, item.Font.Style And FontStyle.Regular And FontStyle.Regular)
                                item.ForeColor = Color.Red
                            Else
                                item.Font = New Font(item.Font, item.Font.Style And FontStyle.Regular And FontStyle.Regular)
                                item.ForeColor = Color.Black
                            End If
                        Else
                            ' This is the same failure handling as for directories, except the log
                            ' names SourceFile instead of SourceDirectory.
                            backup_config.SetCurrentItem(item.Index)
                            _logSink?.Invoke("Nu exista:" + backup_config.SourceFile.FullName +
                                                          " Destinatie: " + backup_config.DestinationDirectory.FullName + " Tip: " + backup_config.GetBackupType().ToString + " Destination empty?:")
                            backup_config.SetLogFile(Nothing)
                            Dim aux As Date = My.Computer.Clock.LocalTime

                            backup_config.SetPerformedDate(aux.ToString("yyyy/MM/dd HH:mm:ss", CultureInfo.GetCultureInfo("en-US")))
                            If backup_config.GetBackupType() <> Backup.BackupType.FTP Then
                                backup_config.SetStatus(Backup.tip_status.Eroare)
                                Try

                                    Me.Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), New Object() {backup_config.GetPerformedDate(), backup_config.GetStatus(), backup_config.GetCurrentItem()})
                                Catch ex As Exception

                                End Try
                            ElseIf backup_config.GetBackupType() = Backup.BackupType.FTP Then
                                backup_config.SetFtpUploadStatus(Backup.tip_status.Eroare)
                                backup_config.SetStatus(Backup.tip_status.Eroare)

                                Try
                                    Me.Invoke(New BackupStatusHandler(AddressOf UpdateBackupRow), New Object() {backup_config.GetPerformedDate(), backup_config.GetFtpUploadStatus(), backup_config.GetCurrentItem()})
                                Catch ex As Exception

                                End Try
                            End If
                            item.Font = New System.Drawing.Font(item.Font, (item.Font.Style Or System.Drawing.FontStyle.Strikeout Or System.Drawing.FontStyle.Italic))
                            item.ForeColor = Color.Red
                            item.Checked = True
                        End If
                    End If
                Next
                ' RunBackups receives this ArrayList as its only argument, so the order of these
                ' two Adds fixes the positions: index 0 is the valid queue, index 1 is every row.
                ArrayListExchnageData.Add(liste_ver_items_checked)

                ArrayListExchnageData.Add(l_tot_status)

                If liste_ver_items_checked.Count <> 0 Then
                    ' The start time is captured in two forms before the worker starts, so both
                    ' reflect the moment the run began.
                    data_si_ora_Cand_a_inceput_salvarea_Forma_scurta = _timeStamper.ShortTime
                    data_si_ora_cand_a_inceput_salvarea = _timeStamper.GetTimeSummary()
                    ' Auto-started runs give Backup a timestamped directory structure; manual runs
                    ' pass String.Empty.
                    If _autoStartTriggered = True Then
                        Backup.SetDirectoryStructure(directoare.GetTimestampedName())
                        _logSink?.Invoke("Data si ora folosita la salvare pentru fisier destinatie: " + _timeStamper.GetTimeSummary() + vbCrLf)
                    Else
                        Backup.SetDirectoryStructure(String.Empty)
                        _logSink?.Invoke("Data si ora folosita la salvare pentru folder destinatie: " + _timeStamper.GetTimeSummary() + vbCrLf)
                    End If
                    Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))

                    _statusText = "Se pregatesc datele pentru salvare.Asalteptati va rog!"
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
                    ' As a background thread, the worker does not keep the process alive if the
                    ' form closes.
                    BackupThread.IsBackground = True
                    BackupThread.Start(ArrayListExchnageData)
                    ' The elapsed-time display is started on its own background thread so this
                    ' method returns without waiting.
                    Dim th_backup As Threading.Thread = New Threading.Thread(AddressOf InvokeStartElapsedTimer)
                    th_backup.IsBackground = True
                    th_backup.Start()
                Else
                    ' Setting _hasErrors here means the check below depends only on the
                    ' aplicatie_afis_mesaj_eroare setting.
                    _hasErrors = True
                    _isRunning = False
                    controale_activare_dezactivare()

                    _statusText = "Nu au mai ramas sarcini de executat."
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})

                    _logSink?.Invoke("Nu pot fi procesate datele.Nu exista fisiere/directoare valide." +
                                                  "" + _timeStamper.LongTime + vbCrLf)

                    ' False selects the report text that names only a cancelled run, not a missing
                    ' task.
                    SendReport(False)
                    If _hasErrors = True And My.Settings.aplicatie_afis_mesaj_eroare = True Then
                        Dim thread_aplicatie_cu_eroari As Thread = New Thread(AddressOf ShowStatusReport)
                        ' This is a foreground thread, so the status report can keep the process
                        ' alive even if the application exits right after.
                        thread_aplicatie_cu_eroari.IsBackground = False
                        thread_aplicatie_cu_eroari.Start()
                        ' A scheduled shutdown takes precedence; only when shutdown is off does an
                        ' auto-started instance close itself.
                        If My.Settings.inchide_calculatorul = True Then
                            Me.Invoke(New BackupItemHandler(AddressOf ScheduleShutdown), New Object() {My.Settings.interval_inchidere})
                            Exit Sub
                        ElseIf My.Settings.aplicatie_porneste_Automat = True Then
                            Me.Invoke(New UiActionHandler(AddressOf ExitApplication))
                        End If
                    End If
                End If
            Else
                _isRunning = False
                controale_activare_dezactivare()

                _statusText = "Nu au mai ramas sarcini de executat."
                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
                MessageBox.Show("Alege cel putin 1 task de executat…", "Atentionare", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                _logSink?.Invoke("Nu pot fi executate cerintele de salvare, nu exista nici un task bifat: " + _timeStamper.LongTime + vbCrLf)

            End If
        Else
            _isRunning = False
            controale_activare_dezactivare()
            _statusText = "Nu au mai ramas sarcini de executat."
            Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
            _logSink?.Invoke("Nu mai exista taskuri de executat.")
            ' True adds the note that there may have been no backups to run, which fits an empty
            ' task list.
            SendReport(True)
            MessageBox.Show("Introdu un task de executat!", "Atentionare", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub


    ''' <summary>
    ''' Builds the abort notice as a subject line plus a text body, or only logs when mail is turned
    ''' off through mail_nu_trimite.
    ''' </summary>
    Private Sub SendReport(ByVal eroare As Boolean)
        ' The per-task list stays empty because this path runs before any task has a result.
        Dim lista_log_email_cod_pentru_afisarea_statusului_fiecarui_task_executat As List(Of Backup) = New List(Of Backup)
        If My.Settings.mail_nu_trimite = False Then

            Dim constructor_log_mail As StringBuilder = New StringBuilder()
            Dim aux_tip_backup As String = String.Empty
            Dim status_aplicatie As String = String.Empty


            ' The run mode in the body reads "Automat" when the app is set to start by itself and
            ' "Manual" otherwise.
            If My.Settings.aplicatie_porneste_Automat = True Then
                status_aplicatie = "Automat"
            Else
                status_aplicatie = "Manual"
            End If

            ' The subject always holds the short time and the Eroare status name; the abort suffix
            ' is appended only when eroare is True.
            aux_tip_backup = "Zalrerel Backup a lansat  comanda de [ " & _timeStamper.ShortTime & " | " & Backup.tip_status.Eroare.ToString & CStr(IIf(eroare = True, " | (" + "Corespunzator-ABORTARE) ", Nothing))

            constructor_log_mail.AppendLine("------ Zalrerel Backup a lansat o comanda de backup ------")
            constructor_log_mail.AppendLine("-------------------------------------------------------------------")
            constructor_log_mail.AppendLine(My.Settings.aplicatie_descriere_locatie)
            constructor_log_mail.AppendLine("-------------------------------------------------------------------")
            constructor_log_mail.AppendLine()
            constructor_log_mail.AppendLine("Zalrerel Backup n-a executat cu succes comanda " & status_aplicatie & " | " & _timeStamper.ShortTime)
            constructor_log_mail.AppendLine("-------------------------------------------------------------------")
            ' eroare selects which explanation appears in the body, mirroring the suffix in the
            ' subject.
            If eroare = True Then
                constructor_log_mail.AppendLine("(Acest aspect se poate datora anularii procesului de salvare de catre administratorul de backup-uri sau din motivul ca nu au existat backup-uri pentru a fi executate.)")
            Else
                constructor_log_mail.AppendLine("(Acest aspect se poate datora anularii procesului de salvare de catre administratorul de backup-uri.)")
            End If
            constructor_log_mail.AppendLine()
            ' With this setting on, the buffered application log of the current session is copied
            ' into the body between separator lines.
            If My.Settings.trimite_pe_mail_log_aplicatie = True Then
                constructor_log_mail.Append(log_aplicatie_pt_email.ToString())
                constructor_log_mail.AppendLine("-------------------------------------------------------------------")
                constructor_log_mail.AppendLine("-------------------------------------------------------------------")
            End If

            constructor_log_mail.AppendLine()
            constructor_log_mail.AppendLine("-------------------------- Detalii  -------------------------------")
            constructor_log_mail.AppendLine("Daca problema persista va rog sa contactati echipa Zalrerel " & " pentru remediere.")
            ' The subject, the body builder and the empty task list are all handed to
            ' SendReportMail.
            SendReportMail(aux_tip_backup, constructor_log_mail, True, lista_log_email_cod_pentru_afisarea_statusului_fiecarui_task_executat)
        Else
            _logSink?.Invoke("Nu se trimite nici un mail packup.")
        End If

    End Sub


End Class
