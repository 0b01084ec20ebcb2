' Adds, checks and removes backup entries in ListView1, where each item added here keeps its
' Backup object in Tag and shows destination, status, date and retention text in subitems 1 to 5.
' AddBackupEntry builds a Backup from a dialog or a given folder and appends it to the list group
' chosen by BackupTypeComboBox. It then starts CalculateSourceInfo on a background thread, picks a
' destination, and calls UpdateRetention and ValidateBackupPath before saving. Validation reports
' back through the shared _entryRejected field, which AddBackupEntry sets True first and only
' ValidateBackupPath clears, and rejected entries are removed from the end of the list. Status
' messages go through mesaj_status_bar, whose Delay thread restores StatusLabel1 to _statusText
' after the given number of seconds.
Imports System.IO
Imports System.Threading
Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'metoda de adaugare backup in lista
    Private Sub AddBackupEntry(ByVal tip_backup As ActionKind, ByVal path_interior_tipul_Folder As String)
        ' Item count before this call; the Catch block compares against it to tell whether this
        ' call added an item, for example 4 before and 5 now means the last item is this call's.
        Dim nr_inregistrari_inainte As Integer = Me.ListView1.Items.Count
        Try

            Dim backup_nou As Backup
            Dim param_bkp As Backup.Parametrii

            ' Parameters for a Sincronizare entry, built up front but attached to backup_nou only
            ' near the end, when the combo index is 3.
            param_bkp = New Backup.Parametrii

            ' Each call generates new source and destination GUID strings, so each sync entry gets
            ' its own pair.
            param_bkp.parametrii_sincronizare.guid_sursa = Guid.NewGuid.ToString
            param_bkp.parametrii_sincronizare.guid_destinatie = Guid.NewGuid.ToString

            ' Exclusion flags, the free-space margin and the VSS option are taken from
            ' setari_backup_general at the moment of the add.
            param_bkp.parametrii_sincronizare.exclude_fisiere_ascunse = setari_backup_general.parametrii_sincronizare.exclude_fisiere_ascunse
            param_bkp.parametrii_sincronizare.exclude_fisiere_readonly = setari_backup_general.parametrii_sincronizare.exclude_fisiere_readonly
            param_bkp.parametrii_sincronizare.exclude_fisiere_sistem = setari_backup_general.parametrii_sincronizare.exclude_fisiere_sistem
            param_bkp.parametrii_sincronizare.marja_spatiu_liber_pe_disc = setari_backup_general.parametrii_sincronizare.marja_spatiu_liber_pe_disc
            param_bkp.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB = setari_backup_general.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB
            param_bkp.parametrii_sincronizare.optiune_foloseste_vss = setari_backup_general.foloseste_VSS

            ' Set True here and cleared only when ValidateBackupPath passes every check, so the
            ' "Not _entryRejected" tests below mean "validation passed".
            Me._entryRejected = True
            ' This default instance is kept only if tip_backup matches none of the source branches
            ' below; each of those branches either replaces it or exits.
            backup_nou = New Backup

            ' The thread is created here but started only after the item is in the list;
            ' IsBackground lets the application exit while it is still running.
            Me._backgroundThread = New Thread(AddressOf Me.CalculateSourceInfo)
            Me._backgroundThread.IsBackground = True

            ' Folder and FTP entries both take a directory source; only the dialog prompt differs
            ' between them.
            If tip_backup = ActionKind.Folder Or tip_backup = ActionKind.FTP Then
                Me._folderDialog = New FolderBrowserDialog
                Me._folderDialog.ShowNewFolderButton = False

                If tip_backup = ActionKind.FTP Then
                    Me._folderDialog.Description = StringTable.LookupString(382291447) & Me.BackupTypeComboBox.SelectedItem.ToString.ToUpper
                Else
                    Me._folderDialog.Description = StringTable.LookupString(382291302) & Me.BackupTypeComboBox.SelectedItem.ToString.ToUpper
                End If

                ' Cancelling shows a status message for 3 seconds and leaves before the list is
                ' touched, so nothing needs undoing.
                If Me._folderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    backup_nou = New Backup(New DirectoryInfo(Me._folderDialog.SelectedPath), setari_backup_general)
                Else
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382291661), 3)
                    Exit Sub
                End If
            End If

            ' A single file source comes from an OpenFileDialog; cancelling it also leaves before
            ' the list changes.
            If tip_backup = ActionKind.Fisier Then
                Me._fileDialog = New OpenFileDialog
                Me._fileDialog.Title = StringTable.LookupString(382291691) & Me.BackupTypeComboBox.SelectedItem.ToString.ToUpper

                If Me._fileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    backup_nou = New Backup(New FileInfo(Me._fileDialog.FileName), setari_backup_general)
                Else
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382291486), 3)
                    Exit Sub
                End If

            End If

            ' Reinnoire_setari_Backup takes the path argument instead of a dialog; the folder must
            ' exist, otherwise the user is warned and the add stops.
            If tip_backup = ActionKind.Reinnoire_setari_Backup Then
                If New DirectoryInfo(path_interior_tipul_Folder).Exists Then
                    backup_nou = New Backup(New DirectoryInfo(path_interior_tipul_Folder), setari_backup_general)
                Else
                    MessageBox.Show(StringTable.LookupString(382291514) & path_interior_tipul_Folder & StringTable.LookupString(382291540), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382291661), 3)
                    Exit Sub
                End If
            End If

            ' The combo index 0..3 maps to Copiere, Zip, FTP, Sincronizare and also picks the list
            ' group, so ListView1 needs at least four groups in this order.
            Select Case Me.BackupTypeComboBox.SelectedIndex
                Case 0
                    backup_nou.SetBackupType(Backup.BackupType.Copiere)
                    backup_nou.SetStatus(Backup.tip_status.Neefectuat)
                Case 1
                    backup_nou.SetBackupType(Backup.BackupType.Zip)
                    backup_nou.SetStatus(Backup.tip_status.Neefectuat)
                ' Indexes 2 and 3 reset the FTP upload status instead of the general status. An
                ' index outside 0..3 sets no type, and the Groups lookup below then throws into
                ' the Catch block.
                Case 2
                    backup_nou.SetBackupType(Backup.BackupType.FTP)
                    backup_nou.SetFtpUploadStatus(Backup.tip_status.Neefectuat)
                Case 3
                    backup_nou.SetBackupType(Backup.BackupType.Sincronizare)
                    backup_nou.SetFtpUploadStatus(Backup.tip_status.Neefectuat)
            End Select

            If backup_nou.IsDirectory() Then

                ' Items.Add appends, so the new item is the last of ListView1.Items, which
                ' ValidateBackupPath and the Catch block rely on when they remove the last item.
                Me.ListView1.Items.Add(backup_nou.SourceDirectory().FullName).Group = Me.ListView1.Groups(Me.BackupTypeComboBox.SelectedIndex)

                ' mesaj_status_bar runs through Invoke; the 3 is the number of seconds before
                ' Delay restores the status label.
                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382291857), 3)
                If _logSink IsNot Nothing Then
                    _logSink.Invoke(StringTable.LookupString(382291889) & backup_nou.SourceDirectory().FullName & StringTable.LookupString(382281192) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                End If

            Else
                Me.ListView1.Items.Add(backup_nou.SourceFile().FullName).Group = Me.ListView1.Groups(Me.BackupTypeComboBox.SelectedIndex)
                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382291935), 3)
                If _logSink IsNot Nothing Then
                    _logSink.Invoke(StringTable.LookupString(382291965) & backup_nou.SourceFile().FullName & StringTable.LookupString(382281192) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                End If

            End If


            ' The Backup object travels in the item's Tag; UpdateRetention reads it back from
            ' there for every item.
            Me.ListView1.Items(Me.ListView1.Items.Count - 1).Tag = backup_nou
            backup_nou.SetGroupIndex(Me.BackupTypeComboBox.SelectedIndex)

            ' The stored index addresses this item for the rest of the method, including its
            ' removal when the destination dialog is cancelled.
            backup_nou.SetCurrentItem(Me.ListView1.Items.Count - 1)
            ' Adds Columns.Count + 1 empty subitems after the item text, so the cells indexed here
            ' and in UpdateRetention exist when there are enough columns; four columns already
            ' give indexes 1 through 5.
            For counter As Integer = 0 To Me.ListView1.Columns.Count
                Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems.Add(String.Empty)
            Next

            Me.ListView1.Items(backup_nou.GetCurrentItem()).Checked = True
            Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems(2).Text = StringTable.LookupString(382285127)
            Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems(3).Text = backup_nou.GetPerformedDate()
            ' Only the FTP type shows the FTP upload status in column 4; every other type,
            ' Sincronizare included, shows GetStatus.
            If backup_nou.GetBackupType() <> Backup.BackupType.FTP Then

                Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems(4).Text = backup_nou.GetStatus().ToString

            Else
                Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems(4).Text = backup_nou.GetFtpUploadStatus().ToString
            End If


            ' CalculateSourceInfo receives the Backup as its argument. Directory sources starting
            ' with the 382291737 prefix get no background calculation, while file sources always
            ' get one, and it starts before the destination is chosen or validated.
            If backup_nou.IsDirectory() Then
                If Not backup_nou.SourceDirectory().FullName.StartsWith(StringTable.LookupString(382291737)) Then
                    Me._backgroundThread.Start(backup_nou)
                End If
            Else
                Me._backgroundThread.Start(backup_nou)
            End If

            ' A new dialog for the destination choice, separate from the one used for the source.
            Me._folderDialog = New FolderBrowserDialog

            ' Non-sync types may reuse an earlier destination; Sincronizare always asks for one.
            If Me.BackupTypeComboBox.SelectedIndex <> 3 Then
                ' The dialog appears when CheckBox2 is off, or when this is the only item in the
                ' list, since there is then no earlier destination to copy.
                If Not Me.CheckBox2.Checked Or Me.ListView1.Items.Count = 1 Then

                    If Me.CheckBox2.Checked Then
                        Me._folderDialog.Description = StringTable.LookupString(382291744)
                    Else

                        Me._folderDialog.Description = StringTable.LookupString(382290057)
                    End If


                    If Me._folderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                        backup_nou.DestinationDirectory(New DirectoryInfo(Me._folderDialog.SelectedPath))
                        My.Forms.Adaugare_Sursa_Info_Form.Close()
                    Else
                        ' Cancel removes only this call's item by its stored index; the background
                        ' thread started above already holds the Backup.
                        Me.ListView1.Items.RemoveAt(backup_nou.GetCurrentItem())
                        If _logSink IsNot Nothing Then
                            _logSink.Invoke(StringTable.LookupString(382290162) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                        End If
                        Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382289958), 3)


                        Exit Sub
                    End If


                Else
                    ' With CheckBox2 on, the destination is copied from the previous item of the
                    ' same group if the group has one, otherwise from the second-to-last item of
                    ' the whole list. For example, a new Zip item alone in its group takes the
                    ' destination of whatever item was added just before it.
                    If Me.ListView1.Groups(Me.BackupTypeComboBox.SelectedIndex).Items.Count > 1 Then
                        backup_nou.DestinationDirectory(New DirectoryInfo(Me.ListView1.Groups(Me.BackupTypeComboBox.SelectedIndex).Items(Me.ListView1.Groups(Me.BackupTypeComboBox.SelectedIndex).Items.Count - 2).SubItems(1).Text))

                    Else
                        backup_nou.DestinationDirectory(New DirectoryInfo(Me.ListView1.Items(Me.ListView1.Items.Count - 2).SubItems(1).Text))


                    End If

                End If

            Else
                Me._folderDialog.Description = StringTable.LookupString(382290057)


                If Me._folderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                    backup_nou.DestinationDirectory(New DirectoryInfo(Me._folderDialog.SelectedPath))
                    My.Forms.Adaugare_Sursa_Info_Form.Close()
                Else
                    Me.ListView1.Items.RemoveAt(backup_nou.GetCurrentItem())

                    If _logSink IsNot Nothing Then
                        _logSink.Invoke(StringTable.LookupString(382290162) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                    End If
                    Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382289958), 3)

                    Exit Sub
                End If

            End If

            ' Column 1 holds the destination path; UpdateRetention and ValidateBackupPath compare
            ' against this text after trimming.
            Me.ListView1.Items(backup_nou.GetCurrentItem()).SubItems(1).Text = backup_nou.DestinationDirectory().FullName

            ' The entry is marked as using a mapped unit if either the destination or the source
            ' lies on a network drive; this method only ever sets the flag to True.
            Dim dr_inf_dest As New DriveInfo(backup_nou.DestinationDirectory().Root.ToString)

            If dr_inf_dest.DriveType = DriveType.Network Then
                backup_nou.SetUnitMapped(True)
            End If

            If backup_nou.IsDirectory() Then
                Dim dr_inf_sursa As New DriveInfo(backup_nou.SourceDirectory().Root.ToString)
                If dr_inf_sursa.DriveType = DriveType.Network Then
                    backup_nou.SetUnitMapped(True)
                End If
            Else
                ' A file source is reduced to its first two characters, a drive name such as "C:"
                ' taken from "C:\data\a.txt".
                Dim dr_inf_sursa As New DriveInfo(backup_nou.SourceFile().FullName.Substring(0, 2))

                If dr_inf_sursa.DriveType = DriveType.Network Then
                    backup_nou.SetUnitMapped(True)

                End If
            End If

            If _logSink IsNot Nothing Then
                _logSink.Invoke(StringTable.LookupString(382289990) & backup_nou.DestinationDirectory().FullName & StringTable.LookupString(382281192) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
            End If

            ' Applies this entry's retention settings to every list item with the same
            ' destination, the new item included.
            Me.UpdateRetention(backup_nou.param_backup.zile_stergere, backup_nou.DestinationDirectory().FullName, backup_nou.param_backup.sterge_automat)


            ' Validation runs once the destination is known; on failure it has already removed the
            ' last item and left _entryRejected True.
            If backup_nou.IsDirectory() Then
                Me.ValidateBackupPath(backup_nou.SourceDirectory().FullName, backup_nou.DestinationDirectory().FullName, Me.BackupTypeComboBox.SelectedIndex)
            Else
                Me.ValidateBackupPath(backup_nou.SourceFile().FullName, backup_nou.DestinationDirectory().FullName, Me.BackupTypeComboBox.SelectedIndex)
            End If

            ' Only for a validated FTP entry with both server and user empty: Yes opens
            ' setari_backup for it with vine_de_pe_adaugare_in_lista True just for that call, and
            ' No only warns.
            If Not Me._entryRejected AndAlso (backup_nou.GetBackupType() = Backup.BackupType.FTP And backup_nou.param_backup.parametrii_ftp.server_ftp = String.Empty And backup_nou.param_backup.parametrii_ftp.utilizator = String.Empty) Then
                If MessageBox.Show(StringTable.LookupString(382290027), StringTable.LookupString(382274759), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    Me.vine_de_pe_adaugare_in_lista = True
                    Me.setari_backup(backup_nou)
                    Me.vine_de_pe_adaugare_in_lista = False

                Else
                    MessageBox.Show(StringTable.LookupString(382290369), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            End If


            ' After a valid FTP add, the method calls itself to ask for another folder. The chain
            ' stops when a dialog is cancelled or validation fails, since those paths exit early
            ' or leave _entryRejected True.
            If tip_backup = ActionKind.FTP And Not Me._entryRejected Then
                Me.AddBackupEntry(ActionKind.FTP, String.Empty)
                ' This call's own entry passed validation, whatever the next call left.
                Me._entryRejected = False
            End If

            ' The help text is set only when the list holds exactly one item after this add.
            If Me.ListView1.Items.Count = 1 Then
                Me.HelpTextBox().Text = StringTable.LookupString(382290240)
            End If

            ' Controls and the drive list are refreshed on every path that reaches here, whether
            ' or not validation passed.
            Me.controale_activare_dezactivare()
            Me.StartDriveListRefresh()

            If backup_nou Is Nothing Then
                Exit Sub
            End If


            If Me.BackupTypeComboBox.SelectedIndex = 3 Then

                ' A Sincronizare entry replaces its parameters with the param_bkp set built at the
                ' top, carrying its new GUIDs and copied options.
                backup_nou.param_backup = param_bkp

                ' An existing file named by the 382290483 string in the destination is deleted; if
                ' deletion fails, the error is shown and logged, but the add and its save still go
                ' ahead.
                If File.Exists(Path.Combine(backup_nou.DestinationDirectory().FullName, StringTable.LookupString(382290483))) Then

                    Try
                        File.Delete(Path.Combine(backup_nou.DestinationDirectory().FullName, StringTable.LookupString(382290483)))
                        If _logSink IsNot Nothing Then
                            _logSink.Invoke(StringTable.LookupString(382290507) & Path.Combine(backup_nou.DestinationDirectory().FullName, StringTable.LookupString(382290483)))
                        End If
                    Catch ex As Exception
                        MessageBox.Show(StringTable.LookupString(382290532) & backup_nou.DestinationDirectory().FullName & StringTable.LookupString(382290831) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Stop)

                        If _logSink IsNot Nothing Then
                            _logSink.Invoke(StringTable.LookupString(382290892) & Path.Combine(backup_nou.DestinationDirectory().FullName, StringTable.LookupString(382290483)) & StringTable.LookupString(382290914) & ex.Message)
                        End If
                    End Try


                End If


            End If

            backup_nou = Nothing

            ' The list and parameters are saved only when validation passed; a rejected entry has
            ' already been removed from the list.
            If Not Me._entryRejected Then
                Me.salveaza_lista_si_parametrii()
            End If


        Catch ex As Exception
            ' The extra text is added only when this call's new item is still in the list, last,
            ' and its source or destination starts with the 382291737 prefix.
            MessageBox.Show(StringTable.LookupString(382290933) & ex.Message & StringTable.LookupString(382290697) & IIf(Me.ListView1.Items.Count > nr_inregistrari_inainte AndAlso (Me.ListView1.Items(Me.ListView1.Items.Count - 1).SubItems(1).Text.StartsWith(StringTable.LookupString(382291737)) Or _
                                                                                                                        Me.ListView1.Items(Me.ListView1.Items.Count - 1).Text.StartsWith(StringTable.LookupString(382291737))), _
                                                                                                                        StringTable.LookupString(382290706), String.Empty), _
                            StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Removes the last item only if it is this call's new item and its source or destination
            ' is empty or has that prefix, so a complete entry survives a later exception.
            If Me.ListView1.Items.Count > nr_inregistrari_inainte AndAlso (Me.ListView1.Items(Me.ListView1.Items.Count - 1).Text = String.Empty Or Me.ListView1.Items(Me.ListView1.Items.Count - 1).SubItems(1).Text = String.Empty Or _
              Me.ListView1.Items(Me.ListView1.Items.Count - 1).SubItems(1).Text.StartsWith(StringTable.LookupString(382291737)) Or _
              Me.ListView1.Items(Me.ListView1.Items.Count - 1).Text.StartsWith(StringTable.LookupString(382291737))) Then

                Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)


            End If
        End Try
    End Sub

    ''' <summary>
    ''' Walks every item and matches column 1 against path_folder_backup, both trimmed. Matching
    ''' non-sync items take the days and the flag, while matching Sincronizare items always have
    ''' automatic deletion turned off. For example, 7 days with sterge_auto True writes "7" plus the
    ''' looked-up suffix into column 5 of each matching Copiere or Zip item.
    ''' </summary>
    Private Sub UpdateRetention(ByVal nr_zile_stergere As Decimal, ByVal path_folder_backup As String, ByVal sterge_auto As Boolean)
        For Each lsty As ListViewItem In Me.ListView1.Items
            Dim o_bkp As Backup
            ' CType expects each Tag to hold a Backup, as AddBackupEntry sets it.
            o_bkp = CType(lsty.Tag, Backup)

            If lsty.SubItems(1).Text.Trim = path_folder_backup.Trim And Not o_bkp.GetBackupType() = Backup.BackupType.Sincronizare Then
                If sterge_auto Then
                    lsty.SubItems(5).Text = nr_zile_stergere.ToString & StringTable.LookupString(382291363)
                    o_bkp.param_backup.zile_stergere = nr_zile_stergere
                    o_bkp.param_backup.sterge_automat = True
                Else
                    lsty.SubItems(5).Text = StringTable.LookupString(382291383)
                    o_bkp.param_backup.sterge_automat = False

                End If

            ElseIf lsty.SubItems(1).Text.Trim = path_folder_backup.Trim And o_bkp.GetBackupType() = Backup.BackupType.Sincronizare Then
                lsty.SubItems(5).Text = StringTable.LookupString(382291383)
                o_bkp.param_backup.sterge_automat = False

            End If
        Next

    End Sub

    ''' <summary>
    ''' Checks run in order and stop at the first failure. That failure removes the last list item
    ''' and leaves _entryRejected True; only passing every check clears it.
    ''' </summary>
    Private Sub ValidateBackupPath(ByVal item_path As String, ByVal path_folder_backup As String, ByVal index_comboTipBkp As Integer)
        If Me.ListView1.Items.Count <> 0 Then

            Dim i As Integer
            ' Compares against every item of the group except its last, which is taken to be the
            ' new item, so a group of one skips the loop. Both source and destination must match,
            ' trimmed and case-sensitive, for a duplicate.
            For i = 0 To Me.ListView1.Groups(index_comboTipBkp).Items.Count - 2
                If Me.ListView1.Groups(index_comboTipBkp).Items(i).Text.Trim = item_path.Trim And Me.ListView1.Groups(index_comboTipBkp).Items(i).SubItems(1).Text.Trim = path_folder_backup.Trim Then

                    If _logSink IsNot Nothing Then
                        _logSink.Invoke(StringTable.LookupString(382289034) & item_path & StringTable.LookupString(382289060) & path_folder_backup & StringTable.LookupString(382289074) & Me.ListView1.Groups(index_comboTipBkp).Header & StringTable.LookupString(382289123) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                    End If
                    MessageBox.Show(StringTable.LookupString(382288898) & item_path & StringTable.LookupString(382289060) & path_folder_backup & StringTable.LookupString(382289074) & Me.ListView1.Groups(index_comboTipBkp).Header & StringTable.LookupString(382288915), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)

                    ' Removal targets the last list item, which is the new one because Items.Add
                    ' appended it.
                    Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)


                    Exit Sub
                End If


            Next
        End If

        ' Identical source and destination text after trimming is rejected for every type.
        If item_path.Trim = path_folder_backup.Trim Then
            If _logSink IsNot Nothing Then
                _logSink.Invoke(StringTable.LookupString(382288947) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
            End If
            MessageBox.Show(StringTable.LookupString(382289019), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)

            Exit Sub
        End If

        ' For Copiere only, the destination may not be the source's parent, meaning the text
        ' before the last 382281184 string in item_path. Because And does not short-circuit,
        ' Substring runs for every type, and a path without that string throws into
        ' AddBackupEntry's Catch block.
        If path_folder_backup = item_path.Substring(0, item_path.LastIndexOf(StringTable.LookupString(382281184))) And index_comboTipBkp = 0 Then
            If _logSink IsNot Nothing Then
                _logSink.Invoke(StringTable.LookupString(382289345) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
            End If
            MessageBox.Show(StringTable.LookupString(382289172), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)

            Exit Sub

        End If

        ' A destination inside the source, in any letter case, is rejected. For example, source
        ' "D:\data" with destination "D:\Data\bk" is rejected, and "D:\data2" is not.
        If (path_folder_backup.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar).StartsWith(item_path.TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar, StringComparison.OrdinalIgnoreCase) Then
            If _logSink IsNot Nothing Then
                _logSink.Invoke(StringTable.LookupString(382289202) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
            End If
            MessageBox.Show(StringTable.LookupString(382289551), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)

            Exit Sub
        End If

        ' Zip and FTP reject a source that is a whole drive root, such as "D:\", where the path
        ' equals its own Root text.
        If item_path = New DirectoryInfo(item_path).Root.ToString And _
           (index_comboTipBkp = 1 Or index_comboTipBkp = 2) Then

            If _logSink IsNot Nothing Then
                _logSink.Invoke(StringTable.LookupString(382289631) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
            End If
            MessageBox.Show(StringTable.LookupString(382289456), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)

            Exit Sub
        End If

        ' For Sincronizare, a source equal to the destination of any earlier sync item is
        ' rejected, so A to B followed by B to C fails.
        If index_comboTipBkp = 3 And Not Me.ListView1.Items.Count = 0 Then
            For i As Integer = 0 To Me.ListView1.Groups(index_comboTipBkp).Items.Count - 2
                If Me.ListView1.Groups(index_comboTipBkp).Items(i).SubItems(1).Text.Trim = item_path.Trim Then
                    If _logSink IsNot Nothing Then
                        _logSink.Invoke(StringTable.LookupString(382289845) & item_path & StringTable.LookupString(382289848) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                    End If
                    MessageBox.Show(StringTable.LookupString(382289845) & item_path & StringTable.LookupString(382289753), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)
                    Exit Sub
                End If
            Next
        End If

        ' Either path starting with the 382291737 prefix is rejected; when both match, the log
        ' line names the source.
        If item_path.StartsWith(StringTable.LookupString(382291737)) Or path_folder_backup.StartsWith(StringTable.LookupString(382291737)) Then
            If item_path.StartsWith(StringTable.LookupString(382291737)) Then
                If _logSink IsNot Nothing Then
                    _logSink.Invoke(StringTable.LookupString(382289845) & item_path & StringTable.LookupString(382288127) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                End If
            ElseIf path_folder_backup.StartsWith(StringTable.LookupString(382291737)) Then
                If _logSink IsNot Nothing Then
                    _logSink.Invoke(StringTable.LookupString(382287940) & path_folder_backup & StringTable.LookupString(382288127) & Me._timeStamper.LongTime() & StringTable.LookupString(382282868))
                End If

            End If
            MessageBox.Show(StringTable.LookupString(382287958), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.ListView1.Items.RemoveAt(Me.ListView1.Items.Count - 1)

            Exit Sub
        End If


        ' Reached only when every check above has passed.
        Me._entryRejected = False

    End Sub

    Private Sub RemoveSelectedBackups()
        Dim bkp As New Backup

        If Me.ListView1.SelectedItems.Count <> 0 Then


            ' Removal is refused while _isCalculatingInfo is set.
            If Not Me._isCalculatingInfo Then
                ' The upper bound is read once, and each pass removes the current first selected
                ' index, since removal shifts the rest; selected indices 2 and 5 become removals
                ' at 2 and then at 4.
                For I As Integer = 0 To Me.ListView1.SelectedIndices.Count - 1
                    bkp = CType(Me.ListView1.Items(Me.ListView1.SelectedIndices(0)).Tag, Backup)
                    Me.ListView1.Items.RemoveAt(Me.ListView1.SelectedIndices(0))
                Next

                ' TextBox1 is cleared only when no items are left.
                If Me.ListView1.Items.Count = 0 Then
                    Me.TextBox1.Clear()
                End If

                Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), StringTable.LookupString(382288376), 3)
                Me.controale_activare_dezactivare()
                ' Saving follows each successful removal, keeping the stored list in step with the
                ' view.
                Me.salveaza_lista_si_parametrii()

            Else
                MessageBox.Show(StringTable.LookupString(382288160), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        Else
            MessageBox.Show(StringTable.LookupString(382288251), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If

    End Sub

    ''' <summary>
    ''' Starts the program named by the 382288567 string, with dir as its whole argument string.
    ''' </summary>
    Public Sub salt_la_Folder_sau_Fisier(ByVal dir As String)
        Dim pi As New ProcessStartInfo(StringTable.LookupString(382288567))

        pi.Arguments = dir
        Process.Start(pi)
    End Sub

    ''' <summary>
    ''' Shows mesaj now, then starts a background Delay thread that restores StatusLabel1 to
    ''' _statusText after nr_sec seconds. Each call starts its own thread, and _delayThread keeps
    ''' only the latest one.
    ''' </summary>
    Public Sub mesaj_status_bar(ByVal mesaj As String, ByVal nr_sec As Object)
        Me.StatusLabel1.Text = mesaj

        Me._delayThread = New Thread(AddressOf Me.Delay)
        Me._delayThread.IsBackground = True
        Me._delayThread.Start(nr_sec)

    End Sub

    ''' <summary>
    ''' Waits until nr_sec seconds have passed, then sets StatusLabel1 back to _statusText, going
    ''' through BeginInvoke when running off the UI thread.
    ''' </summary>
    Public Sub Delay(ByVal nr_sec As Object)
        Dim t_DelayFinal As DateTime
        Dim aduc_arrow_mouse As Thread

        ' During auto start, InvokeStartCountdown runs on its own background thread alongside the
        ' wait.
        If Me._isAutoStarting Then
            aduc_arrow_mouse = New Thread(AddressOf Me.InvokeStartCountdown)
            aduc_arrow_mouse.IsBackground = True
            aduc_arrow_mouse.Start()
        End If

        ' nr_sec must hold a boxed Integer, since DirectCast throws for any other type.
        t_DelayFinal = DateAndTime.Now.AddSeconds(1.1574074074074073E-05).AddSeconds(DirectCast(nr_sec, Integer))


        Do While DateAndTime.Now <= t_DelayFinal
            ' A pending auto start ends the wait early and restores the status text at once.
            If Me._autoStartPending Then
                If IsHandleCreated AndAlso InvokeRequired Then Me.BeginInvoke(New UiActionHandler(Sub() Me.StatusLabel1.Text = Me._statusText)) Else Me.StatusLabel1.Text = Me._statusText
                Exit Sub
            End If
            ' Off the UI thread the loop sleeps 10 ms per pass; on the UI thread it pumps messages
            ' instead so the form stays responsive.
            If InvokeRequired Then Thread.Sleep(10) Else Application.DoEvents()
        Loop
        ' After a full wait, the label is restored only when not auto starting.
        If Not Me._isAutoStarting Then
            Try
                If IsHandleCreated AndAlso InvokeRequired Then Me.BeginInvoke(New UiActionHandler(Sub() Me.StatusLabel1.Text = Me._statusText)) Else Me.StatusLabel1.Text = Me._statusText

            Catch ex As Exception
                MessageBox.Show(StringTable.LookupString(382288580) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)


            End Try
        End If

    End Sub

End Class
