' Runs the main window's start-up and its network drive remapping, along with several small menu,
' dialog and message-box handlers. InitializeApplication prepares the settings folder and the
' append-mode log writer, then checks two required files next to the application. It then lays out
' the window, fills the backup type list and starts a background state load and a drive list
' refresh, optionally followed by a delayed automatic backup. CheckMappedDrives walks the list
' view's Backup tags and calls MapNetworkDrive for any saved mapping whose drive root matches a
' path that no longer exists. RunSimulation and MapNetworkDrive go through Invoke and the
' delegates below whenever they touch the UI.
Imports System.IO
Imports System.Threading

Partial Public Class Form1
    Inherits Form

    ''' <summary>
    ''' Delegate signatures for passing methods to Control.Invoke; UiActionHandler and
    ''' StatusBarHandler are the ones used in this part of the class, and LogMessageHandler is the
    ''' only public one.
    ''' </summary>
    Public Delegate Sub LogMessageHandler(ByVal p0 As String)
    Private Delegate Sub UiActionHandler()
    Private Delegate Sub TextFlagHandler(ByVal p0 As String, ByVal p1 As Boolean)
    Private Delegate Sub BackupItemHandler(ByVal p0 As Object)
    Private Delegate Sub ProgressTextHandler(ByVal p0 As String)
    Private Delegate Sub StatusBarHandler(ByVal p0 As String, ByVal p1 As Object)
    Private Delegate Sub DirectoryProgressHandler(ByVal p0 As Integer, ByVal p1 As directoare.info_director)
    Private Delegate Sub FileProgressHandler(ByVal p0 As Integer, ByVal p1 As directoare.info_fisier)
    Private Delegate Sub BackupStatusHandler(ByVal p0 As String, ByVal p1 As Backup.tip_status, ByVal p2 As Integer)
    Private Delegate Sub BackupStageHandler(ByVal p0 As Backup.BackupType, ByVal p1 As String)
    Private Delegate Sub ProgressEventHandler(ByVal p0 As streamuri.ProgressBar_EventArgs)

    ''' <summary>
    ''' Takes a Backup as Object, matching a parameterized thread start, and simulates it with its
    ''' own backup type; every UI change goes through Invoke so it runs on the form's thread.
    ''' </summary>
    Private Sub RunSimulation(ByVal p0 As Object)
        Try
            ' The final simulation report is routed to mesaj_actiune_in_log only while this call
            ' runs; the Finally block removes it with a new delegate for the same method, which
            ' still matches because delegate equality compares target and method.
            Backup.SubscribeFinalSimulationReport(New Backup.SimulationReportHandler(AddressOf mesaj_actiune_in_log))
            CType(p0, Backup).SimulateBackup(CType(p0, Backup).GetBackupType())
            _isSimulating = False
            Invoke(New UiActionHandler(Sub() Me.UseWaitCursor = False))

            ' Status text is shown with 3 as the second argument, the same value MapNetworkDrive
            ' passes to mesaj_status_bar.
            _statusText = StringTable.LookupString(382274649)
            Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)

            ' Runs last, after _isSimulating is cleared, so the controls are re-enabled or locked
            ' again from the updated state.
            Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
        Catch eT As ThreadAbortException
        Catch ex As Exception
            ' A failure clears the running flag, the wait cursor and the locked controls, and is
            ' shown, unless the window has already closed.
            _isSimulating = False
            ' Skips the UI calls when the window handle is gone, because Invoke on a form without
            ' a handle throws; _isSimulating is cleared in either case. A ThreadAbortException is
            ' swallowed without clearing anything.
            If IsHandleCreated Then
                Invoke(New UiActionHandler(Sub() Me.UseWaitCursor = False))
                Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
                MessageBox.Show(ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Finally
            Backup.UnsubscribeFinalSimulationReport(New Backup.SimulationReportHandler(AddressOf mesaj_actiune_in_log))
        End Try

    End Sub

    ''' <summary>
    ''' Shows a warning whose caption joins the long local date, the en-US time, a fixed string and
    ''' _timeStamper.LongTime().
    ''' </summary>
    Private Sub ShowStatusReport()
        Dim data_curenta As String = My.Computer.Clock.LocalTime.ToLongDateString
        Dim separator As String = " "
        Dim message As String
        Dim subiect As String

        ' The time always uses the "h:mm:ss tt" pattern with en-US culture, for example "3:07:09
        ' PM", whatever the user's regional settings are, while the date part follows the current
        ' culture.
        message = data_curenta & separator & System.DateTime.Now.ToString("h:mm:ss tt", System.Globalization.CultureInfo.GetCultureInfo("en-US")) & StringTable.LookupString(382282868)
        subiect = _timeStamper.LongTime()

        MessageBox.Show(StringTable.LookupString(382292451), StringTable.LookupString(382292324) & message & Chr(32) & subiect, MessageBoxButtons.OK, MessageBoxIcon.Warning)

    End Sub

    ''' <summary>
    ''' Builds the same timestamp caption as ShowStatusReport and shows the backup's source, type
    ''' and destination; IsDirectory decides whether SourceDirectory or SourceFile supplies the
    ''' source path.
    ''' </summary>
    Private Sub ShowBackupDetails(ByVal p0 As Object)

        Dim message As String
        Dim subiect As String
        Dim bk As Backup = CType(p0, Backup)
        Dim doi As Date = My.Computer.Clock.LocalTime

        message = doi.ToLongDateString & " " & System.DateTime.Now.ToString("h:mm:ss tt", System.Globalization.CultureInfo.GetCultureInfo("en-US")) & StringTable.LookupString(382282868)
        subiect = _timeStamper.LongTime()

        If bk.IsDirectory() Then
            MessageBox.Show(StringTable.LookupString(382288898) & bk.SourceDirectory.FullName & " " & bk.GetBackupType().ToString() & StringTable.LookupString(382292339) & bk.DestinationDirectory.FullName & StringTable.LookupString(382292616), _
                               StringTable.LookupString(382292711) & message & Chr(32) & subiect, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        Else
            MessageBox.Show(StringTable.LookupString(382288898) & bk.SourceFile.FullName & " " & bk.GetBackupType().ToString() & StringTable.LookupString(382292339) & bk.DestinationDirectory.FullName & StringTable.LookupString(382292616), _
                               StringTable.LookupString(382292711) & message & Chr(32) & subiect, MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

    End Sub

    ''' <summary>
    ''' Creates the log file in the user's ApplicationData folder with one initial line only when it
    ''' is absent, so an existing file is never overwritten.
    ''' </summary>
    Private Sub EnsureLogFileExists()
        If Not System.IO.File.Exists(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), StringTable.LookupString(382292722))) Then
            Dim streamwriter As New StreamWriter(System.IO.Path.Combine(System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData), StringTable.LookupString(382292722)))
            streamwriter.WriteLine(StringTable.LookupString(382292483))
            streamwriter.Close()

        End If

    End Sub

    ''' <summary>
    ''' Joins the MAC address, processor id, one WMI property and the board serial from HardwareInfo
    ''' into a single message box text.
    ''' </summary>
    Private Sub ShowDiagnostics(ByVal sender As Object, ByVal e As EventArgs)
        Dim test As New HardwareInfo
        Dim intermediar As String
        intermediar = StringTable.LookupString(382299186) & test.GetMacAddress() & StringTable.LookupString(382299214) & test.GetProcessorId().ToString _
                        & StringTable.LookupString(382299234) & test.GetWmiProperty(StringTable.LookupString(382299258)) _
                        & StringTable.LookupString(382299522) & test.GetBoardSerial()

        MessageBox.Show(intermediar)

    End Sub

    ''' <summary>
    ''' Start-up sequence. The first Try prepares logging, the second checks files, lays out the
    ''' window and starts background work. The second block runs even if the first failed, so
    ''' RaiseEvent then reaches no handlers.
    ''' </summary>
    Private Sub InitializeApplication()

        Try
            If Not Directory.Exists(cale_fisiere_Setari) Then
                Directory.CreateDirectory(cale_fisiere_Setari)
            End If

            ' An empty or missing log folder setting falls back to cale_fisiere_Setari, which was
            ' just created, so the log path always points at an existing folder.
            If My.Settings.aplicatie_cale_Fisier_Log = String.Empty Then
                My.Settings.aplicatie_cale_Fisier_Log = cale_fisiere_Setari
            Else
                If New DirectoryInfo(My.Settings.aplicatie_cale_Fisier_Log).Exists = False Then
                    My.Settings.aplicatie_cale_Fisier_Log = cale_fisiere_Setari
                End If
            End If

            ' With logging off, no handler is attached and scrie_in_log_aplicatie stays unset, so
            ' the later RaiseEvent calls do nothing.
            If My.Settings.aplicatie_scrie_log = True Then
                AddHandler scrie_log_aplicatie, AddressOf scrie_in_log_aplicatie_citeste_log_aplicatie
                AddHandler actiune_sistem, AddressOf scrie_in_log_aplicatie_citeste_log_aplicatie
                _logSink = AddressOf scrie_in_log_aplicatie_citeste_log_aplicatie

                Me._logFileInfo = New System.IO.FileInfo(System.IO.Path.Combine(My.Settings.aplicatie_cale_Fisier_Log, nume_fisier_log_aplicatie))
                ' Logs over 11,000,000 bytes are emptied before appending resumes. A
                ' 12,000,000-byte file is cleared, but one of exactly 11,000,000 bytes is kept
                ' because the test is strictly greater. _logTruncated records the truncation so it can
                ' be logged once the handler is attached.
                If _logFileInfo.Exists = True AndAlso _logFileInfo.Length > 11000000 Then

                    System.IO.File.WriteAllText(_logFileInfo.FullName, String.Empty)
                    _logTruncated = True
                End If

                ' Opens in append mode with AutoFlush, so each line is written to disk at once and
                ' earlier content is kept unless it was just truncated.
                Me.scrie_in_log_aplicatie = New System.IO.StreamWriter(_logFileInfo.FullName, True)

                scrie_in_log_aplicatie.AutoFlush = True

            End If
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382299547) & _logFileInfo.Name & StringTable.LookupString(382299605) & ex.Message, _
                            StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Dim bloc_pornire_task As Thread
        Dim desktop As Rectangle
        Dim tipuri_arhiva As String

        Try

            If _logTruncated = True Then
                RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382299615) & _timeStamper.GetTimeSummary() & StringTable.LookupString(382290914))

            End If
            RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382282497))
            RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382299435) & _timeStamper.GetTimeSummary() & StringTable.LookupString(382282868))

            ' A missing first file only produces a warning and start-up continues; a missing
            ' second file ends start-up, as the next block shows.
            If Not System.IO.File.Exists(System.IO.Path.Combine(cale_aplicatie, _
                  StringTable.LookupString(382299501))) Then
                MessageBox.Show(StringTable.LookupString(382299783) & cale_aplicatie & StringTable.LookupString(382299830), _
                                StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)

            End If
            ' After Close the method ends, so the layout and start-up steps below do not run.
            If File.Exists(System.IO.Path.Combine(cale_aplicatie, StringTable.LookupString(382299833))) = False Then
                MessageBox.Show(StringTable.LookupString(382299867) & cale_aplicatie & StringTable.LookupString(382299666), _
                                StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                ' The flag is set before Close because Close raises the closing events
                ' synchronously, so they already see it.
                Me._closeRequested = True
                Me.Close()
                Exit Sub

            End If

            desktop = Screen.GetWorkingArea(Me)
            CheckBox2.Checked = My.Settings.destinatie_fixa

            Dim screen_location As Point

            ' Only the first true setting is applied, in this order: maximized, normal, minimized,
            ' then bar mode; if none is true the designer window state remains.
            If My.Settings.aplicatie_ecran_complet = True Then
                Me.WindowState = FormWindowState.Maximized

            ElseIf My.Settings.aplicatie_ecran_normal = True Then
                Me.WindowState = FormWindowState.Normal

            ElseIf My.Settings.aplicatie_ecran_minimizat = True Then
                Me.WindowState = FormWindowState.Minimized

            ElseIf My.Settings.aplicatie_mod_bara = True Then
                _formSize.Width = 1140
                _formSize.Height = 50
                Me.FormBorderStyle = FormBorderStyle.FixedSingle
                Me.MinimumSize = _formSize
                Me.Size = _formSize
                Me.StartPosition = FormStartPosition.Manual
                ' Bar mode pins a 1140 by 50 fixed window to the top-right of the working area;
                ' with a working area whose Right is 1920 and Top is 0, the window goes to (780,
                ' 0).
                screen_location = New Point(desktop.Right - Me.Width, desktop.Top)

                Me.Location = screen_location

            End If

            ListView1.Columns(0).ImageIndex = 8
            ListView1.Columns(1).ImageIndex = 3
            ListView1.Columns(2).ImageIndex = 5
            ListView1.Columns(3).ImageIndex = 6
            ListView1.Columns(4).ImageIndex = 13

            ListView1.Columns(5).ImageIndex = 7

            ' Enum.GetNames returns the names in order of their underlying values, so the fourth
            ' value's name is at index 3 when it is removed below and the first value's name is
            ' selected.
            For Each tipuri_arhiva In System.Enum.GetNames(GetType(Backup.BackupType))

                BackupTypeComboBox.Items.Add(tipuri_arhiva)

            Next

            BackupTypeComboBox.Items.RemoveAt(3)
            BackupTypeComboBox.SelectedItem = BackupTypeComboBox.Items(0)

            ' The window is shown and focused before the background load and drive refresh start.
            Me.Show()
            Me.Focus()
            HelpTextBox().ForeColor = Color.White
            MenuItem3.Text = StringTable.LookupString(382271977)

            ' A background thread does not keep the process alive when the window closes.
            bloc_pornire_task = New Thread(AddressOf LoadBackupState)
            bloc_pornire_task.IsBackground = True
            bloc_pornire_task.Start()
            StartDriveListRefresh()
            SetStatusBusy()
            ' Auto start posts a log line with the delay, waits that many seconds, then runs
            ' RunBackup. CInt rounds the setting to the nearest whole number, with halves going to
            ' the even number.
            If My.Settings.aplicatie_porneste_Automat Then
                StatusLabel1.Text = String.Empty

                Me._isAutoStarting = True
                controale_activare_dezactivare()
                Me._autoStartDelaySeconds = CInt(My.Settings.aplicatie_nr_Sec_porneste_automat)
                RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382299737) _
                                                     & _autoStartDelaySeconds.ToString & StringTable.LookupString(382300069))
                Delay(_autoStartDelaySeconds)
                _autoStartPending = False

                ' Checked after the wait, so if _autoStartAborted is true when Delay returns the
                ' backup never runs and _isAutoStarting stays true.
                If _autoStartAborted Then
                    Exit Sub
                Else

                    Me._isAutoStarting = False
                    Me._autoStartTriggered = True
                    RunBackup()

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382300074) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' For each list item whose Backup reports a mapped unit, checks the path in the second column
    ''' and then the first column, which is a folder or a file depending on IsDirectory. Every saved
    ''' mapping whose drive root equals a missing path's root is remapped.
    ''' </summary>
    Private Sub CheckMappedDrives()
        Dim partajare As Backup.unitatate_retea
        Dim elem_list_bc As Backup
        Try

            For Each elementul_listei As ListViewItem In ListView1.Items
                elem_list_bc = CType(elementul_listei.Tag, Backup)

                If elem_list_bc.IsUnitMapped() Then
                    Dim get_unck_net As DirectoryInfo
                    Dim bkD_checkexecution As DirectoryInfo

                    get_unck_net = New DirectoryInfo(elementul_listei.SubItems(1).Text)
                    If Not get_unck_net.Exists Then

                        For Each partajare In setari_backup_general.lista_unitati_mapate
                            ' Roots are compared as strings: a missing path "Z:\data\x" has root
                            ' "Z:\", which matches a drive whose RootDirectory is "Z:\". A
                            ' mismatch in case or form does not match.
                            If partajare.GetDrive().RootDirectory.ToString = New DirectoryInfo(elementul_listei.SubItems(1).Text).Root.ToString Then
                                MapNetworkDrive(partajare)
                            End If

                        Next

                    End If

                    If elem_list_bc.IsDirectory() Then
                        bkD_checkexecution = New DirectoryInfo(elementul_listei.SubItems(0).Text)
                        If Not bkD_checkexecution.Exists Then

                            For Each partajare In setari_backup_general.lista_unitati_mapate
                                If partajare.GetDrive().RootDirectory.ToString = New DirectoryInfo(elementul_listei.SubItems(0).Text).Root.ToString Then

                                    MapNetworkDrive(partajare)
                                End If

                            Next

                        End If

                    Else

                        Dim elemantul_listei_subItems_index_zero_text As FileInfo
                        elemantul_listei_subItems_index_zero_text = New FileInfo(elementul_listei.SubItems(0).Text)

                        If Not elemantul_listei_subItems_index_zero_text.Exists Then

                            For Each partajare In setari_backup_general.lista_unitati_mapate

                                ' The file path is wrapped in a DirectoryInfo only to read its
                                ' root, which is the same for a file or folder path.
                                If partajare.GetDrive().RootDirectory.ToString = New DirectoryInfo(elementul_listei.SubItems(0).Text).Root.ToString Then

                                    MapNetworkDrive(partajare)
                                End If

                            Next

                        End If


                    End If

                End If

            Next
        Catch ex As Exception
            MessageBox.Show(String.Concat(StringTable.LookupString(382300116), ex.Message), _
                            StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    ''' <summary>
    ''' Shows a status message, waits one second, and starts an external process only when the
    ''' mapping is flagged for forced mapping on save; otherwise nothing is launched or logged.
    ''' </summary>
    Private Sub MapNetworkDrive(ByVal p0 As Backup.unitatate_retea)

        Dim cale_fisier As String
        Dim rezultatul_bloc_cmd As Process
        Dim output As String
        Try

            _statusText = String.Concat(p0.GetDrive().Name, StringTable.LookupString(382300150))
            Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), _statusText, 3)

            Delay(1)

            ' Quotes around the mapped path keep a path that contains spaces as one argument.
            cale_fisier = String.Concat(Chr(34), p0.GetMappedPath(), Chr(34))
            If p0.IsForcedMappingOnSave() Then
                RaiseEvent scrie_log_aplicatie(p0.GetDrive().Name & StringTable.LookupString(382299940) & _
                                                     _timeStamper.LongTime() & StringTable.LookupString(382282868))

                rezultatul_bloc_cmd = New Process()
                rezultatul_bloc_cmd.StartInfo.FileName = StringTable.LookupString(382299989)

                ' Each user/password combination sets Arguments. A password without a user
                ' follows the share path and is checked for the current user.
                If p0.GetUser() = String.Empty And p0.GetPassword() = String.Empty Then
                    ' Name.Substring(0, 2) keeps the drive letter and colon, so a drive named
                    ' "Z:\" is passed as "Z:". IIf evaluates both strings, but only the one picked
                    ' by IsPersistent is used.
                    rezultatul_bloc_cmd.StartInfo.Arguments = StringTable.LookupString(382299999) & CStr(IIf(p0.IsPersistent(), StringTable.LookupString(382300000), StringTable.LookupString(382300023))) & Chr(32) & p0.GetDrive().Name.Substring(0, 2) & Chr(32) & cale_fisier

                ElseIf p0.GetUser() = String.Empty And p0.GetPassword() <> String.Empty Then
                    rezultatul_bloc_cmd.StartInfo.Arguments = StringTable.LookupString(382299999) & CStr(IIf(p0.IsPersistent(), StringTable.LookupString(382300000), StringTable.LookupString(382300023))) & Chr(32) & p0.GetDrive().Name.Substring(0, 2) & Chr(32) & cale_fisier & Chr(32) & p0.GetPassword()
                ElseIf p0.GetUser() <> String.Empty And p0.GetPassword() = String.Empty Then
                    rezultatul_bloc_cmd.StartInfo.Arguments = StringTable.LookupString(382299999) & CStr(IIf(p0.IsPersistent(), StringTable.LookupString(382300000), StringTable.LookupString(382300023))) & Chr(32) & p0.GetDrive().Name.Substring(0, 2) & Chr(32) & cale_fisier & StringTable.LookupString(382300027) & p0.GetUser()
                ElseIf p0.GetUser() <> String.Empty And p0.GetPassword() <> String.Empty Then

                    rezultatul_bloc_cmd.StartInfo.Arguments = StringTable.LookupString(382299999) & CStr(IIf(p0.IsPersistent(), StringTable.LookupString(382300000), StringTable.LookupString(382300023))) & Chr(32) & p0.GetDrive().Name.Substring(0, 2) & Chr(32) & cale_fisier & StringTable.LookupString(382300027) & p0.GetUser() & Chr(32) & p0.GetPassword()

                End If

                'fortarea procesului nu trebuie sa apara in consola
                rezultatul_bloc_cmd.StartInfo.UseShellExecute = False
                'citirea outputului din redirectarea outputului
                rezultatul_bloc_cmd.StartInfo.RedirectStandardOutput = True
                'no window
                rezultatul_bloc_cmd.StartInfo.CreateNoWindow = True

                rezultatul_bloc_cmd.Start()

                ' ReadToEnd blocks until the process closes its output, so the process is finished
                ' with its output before Dispose, and the whole text is logged at once.
                output = rezultatul_bloc_cmd.StandardOutput.ReadToEnd()
                rezultatul_bloc_cmd.Dispose()


                ' Empty output is logged with a separate fixed message instead of an empty entry.
                If output <> String.Empty Then

                    RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382291083) & output)
                Else

                    RaiseEvent scrie_log_aplicatie(StringTable.LookupString(382298249))

                End If

            End If

        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382298283) & ex.Message, _
                            StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try


    End Sub

    Private Sub OnNoOpClick(ByVal sender As Object, ByVal e As EventArgs)


    End Sub

    ''' <summary>
    ''' Shows the scheduler form modally; the method resumes only after it closes.
    ''' </summary>
    Private Sub OnSchedulerClicked(ByVal sender As Object, ByVal e As EventArgs) Handles SchedulerMenuItem.Click
        Dim Unit As programator_Form

        Unit = New programator_Form()
        Unit.ShowDialog()
        Unit = Nothing

    End Sub

    Private Sub OpenMapUnitDialog(ByVal sender As Object, ByVal e As EventArgs) Handles MapNetworkDriveMenuItem.Click
        Dim asociere_unitati_Form As mapeaza_unitate_Form

        asociere_unitati_Form = New mapeaza_unitate_Form()

        asociere_unitati_Form.ShowDialog()
        asociere_unitati_Form = Nothing

        ' The drive list is refreshed after the mapping dialog closes, so drives mapped or removed
        ' there show up.
        StartDriveListRefresh()

    End Sub

    Private Sub ShowSettingsDialog(ByVal sender As Object, ByVal e As EventArgs)

        ' Uses the default instance from My.Forms, so the same settings form object is reused on
        ' every open.
        My.Forms.setari_Form.ShowDialog()


    End Sub

    Private Sub OpenHelpSite(ByVal sender As Object, ByVal e As EventArgs) Handles GetOptionsMenuItem.Click
        ' Hands the string to the shell with no Try, so a failure here propagates, unlike
        ' OpenLinkClicked below.
        Process.Start(StringTable.LookupString(382298315))

    End Sub

    Private Sub ShowAppDataPath(ByVal sender As Object, ByVal e As EventArgs)
        MsgBox(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData))


    End Sub

    Private Sub ShowRegistryValue(ByVal sender As Object, ByVal e As EventArgs)
        ' Registry.GetValue returns the third argument when the value is absent and Nothing when
        ' the key is absent; the ?. operator turns the second case into Nothing instead of
        ' throwing.
        MsgBox(_decryptor.cs(My.Computer.Registry.GetValue(StringTable.LookupString(382298338), StringTable.LookupString(382298150), _
                        StringTable.LookupString(382298173))?.ToString))

    End Sub

    Private Sub OpenLinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles GetWebsiteLinkLabel.LinkClicked
        Try
            ' Process.Start hands the string to the shell; any failure is shown in an error box
            ' instead of propagating.
            Process.Start(StringTable.LookupString(382298181))
        Catch exc_deschidere_fisier As Exception
            MessageBox.Show(StringTable.LookupString(382298210) & exc_deschidere_fisier.Message _
                     , StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

End Class
