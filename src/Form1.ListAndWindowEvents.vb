' Handles the main form's menu, keyboard, list and window events. It starts a simulation, opens
' folders and log files, edits one backup's settings and checks or selects list rows. It also
' gates start-up on a file checksum, guards the form against closing, and drives the elapsed-time
' and countdown timers. Shared flags such as _isRunning, _isSimulating, service_se_inchide and
' operatie_in_curs decide which menu items are enabled and whether a close is allowed. Background
' threads reach the UI only through Me.Invoke onto StartElapsedTimer, StartCountdown and
' mesaj_actiune_in_textbox.
Imports System.IO
Imports System.Text
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the simulation worker that OnSimulateClicked creates; the Backup being simulated is
    ''' passed to RunSimulation as the thread's start parameter.
    ''' </summary>
    Private _simulationThread As Thread

    ''' <summary>
    ''' Shared event, so handlers attach to the class rather than to one form instance; raised with
    ''' one text line when a simulation starts and when the form closes.
    ''' </summary>
    Public Shared Event actiune_sistem As LogMessageHandler

    ''' <summary>
    ''' Read by the closing handler: while it is False and no backup or shutdown is active, a close
    ''' is refused with a message.
    ''' </summary>
    Private aplicatie_start As Boolean

    ''' <summary>
    ''' Set by StartElapsedTimer; each ElapsedTimer tick subtracts it from Now to show the running
    ''' duration.
    ''' </summary>
    Private data_ora_pornire_backup As Date
    ''' <summary>
    ''' Set by StartCountdown just before CountdownTimer starts; the countdown tick measures whole
    ''' seconds from it.
    ''' </summary>
    Private data_ora_pornire_countdown As Date
    ''' <summary>
    ''' Holds the last interval computed by the elapsed tick, replaced on every tick.
    ''' </summary>
    Private info_interval As DataTimp.info_interval
    ''' <summary>
    ''' When True, the countdown tick shows no text and stops the timer on its first tick.
    ''' </summary>
    Private verificare_actualizari_indreptata_de_utiliz As Boolean
    ''' <summary>
    ''' Together with serviciu_pornit_actualizare_sistem, this flag makes the closing handler skip
    ''' the save branch unless _closeRequested is set.
    ''' </summary>
    Private operatie_in_curs As Boolean
    Private serviciu_pornit_actualizare_sistem As Boolean
    ''' <summary>
    ''' Blocks closing by the user and, in the list selection handler, disables editing items even
    ''' with nothing running.
    ''' </summary>
    Private service_se_inchide As Boolean

    ''' <summary>
    ''' Simulates only directory backups whose source folder exists; a file backup gets an
    ''' information box and a missing folder gets a warning. The handler sets the simulating state,
    ''' then starts two background threads: RunSimulation with the job, and one that only marshals
    ''' StartElapsedTimer onto the UI thread. ListView1_SelectedIndexChanged disables this menu item
    ''' when nothing is selected, so at least one row is normally selected here.
    ''' </summary>
    Private Sub OnSimulateClicked(sender As Object, e As EventArgs) Handles MenuItem33.Click

        ' Takes the last entry of SelectedItems; with three rows selected, index is 2.
        Dim index As Integer = ListView1.SelectedItems.Count() - 1
        _backupJob = DirectCast(ListView1.SelectedItems(index).Tag, Backup)

        If _backupJob.IsDirectory() = True Then
            If _backupJob.SourceDirectory().Exists = True Then

                ' Set before controale_activare_dezactivare and before the threads start, so the
                ' control update, the selection handler and the first elapsed tick all see a
                ' simulation in progress.
                _isSimulating = True
                TextBox1.Clear()
                Me.UseWaitCursor = True
                _statusText = StringTable.LookupString(382281148)
                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)
                controale_activare_dezactivare()

                ' Builds the label from the text after the last occurrence of a looked-up
                ' separator and the first two characters of the full path. If the separator is
                ' absent, LastIndexOf gives -1 and the +1 keeps the whole path.
                StatusLabel6.Text = _backupJob.SourceDirectory().FullName.Substring(_backupJob.SourceDirectory().FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1) & StringTable.LookupString(382281192) & _backupJob.SourceDirectory().FullName.Substring(0, 2) & StringTable.LookupString(382282868)

                _simulationThread = New Thread(AddressOf RunSimulation)
                ' Background threads do not keep the process alive after the form closes.
                _simulationThread.IsBackground = True
                _simulationThread.Start(_backupJob)

                ' This thread does nothing but call Invoke, which runs StartElapsedTimer on the UI
                ' thread and returns once it has run.
                Dim DExecutaBackupManual_PornesteBackup As New Thread(AddressOf Me.InvokeStartElapsedTimer)
                DExecutaBackupManual_PornesteBackup.IsBackground = True
                DExecutaBackupManual_PornesteBackup.Start()

                RaiseEvent actiune_sistem(StringTable.LookupString(382281200) & _backupJob.SourceDirectory().FullName & StringTable.LookupString(382281192) & _backupJob.GetBackupType().ToString & StringTable.LookupString(382281006) & _timeStamper.LongTime() & StringTable.LookupString(382281008))

            Else
                MessageBox.Show(StringTable.LookupString(382281019) & _backupJob.SourceDirectory().FullName & StringTable.LookupString(382281061), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show(StringTable.LookupString(382281356), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' Runs on every path, whether or not a simulation started.
        HelpTextBox.Text = StringTable.LookupString(382281417)
    End Sub

    ''' <summary>
    ''' Uses the first selected row's text as the path, unlike the Count - 1 pattern used elsewhere;
    ''' an empty selection throws here because no Try block surrounds it.
    ''' </summary>
    Private Sub DeschideFoderToolStripMenuItem2_Click(sender As Object, e As EventArgs) Handles MenuItem31.Click
        salt_la_Folder_sau_Fisier(ListView1.SelectedItems(0).Text)
        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382281634), 3)
    End Sub
    Private Sub DeschideFoderFtpToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles MenuItem32.Click
        ' Same as the folder entry but takes the path from the row's second column (SubItems(1)).
        salt_la_Folder_sau_Fisier(ListView1.SelectedItems(0).SubItems(1).Text)
        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382281659), 3)
    End Sub
    ''' <summary>
    ''' Opens the selected backup's log file by passing its full path to Process.Start along with a
    ''' looked-up program name. A backup with no log file and a log file that no longer exists both
    ''' get the same information message. Any exception, including one from an empty selection, is
    ''' shown in an error box.
    ''' </summary>
    Private Sub DeschideFisierBackupToolStripMenuItem3_Click(sender As Object, e As EventArgs) Handles MenuItem28.Click
        Dim backup_selectat As Backup
        Try
            Dim index As Integer = ListView1.SelectedItems.Count() - 1

            backup_selectat = DirectCast(ListView1.SelectedItems(index).Tag, Backup)
            If Not backup_selectat.GetLogFile() Is Nothing Then
                If backup_selectat.GetLogFile().Exists = True Then
                    Process.Start(StringTable.LookupString(382281695), backup_selectat.GetLogFile().FullName)
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382281705), 3)
                Else
                    MessageBox.Show(StringTable.LookupString(382281487) _
                                    , StringTable.LookupString(382274759),
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If
            Else
                MessageBox.Show(StringTable.LookupString(382281487) _
                                  , StringTable.LookupString(382274759),
                                  MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If


        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382281528) & ex.Message, StringTable.LookupString(382274759),
      MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Opens the settings dialog for the last selected row; the help text is set before the dialog
    ''' opens, because setari_backup blocks until the dialog closes.
    ''' </summary>
    Private Sub SetariBackupToolStripMenuItem1_Click(sender As Object, e As EventArgs) Handles BackupSettingsMenuItem.Click
        HelpTextBox.Text = StringTable.LookupString(382281573)
        Dim backup_selectat As Backup
        Dim index As Integer = ListView1.SelectedItems.Count() - 1
        backup_selectat = DirectCast(ListView1.SelectedItems(index).Tag, Backup)
        setari_backup(backup_selectat)

    End Sub
    ''' <summary>
    ''' Shows Setari_Form for one backup, trimmed to the tabs that fit its group. The current
    ''' parameters go in before the modal dialog opens. Only when the form reports changes are they
    ''' copied back into the Backup and passed on to UpdateRetention. An FTP backup still lacking
    ''' both server and user name then gets a warning, whether or not anything changed.
    ''' </summary>
    Private Sub setari_backup(ByVal param_backup As Backup)
        Try
            Dim formular_setari As New Setari_Form

            If param_backup.IsDirectory() = True Then
                formular_setari.Text = StringTable.LookupString(382280145) & param_backup.SourceDirectory().FullName & StringTable.LookupString(382280167) & param_backup.GetBackupType().ToString & StringTable.LookupString(382282868)
            Else
                formular_setari.Text = StringTable.LookupString(382280145) & param_backup.SourceFile().FullName & StringTable.LookupString(382280167) & param_backup.GetBackupType().ToString & StringTable.LookupString(382282868)
            End If

            formular_setari.ShowErrorMessageCheckBox.Visible = False
            ' TabPage01 and the page from GetTabPage28 are removed for every group, before the
            ' group-specific removals.
            formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage01)

            formular_setari.TabControl01.Controls.Remove(formular_setari.GetTabPage28)

            ' Group 0 keeps TabPage03, group 1 keeps TabPage04, group 2 keeps TabPage04 and
            ' TabPage05, and group 3 keeps SyncTabPage with two controls disabled. Any other group
            ' index keeps all remaining tabs.
            Select Case param_backup.GetGroupIndex()
                Case 0
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage04)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage05)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.SyncTabPage)
                Case 1
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage03)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage05)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.SyncTabPage)
                Case 2
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage03)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.SyncTabPage)
                Case 3
                    formular_setari.CheckBox02.Enabled = False
                    formular_setari.NumericUpDown01.Enabled = False
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage03)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage04)
                    formular_setari.TabControl01.Controls.Remove(formular_setari.TabPage05)

            End Select


            ' Set before ShowDialog so the form can load the backup's current values; the edited
            ' copy comes back separately in setari_backup_buffer.
            formular_setari.setari_backup_parametrii_initiali = param_backup.param_backup

            ' Blocks until the dialog closes; its properties stay readable afterwards because the
            ' form is not disposed until below.
            formular_setari.ShowDialog()

            ' A dialog closed without changes leaves param_backup and the retention settings
            ' untouched.
            If formular_setari.au_fost_modificari = True Then

                param_backup.param_backup = formular_setari.setari_backup_buffer

                ' Retention is updated with the new number of days, the folder from DestinationDirectory
                ' and the auto-delete flag just stored.
                UpdateRetention(formular_setari.setari_backup_buffer.zile_stergere, param_backup.DestinationDirectory().FullName, param_backup.param_backup.sterge_automat)

            End If
            If Not formular_setari Is Nothing Then
                ' A form shown with ShowDialog is not disposed on close, so it is released here
                ' after its buffer has been read.
                formular_setari.Dispose()
                formular_setari = Nothing
            End If
            ' And evaluates all three tests. The warning shows only for an FTP backup whose server
            ' and user fields are both empty; one filled field is enough to skip it.
            If param_backup.GetBackupType() = Backup.BackupType.FTP And param_backup.param_backup.parametrii_ftp.server_ftp = String.Empty And param_backup.param_backup.parametrii_ftp.utilizator = String.Empty Then
                MessageBox.Show(StringTable.LookupString(382280174) _
                              , StringTable.LookupString(382274759),
                              MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Catch ex As Exception
            ' Catches failures from building the form, the dialog itself or UpdateRetention; any
            ' settings already copied back stay in place.
            MessageBox.Show(StringTable.LookupString(382280046) & ex.Message, StringTable.LookupString(382274759),
     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub OnRefreshDrivesClicked(sender As Object, e As EventArgs) Handles RefreshDrivesMenuItem.Click
        ' Starts the drive list refresh, then sets the help text.
        StartDriveListRefresh()
        HelpTextBox.Text = StringTable.LookupString(382280358)
    End Sub
    Private Sub OnClearMessagesClicked(sender As Object, e As EventArgs) Handles ClearMessagesMenuItem.Click
        TextBox1.Clear()
    End Sub

    ''' <summary>
    ''' Opens the first selected drive's path; the status text appends that same item text.
    ''' </summary>
    Private Sub OnDriveDoubleClick(sender As Object, e As EventArgs) Handles ListView2.DoubleClick
        HelpTextBox.Text = StringTable.LookupString(382280198)
        salt_la_Folder_sau_Fisier(ListView2.SelectedItems(0).Text)
        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382280292) & ListView2.SelectedItems(0).Text, 3)

    End Sub

    ''' <summary>
    ''' Only reports the new state; Checked already holds the toggled value when Click is raised.
    ''' </summary>
    Private Sub CheckBox2_Click(sender As Object, e As EventArgs) Handles CheckBox2.Click
        Try
            HelpTextBox.Text = StringTable.LookupString(382280588)
            If CheckBox2.Checked = True Then
                mesaj_status_bar(StringTable.LookupString(382286898), 3)
            Else
                mesaj_status_bar(StringTable.LookupString(382286951), 3)
            End If
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382287253) & ex.Message, StringTable.LookupString(382274759),
     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Copies CheckBox1's state onto every row of ListView1, so one click checks or unchecks the
    ''' whole list.
    ''' </summary>
    Private Sub OnCheckAllClick(sender As Object, e As EventArgs) Handles CheckBox1.Click

        Try
            HelpTextBox.Text = StringTable.LookupString(382287287)
            ' With an empty list, no status message is shown.
            If ListView1.Items.Count() <> 0 Then
                If CheckBox1.Checked = True Then
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382287396), 3)
                Else
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382287588), 3)
                End If
            End If
            ' Every row follows the CheckBox1 state. For an empty list the loop does
            ' nothing and no status message is shown.
            For Each Items As ListViewItem In ListView1.Items
                If CheckBox1.Checked = False Then
                    Items.Checked = False

                Else
                    Items.Checked = True
                End If
            Next

        Catch ex As Exception

            MessageBox.Show(StringTable.LookupString(382287461) & ex.Message, StringTable.LookupString(382274759),
     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
    ''' <summary>
    ''' Maps hotkeys to the same handlers the menus and buttons use. Most keys first test the
    ''' Enabled state of the matching control, so a key cannot do what the UI currently disallows;
    ''' F12 and F1 run unconditionally. Exceptions from any called handler are shown in one error
    ''' box.
    ''' </summary>
    Private Sub Form1_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Try
            Select Case e.KeyValue
                ' KeyValue holds the key without modifiers. With Ctrl held, e.Control converts to
                ' -1 and the expression equals Keys.A; without Ctrl it is 0, so a plain A reaches
                ' Case Else.
                Case Keys.A And e.Control
                    For Each Items As ListViewItem In ListView1.Items
                        Items.Selected = True
                    Next
                    Exit Sub
                Case Keys.F5
                    If SplitButton2.Enabled = True Then
                        OnStartBackupsClicked(sender, e)
                    End If
                Case Keys.F12
                    OnStopClicked(sender, e)
                Case Keys.F2
                    ' F2 cycles through the types the list holds (0 -> 1 -> 2 -> 3 -> 0, or
                    ' 0 -> 1 -> 2 -> 0 once the sync type is removed). Any other index, such as -1
                    ' with nothing selected, is left unchanged.
                    If BackupTypeComboBox.SelectedIndex = 0 Then
                        BackupTypeComboBox.SelectedIndex = 1
                    ElseIf BackupTypeComboBox.SelectedIndex = 1 Then
                        BackupTypeComboBox.SelectedIndex = 2
                    ElseIf BackupTypeComboBox.SelectedIndex = 2 Then
                        ' Wraps the index: with four items 3 Mod 4 = 3, with three items 3 Mod 3 =
                        ' 0, so the index never points past the last item.
                        BackupTypeComboBox.SelectedIndex = 3 Mod BackupTypeComboBox.Items.Count

                    ElseIf BackupTypeComboBox.SelectedIndex = 3 Then
                        BackupTypeComboBox.SelectedIndex = 0
                    End If
                Case Keys.Insert
                    If SplitButton1.Enabled = True Then
                        ' Adds a folder-type entry with no preset path.
                        AddBackupEntry(ActionKind.Folder, String.Empty)
                    End If
                Case Keys.Delete
                    If ToolButton1.Enabled = True Then
                        ' Removes the selected entries, but only while the button for removal is
                        ' enabled.
                        RemoveSelectedBackups()
                    End If
                Case Keys.F9
                    If MenuItem29.Enabled = True Then
                        OnRefreshSourceInfoClicked(sender, e)
                    End If
                Case Keys.F1
                    OnOpenDocumentationClicked(sender, e)
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382287763) & ex.Message, StringTable.LookupString(382274759),
     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try


    End Sub

    ''' <summary>
    ''' Shows the title and the shutdown and auto-start indicators from saved settings. It then
    ''' computes a CRC32 over one file in cale_aplicatie and compares it with a fixed expected
    ''' value. InitializeApplication runs only on a match; a mismatch shows a warning and closes the
    ''' form.
    ''' </summary>
    Private Sub aplicatie_start_ca_aplicatie_shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        Me.Text = StringTable.LookupString(382276384)

        If My.Settings.inchide_calculatorul = True Then
            ShutdownLabel.Visible = True
        Else
            ShutdownLabel.Visible = False
        End If

        If My.Settings.aplicatie_porneste_Automat = True Then
            AutoStartLabel.Visible = True
        Else
            AutoStartLabel.Visible = False
        End If

        Try

            Dim verificare_consitecenta As Int32 = 0

            ' FileMode.Open throws when the file is missing, so that case goes to the Catch block;
            ' File.Exists below is reached only after the file was opened.
            Using chk As New IO.FileStream(IO.Path.Combine(cale_aplicatie, StringTable.LookupString(382287794)), IO.FileMode.Open, IO.FileAccess.Read, FileShare.Read)
                Dim crc As New CRC32
                verificare_consitecenta = crc.ComputeChecksum(chk)
            End Using

            ' And evaluates both tests, but the result is True only when the checksum equals the
            ' fixed value.
            If File.Exists(IO.Path.Combine(cale_aplicatie, StringTable.LookupString(382287794))) = True And verificare_consitecenta = 1716698219 Then
                InitializeApplication()
            Else
                MessageBox.Show(StringTable.LookupString(382287835) & cale_aplicatie & StringTable.LookupString(382287631) _
                     , StringTable.LookupString(382274759),
                     MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
            End If
        Catch ex As Exception
            ' Any failure while reading the file or initializing shows the raw message and closes
            ' the form.
            MessageBox.Show(ex.Message, StringTable.LookupString(382274759),
         MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Decides from the state flags whether a close may proceed and, if so, whether the list is
    ''' saved first or the copy thread is aborted. Closes are refused before start-up finishes,
    ''' while a user-started close meets a running backup or shutdown, and while a system update
    ''' runs. The Finally block logs each close that is not cancelled through actiune_sistem.
    ''' </summary>
    Private Sub aplicatie_start_ca_aplicatie_formClosing(ByVal sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' And binds tighter than Or, so this whole condition is true whenever
            ' _closeRequested is set, whatever the other flags hold.
            ' Otherwise the list is saved only when no backup is active, start-up finished, no
            ' shutdown is in progress, no operation is running and no system update is running.
            ' In both cases the files are written only once the saved list has been loaded.
            If Not _isRunning = True And aplicatie_start = True And Not service_se_inchide = True And Not operatie_in_curs = True And Not serviciu_pornit_actualizare_sistem = True Or _closeRequested = True Then


                ' The wait cursor stays on while the list and parameters are written.
                Me.UseWaitCursor = True
                If lista_incarcata Then salveaza_lista_si_parametrii()

            ElseIf Not _isRunning = True And Not aplicatie_start = True And Not service_se_inchide = True Then

                ' Nothing is running and start-up has not finished, so the close is refused.
                MessageBox.Show(StringTable.LookupString(382287714) _
                     , StringTable.LookupString(382274759),
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True
                Exit Sub

            ElseIf _isRunning = True Or service_se_inchide = True Then
                ' A close by the user during a backup or shutdown is cancelled with a warning;
                ' other close reasons go on.
                If e.CloseReason = CloseReason.UserClosing Then


                    MessageBox.Show(StringTable.LookupString(382286018) _
                         , StringTable.LookupString(382274759),
                         MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    e.Cancel = True
                    Exit Sub

                Else
                    ' Reached only for close reasons other than UserClosing, such as a Windows
                    ' shutdown or Task Manager. These closes are not cancelled; the copy thread is
                    ' aborted instead. BackupThread must already have been created when this
                    ' branch runs.
                    BackupThread.Abort()
                End If


            ElseIf serviciu_pornit_actualizare_sistem = True Then

                ' Reached only when no backup or shutdown is active and start-up and operation
                ' flags kept the first branch from matching; the close is refused while the update
                ' runs.
                MessageBox.Show(StringTable.LookupString(382285846) _
                     , StringTable.LookupString(382274759),
                      MessageBoxButtons.OK, MessageBoxIcon.Information)
                e.Cancel = True

            End If

        Catch ex As Exception
            ' Errors are shown, but e.Cancel keeps whatever value it had, so the close goes on
            ' unless a branch already cancelled it.
            MessageBox.Show(StringTable.LookupString(382285939) & ex.Message, StringTable.LookupString(382274985),
             MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally

            ' Finally runs after Exit Sub too, so the e.Cancel test is what keeps refused closes
            ' out of the log. An accepted close logs one general line, then one timed line for
            ' Task Manager, Windows shutdown or user closes; other reasons get only the general
            ' line.
            If Not e.Cancel Then
                RaiseEvent actiune_sistem(StringTable.LookupString(382286233))
                If e.CloseReason = CloseReason.TaskManagerClosing Then
                    RaiseEvent actiune_sistem(StringTable.LookupString(382286289) & _timeStamper.LongTime() & StringTable.LookupString(382282868))

                ElseIf e.CloseReason = CloseReason.WindowsShutDown Then
                    RaiseEvent actiune_sistem(StringTable.LookupString(382286093) & _timeStamper.LongTime() & StringTable.LookupString(382282868))

                ElseIf e.CloseReason = CloseReason.UserClosing Then
                    RaiseEvent actiune_sistem(StringTable.LookupString(382286182) & _timeStamper.LongTime() & StringTable.LookupString(382282868))

                End If
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shows help for the chosen type. Index 3 disables four menu items and CheckBox2, and 0 to 2
    ''' re-enable them. An index of -1 matches no case and changes nothing.
    ''' </summary>
    Private Sub BackupTypeComboBox_SelectedIndexChanged(sender As Object, e As EventArgs) Handles BackupTypeComboBox.SelectedIndexChanged

        Select Case BackupTypeComboBox.SelectedIndex
            Case 0
                HelpTextBox.Text = StringTable.LookupString(382286472) & BackupTypeComboBox.SelectedItem.ToString() & StringTable.LookupString(382286513)
                MenuItem15.Enabled = True
                MenuItem17.Enabled = True
                MenuItem16.Enabled = True
                MenuItem12.Enabled = True
                CheckBox2.Enabled = True
            Case 1
                HelpTextBox.Text = StringTable.LookupString(382286472) & BackupTypeComboBox.SelectedItem.ToString() & StringTable.LookupString(382286438)
                MenuItem15.Enabled = True
                MenuItem17.Enabled = True
                MenuItem16.Enabled = True
                MenuItem12.Enabled = True
                CheckBox2.Enabled = True
            Case 2
                HelpTextBox.Text = StringTable.LookupString(382286472) & BackupTypeComboBox.SelectedItem.ToString() & StringTable.LookupString(382286609)
                MenuItem15.Enabled = True
                MenuItem17.Enabled = True
                MenuItem16.Enabled = True
                MenuItem12.Enabled = True
                CheckBox2.Enabled = True
            Case 3
                HelpTextBox.Text = StringTable.LookupString(382286472) & BackupTypeComboBox.SelectedItem.ToString() & StringTable.LookupString(382285041)
                MenuItem15.Enabled = False
                MenuItem17.Enabled = False
                MenuItem16.Enabled = False
                MenuItem12.Enabled = False
                CheckBox2.Enabled = False
        End Select

    End Sub

    ''' <summary>
    ''' Enables menu items from the selection and the state flags. With nothing selected, the items
    ''' that act on one row are off, and MenuItem20 is on only when nothing is running, simulating
    ''' or shutting down. With rows selected during a backup or a simulation, only MenuItem30 stays
    ''' on. If _isRunning and _isSimulating are both True, no branch matches and the items keep
    ''' their states.
    ''' </summary>
    Private Sub ListView1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ListView1.SelectedIndexChanged

        If ListView1.SelectedItems.Count() = 0 Then
            MenuItem18.Enabled = False
            MenuItem30.Enabled = False
            MenuItem33.Enabled = False
            BackupSettingsMenuItem.Enabled = False


            If _isRunning = True Or _isSimulating = True Or service_se_inchide = True Then
                MenuItem20.Enabled = False

            Else
                MenuItem20.Enabled = True
            End If

        ElseIf _isRunning = True And _isSimulating = False Then
            MenuItem20.Enabled = False
            MenuItem18.Enabled = False
            BackupSettingsMenuItem.Enabled = False
            MenuItem30.Enabled = True
            MenuItem33.Enabled = False
        ElseIf _isRunning = False And _isSimulating = True Then
            MenuItem20.Enabled = False
            MenuItem18.Enabled = False
            BackupSettingsMenuItem.Enabled = False
            MenuItem30.Enabled = True
            MenuItem33.Enabled = False
        ElseIf _isRunning = False And _isSimulating = False Then
            If service_se_inchide = True Then
                MenuItem18.Enabled = False
                MenuItem33.Enabled = False
                BackupSettingsMenuItem.Enabled = False
                MenuItem20.Enabled = False
                MenuItem30.Enabled = True
                MenuItem33.Enabled = True
            Else
                MenuItem18.Enabled = True
                MenuItem20.Enabled = False
                BackupSettingsMenuItem.Enabled = True
                MenuItem30.Enabled = True
                MenuItem33.Enabled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Stops itself on the first tick after both _isRunning and _isSimulating are False, so it
    ''' needs no separate stop call when a job ends.
    ''' </summary>
    Private Sub Timer_interval_de_timp_pornire_backup_trece_Tick(sender As Object, e As EventArgs) Handles ElapsedTimer.Tick

        Dim data_timp_noua As New DataTimp

        If _isRunning = True Or _isSimulating = True Then
            info_interval = data_timp_noua.GetInterval(data_ora_pornire_backup, Now)
            ' Each part is converted with CInt and formatted with the same looked-up format
            ' string, joined by a looked-up separator.
            ElapsedStatusLabel.Text = CInt(info_interval.Hours).ToString(StringTable.LookupString(382285293)) &
            StringTable.LookupString(382285300) & CInt(info_interval.minute).ToString(StringTable.LookupString(382285293)) & StringTable.LookupString(382285300) & CInt(info_interval.secunde).ToString(StringTable.LookupString(382285293))
        Else
            ElapsedTimer.Stop()
        End If

    End Sub
    ''' <summary>
    ''' Called on a worker thread; Invoke blocks until the UI thread has run StartElapsedTimer.
    ''' </summary>
    Private Sub InvokeStartElapsedTimer()
        Me.Invoke(New UiActionHandler(AddressOf StartElapsedTimer))
    End Sub
    ''' <summary>
    ''' Resets the start time before starting the timer, so the first tick measures from this call
    ''' rather than from an earlier run.
    ''' </summary>
    Private Sub StartElapsedTimer()
        ' Start time of the duration timer; the countdown measures from its own start time.
        data_ora_pornire_backup = Now()
        ElapsedStatusLabel.Text = StringTable.LookupString(382275718)
        ElapsedStatusLabel.Image = ImageList1.Images(14)
        ElapsedTimer.Start()

    End Sub
    Private Sub PornesteTimerCountdown_Tick(sender As Object, e As EventArgs) Handles CountdownTimer.Tick
        If verificare_actualizari_indreptata_de_utiliz = False Then
            ' The countdown text is shown only when the check was not started by the user. It
            ' counts seconds since data_ora_pornire_countdown, which StartCountdown sets
            ' just before starting the timer.
            StatusLabel1.Text = StringTable.LookupString(382285308) & _autoStartDelaySeconds - DateDiff(DateInterval.Second, data_ora_pornire_countdown, Now) & StringTable.LookupString(382285095)
        End If
        ' Stops when one second or less remains. For example, with a delay of 30 and a start at
        ' 10:00:00, a tick at 10:00:29 gives 30 - 29 = 1 and stops the timer. A check started by
        ' the user stops it on the first tick.
        If _autoStartDelaySeconds - DateDiff(DateInterval.Second, data_ora_pornire_countdown, Now) <= 1 Or verificare_actualizari_indreptata_de_utiliz = True Then
            CountdownTimer.Stop()
        End If

    End Sub

    ''' <summary>
    ''' Same marshalling pattern as InvokeStartElapsedTimer, for the countdown timer.
    ''' </summary>
    Private Sub InvokeStartCountdown()
        Me.Invoke(New UiActionHandler(AddressOf StartCountdown))
    End Sub
    ''' <summary>
    ''' The start time is set before Start so the first tick never reads a stale value.
    ''' </summary>
    Private Sub StartCountdown()
        data_ora_pornire_countdown = Now
        CountdownTimer.Start()
    End Sub

    Private Sub MeniuStatus_Opening(sender As Object, e As EventArgs) Handles MenuItem10.DropDownOpening
        ' The menu item is usable only while the status thread runs; OnStopSourceInfoClicked
        ' needs that thread to abort it.
        If _isCalculatingInfo = True Then
            StopSourceInfoMenuItem.Enabled = True
        Else
            StopSourceInfoMenuItem.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Aborts the source-info thread and clears _isCalculatingInfo. Rows whose third column still
    ''' holds one looked-up status text get another text, so no row keeps that status after the
    ''' thread is gone. Pressed with no calculation running, the handler only shows an information
    ''' box.
    ''' </summary>
    Private Sub OnStopSourceInfoClicked(sender As Object, e As EventArgs) Handles StopSourceInfoMenuItem.Click
        If _isCalculatingInfo = True Then

            ' Abort raises a ThreadAbortException inside _backgroundThread; the flag is cleared
            ' here rather than by that thread.
            _backgroundThread.Abort()
            _isCalculatingInfo = False

            For Each Items As ListViewItem In ListView1.Items
                If Items.SubItems(2).Text = StringTable.LookupString(382285127) Then

                    Items.SubItems(2).Text = StringTable.LookupString(382285137)

                End If

            Next

            ' Invoke called on the UI thread runs mesaj_status_bar at once, here with display code
            ' 4 rather than the 3 used elsewhere in this file.
            Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382285157),
    4)

        Else
            MessageBox.Show(StringTable.LookupString(382285442), StringTable.LookupString(382274759),
         MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub status_StatusBar_pauza_unui_backup(sender As Object, e As EventArgs)
        HelpTextBox.Text = StringTable.LookupString(382285488)

    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs)
        HelpTextBox.Text = StringTable.LookupString(382285412)
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs)
        HelpTextBox.Text = StringTable.LookupString(382285582)
    End Sub

    ''' <summary>
    ''' Writes each line first to the log writer, then to the StringBuilder kept for email. If
    ''' WriteLine throws, the line is not added to the StringBuilder either and an error box
    ''' appears.
    ''' </summary>
    Private Sub scrie_in_log_aplicatie_citeste_log_aplicatie(ByVal e As String)
        Try
            scrie_in_log_aplicatie.WriteLine(e)
            log_aplicatie_pt_email.AppendLine(e)
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382285665) & ex.Message & StringTable.LookupString(382283926), StringTable.LookupString(382274985),
     MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "mesaje care se scriu in text box interface"
    ''' <summary>
    ''' Runs on the UI thread through mesaj_actiune_in_log; AppendText puts the caret at the end and
    ''' ScrollToCaret keeps the newest text visible.
    ''' </summary>
    Private Sub mesaj_actiune_in_textbox(ByVal e As Object)

        TextBox1.AppendText(CStr(e))
        TextBox1.ScrollToCaret()
    End Sub
    Private Sub mesaj_actiune_in_log(ByVal e As String)
        ' Invoke lets callers on any thread append text and waits until the text is in place.
        Me.Invoke(New BackupItemHandler(AddressOf mesaj_actiune_in_textbox), e)
        ' Processes pending window messages on the calling thread after the text has been
        ' appended.
        Application.DoEvents()

    End Sub
#End Region

End Class
