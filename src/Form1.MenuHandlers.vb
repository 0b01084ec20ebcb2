' Connects the main form's menu items, toolbar and split buttons to actions on the backup list and
' backup runs, and handles stopping work in progress. Most handlers only forward to AddBackupEntry
' with an ActionKind and an optional path, or to RunBackup after setting _autoStartTriggered.
' Visible text comes from StringTable.LookupString by numeric id, status bar updates go through
' Invoke with mesaj_status_bar, and log lines go out through the shared scrie_log_aplicatie event.
' Stopping picks a path from the form's state flags, and two of those paths start SendLogEmail on
' a background thread, which builds and mails an error report.
Imports System.Threading
Imports System.Text
Imports Microsoft.Win32.TaskScheduler
Imports System.Security.Cryptography
Imports System.Globalization
Imports Microsoft.VisualBasic.ApplicationServices
Imports AlphaVSS.Common

Partial Public Class Form1
    Inherits Form


    ''' <summary>
    ''' Epxune un eveniment care trebuie indeplinit scrie in log aplicatie
    ''' </summary>
    Public Shared Event scrie_log_aplicatie As LogMessageHandler

    ''' <summary>
    ''' Both menu items add an entry of kind ActionKind.Ftp with an empty path, so AddBackupEntry
    ''' gets no preset location.
    ''' </summary>
    Private Sub OnAddSeveralFoldersClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem15.Click, MenuItem12.Click
        AddBackupEntry(ActionKind.Ftp, String.Empty)
    End Sub

    ''' <summary>
    ''' Three controls share this handler, which adds a folder-kind entry with an empty path.
    ''' </summary>
    Private Sub OnAddFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem11.Click, SplitButton1.ButtonClick, MenuItem20.Click
        AddBackupEntry(ActionKind.Folder, String.Empty)
    End Sub

    Private Sub OnRemoveSelectedClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem13.Click, ToolButton1.Click, MenuItem18.Click
        RemoveSelectedBackups()
    End Sub

    ''' <summary>
    ''' Nothing changes on No except the help text. On Yes the steps run in order, and the list is
    ''' saved only after it has been emptied, so the saved list is the empty one.
    ''' </summary>
    Private Sub OnClearListClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem14.Click
        HelpTextBox.Text = StringTable.LookupString(382276445)
        If MessageBox.Show(StringTable.LookupString(382282938), StringTable.LookupString(382274759), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            If _backgroundThread IsNot Nothing Then
                _backgroundThread.Abort()
            End If
            ' The For bound is read once before the loop, so removing index 0 that many times
            ' empties the list; with 3 items, RemoveAt(0) runs three times and leaves 0.
            For i As Integer = 0 To ListView1.Items.Count - 1
                ListView1.Items.RemoveAt(0)
            Next
            TextBox1.Clear()
            Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {StringTable.LookupString(382282756), 3})
            RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382282805) & _timeStamper.LongTime() & StringTable.LookupString(382282868))
            ' Control enable states are refreshed after the list is empty, so they match a list
            ' with no entries.
            controale_activare_dezactivare()
            salveaza_lista_si_parametrii()
        End If
    End Sub

    Private Sub OnRefreshSourceInfoClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem29.Click
        StartSourceInfoRefresh()
    End Sub

    Private Sub OnStartBackupsClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem7.Click, SplitButton2.ButtonClick
        HelpTextBox.Text = StringTable.LookupString(382282876)
        ' RunBackup runs with this flag set. OnStartUndatedBackupsClicked makes the same call with it
        ' cleared.
        _autoStartTriggered = True
        RunBackup()
    End Sub

    Private Sub OnExitClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem21.Click
        Me.Invoke(New UiActionHandler(AddressOf ExitApplication))
    End Sub

    Private Sub OnAboutClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem3.Click
        My.Forms.Despre_Form.Show()
    End Sub

    ''' <summary>
    ''' Opens the settings dialog modally on a copy of the current settings and adopts the result
    ''' only if the dialog reports changes.
    ''' </summary>
    Private Sub OnSettingsClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem6.Click
        HelpTextBox.Text = StringTable.LookupString(382283134)
        Dim settingsForm As Setari_Form
        Dim parameters As New Backup.Parametrii()
        ' The current mapped-unit list is held aside before the dialog opens so it can be put back
        ' afterwards.
        parameters.lista_unitati_mapate = setari_backup_general.lista_unitati_mapate
        settingsForm = New Setari_Form()
        settingsForm.setari_backup_parametrii_initiali = setari_backup_general
        settingsForm.ShowDialog()
        ' On a dialog closed without changes setari_backup_general stays as it was.
        If settingsForm.au_fost_modificari Then
            setari_backup_general = settingsForm.setari_backup_buffer
            ' The accepted buffer gets the mapped-unit list read before the dialog, so the
            ' buffer's own value for that field is not kept.
            setari_backup_general.lista_unitati_mapate = parameters.lista_unitati_mapate
        End If
        If settingsForm IsNot Nothing Then
            settingsForm.Dispose()
            settingsForm = Nothing
        End If
    End Sub

    Private Sub OnSystemInfoClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem9.Click
        SetStatusBusy()
        ' The system info dialog is shown from a separate thread so this handler returns at once;
        ' IsBackground keeps that thread from holding the process open at exit.
        Dim dialogThread As New Thread(New ThreadStart(AddressOf ShowSystemInfoDialog))
        dialogThread.IsBackground = True
        dialogThread.Start()
    End Sub

    Private Sub ShowSystemInfoDialog()
        My.Forms.info_sistem_form.ShowDialog()
    End Sub

    Private Sub OnRegisterClicked(ByVal sender As Object, ByVal e As EventArgs) Handles RegisterMenuItem.Click
        My.Forms.Inregistreaza_Form.ShowDialog()
    End Sub

    Private Sub OnComputerCodeClicked(ByVal sender As Object, ByVal e As EventArgs) Handles ComputerCodeMenuItem.Click
        My.Forms.Cod_calculator_Form.ShowDialog()
    End Sub

    Private Sub OnOpenDocumentationClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem2.Click
        ' Opens the file at the startup folder joined with a string-table suffix, using
        ' Process.Start and the handler the system has for that file.
        Process.Start(Application.StartupPath & StringTable.LookupString(382283717))
    End Sub

    Private Sub SetStatusBusy()
        HelpTextBox.Text = StringTable.LookupString(382283757)
    End Sub

    Private Sub OnAddFileClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem17.Click
        AddBackupEntry(ActionKind.Fisier, String.Empty)
    End Sub

    Private Sub OnDocumentsFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem19.Click
        ' The special-folder commands here and below all add an entry of kind
        ' Reinnoire_setari_Backup with a known folder path already filled in.
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, My.Computer.FileSystem.SpecialDirectories.MyDocuments)
    End Sub

    Private Sub OnDesktopFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem22.Click
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, My.Computer.FileSystem.SpecialDirectories.Desktop)
    End Sub

    Private Sub OnMusicFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem25.Click
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, My.Computer.FileSystem.SpecialDirectories.MyMusic)
    End Sub

    Private Sub OnPicturesFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem23.Click
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, My.Computer.FileSystem.SpecialDirectories.MyPictures)
    End Sub

    Private Sub OnFavoritesFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem27.Click
        ' Environment.GetFolderPath returns an empty string when the folder does not exist on the
        ' machine, so the entry then gets an empty path.
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, Environment.GetFolderPath(Environment.SpecialFolder.Favorites))
    End Sub

    Private Sub OnInternetCacheFolderClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem24.Click
        AddBackupEntry(ActionKind.Reinnoire_setari_Backup, Environment.GetFolderPath(Environment.SpecialFolder.InternetCache))
    End Sub

    Private Sub OnStartUndatedBackupsClicked(ByVal sender As Object, ByVal e As EventArgs) Handles MenuItem26.Click
        _autoStartTriggered = False
        RunBackup()
    End Sub

    ''' <summary>
    ''' Stops whichever is active: a running backup first, else a simulation, else a pending
    ''' automatic start.
    ''' </summary>
    Private Sub OnStopClicked(ByVal sender As Object, ByVal e As EventArgs) Handles StopButton.Click
        Dim reportThread As Thread
        Try
            ' The report thread is built up front but started only in the backup and
            ' automatic-start paths; the simulation path never starts it.
            reportThread = New Thread(New ThreadStart(AddressOf SendLogEmail))
            reportThread.IsBackground = True
            ' Every path inside this block returns, so the simulation and automatic-start branches
            ' are reached only when no backup is running.
            If _isRunning Then
                ' While a sync is busy the run cannot be stopped; the Else branch only warns and
                ' logs.
                If Not _isSyncBusy Then
                    If MessageBox.Show(StringTable.LookupString(382281851), StringTable.LookupString(382274759), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' FTP jobs record the error on their upload status, all other types on the
                        ' main job status.
                        If _backupJob.GetBackupType() <> Backup.BackupType.FTP Then
                            _backupJob.SetStatus(Backup.tip_status.Eroare)
                        ElseIf _backupJob.GetBackupType() = Backup.BackupType.FTP Then
                            _backupJob.SetFtpUploadStatus(Backup.tip_status.Eroare)
                        End If
                        ' The performed date uses the local clock with a format and culture taken
                        ' from the string table, so its text does not depend on the user's
                        ' regional settings.
                        _backupJob.SetPerformedDate(My.Computer.Clock.LocalTime.ToString(StringTable.LookupString(382282200), CultureInfo.GetCultureInfo(StringTable.LookupString(382282227))))
                        ' _isRunning is cleared before the worker thread is aborted.
                        _isRunning = False
                        BackupThread.Abort()
                        StopButton.Enabled = False
                        ElapsedStatusLabel.Image = ImageList1.Images(15)
                        _statusText = StringTable.LookupString(382281991)
                        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
                        Delay(3)
                        Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
                        _statusText = StringTable.LookupString(382274649)
                        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
                        RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382282018) & _timeStamper.LongTime() & StringTable.LookupString(382282868))
                        ' The report thread starts only after the status bar, controls and log
                        ' have been updated.
                        reportThread.Start()
                        Return
                    End If
                Else
                    MessageBox.Show(StringTable.LookupString(382282086), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    RaiseEvent scrie_log_aplicatie(_timeStamper.LongTime() & StringTable.LookupString(382282445))
                End If
                Return
            End If
            ' A stopped simulation resets the cursor, status bar and controls but sends no report.
            If _isSimulating Then
                _isSimulating = False
                _simulationThread.Abort()
                Me.UseWaitCursor = False
                StopButton.Enabled = False
                ElapsedStatusLabel.Image = ImageList1.Images(15)
                _statusText = StringTable.LookupString(382282258)
                mesaj_status_bar(_statusText, 3)
                Delay(4)
                Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
                _statusText = StringTable.LookupString(382274649)
                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), New Object() {_statusText, 3})
                RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382282293) & _timeStamper.LongTime() & StringTable.LookupString(382282868))
            ElseIf _isAutoStarting Then
                _autoStartPending = True
                _autoStartAborted = True
                _isAutoStarting = False
                Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
                RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382282341))
                ' This value has to be set before the report thread starts, because SendLogEmail
                ' puts it in the mail body.
                data_si_ora_cand_a_inceput_salvarea = _timeStamper.GetTimeSummary()
                reportThread.Start()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Builds an error report mail and hands it to SendReportMail, unless mailing is turned off in
    ''' settings, in which case it only logs.
    ''' </summary>
    Private Sub SendLogEmail()
        ' This list stays empty and is passed as is to SendReportMail.
        Dim evenimente As New List(Of Backup)()
        If Not My.Settings.mail_nu_trimite Then
            _isSendingReport = True
            Dim mesaj As New StringBuilder()
            Dim subiect_email As String = String.Empty
            Dim mod_pornire As String = String.Empty
            ' The start-mode text in the body depends on whether the application is set to start
            ' automatically.
            If My.Settings.aplicatie_porneste_Automat Then
                mod_pornire = StringTable.LookupString(382282662)
            Else
                mod_pornire = StringTable.LookupString(382282676)
            End If
            ' The subject holds the time summary and the enum member name Eroare, because ToString
            ' on an enum value gives its name.
            subiect_email = StringTable.LookupString(382282683) & _timeStamper.GetTimeSummary() & StringTable.LookupString(382282708) & Backup.tip_status.Eroare.ToString() & StringTable.LookupString(382282718)
            mesaj.AppendLine(StringTable.LookupString(382282732))
            mesaj.AppendLine(StringTable.LookupString(382282497))
            mesaj.AppendLine(My.Settings.aplicatie_descriere_locatie)
            mesaj.AppendLine(StringTable.LookupString(382282497))
            mesaj.AppendLine()
            mesaj.AppendLine(StringTable.LookupString(382282554) & mod_pornire & StringTable.LookupString(382282708) & data_si_ora_cand_a_inceput_salvarea)
            mesaj.AppendLine(StringTable.LookupString(382282497))
            mesaj.AppendLine(StringTable.LookupString(382282604))
            mesaj.AppendLine()
            ' The application log is appended only when that setting is on, followed by two
            ' separator lines.
            If My.Settings.trimite_pe_mail_log_aplicatie Then
                mesaj.Append(log_aplicatie_pt_email.ToString())
                mesaj.AppendLine(StringTable.LookupString(382282497))
                mesaj.AppendLine(StringTable.LookupString(382282497))
            End If
            mesaj.AppendLine()
            mesaj.AppendLine(StringTable.LookupString(382280874))
            mesaj.AppendLine(StringTable.LookupString(382280938))
            SendReportMail(subiect_email, mesaj, True, evenimente)
        Else
            RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382280814))
        End If
    End Sub

End Class
