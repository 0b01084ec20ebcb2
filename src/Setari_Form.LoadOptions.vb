' Fills the settings form's controls with saved options so they can be viewed and edited.
' LoadOptions reads from two sources: application-wide values from My.Settings, and per-job values
' from the Backup.Parametrii argument, including its copy, zip, FTP and synchronization groups.
' Most values go straight into check boxes, text boxes and numeric controls. Enumerated flags are
' turned into the matching radio button or combo box index. Some values are not shown in controls
' but stored for later use: the zip and FTP passwords on Form1, and the sync GUIDs in fields of
' this form.
Imports System.IO
Partial Public Class Setari_Form
    Inherits System.Windows.Forms.Form

    Friend WithEvents StartWithWindowsCheckBox As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Expects e and its nested parameter groups to be non-null, since each is read without a
    ''' check. NumericUpDown and TrackBar assignments throw ArgumentOutOfRangeException when a
    ''' stored value falls outside the control's Minimum and Maximum.
    ''' </summary>
    Private Sub LoadOptions(ByVal e As Backup.Parametrii)
        CheckBox01.Checked = My.Settings.aplicatie_porneste_Automat
        NumericUpDown02.Value = My.Settings.aplicatie_nr_Sec_porneste_automat

        ' The first True flag wins. If both aplicatie_ecran_complet and aplicatie_ecran_normal are
        ' set, only GetRadioButton2 is checked. If none is True, the radio buttons keep their
        ' current state.
        If My.Settings.aplicatie_ecran_complet = True Then
            GetRadioButton2.Checked = True
        ElseIf My.Settings.aplicatie_ecran_normal = True Then
            RadioButton04.Checked = True
        ElseIf My.Settings.aplicatie_ecran_minimizat = True Then
            RadioButton05.Checked = True
        ElseIf My.Settings.aplicatie_mod_bara = True Then
            GetRadioButton3.Checked = True
        End If

        ' These log options are application-wide, while the per-job log choice is loaded from e
        ' into GetCheckBox19.
        GetCheckBox12.Checked = My.Settings.aplicatie_scrie_log
        LogSendMailCheckBox.Checked = My.Settings.trimite_pe_mail_log_aplicatie
        GetTextBox11.Text = My.Settings.aplicatie_cale_Fisier_Log
        GetTextBox24.Text = My.Settings.aplicatie_descriere_locatie

        ' The same first-match rule applies here: if all four mail flags are False, no mail radio
        ' button is changed.
        If My.Settings.mail_nu_trimite = True Then
            GetRadioButton51.Checked = True
        ElseIf My.Settings.mail_trimite = True Then
            GetRadioButton53.Checked = True
        ElseIf My.Settings.mail_eroare = True Then
            RadioButton06.Checked = True
        ElseIf My.Settings.mail_eroare_atentionari = True Then
            GetRadioButton48.Checked = True
        End If

        GetTextBox43.Text = My.Settings.nume_locatie_mail
        GetTextBox40.Text = My.Settings.server_mail
        ' The port reaches the box as a decimal string, such as "25" for a stored value of 25.
        GetTextBox34.Text = My.Settings.port_server_mail.ToString
        GetTextBox38.Text = My.Settings.utilizator_mail
        ' The stored mail password passes through _passwordCipher.cs before being placed in the
        ' text box.
        GetTextBox36.Text = _passwordCipher.cs(My.Settings.parola_mail)
        GetTextBox31.Text = My.Settings.adresa_mail_destinatar
        GetTextBox46.Text = My.Settings.adresa_mail_expeditor

        GetCheckBox19.Checked = e.scrie_log
        CheckBox03.Checked = e.upload_fisier_log_ftp
        LogMailCheckBox.Checked = e.trimite_fisier_log_mail
        GetCheckBox16.Checked = e.afiseaza_fereastra_Atentionari
        CheckBox02.Checked = e.sterge_automat
        NumericUpDown01.Value = e.zile_stergere
        GetCheckBox22.Checked = e.include_in_log_info_sistem
        ' Unlike the lines around it, this box is read from My.Settings rather than from the job
        ' parameters.
        ShowErrorMessageCheckBox.Checked = My.Settings.aplicatie_afis_mesaj_eroare

        RunBeforeCheckBox.Checked = e.ruleaza_inainte
        RunBeforeWaitCheckBox.Checked = e.ruleaza_inainte_WaitForExit
        RunAtEndCheckBox.Checked = e.ruleaza_la_final
        RunAtEndWaitCheckBox.Checked = e.ruleza_la_final_WaitForExit

        BeforeActionTextBox.Text = e.actiunea_care_ruleaza_inainte
        AfterActionTextBox.Text = e.actiunea_care_ruleaza_la_final

        UseVssCheckBox.Checked = e.foloseste_VSS
        VssOnlyCheckBox.Checked = e.numai_prin_vss

        ' Only the Combinat and Windows modes select a radio button. Any other TransferMode leaves
        ' both unchanged.
        If e.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Combinat Then
            RadioButton02.Checked = True
        ElseIf e.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows Then
            RadioButton01.Checked = True
        End If

        TextBox05.Text = e.parametrii_copiere.marja_spatiu_liber_pe_disc_MB.ToString
        CopyCrcCheckBox.Checked = e.parametrii_copiere.verifica_crc32_copiere

        ' The combo box items are expected in the order Read, ReadWrite, Write, so
        ' FileAccess.ReadWrite selects index 1. Any other value leaves the previous selection, and
        ' a list with fewer than three items makes Items(2) throw.
        If e.parametrii_copiere.parametrii_stream_sursa.GetFileAccess = FileAccess.Read Then
            ComboBox02.SelectedItem = ComboBox02.Items(0)
        ElseIf e.parametrii_copiere.parametrii_stream_sursa.GetFileAccess = FileAccess.ReadWrite Then
            ComboBox02.SelectedItem = ComboBox02.Items(1)
        ElseIf e.parametrii_copiere.parametrii_stream_sursa.GetFileAccess = FileAccess.Write Then
            ComboBox02.SelectedItem = ComboBox02.Items(2)
        End If

        ' FileShare uses the same index order. Values such as FileShare.None, or combinations that
        ' include Delete, match no branch and change nothing.
        If e.parametrii_copiere.parametrii_stream_sursa.GetFileShare = FileShare.Read Then
            ComboBox01.SelectedItem = ComboBox01.Items(0)
        ElseIf e.parametrii_copiere.parametrii_stream_sursa.GetFileShare = FileShare.ReadWrite Then
            ComboBox01.SelectedItem = ComboBox01.Items(1)
        ElseIf e.parametrii_copiere.parametrii_stream_sursa.GetFileShare = FileShare.Write Then
            ComboBox01.SelectedItem = ComboBox01.Items(2)
        End If

        TrackBar01.Value = e.parametrii_zip.nivel_compresie
        ' The zip password is kept on Form1, not in a control on this form.
        Form1.parola_zip_noua = e.parametrii_zip.parola_zip

        ' Runs after the compression level and zip password are loaded and before the temp file
        ' fields are filled.
        seteaza_optiuni_Arhivare()

        GetCheckBox56.Checked = e.parametrii_zip.implicit_cale_fisier_temp
        GetTextBox55.Text = e.parametrii_zip.cale_fisier_temp
        TextBox06.Text = e.parametrii_zip.marja_spatiu_liber_pe_disc_MB.ToString

        ' Zip stream options map onto ComboBox04 and ComboBox03 using the same Read, ReadWrite,
        ' Write index order as the copy options.
        If e.parametrii_zip.parametrii_stream_sursa.GetFileAccess = FileAccess.Read Then
            ComboBox04.SelectedItem = ComboBox04.Items(0)
        ElseIf e.parametrii_zip.parametrii_stream_sursa.GetFileAccess = FileAccess.ReadWrite Then
            ComboBox04.SelectedItem = ComboBox04.Items(1)
        ElseIf e.parametrii_zip.parametrii_stream_sursa.GetFileAccess = FileAccess.Write Then
            ComboBox04.SelectedItem = ComboBox04.Items(2)
        End If

        If e.parametrii_zip.parametrii_stream_sursa.GetFileShare = FileShare.Read Then
            ComboBox03.SelectedItem = ComboBox03.Items(0)
        ElseIf e.parametrii_zip.parametrii_stream_sursa.GetFileShare = FileShare.ReadWrite Then
            ComboBox03.SelectedItem = ComboBox03.Items(1)
        ElseIf e.parametrii_zip.parametrii_stream_sursa.GetFileShare = FileShare.Write Then
            ComboBox03.SelectedItem = ComboBox03.Items(2)
        End If

        TextBox04.Text = e.parametrii_ftp.server_ftp
        TextBox02.Text = e.parametrii_ftp.utilizator
        ' The FTP password is held in a Form1 field after passing through _passwordCipher.cs.
        ' It is not shown in a text box.
        Form1.parola_ftp_noua = _passwordCipher.cs(e.parametrii_ftp.parola)

        ' status_parola_ftp is told only whether the processed password is non-empty. In Visual
        ' Basic a Nothing string also compares equal to String.Empty, so it gives False.
        If Form1.parola_ftp_noua = String.Empty Then
            status_parola_ftp(False)
        Else
            status_parola_ftp(True)
        End If

        GetCheckBox8.Checked = e.parametrii_ftp.eticheta_anlunazi
        CheckBox04.Checked = e.parametrii_ftp.eticheta_oraminute
        TextBox01.Text = e.parametrii_ftp.eticheta_identificare

        GetCheckBox27.Checked = e.parametrii_ftp.VerifyCrc32
        ' The timeout and retry values must fit their NumericUpDown ranges, or the assignment
        ' throws.
        FtpTimeoutNumeric.Value = e.parametrii_ftp.timeout
        GetCheckBox44.Checked = e.parametrii_ftp.pasiv
        FtpRetryUploadCheckBox.Checked = e.parametrii_ftp.reincerca_upload
        FtpRetryCountNumeric.Value = e.parametrii_ftp.nr_reincercari_upload
        FtpRetryIntervalNumeric.Value = e.parametrii_ftp.interval_astepare_reincercare_upload

        ' The sync GUIDs have no visible control and are kept in fields of this form.
        _sourceGuid = e.parametrii_sincronizare.guid_sursa
        _destinationGuid = e.parametrii_sincronizare.guid_destinatie
        SyncExcludeHiddenCheckBox.Checked = e.parametrii_sincronizare.exclude_fisiere_ascunse
        SyncExcludeSystemCheckBox.Checked = e.parametrii_sincronizare.exclude_fisiere_sistem
        SyncExcludeReadOnlyCheckBox.Checked = e.parametrii_sincronizare.exclude_fisiere_readonly
        SyncMarginTextBox.Text = e.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB.ToString

    End Sub

End Class
