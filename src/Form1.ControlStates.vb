' Sets the form's toolbar, menu and status-bar controls from the job list and shared run flags,
' and shows backup progress in the status bar. controale_activare_dezactivare is the main state
' switch: it reads ListView1's item count and the fields _isRunning, _isSimulating,
' _backupFinished and _isAutoStarting, which are set elsewhere.
' activare_dezactivare_optiuni_controale_la_nivel_De_Backup sets up the bar for one backup, and
' controale_statusbar_mail does the same for the mail step. InvokeBackupStage and DispatchProgress
' run their UI handlers on the form's thread through Control.Invoke, and those handlers then
' update the bar and labels.
Imports System.IO
Imports System.Threading
Imports WindowsApplication1.streamuri
Partial Public Class Form1
    Inherits Form

#Region "Variabile globale"
#End Region

    ''' <summary>
    ''' Recomputes which controls are enabled and visible, so call it after any change to the job
    ''' list or the run flags. The If chain picks one of three layouts from the item count and the
    ''' flags. _isAutoStarting is checked afterwards and overrides the buttons. Controls that a
    ''' branch does not set keep their earlier state: MenuItem6 and MenuItem10, for example, are not
    ''' touched when the list is empty.
    ''' </summary>
    Public Sub controale_activare_dezactivare()
        Try
            ' Empty list: only the job-adding controls (SplitButton1, MenuItem11, MenuItem12) and
            ' the backup-type choice stay usable, and every status-bar part is hidden.
            If ListView1.Items.Count = 0 Then
                SplitButton2.Enabled = False
                MenuItem7.Enabled = False
                SplitButton1.Enabled = True
                MenuItem11.Enabled = True
                MenuItem12.Enabled = True
                ToolButton1.Enabled = False
                MenuItem13.Enabled = False
                MenuItem14.Enabled = False
                StopButton.Enabled = False
                SchedulerMenuItem.Enabled = False
                BackupTypeComboBox.Enabled = True
                Label1.Enabled = True
                MenuItem29.Enabled = False

                ElapsedStatusLabel.Visible = False
                StatusLabel5.Visible = False
                ProgressBar1.Visible = False
                StatusLabel4.Visible = False
                StatusLabel2.Visible = False
                StatusLabel6.Visible = False
                StatusLabel3.Visible = False

            ElseIf ListView1.Items.Count <> 0 And (_isSimulating = True Or _isRunning = True) Then

                ' Jobs exist and a job is running, so everything that edits or starts jobs is
                ' locked. StopButton stays enabled.
                SplitButton2.Enabled = False
                MenuItem7.Enabled = False
                SplitButton1.Enabled = False
                MenuItem11.Enabled = False
                MenuItem12.Enabled = False
                MenuItem6.Enabled = False
                MenuItem10.Enabled = False
                ToolButton1.Enabled = False
                MenuItem13.Enabled = False
                MenuItem14.Enabled = False
                StopButton.Enabled = True
                SchedulerMenuItem.Enabled = False
                BackupTypeComboBox.Enabled = False
                Label1.Enabled = False
                MenuItem29.Enabled = False

                ElapsedStatusLabel.Visible = True
                StatusLabel5.Visible = True
                ProgressBar1.Visible = True

                ' When _isSimulating is set, no percentage is shown and the bar runs as a
                ' marquee. Otherwise the bar uses blocks and the percent label is shown.
                If _isSimulating = True Then
                    StatusLabel4.Visible = False
                    ProgressBar1.Style = ProgressBarStyle.Marquee
                    StatusLabel5.Image = ImageList1.Images.Item(12)
                    StatusLabel5.Text = StringTable.LookupString(382288389)
                    StatusLabel2.Text = StringTable.LookupString(382288394)
                Else
                    ProgressBar1.Style = ProgressBarStyle.Blocks
                    StatusLabel4.Visible = True
                End If

                StatusLabel2.Visible = True
                StatusLabel6.Visible = True
                StatusLabel3.Visible = True

            ElseIf ListView1.Items.Count <> 0 And (_isSimulating = False Or _isRunning = False) Then

                ' Reached only when _isSimulating and _isRunning are both False, because the
                ' branch above takes every case where either is True. _backupFinished then chooses
                ' between the idle layout with everything re-enabled and the waiting layout below.
                If _backupFinished = True Then

                    SplitButton2.Enabled = True
                    MenuItem7.Enabled = True
                    SplitButton1.Enabled = True
                    MenuItem11.Enabled = True
                    MenuItem12.Enabled = True
                    MenuItem6.Enabled = True
                    MenuItem10.Enabled = True
                    ToolButton1.Enabled = True
                    MenuItem13.Enabled = True
                    MenuItem14.Enabled = True
                    StopButton.Enabled = False
                    SchedulerMenuItem.Enabled = True
                    MenuItem29.Enabled = True

                    ' Resets the bar to block style at 0 with the same reset text used elsewhere,
                    ' so the next run starts clean, and then hides the status parts.
                    ProgressBar1.Style = ProgressBarStyle.Blocks
                    ProgressBar1.Value = 0
                    StatusLabel4.Text = StringTable.LookupString(382288443)
                    StatusLabel2.Text = String.Empty
                    StatusLabel6.Text = String.Empty

                    ElapsedStatusLabel.Visible = False
                    StatusLabel5.Visible = False
                    ProgressBar1.Visible = False
                    StatusLabel4.Visible = False
                    StatusLabel2.Visible = False
                    StatusLabel6.Visible = False
                    StatusLabel3.Visible = False

                    BackupTypeComboBox.Enabled = True
                    Label1.Enabled = True
                Else

                    ' Not running and not finished: editing and StopButton are disabled and a
                    ' marquee bar is shown, but SchedulerMenuItem stays enabled.
                    SplitButton2.Enabled = False
                    MenuItem7.Enabled = False
                    SplitButton1.Enabled = False
                    MenuItem11.Enabled = False
                    MenuItem12.Enabled = False
                    ToolButton1.Enabled = False
                    MenuItem13.Enabled = False
                    MenuItem14.Enabled = False
                    StopButton.Enabled = False
                    SchedulerMenuItem.Enabled = True
                    MenuItem29.Enabled = False

                    ProgressBar1.Style = ProgressBarStyle.Marquee
                    StatusLabel2.Text = StringTable.LookupString(382288461)

                    ElapsedStatusLabel.Visible = True
                    StatusLabel5.Visible = True
                    ProgressBar1.Visible = True
                    StatusLabel4.Visible = True
                    StatusLabel2.Visible = True
                    StatusLabel6.Visible = True
                    StatusLabel3.Visible = True

                    BackupTypeComboBox.Enabled = True
                    Label1.Enabled = True
                End If

            End If
            ' Checked after the chain, so it wins over any branch. Unlike the running branch it
            ' enables MenuItem29, and it leaves status-bar visibility as the chain set it.
            If _isAutoStarting = True Then
                SplitButton2.Enabled = False
                MenuItem7.Enabled = False
                SplitButton1.Enabled = False
                MenuItem11.Enabled = False
                MenuItem12.Enabled = False
                ToolButton1.Enabled = False
                MenuItem13.Enabled = False
                MenuItem14.Enabled = False
                StopButton.Enabled = True
                SchedulerMenuItem.Enabled = False
                MenuItem29.Enabled = True
                BackupTypeComboBox.Enabled = False
                Label1.Enabled = False

            End If
        Catch ex As Exception
            ' Errors are shown, not rethrown, so the controls set before the failing line keep
            ' their new state.
            MessageBox.Show(StringTable.LookupString(382288490) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
    ''' <summary>
    ''' Hides the progress parts for the mail step. ElapsedStatusLabel and StatusLabel2 keep their
    ''' visibility, and only StatusLabel2's text changes.
    ''' </summary>
    Public Sub controale_statusbar_mail()
        StatusLabel5.Visible = False
        ProgressBar1.Visible = False
        StatusLabel4.Visible = False
        StatusLabel6.Visible = False

        ' The style becomes Marquee while the bar is hidden, so the bar animates if another method
        ' makes it visible again.
        ProgressBar1.Style = ProgressBarStyle.Marquee
        StatusLabel2.Text = StringTable.LookupString(382288805)
    End Sub

    ''' <summary>
    ''' Does nothing unless _isRunning is set and _isSimulating is not. backup_curent must be a
    ''' Backup; any other type throws inside the Try and ends in the error box.
    ''' </summary>
    Public Sub activare_dezactivare_optiuni_controale_la_nivel_De_Backup(ByVal backup_curent As Object)

        Try
            If _isRunning And Not _isSimulating Then
                Dim backup_selectat As Backup = CType(backup_curent, Backup)

                ' True for every type other than Copiere, and for Copiere in any mode except
                ' Windows. Only Copiere in Windows mode falls to the Else branch, which hides
                ' progress and disables StopButton.
                If backup_selectat.GetBackupType <> Backup.BackupType.Copiere Or (backup_selectat.param_backup.parametrii_copiere.tip_copiere <> Copiere.parametrii.TransferMode.Windows And backup_selectat.GetBackupType = Backup.BackupType.Copiere) Then
                    StopButton.Enabled = True
                    ' Clears the bar and percent text before this backup's progress events arrive.
                    ProgressBar1.Value = 0
                    StatusLabel4.Text = StringTable.LookupString(382288443)

                    ProgressBar1.Visible = True
                    StatusLabel4.Visible = True
                    StatusLabel2.Visible = True
                    StatusLabel2.Text = StringTable.LookupString(382288832)

                    ' Chooses the status icon by type. FTP has an empty Case, so StatusLabel5
                    ' keeps whatever image it had before.
                    Select Case backup_selectat.GetBackupType
                        Case Backup.BackupType.Copiere
                            StatusLabel5.Image = ImageList1.Images.Item(9)
                        Case Backup.BackupType.Zip
                            StatusLabel5.Image = ImageList1.Images.Item(10)
                        Case Backup.BackupType.FTP
                        Case Backup.BackupType.Sincronizare
                            StatusLabel5.Image = ImageList1.Images.Item(16)
                    End Select


                    StatusLabel5.Text = backup_selectat.GetBackupType.ToString
                    If backup_selectat.IsDirectory = True Then
                        ' Builds the detail text from four parts: the text after the last
                        ' looked-up separator, a joiner, the first two characters of the full
                        ' path, and a closing string. For a path like C:\Data, those two
                        ' characters are the drive letter and colon. If the separator is not
                        ' found, LastIndexOf returns -1, the +1 makes it 0, and the whole path is
                        ' used.
                        StatusLabel6.Text = backup_selectat.SourceDirectory.FullName.Substring(backup_selectat.SourceDirectory.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1) & StringTable.LookupString(382281192) & backup_selectat.SourceDirectory.FullName.Substring(0, 2) & StringTable.LookupString(382282868)
                    Else
                        ' Same layout for a single file, using the file's Name instead of cutting
                        ' the path.
                        StatusLabel6.Text = backup_selectat.SourceFile.Name & StringTable.LookupString(382281192) & backup_selectat.SourceFile.FullName.ToString.Substring(0, 2) & StringTable.LookupString(382282868)
                    End If

                Else
                    ' Copiere in Windows mode: the bar, percent and detail labels are hidden and
                    ' StopButton is disabled. Only the type with a suffix and the source name stay
                    ' shown.
                    If backup_selectat.GetBackupType = Backup.BackupType.Copiere And backup_selectat.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows Then

                        StopButton.Enabled = False
                        ProgressBar1.Value = 0

                        ProgressBar1.Visible = False
                        StatusLabel4.Visible = False
                        StatusLabel2.Visible = False

                        StatusLabel5.Text = backup_selectat.GetBackupType.ToString & StringTable.LookupString(382288874)


                        If backup_selectat.IsDirectory = True Then
                            StatusLabel6.Text = backup_selectat.SourceDirectory.FullName.Substring(backup_selectat.SourceDirectory.FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1) & StringTable.LookupString(382281192) & backup_selectat.SourceDirectory.FullName.Substring(0, 2) & StringTable.LookupString(382282868)
                        Else
                            StatusLabel6.Text = backup_selectat.SourceFile.Name & StringTable.LookupString(382281192) & backup_selectat.SourceFile.FullName.ToString.Substring(0, 2) & StringTable.LookupString(382282868)
                        End If

                    End If
                End If
            End If


        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382288646) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region " 3. Backup simple "
    '    1. Backup inainte de shutdown

    Private Sub ShowFolderInfo(ByVal e As Object)
        ' e must be a DirectoryInfo; any other type makes the CType casts throw, which ends in the
        ' error box. The status message goes to mesaj_status_bar through Invoke with the value 3.
        ' The remaining lines switch to a marquee and show the folder name and drive the same way
        ' as for a directory backup.
        Try
            _statusText = StringTable.LookupString(382288717)
            Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)
            ProgressBar1.Style = ProgressBarStyle.Marquee
            StatusLabel4.Visible = False
            StatusLabel2.Text = String.Empty
            StatusLabel5.Image = ImageList1.Images.Item(7)
            StatusLabel5.Text = StringTable.LookupString(382288748)
            StatusLabel6.Text = CType(e, DirectoryInfo).FullName.Substring(CType(e, DirectoryInfo).FullName.LastIndexOf(StringTable.LookupString(382281184)) + 1) & StringTable.LookupString(382281192) & CType(e, DirectoryInfo).FullName.Substring(0, 2) & StringTable.LookupString(382282868)

        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382295169) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region
#Region "Minimize to tray and Exit"
    Private Sub ExitApplication()
        Close()
    End Sub
#End Region
    Private Sub ScheduleShutdown(ByVal e As Object)
        ' Starts a hidden process named by the string table, passing a looked-up argument prefix
        ' followed by e, and then closes the form. e must be a boxed Decimal, because DirectCast
        ' does no conversion and a boxed Integer would throw. There is no Try, so that error or a
        ' failed Start reaches the caller and the form stays open. Decimal.ToString uses the
        ' current culture, so a value such as 1.5 may be written with a comma.
        Dim proc As New Process
        proc.StartInfo.FileName = StringTable.LookupString(382295222)
        proc.StartInfo.Arguments = StringTable.LookupString(382295239) & DirectCast(e, Decimal).ToString
        proc.StartInfo.UseShellExecute = False
        proc.StartInfo.CreateNoWindow = True
        proc.Start()
        Close()
    End Sub

    Private Sub InvokeBackupStage(ByVal tip_ As Backup.BackupType, ByVal path_ As String)
        Try
            ' Invoke runs UpdateBackupStage on the form's thread and blocks the caller until it
            ' returns. UpdateBackupStage catches its own errors, so this Catch only sees failures
            ' of Invoke itself, such as a form whose handle no longer exists.
            Invoke(New BackupStageHandler(AddressOf UpdateBackupStage), tip_, path_)
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382295242) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub UpdateBackupStage(ByVal tip_ As Backup.BackupType, ByVal path_ As String)
        Try

            StatusLabel5.Image = ImageList1.Images.Item(11)
            ' Zip shows a fixed stage text with no path. Every other type resets the bar to 0 in
            ' block style, shows the percent label, and wraps path_ in a looked-up prefix and
            ' suffix.
            If tip_ = Backup.BackupType.Zip Then
                StatusLabel2.Text = String.Empty
                StatusLabel5.Text = StringTable.LookupString(382295044)
            Else
                ProgressBar1.Value = 0
                StatusLabel4.Text = StringTable.LookupString(382288443)
                StatusLabel4.Visible = True
                ProgressBar1.Style = ProgressBarStyle.Blocks
                StatusLabel5.Text = StringTable.LookupString(382295057) & path_ & StringTable.LookupString(382282868)
            End If

        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382295074) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

#Region "Procent copiere"
    Private Sub UpdateProgress(ByVal e As ProgressBar_EventArgs)

        Try
            ' A value outside the bar's Minimum..Maximum range throws ArgumentOutOfRangeException,
            ' so neither label is updated for that event. A valid value of 42, for example, sets
            ' the bar to 42 and the label to "42" plus the looked-up suffix.
            ProgressBar1.Value = e.procent
            StatusLabel4.Text = Convert.ToString(e.procent) & StringTable.LookupString(382295142)
            ' Shows only the file name: the text after the last looked-up separator in
            ' fisier_in_curs, or the whole string if the separator is not found.
            StatusLabel2.Text = StringTable.LookupString(382295145) + _
                                  e.fisier_in_curs.Substring(e.fisier_in_curs.LastIndexOf(StringTable.LookupString(382281184)) + 1)
        Catch ex As Exception
            ' Errors with a percentage above 100 are dropped without a message. A value of 105
            ' leaves the bar and labels as they were, while a negative value still shows the box.
            If e.procent <= 100 Then
                MessageBox.Show(StringTable.LookupString(382295154) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try
    End Sub

    Private Sub DispatchProgress(ByVal sender As Object, ByVal e As ProgressBar_EventArgs)
        ' A ThreadAbortException is caught with no message, so aborting the worker during an
        ' update shows no error box; the runtime still re-raises it at the end of that Catch.
        Try
            ' Invoke blocks the caller until UpdateProgress has run on the form's thread, so
            ' progress events are shown one at a time and in order.
            Invoke(New ProgressEventHandler(AddressOf UpdateProgress), e)
            Application.DoEvents()
        Catch ex1 As ThreadAbortException
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382295457) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

#End Region

End Class
