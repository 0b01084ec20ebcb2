' Saves, tracks and applies the options on the settings form. SaveSettings copies control values
' into My.Settings and into setari_backup_buffer, then calls Form1.salveaza_lista_si_parametrii to
' persist them. Pending edits are tracked in _changedControls, keyed by each control's hash code.
' Change handlers set an entry True when a control differs from the saved setting, then call
' RefreshApplyButton, so Button01's enabled state doubles as the unsaved-changes flag. Loading
' takes the key snapshot before LoadOptions runs. Closing either prompts to save, saves directly
' from the OK button, or skips the prompt after Cancel, and it drops the pending zip and FTP
' passwords held on Form1.
Imports System.Text.RegularExpressions
Imports WindowsApplication1.Backup

Partial Public Class Setari_Form
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Reads control state in a fixed order and does no validation of its own. A non-numeric port
    ''' or margin box makes Integer.Parse or Long.Parse throw partway through, after the earlier
    ''' settings have already been assigned.
    ''' </summary>
    Private Sub SaveSettings()
        au_fost_modificari = True
        My.Settings.aplicatie_porneste_Automat = Me.CheckBox01.Checked
        My.Settings.aplicatie_nr_Sec_porneste_automat = Me.NumericUpDown02.Value
        My.Settings.aplicatie_ecran_complet = Me.GetRadioButton2.Checked
        My.Settings.aplicatie_ecran_normal = Me.RadioButton04.Checked
        My.Settings.aplicatie_ecran_minimizat = Me.RadioButton05.Checked
        My.Settings.aplicatie_mod_bara = Me.GetRadioButton3.Checked
        My.Settings.aplicatie_scrie_log = Me.GetCheckBox12.Checked
        My.Settings.trimite_pe_mail_log_aplicatie = Me.LogSendMailCheckBox.Checked
        My.Settings.aplicatie_cale_Fisier_Log = Me.GetTextBox11.Text.Trim
        My.Settings.aplicatie_descriere_locatie = Me.GetTextBox24.Text.Trim
        My.Settings.mail_nu_trimite = Me.GetRadioButton51.Checked
        My.Settings.mail_trimite = Me.GetRadioButton53.Checked
        My.Settings.mail_eroare = Me.RadioButton06.Checked
        My.Settings.mail_eroare_atentionari = Me.GetRadioButton48.Checked
        My.Settings.nume_locatie_mail = Me.GetTextBox43.Text.Trim
        My.Settings.server_mail = Me.GetTextBox40.Text.Trim
        ' When the port box is blank, the stored port is kept as it was; otherwise the trimmed
        ' text must parse as an Integer.
        If Me.GetTextBox34.Text.Trim <> String.Empty Then
            My.Settings.port_server_mail = Integer.Parse(Me.GetTextBox34.Text.Trim)
        End If
        My.Settings.utilizator_mail = Me.GetTextBox38.Text.Trim
        ' The mail password is stored as the output of _passwordCipher.Encrypt, not as the typed
        ' text.
        My.Settings.parola_mail = Me._passwordCipher.Encrypt(Me.GetTextBox36.Text.Trim)
        My.Settings.adresa_mail_destinatar = Me.GetTextBox31.Text.Trim
        My.Settings.adresa_mail_expeditor = Me.GetTextBox46.Text.Trim
        'inceput per. backup
        Me.setari_backup_buffer.scrie_log = Me.GetCheckBox19.Checked
        Me.setari_backup_buffer.upload_fisier_log_ftp = Me.CheckBox03.Checked

        Me.setari_backup_buffer.trimite_fisier_log_mail = Me.LogMailCheckBox.Checked
        Me.setari_backup_buffer.afiseaza_fereastra_Atentionari = Me.GetCheckBox16.Checked
        Me.setari_backup_buffer.sterge_automat = Me.CheckBox02.Checked
        Me.setari_backup_buffer.zile_stergere = Me.NumericUpDown01.Value

        Me.setari_backup_buffer.include_in_log_info_sistem = Me.GetCheckBox22.Checked

        My.Settings.aplicatie_afis_mesaj_eroare = Me.ShowErrorMessageCheckBox.Checked
        ' A before or after action with blank text is switched off here, along with its checkbox,
        ' so the flags stored below cannot ask to run an empty command.
        If Me.BeforeActionTextBox.Text.Trim = String.Empty Then
            Me.RunBeforeCheckBox.Checked = False
        End If
        If Me.AfterActionTextBox.Text.Trim = String.Empty Then
            Me.RunAtEndCheckBox.Checked = False
        End If
        Me.setari_backup_buffer.ruleaza_inainte = Me.RunBeforeCheckBox.Checked
        Me.setari_backup_buffer.ruleaza_inainte_WaitForExit = Me.RunBeforeWaitCheckBox.Checked
        Me.setari_backup_buffer.ruleaza_la_final = Me.RunAtEndCheckBox.Checked
        Me.setari_backup_buffer.ruleza_la_final_WaitForExit = Me.RunAtEndWaitCheckBox.Checked
        Me.setari_backup_buffer.actiunea_care_ruleaza_inainte = Me.BeforeActionTextBox.Text
        Me.setari_backup_buffer.actiunea_care_ruleaza_la_final = Me.AfterActionTextBox.Text
        Me.setari_backup_buffer.foloseste_VSS = Me.UseVssCheckBox.Checked
        Me.setari_backup_buffer.numai_prin_vss = Me.VssOnlyCheckBox.Checked
        ' If neither transfer-mode button is checked, tip_copiere keeps its previous value.
        If Me.RadioButton02.Checked = True Then
            Me.setari_backup_buffer.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Combinat
        ElseIf Me.RadioButton01.Checked = True Then
            Me.setari_backup_buffer.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows
        End If
        ' The margin is kept both in MB and in bytes; for example, 500 MB gives 1024 * 1024 * 500
        ' = 524,288,000 bytes.
        Me.setari_backup_buffer.parametrii_copiere.marja_spatiu_liber_pe_disc_MB = Long.Parse(Me.TextBox05.Text.Trim)
        Me.setari_backup_buffer.parametrii_copiere.marja_spatiu_liber_pe_disc = 1024 * 1024 * Me.setari_backup_buffer.parametrii_copiere.marja_spatiu_liber_pe_disc_MB
        Me.setari_backup_buffer.parametrii_copiere.verifica_crc32_copiere = Me.CopyCrcCheckBox.Checked
        ' Combo indexes 0, 1 and 2 map to Read, ReadWrite and Write. Any other index, such as -1
        ' when nothing is selected, leaves the source stream's access setting untouched.
        If Me.ComboBox02.SelectedIndex = 0 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.Read)
        ElseIf Me.ComboBox02.SelectedIndex = 1 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.ReadWrite)
        ElseIf Me.ComboBox02.SelectedIndex = 2 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.Write)
        End If
        ' Same mapping for the share mode: 0 is Read, 1 is ReadWrite, 2 is Write, and any other
        ' index leaves it unchanged.
        If Me.ComboBox01.SelectedIndex = 0 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.Read)
        ElseIf Me.ComboBox01.SelectedIndex = 1 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.ReadWrite)
        ElseIf Me.ComboBox01.SelectedIndex = 2 Then
            Me.setari_backup_buffer.parametrii_copiere.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.Write)
        End If

        ' The compression level is taken straight from the track bar, so its range is the track
        ' bar's Minimum to Maximum.
        Me.setari_backup_buffer.parametrii_zip.nivel_compresie = Me.TrackBar01.Value
        ' When RadioButton03 is checked, the zip has no password, and both the pending password
        ' and the stored password are cleared. Otherwise the pending password held on Form1 is
        ' used.
        If Me.RadioButton03.Checked = True Then
            Form1.parola_zip_noua = String.Empty
            Me.setari_backup_buffer.parametrii_zip.parola_zip = String.Empty
        Else
            Me.setari_backup_buffer.parametrii_zip.parola_zip = Form1.parola_zip_noua
        End If
        Me.setari_backup_buffer.parametrii_zip.implicit_cale_fisier_temp = Me.GetCheckBox56.Checked
        Me.setari_backup_buffer.parametrii_zip.cale_fisier_temp = Me.GetTextBox55.Text
        ' Same MB-to-bytes conversion as the copy margin, applied to the zip parameters.
        Me.setari_backup_buffer.parametrii_zip.marja_spatiu_liber_pe_disc_MB = Long.Parse(Me.TextBox06.Text.Trim)
        Me.setari_backup_buffer.parametrii_zip.marja_spatiu_liber_pe_disc = 1024 * 1024 * Me.setari_backup_buffer.parametrii_zip.marja_spatiu_liber_pe_disc_MB
        ' Zip source stream access and share use the same index mappings as the copy settings
        ' above.
        If Me.ComboBox04.SelectedIndex = 0 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.Read)
        ElseIf Me.ComboBox04.SelectedIndex = 1 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.ReadWrite)
        ElseIf Me.ComboBox04.SelectedIndex = 2 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileAccess(System.IO.FileAccess.Write)
        End If
        If Me.ComboBox03.SelectedIndex = 0 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.Read)
        ElseIf Me.ComboBox03.SelectedIndex = 1 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.ReadWrite)
        ElseIf Me.ComboBox03.SelectedIndex = 2 Then
            Me.setari_backup_buffer.parametrii_zip.parametrii_stream_sursa.SetFileShare(System.IO.FileShare.Write)
        End If
        Me.setari_backup_buffer.parametrii_ftp.server_ftp = Me.TextBox04.Text.Trim
        Me.setari_backup_buffer.parametrii_ftp.utilizator = Me.TextBox02.Text.Trim
        ' The FTP password comes from the pending value on Form1, not from a box on this form,
        ' and is encrypted before it is stored.
        Me.setari_backup_buffer.parametrii_ftp.parola = Me._passwordCipher.Encrypt(Form1.parola_ftp_noua)
        Me.setari_backup_buffer.parametrii_ftp.eticheta_identificare = Me.TextBox01.Text.Trim
        Me.setari_backup_buffer.parametrii_ftp.eticheta_anlunazi = Me.GetCheckBox8.Checked
        Me.setari_backup_buffer.parametrii_ftp.eticheta_oraminute = Me.CheckBox04.Checked
        Me.setari_backup_buffer.parametrii_ftp.VerifyCrc32 = Me.GetCheckBox27.Checked
        ' The numeric boxes hold Decimal values, and CInt rounds them to whole numbers for the FTP
        ' timeout and retry settings.
        Me.setari_backup_buffer.parametrii_ftp.timeout = CInt(Me.FtpTimeoutNumeric.Value)
        Me.setari_backup_buffer.parametrii_ftp.pasiv = Me.GetCheckBox44.Checked
        Me.setari_backup_buffer.parametrii_ftp.reincerca_upload = Me.FtpRetryUploadCheckBox.Checked
        Me.setari_backup_buffer.parametrii_ftp.nr_reincercari_upload = CInt(Me.FtpRetryCountNumeric.Value)
        Me.setari_backup_buffer.parametrii_ftp.interval_astepare_reincercare_upload = CInt(Me.FtpRetryIntervalNumeric.Value)
        ' The sync source and destination identifiers come from form fields, not controls, so they
        ' are saved as whatever _sourceGuid and _destinationGuid hold at this moment.
        Me.setari_backup_buffer.parametrii_sincronizare.guid_sursa = Me._sourceGuid
        Me.setari_backup_buffer.parametrii_sincronizare.guid_destinatie = Me._destinationGuid
        Me.setari_backup_buffer.parametrii_sincronizare.exclude_fisiere_ascunse = Me.SyncExcludeHiddenCheckBox.Checked
        Me.setari_backup_buffer.parametrii_sincronizare.exclude_fisiere_sistem = Me.SyncExcludeSystemCheckBox.Checked
        Me.setari_backup_buffer.parametrii_sincronizare.exclude_fisiere_readonly = Me.SyncExcludeReadOnlyCheckBox.Checked
        ' The sync margin uses the same MB-to-bytes conversion, and a blank box makes Long.Parse
        ' throw.
        Me.setari_backup_buffer.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB = Long.Parse(Me.SyncMarginTextBox.Text.Trim)
        Me.setari_backup_buffer.parametrii_sincronizare.marja_spatiu_liber_pe_disc = 1024 * 1024 * Me.setari_backup_buffer.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB

        ' Clearing before the snapshot is required because TakeControlSnapshot uses Add, and
        ' adding a key already present in an IDictionary throws. Afterwards every entry is False,
        ' matching the settings just saved.
        Me._changedControls.Clear()

        TakeControlSnapshot()
        ' The settings are persisted only after every field above has been copied into My.Settings
        ' and the buffer.
        Form1.salveaza_lista_si_parametrii()

    End Sub

    ''' <summary>
    ''' Adds one False entry per control in Me.Controls, keyed by its hash code. Only direct
    ''' children of the form are enumerated, not controls nested inside containers. Change handlers
    ''' later overwrite these entries through the indexer.
    ''' </summary>
    Private Sub TakeControlSnapshot()
        For Each p As Control In Me.Controls
            _changedControls.Add(p.GetHashCode, False)
        Next
    End Sub

    ''' <summary>
    ''' For example, switching CheckBox01 away from its saved value turns the button on. Switching
    ''' it back leaves its entry False and, with no other edits, turns the button off again.
    ''' </summary>
    Private Sub RefreshApplyButton() 'determina daca se activeaza butonul de aplicare
        Dim i As DictionaryEntry
        For Each i In Me._changedControls
            If CBool(i.Value) = True Then
                Me.Button01.Enabled = True
                Exit Sub
            End If
        Next
        Me.Button01.Enabled = False
    End Sub

    ''' <summary>
    ''' Returns True when the pattern from the string table matches anywhere in the address; whether
    ''' the whole address must match depends on the pattern's own anchors. A Nothing address makes
    ''' Regex.Match throw ArgumentNullException.
    ''' </summary>
    Public Function verifica_adresa_email(ByVal emailAddress As String) As Boolean
        Dim pattern As String = StringTable.LookupString(382300377)
        Dim emailAddressMatch As Match = Regex.Match(emailAddress, pattern)
        If emailAddressMatch.Success Then
            verifica_adresa_email = True
        Else
            verifica_adresa_email = False
        End If
    End Function

    Private Sub ReleaseSensitiveData(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clear the list when the Form is closing.
        Me._changedControls.Clear()
        ' The pending zip and FTP passwords on Form1 are dropped when the form closes, so they
        ' do not outlive it.
        If Not Form1.parola_zip_noua Is Nothing Then
            Form1.parola_zip_noua = Nothing
        End If
        If Not Form1.parola_ftp_noua Is Nothing Then
            Form1.parola_ftp_noua = Nothing
        End If
        If Not Me._changedControls Is Nothing Then Me._changedControls = Nothing
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' When the tab control has seven pages, the seventh (index 6) is removed before anything
        ' else reads the tabs.
        If Me.TabControl01.TabPages.Count = 7 Then Me.TabControl01.TabPages.RemoveAt(6)
        ' Called directly so the help text and enabled states are set even if the SelectedIndex
        ' assignment below leaves the index unchanged and raises no SelectedIndexChanged.
        UpdateTabState(sender, e)
        ' Coming from adding an item to the list opens the third tab (index 2); otherwise the
        ' first tab opens.
        If Form1.vine_de_pe_adaugare_in_lista = True Then
            Me.TabControl01.SelectedIndex = 2
        Else
            Me.TabControl01.SelectedIndex = 0
        End If

        ' The snapshot comes before LoadOptions so the keys exist before the controls are filled.
        TakeControlSnapshot()
        LoadOptions(setari_backup_parametrii_initiali)
        ' Disabled last so the form opens with no pending change, whatever the loading steps above
        ' left in Button01.
        Me.Button01.Enabled = False
    End Sub

    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The copy and zip margin handlers run first, before the form decides whether
        ' to prompt about unsaved changes.
        RestoreEmptyCopyMargin(sender, e)

        RestoreEmptyZipMargin(sender, e)

        ' Cancel sets _closeWithoutPrompt and OK disables Button01 before closing, so neither path
        ' shows a prompt. Only an enabled Button01 means unsaved edits.
        If Me._closeWithoutPrompt = False Then
            If Me.Button01.Enabled = True Then

                ' No closes without saving. Yes saves first and then closes. Cancel sets e.Cancel,
                ' so the form stays open with its edits.
                Select Case MessageBox.Show(StringTable.LookupString(382300217), StringTable.LookupString(382274759), MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                    Case System.Windows.Forms.DialogResult.No
                    Case System.Windows.Forms.DialogResult.Yes
                        SaveSettings()
                    Case System.Windows.Forms.DialogResult.Cancel
                        e.Cancel = True

                End Select
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs on every tab switch and once at load. For the chosen tab it re-runs the handlers that
    ''' enable or disable dependent controls, so their state matches the checkboxes, and shows that
    ''' tab's help text in TextBox03. Alignment is reset to Center first because the focus help
    ''' handlers may have left it Left.
    ''' </summary>
    Private Sub UpdateTabState(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabControl01.SelectedIndexChanged
        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        If Me.TabControl01.SelectedTab Is Me.TabPage01 Then 'backupmodes
            ' Re-running this handler also recomputes CheckBox01's entry and Button01, not only
            ' the enabled states.
            OnAutoStartCheckedChanged(sender, e)
            Me.TextBox03.Text = StringTable.LookupString(382300265)
        ElseIf Me.TabControl01.SelectedTab Is Me.GetTabPage28 Then
            Me.TextBox03.TextAlign = HorizontalAlignment.Center
            UpdateMailButtonStates()
            Me.TextBox03.Text = StringTable.LookupString(382300572)
        ElseIf Me.TabControl01.SelectedTab Is Me.TabPage02 Then 'proprietati
            OnDeleteAutomaticChanged(sender, e)
            VssCheckChanged(sender, e)
            OnRunBeforeChanged(sender, e)
            OnRunAtEndChanged(sender, e)
            Me.TextBox03.Text = StringTable.LookupString(382300632)
        ElseIf Me.TabControl01.SelectedTab Is Me.TabPage03 Then 'istoricul
            Me.TextBox03.TextAlign = HorizontalAlignment.Center
            Me.TextBox03.Text = StringTable.LookupString(382300693)
        ElseIf Me.TabControl01.SelectedTab Is Me.TabPage04 Then 'afisare
            Me.TextBox03.TextAlign = HorizontalAlignment.Center
            Me.TextBox03.Text = StringTable.LookupString(382300979)
        ElseIf Me.TabControl01.SelectedTab Is Me.TabPage05 Then
            FtpRetryUploadChanged(sender, e)
            UpdateButtonStates()
            ' Focus goes to TextBox04, the box SaveSettings reads as the FTP server.
            Me.TextBox04.Focus()
            Me.TextBox03.TextAlign = HorizontalAlignment.Center
            Me.TextBox03.Text = StringTable.LookupString(382307416)
        ElseIf Me.TabControl01.SelectedTab Is Me.SyncTabPage Then
            Me.TextBox03.TextAlign = HorizontalAlignment.Center
            Me.TextBox03.Text = StringTable.LookupString(382307706)
        End If
    End Sub

    Private Sub OkButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button01.Click
        SaveSettings()
        ' Disabled before Close so OnFormClosing sees no pending change and does not ask to save a
        ' second time.
        Me.Button01.Enabled = False
        ' Form1's hint label is shown only when auto-start is on in the settings just saved.
        If My.Settings.aplicatie_porneste_Automat = True Then
            Form1.AutoStartLabel.Visible = True
        Else
            Form1.AutoStartLabel.Visible = False
        End If
        Me.Close()
    End Sub

    Private Sub CancelButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button02.Click
        ' The flag makes OnFormClosing skip the save prompt, so edits are discarded; the margin
        ' handlers in OnFormClosing still run.
        Me._closeWithoutPrompt = True
        Me.Close()
    End Sub

    Private Sub OnAutoStartCheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox01.CheckedChanged
        ' Unchecking auto-start also disables the seconds box and its labels and forces the
        ' normal-screen button on.
        If Me.CheckBox01.Checked = True Then
            Me.NumericUpDown02.Enabled = True
            Me.Label15.Enabled = True
            Me.Label16.Enabled = True
        Else
            Me.Label15.Enabled = False
            Me.NumericUpDown02.Enabled = False
            Me.Label16.Enabled = False
            Me.RadioButton04.Checked = True
        End If
        ' When CheckBox01 is back at its saved value, the seconds entry is cleared as well, so a
        ' seconds edit alone no longer keeps Button01 enabled.
        If My.Settings.aplicatie_porneste_Automat <> Me.CheckBox01.Checked Then
            Me._changedControls(Me.CheckBox01.GetHashCode) = True
        Else
            Me._changedControls(Me.CheckBox01.GetHashCode) = False
            Me._changedControls(Me.NumericUpDown02.GetHashCode) = False
        End If
        Me.RefreshApplyButton()
    End Sub

    Private Sub OnAutoStartClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox01.Click
        ' Click fires after the checkbox has toggled, so Checked already holds the new value.
        ' Unchecking it while My.Settings.backup_manual is False shows a warning and checks the
        ' box again.
        If Not Me.CheckBox01.Checked And Not My.Settings.backup_manual Then
            MessageBox.Show(StringTable.LookupString(382308271), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.CheckBox01.Checked = True
        End If
    End Sub

    Private Sub OnSecondsChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown02.ValueChanged
        ' Compares the Decimal value with the saved seconds; returning to the saved number clears
        ' the entry.
        If My.Settings.aplicatie_nr_Sec_porneste_automat <> Me.NumericUpDown02.Value Then
            Me._changedControls(Me.NumericUpDown02.GetHashCode) = True
        Else
            Me._changedControls(Me.NumericUpDown02.GetHashCode) = False
        End If
        Me.RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' The four display-mode buttons are treated as one choice. Each handler sets its own entry
    ''' from the saved setting and clears the other three, so the mode counts at most once toward
    ''' enabling Button01.
    ''' </summary>
    Private Sub OnFullScreenChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetRadioButton2.CheckedChanged
        If My.Settings.aplicatie_ecran_complet <> Me.GetRadioButton2.Checked Then
            Me._changedControls(Me.GetRadioButton2.GetHashCode) = True
        Else
            Me._changedControls(Me.GetRadioButton2.GetHashCode) = False
        End If
        Me._changedControls(Me.RadioButton04.GetHashCode) = False
        Me._changedControls(Me.RadioButton05.GetHashCode) = False
        Me._changedControls(Me.GetRadioButton3.GetHashCode) = False
        Me.RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Same pattern as OnFullScreenChanged, applied to the normal-screen setting.
    ''' </summary>
    Private Sub OnNormalScreenChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton04.CheckedChanged
        If My.Settings.aplicatie_ecran_normal <> Me.RadioButton04.Checked Then
            Me._changedControls(Me.RadioButton04.GetHashCode) = True
        Else
            Me._changedControls(Me.RadioButton04.GetHashCode) = False
        End If
        Me._changedControls(Me.GetRadioButton2.GetHashCode) = False
        Me._changedControls(Me.RadioButton05.GetHashCode) = False
        Me._changedControls(Me.GetRadioButton3.GetHashCode) = False
        Me.RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Same pattern, applied to the minimized setting.
    ''' </summary>
    Private Sub OnMinimizedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton05.CheckedChanged
        If My.Settings.aplicatie_ecran_minimizat <> Me.RadioButton05.Checked Then
            Me._changedControls(Me.RadioButton05.GetHashCode) = True
        Else
            Me._changedControls(Me.RadioButton05.GetHashCode) = False
        End If
        Me._changedControls(Me.RadioButton04.GetHashCode) = False
        Me._changedControls(Me.GetRadioButton2.GetHashCode) = False
        Me._changedControls(Me.GetRadioButton3.GetHashCode) = False
        Me.RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Same pattern, applied to the toolbar-mode setting.
    ''' </summary>
    Private Sub OnToolbarChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetRadioButton3.CheckedChanged
        If My.Settings.aplicatie_mod_bara <> Me.GetRadioButton3.Checked Then
            Me._changedControls(Me.GetRadioButton3.GetHashCode) = True
        Else
            Me._changedControls(Me.GetRadioButton3.GetHashCode) = False
        End If
        Me._changedControls(Me.RadioButton05.GetHashCode) = False
        Me._changedControls(Me.RadioButton04.GetHashCode) = False
        Me._changedControls(Me.GetRadioButton2.GetHashCode) = False
        Me.RefreshApplyButton()
    End Sub

    Private Sub OnWriteLogChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetCheckBox12.CheckedChanged
        ' Turning the log on enables the log buttons and the mail-log box and checks it. Turning
        ' it off disables and unchecks the box, which raises OnMailLogChanged and updates that
        ' box's entry too.
        If Me.GetCheckBox12.Checked = True Then
            Me.GetButton10.Enabled = True
            Me.GetButton14.Enabled = True
            Me.LogSendMailCheckBox.Enabled = True
            Me.LogSendMailCheckBox.Checked = True
        Else
            Me.GetButton14.Enabled = False
            Me.GetButton10.Enabled = False
            Me.LogSendMailCheckBox.Enabled = False
            Me.LogSendMailCheckBox.Checked = False
        End If
        If My.Settings.aplicatie_scrie_log <> Me.GetCheckBox12.Checked Then
            Me._changedControls(Me.GetCheckBox12.GetHashCode) = True
        Else
            Me._changedControls(Me.GetCheckBox12.GetHashCode) = False
        End If
        Me.RefreshApplyButton()
    End Sub

    Private Sub OnMailLogChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LogSendMailCheckBox.CheckedChanged
        If My.Settings.trimite_pe_mail_log_aplicatie <> Me.LogSendMailCheckBox.Checked Then
            Me._changedControls(Me.LogSendMailCheckBox.GetHashCode) = True
        Else
            Me._changedControls(Me.LogSendMailCheckBox.GetHashCode) = False
        End If
        Me.RefreshApplyButton()

    End Sub

    Private Sub OnDescriptionKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GetTextBox24.KeyUp
        ' The comparison uses the trimmed text, as SaveSettings stores it, so added leading or
        ' trailing spaces alone do not count as a change.
        If My.Settings.aplicatie_descriere_locatie <> Me.GetTextBox24.Text.Trim Then
            Me._changedControls(Me.GetTextBox24.GetHashCode) = True
        Else
            Me._changedControls(Me.GetTextBox24.GetHashCode) = False
        End If
        Me.RefreshApplyButton()
    End Sub

    Private Sub OnBrowseLogFolder(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetButton10.Click
        Dim af As New FolderBrowserDialog
        af.Description = StringTable.LookupString(382308099)
        ' The change check below runs even when the dialog is cancelled, recomputing the entry
        ' from the box's current text.
        If af.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.GetTextBox11.Text = af.SelectedPath
        End If
        If My.Settings.aplicatie_cale_Fisier_Log <> Me.GetTextBox11.Text.Trim Then
            Me._changedControls(Me.GetTextBox11.GetHashCode) = True
        Else
            Me._changedControls(Me.GetTextBox11.GetHashCode) = False
        End If
        Me.RefreshApplyButton()
    End Sub

    Private Sub OnOpenLogFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetButton13.Click
        ' The log file path is the folder from the box combined with the log file name held on
        ' Form1.
        If IO.File.Exists(IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie)) Then
            ' Starts the program named by a string-table entry, passing the combined log path as
            ' its argument; a missing file shows an information message instead.
            Process.Start(StringTable.LookupString(382281695), IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie))
        Else
            MessageBox.Show(StringTable.LookupString(382308182), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub OnClearLogFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetButton14.Click
        ' Only a Yes answer empties the log.
        If MessageBox.Show(StringTable.LookupString(382308220), StringTable.LookupString(382274759), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Try
                ' Form1's writer is closed and disposed first so it no longer holds the file open.
                ' Any error while doing so is ignored, and truncation is still attempted.
                If Not Form1.scrie_in_log_aplicatie Is Nothing Then
                    Form1.scrie_in_log_aplicatie.Close()
                    Form1.scrie_in_log_aplicatie.Dispose()
                End If
            Catch ex As Exception

            End Try
            Try
                ' The file is overwritten with no text, then reopened in append mode with
                ' AutoFlush on, so later log lines reach the file as they are written.
                IO.File.WriteAllText(IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie), String.Empty)
                Form1.scrie_in_log_aplicatie = New System.IO.StreamWriter(IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie), True)
                Form1.scrie_in_log_aplicatie.AutoFlush = True
            Catch ex As UnauthorizedAccessException
                ' Access-denied and other I/O failures each get a message naming the path; any
                ' other exception shows its own message.
                MessageBox.Show(StringTable.LookupString(382284356) + IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie) + StringTable.LookupString(382306472), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As IO.IOException
                MessageBox.Show(StringTable.LookupString(382284356) + IO.Path.Combine(Me.GetTextBox11.Text, Form1.nume_fisier_log_aplicatie) + StringTable.LookupString(382306319), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Catch ex As Exception
                MessageBox.Show(ex.Message, StringTable.LookupString(382274985), MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each Enter handler in this group shows the focused control's help in TextBox03. Each sets
    ''' the alignment every time, because tab switches and other controls leave it Center or Left.
    ''' </summary>
    Private Sub ShowAutoStartHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox01.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = StringTable.LookupString(382306386)
    End Sub

    Private Sub ShowAutoStartSecondsHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumericUpDown02.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = StringTable.LookupString(382306767)
    End Sub

    Private Sub ShowFullScreenHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetRadioButton2.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = StringTable.LookupString(382306963)
    End Sub

    Private Sub ShowNormalScreenHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton04.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = StringTable.LookupString(382307055)
    End Sub

    Private Sub ShowMinimizedHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles RadioButton05.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = StringTable.LookupString(382306887)
    End Sub

    Private Sub ShowToolbarModeHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetRadioButton3.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = StringTable.LookupString(382307216)
    End Sub

    Private Sub ShowWriteLogHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles GetCheckBox12.Enter
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = StringTable.LookupString(382307118)
    End Sub

End Class
