' Handles the mail-notification and job-option controls of the settings form. Each change handler
' compares a control's current value with a baseline held in My.Settings or in
' setari_backup_parametrii_initiali. It stores the result as a true/false flag in
' _changedControls, keyed by the control's hash code, and then calls RefreshApplyButton, so a
' value edited back to its baseline clears its own flag. GetRadioButton51 and the filled state of
' the mail text boxes decide which mail groups and buttons are enabled, through DisableMailFields,
' EnableMailFields and UpdateMailButtonStates. Enter handlers put help text into TextBox03, and
' SendTestMail sends one SMTP message per recipient using the current field values.
Partial Public Class Setari_Form
    Inherits System.Windows.Forms.Form

    Private Sub ShowMailLogHelp(ByVal e As Object, ByVal s As EventArgs) Handles LogSendMailCheckBox.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382305356)
    End Sub

    Private Sub ShowDescriptionHelp(ByVal e As Object, ByVal s As EventArgs) Handles GetTextBox24.Enter
        ' Left alignment is used here and in ShowLogFolderHelp; the other help handlers center
        ' their text.
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382305691)
    End Sub

    Private Sub ShowLogFolderHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox11.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382305642)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both when GetRadioButton51 gains and when it loses the check. Disabling
    ''' happens only when it is checked. Re-enabling needs one of the other three mail options to be
    ''' checked, and the button states are then recomputed from the text boxes.
    ''' </summary>
    Private Sub OnNoMailChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton51.CheckedChanged
        If GetRadioButton51.Checked Then
            DisableMailFields()
        ElseIf GetRadioButton53.Checked Or RadioButton06.Checked Or GetRadioButton48.Checked Then
            EnableMailFields()
            UpdateMailButtonStates()
        End If
        ' The flag is true only while the radio's state differs from the stored mail_nu_trimite
        ' setting.
        If My.Settings.mail_nu_trimite <> GetRadioButton51.Checked Then
            _changedControls(GetRadioButton51.GetHashCode) = True
        Else
            _changedControls(GetRadioButton51.GetHashCode) = False
        End If
        ' Each of the four radio handlers clears the other three flags, so at most one radio flag
        ' stays set, decided by whichever handler ran last. For example, if GetRadioButton53's
        ' handler runs last and mail_trimite was False, only GetRadioButton53's flag ends up true.
        _changedControls(GetRadioButton53.GetHashCode) = False
        _changedControls(RadioButton06.GetHashCode) = False
        _changedControls(GetRadioButton48.GetHashCode) = False
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' This handler only tracks the change flag. Enabling the mail fields when leaving the no-mail
    ''' option is done by OnNoMailChecked.
    ''' </summary>
    Private Sub OnSendMailChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton53.CheckedChanged
        If My.Settings.mail_trimite <> GetRadioButton53.Checked Then
            _changedControls(GetRadioButton53.GetHashCode) = True
        Else
            _changedControls(GetRadioButton53.GetHashCode) = False
        End If
        _changedControls(GetRadioButton51.GetHashCode) = False
        _changedControls(RadioButton06.GetHashCode) = False
        _changedControls(GetRadioButton48.GetHashCode) = False
        RefreshApplyButton()
    End Sub

    Private Sub OnErrorMailChecked(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton06.CheckedChanged
        If My.Settings.mail_eroare <> RadioButton06.Checked Then
            _changedControls(RadioButton06.GetHashCode) = True
        Else
            _changedControls(RadioButton06.GetHashCode) = False
        End If
        _changedControls(GetRadioButton51.GetHashCode) = False
        _changedControls(GetRadioButton53.GetHashCode) = False
        _changedControls(GetRadioButton48.GetHashCode) = False
        RefreshApplyButton()
    End Sub

    Private Sub OnAttentionMailChecked(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton48.CheckedChanged
        If My.Settings.mail_eroare_atentionari <> GetRadioButton48.Checked Then
            _changedControls(GetRadioButton48.GetHashCode) = True
        Else
            _changedControls(GetRadioButton48.GetHashCode) = False
        End If
        _changedControls(GetRadioButton51.GetHashCode) = False
        _changedControls(GetRadioButton53.GetHashCode) = False
        _changedControls(RadioButton06.GetHashCode) = False
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' KeyUp fires on every key release, arrow keys included, and compares the trimmed text with
    ''' the setting. Text set in code raises no KeyUp, so such changes leave this flag and the
    ''' button states untouched.
    ''' </summary>
    Private Sub CheckMailLocationKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox43.KeyUp
        If My.Settings.nume_locatie_mail <> GetTextBox43.Text.Trim Then
            _changedControls(GetTextBox43.GetHashCode) = True
        Else
            _changedControls(GetTextBox43.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Letters, digits and control characters pass, and so does one extra character from the string
    ''' table. Anything else is swallowed and a warning is shown, one message per rejected key
    ''' press.
    ''' </summary>
    Private Sub FilterMailCharacterInput(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GetTextBox43.KeyPress
        If Char.IsLetter(e.KeyChar) Or Char.IsDigit(e.KeyChar) Or Char.IsControl(e.KeyChar) Then
            e.Handled = False
        Else
            If e.KeyChar = StringTable.LookupString(382272132) Then
                e.Handled = False
            Else
                e.Handled = True
                MessageBox.Show(StringTable.LookupString(382305877), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub

    Private Sub CheckMailServerKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox40.KeyUp
        If My.Settings.server_mail <> GetTextBox40.Text.Trim Then
            _changedControls(GetTextBox40.GetHashCode) = True
        Else
            _changedControls(GetTextBox40.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    Private Sub CheckMailPortKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox34.KeyUp
        ' The stored port is compared as text. A setting of 25 gives "25", so typing "025" marks
        ' the field as changed even though the number is the same.
        If My.Settings.port_server_mail.ToString <> GetTextBox34.Text.Trim Then
            _changedControls(GetTextBox34.GetHashCode) = True
        Else
            _changedControls(GetTextBox34.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Runs when focus leaves the port box. An empty box gets a default text back, but a box
    ''' holding only spaces is kept. e.Cancel is never set, so focus always moves on, and the change
    ''' flag is not recomputed here.
    ''' </summary>
    Private Sub RestoreEmptyPortText(ByVal sender As Object, ByVal e As ComponentModel.CancelEventArgs) Handles GetTextBox34.Validating
        If GetTextBox34.Text = String.Empty Then
            GetTextBox34.Text = StringTable.LookupString(382298173)
        End If
    End Sub

    ''' <summary>
    ''' Non-digits are blocked, and so is any key once the text is already longer than five
    ''' characters. The length is read before the new character goes in, so a sixth digit can still
    ''' be typed. Backspace (code 8) is let through afterwards in every case. Ctrl+V arrives as a
    ''' control character below "0", so pasting with the keyboard is blocked.
    ''' </summary>
    Private Sub FilterPortDigits(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles GetTextBox34.KeyPress
        If Asc(e.KeyChar) < Asc("0") Or Asc(e.KeyChar) > Asc("9") Or GetTextBox34.Text.Length > 5 Then
            e.Handled = True
        End If
        If Asc(e.KeyChar) = 8 Then
            e.Handled = False
        End If
    End Sub

    Private Sub CheckMailUserKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox38.KeyUp
        If My.Settings.utilizator_mail <> GetTextBox38.Text.Trim Then
            _changedControls(GetTextBox38.GetHashCode) = True
        Else
            _changedControls(GetTextBox38.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    Private Sub CheckMailPasswordKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox36.KeyUp
        ' The box is compared with the value returned by _passwordCipher.cs for the stored
        ' parola_mail, not with the raw setting.
        If _passwordCipher.cs(My.Settings.parola_mail) <> GetTextBox36.Text.Trim Then
            _changedControls(GetTextBox36.GetHashCode) = True
        Else
            _changedControls(GetTextBox36.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    Private Sub CheckRecipientKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox31.KeyUp
        If My.Settings.adresa_mail_destinatar <> GetTextBox31.Text.Trim Then
            _changedControls(GetTextBox31.GetHashCode) = True
        Else
            _changedControls(GetTextBox31.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    Private Sub ValidateRecipientEmails(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox31.Leave
        Dim emails() As String = GetTextBox31.Text.Trim.Split(";")
        Dim email As String
        For Each email In emails
            If email.Trim <> String.Empty Then
                If verifica_adresa_email(email.Trim) = False Then
                    MessageBox.Show(StringTable.LookupString(382305914) & email.Trim & StringTable.LookupString(382306205), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
                    GetTextBox31.Focus()
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' The empty test uses the untrimmed text, so a box holding only spaces is still checked. An
    ''' invalid sender is cleared in code, which raises no KeyUp. The change flag and the button
    ''' states therefore keep their values from the last key release.
    ''' </summary>
    Private Sub ValidateSenderEmail(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox46.Leave
        If GetTextBox46.Text <> String.Empty Then
            If verifica_adresa_email(GetTextBox46.Text.Trim) = False Then
                MessageBox.Show(StringTable.LookupString(382305914) & GetTextBox46.Text.Trim & StringTable.LookupString(382306205), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
                GetTextBox46.Focus()
                GetTextBox46.Text = String.Empty
            End If
        End If
    End Sub

    Private Sub CheckSenderKey(ByVal sender As Object, ByVal e As KeyEventArgs) Handles GetTextBox46.KeyUp
        If My.Settings.adresa_mail_expeditor <> GetTextBox46.Text.Trim Then
            _changedControls(GetTextBox46.GetHashCode) = True
        Else
            _changedControls(GetTextBox46.GetHashCode) = False
        End If
        UpdateMailButtonStates()
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' After confirmation, checking GetRadioButton51 runs OnNoMailChecked when it was not already
    ''' checked, which disables the mail groups and buttons. The port gets its default from a
    ''' different string-table entry than RestoreEmptyPortText uses.
    ''' </summary>
    Private Sub ResetMailSettings(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton49.Click
        If MessageBox.Show(StringTable.LookupString(382306268), StringTable.LookupString(382274759), MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            GetRadioButton51.Checked = True
            GetTextBox43.Text = String.Empty
            GetTextBox40.Text = String.Empty
            GetTextBox34.Text = StringTable.LookupString(382306100)
            GetTextBox38.Text = String.Empty
            GetTextBox36.Text = String.Empty
            GetTextBox31.Text = String.Empty
            GetTextBox46.Text = String.Empty
            ' The text assignments above raise no KeyUp, so their flags are not recomputed.
            ' Setting GetTextBox31's flag makes sure at least one flag is true before
            ' RefreshApplyButton runs.
            _changedControls(GetTextBox31.GetHashCode) = True
            RefreshApplyButton()
        End If
    End Sub

    ''' <summary>
    ''' The recipient text is split on ";" without trimming, and only entries that are exactly empty
    ''' are skipped. Each remaining entry gets its own message and SmtpClient. The first exception
    ''' jumps to the handlers below, so recipients after a failure are not tried.
    ''' </summary>
    Private Sub SendTestMail(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton50.Click
        Dim emails() As String
        Dim email As String
        Try
            emails = GetTextBox31.Text.Split(";")
            For Each email In emails
                If email <> String.Empty Then
                    Dim subiect As String = String.Empty
                    subiect = StringTable.LookupString(382306111)
                    ' The sender address is built from string-table pieces around the location
                    ' name and the sender box. The two looked-up strings go into the subject and
                    ' body arguments of MailMessage. A malformed address makes the constructor
                    ' throw, which the last handler reports.
                    Using mymessage As New System.Net.Mail.MailMessage(StringTable.LookupString(382293800) & GetTextBox43.Text.Trim & StringTable.LookupString(382293808) & GetTextBox46.Text.Trim, email.Trim, StringTable.LookupString(382304756), subiect)
                    ' The port is parsed again for each recipient. A non-numeric or out-of-range
                    ' value throws here and ends up in the general Exception handler.
                    Using mysmtp As New System.Net.Mail.SmtpClient(GetTextBox40.Text.Trim, Integer.Parse(GetTextBox34.Text.Trim))
                    mysmtp.Credentials = New System.Net.NetworkCredential(GetTextBox38.Text.Trim, GetTextBox36.Text.Trim)
                    mysmtp.Send(mymessage)
                    End Using
                    End Using
                    ' A success box is shown for each recipient once Send returns, so three
                    ' recipients give three boxes.
                    MessageBox.Show(StringTable.LookupString(382304529) & email.Trim & StringTable.LookupString(382304582), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Next
        Catch ex1 As System.Net.Mail.SmtpFailedRecipientException
            ' This handler must stay before the SmtpException one, because
            ' SmtpFailedRecipientException derives from SmtpException. The message quotes the
            ' whole recipient text, not only the entry that failed.
            MessageBox.Show(StringTable.LookupString(382304585) & GetTextBox31.Text.Trim & StringTable.LookupString(382304942), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex2 As System.Net.Mail.SmtpException
            ' GetBaseException walks down to the innermost exception, so the message shows the
            ' underlying cause rather than the general SMTP wrapper text.
            Dim be As Exception = ex2.GetBaseException
            MessageBox.Show(StringTable.LookupString(382304945) & be.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex3 As Exception
            MessageBox.Show(StringTable.LookupString(382304945) & ex3.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    ''' <summary>
    ''' Only the groups are re-enabled here. The two buttons depend on field contents, so
    ''' OnNoMailChecked calls UpdateMailButtonStates right after this.
    ''' </summary>
    Private Sub EnableMailFields()
        GetGroupBox41.Enabled = True
        GetGroupBox32.Enabled = True
        GetGroupBox29.Enabled = True
    End Sub

    ''' <summary>
    ''' Unlike EnableMailFields, this also switches off both buttons, because they sit outside the
    ''' three groups.
    ''' </summary>
    Private Sub DisableMailFields()
        GetButton50.Enabled = False
        GetButton49.Enabled = False

        GetGroupBox41.Enabled = False
        GetGroupBox32.Enabled = False
        GetGroupBox29.Enabled = False
    End Sub

    ''' <summary>
    ''' With the server and sender filled but no recipients, GetButton49 is enabled and GetButton50
    ''' is disabled. A checked GetRadioButton51 turns both off whatever the text boxes hold.
    ''' </summary>
    Private Sub UpdateMailButtonStates()
        If GetRadioButton51.Checked = False Then
            ' Uses untrimmed text, so a field holding only spaces counts as filled. GetButton49 needs
            ' any one of the six fields filled.
            If GetTextBox40.Text = String.Empty And GetTextBox43.Text = String.Empty And GetTextBox38.Text = String.Empty And GetTextBox36.Text = String.Empty And GetTextBox31.Text = String.Empty And GetTextBox46.Text = String.Empty Then
                GetButton49.Enabled = False
            ElseIf GetTextBox40.Text <> String.Empty Or GetTextBox43.Text <> String.Empty Or GetTextBox38.Text <> String.Empty Or GetTextBox36.Text <> String.Empty Or GetTextBox31.Text <> String.Empty Or GetTextBox46.Text <> String.Empty Then
                GetButton49.Enabled = True
            End If
            ' GetButton50 needs the server, recipients and sender all filled; the port and account
            ' are not checked.
            If GetTextBox40.Text = String.Empty Or GetTextBox31.Text = String.Empty Or GetTextBox46.Text = String.Empty Then
                GetButton50.Enabled = False
            ElseIf GetTextBox40.Text <> String.Empty And GetTextBox31.Text <> String.Empty And GetTextBox46.Text <> String.Empty Then
                GetButton50.Enabled = True
            End If
        Else
            GetButton49.Enabled = False
            GetButton50.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Each help-text handler only sets the text and alignment of TextBox03.
    ''' </summary>
    Private Sub ShowNoMailHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton51.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382304999)
    End Sub

    Private Sub ShowSendMailHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton53.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382304816)
    End Sub

    Private Sub ShowErrorMailHelp(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton06.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382305066)
    End Sub

    Private Sub ShowAttentionMailHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetRadioButton48.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382311449)
    End Sub

    Private Sub ShowMailLocationHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox43.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382311733)
    End Sub

    Private Sub ShowMailServerHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox40.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312167)
    End Sub

    Private Sub ShowMailPortHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox34.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382311960)
    End Sub

    Private Sub ShowMailUserHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox38.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312020)
    End Sub

    Private Sub ShowMailPasswordHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox36.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312319)
    End Sub

    Private Sub ShowRecipientHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox31.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382310636)
    End Sub

    Private Sub ShowSenderHelp(ByVal sender As Object, ByVal e As EventArgs) Handles GetTextBox46.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382310477)
    End Sub

    Private Sub OnDeleteAutomaticChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox02.CheckedChanged
        ' Turning the option off only disables the days control and its labels. The chosen number
        ' of days is kept.
        If CheckBox02.Checked Then
            Label02.Enabled = True
            NumericUpDown01.Enabled = True
            Label01.Enabled = True
        Else
            Label02.Enabled = False
            NumericUpDown01.Enabled = False
            Label01.Enabled = False
        End If

        ' Returning the checkbox to its starting state also recomputes the days flag, so days
        ' changed while it was on still count as a change.
        If setari_backup_parametrii_initiali.sterge_automat <> CheckBox02.Checked Then
            ' While the checkbox differs from its starting state, the days flag is left as it was.
            ' It is recomputed only in the Else branch or by OnDeleteDaysChanged.
            _changedControls(CheckBox02.GetHashCode) = True
        Else
            _changedControls(CheckBox02.GetHashCode) = False
            _changedControls(NumericUpDown01.GetHashCode) = setari_backup_parametrii_initiali.zile_stergere <> NumericUpDown01.Value
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnDeleteDaysChanged(ByVal sender As Object, ByVal e As EventArgs) Handles NumericUpDown01.ValueChanged
        ' NumericUpDown01.Value is a Decimal compared with zile_stergere. Any value other than the
        ' starting one, even one reached through the arrows and then changed back, flags only
        ' while it differs.
        If setari_backup_parametrii_initiali.zile_stergere <> NumericUpDown01.Value Then
            _changedControls(NumericUpDown01.GetHashCode) = True
        Else
            _changedControls(NumericUpDown01.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnBlankEventHandled(ByVal sender As Object, ByVal e As EventArgs)
    End Sub

    Private Sub OnJobWriteLogChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GetCheckBox19.CheckedChanged
        ' Turning logging on forces LogMailCheckBox to checked, even if its starting state was
        ' off, so its own handler may flag a change. GetCheckBox22 keeps its check state when
        ' disabled, but CheckBox03 and LogMailCheckBox are cleared. Each assignment to Checked
        ' raises that box's CheckedChanged handler, which updates its flag.
        If GetCheckBox19.Checked Then
            CheckBox03.Enabled = True
            GetCheckBox22.Enabled = True
            LogMailCheckBox.Checked = True
            LogMailCheckBox.Enabled = True
        Else
            CheckBox03.Checked = False
            CheckBox03.Enabled = False
            GetCheckBox22.Enabled = False
            LogMailCheckBox.Checked = False
            LogMailCheckBox.Enabled = False
        End If

        If setari_backup_parametrii_initiali.scrie_log <> GetCheckBox19.Checked Then
            _changedControls(GetCheckBox19.GetHashCode) = True
        Else
            _changedControls(GetCheckBox19.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnUploadLogFtpChanged(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox03.CheckedChanged
        If setari_backup_parametrii_initiali.upload_fisier_log_ftp <> CheckBox03.Checked Then
            _changedControls(CheckBox03.GetHashCode) = True
        Else
            _changedControls(CheckBox03.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' For a CheckBox, Click runs after Checked has already toggled and after CheckedChanged has
    ''' updated the flag. Unchecking here raises CheckedChanged again, which recomputes the flag.
    ''' The box is refused only when both the FTP server and the FTP user are empty; either one
    ''' filled lets it stay checked.
    ''' </summary>
    Private Sub ValidateFtpLogSettings(ByVal sender As Object, ByVal e As EventArgs) Handles CheckBox03.Click
        If CheckBox03.Checked Then
            If Form1.setari_backup_general.parametrii_ftp.server_ftp = String.Empty And Form1.setari_backup_general.parametrii_ftp.utilizator = String.Empty Then
                CheckBox03.Checked = False
                MessageBox.Show(StringTable.LookupString(382310734), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End If

    End Sub

    Private Sub OnSendLogMailChanged(ByVal sender As Object, ByVal e As EventArgs) Handles LogMailCheckBox.CheckedChanged
        If setari_backup_parametrii_initiali.trimite_fisier_log_mail <> LogMailCheckBox.Checked Then
            _changedControls(LogMailCheckBox.GetHashCode) = True
        Else
            _changedControls(LogMailCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnIncludeSystemInfoChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GetCheckBox22.CheckedChanged
        If setari_backup_parametrii_initiali.include_in_log_info_sistem <> GetCheckBox22.Checked Then
            _changedControls(GetCheckBox22.GetHashCode) = True
        Else
            _changedControls(GetCheckBox22.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnShowWarningsChanged(ByVal sender As Object, ByVal e As EventArgs) Handles GetCheckBox16.CheckedChanged
        If setari_backup_parametrii_initiali.afiseaza_fereastra_Atentionari <> GetCheckBox16.Checked Then
            _changedControls(GetCheckBox16.GetHashCode) = True
        Else
            _changedControls(GetCheckBox16.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnShowErrorMessageChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ShowErrorMessageCheckBox.CheckedChanged
        If My.Settings.aplicatie_afis_mesaj_eroare <> ShowErrorMessageCheckBox.Checked Then
            _changedControls(ShowErrorMessageCheckBox.GetHashCode) = True
        Else
            _changedControls(ShowErrorMessageCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnRunBeforeChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RunBeforeCheckBox.CheckedChanged
        ' Unchecking clears the before-action path, so turning the option back on starts with an
        ' empty path.
        If RunBeforeCheckBox.Checked Then
            BeforeActionTextBox.Enabled = True
            ExternalActionButton.Enabled = True
            RunBeforeWaitCheckBox.Enabled = True
        Else
            BeforeActionTextBox.Enabled = False
            ExternalActionButton.Enabled = False
            RunBeforeWaitCheckBox.Enabled = False
            BeforeActionTextBox.Text = String.Empty
        End If

        If setari_backup_parametrii_initiali.ruleaza_inainte <> RunBeforeCheckBox.Checked Then
            _changedControls(RunBeforeCheckBox.GetHashCode) = True
        Else
            _changedControls(RunBeforeCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub OnRunAtEndChanged(ByVal sender As Object, ByVal e As EventArgs) Handles RunAtEndCheckBox.CheckedChanged
        ' Same handling as OnRunBeforeChanged, applied to the action that runs at the end.
        If RunAtEndCheckBox.Checked Then
            AfterActionTextBox.Enabled = True
            BrowseButton.Enabled = True
            RunAtEndWaitCheckBox.Enabled = True
        Else
            AfterActionTextBox.Enabled = False
            BrowseButton.Enabled = False
            RunAtEndWaitCheckBox.Enabled = False
            AfterActionTextBox.Text = String.Empty
        End If

        If setari_backup_parametrii_initiali.ruleaza_la_final <> RunAtEndCheckBox.Checked Then
            _changedControls(RunAtEndCheckBox.GetHashCode) = True
        Else
            _changedControls(RunAtEndCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub BrowseRunBeforeAction(ByVal sender As Object, ByVal e As EventArgs) Handles ExternalActionButton.Click
        ' A cancelled dialog returns String.Empty, which replaces any path shown before. The flag
        ' then compares this with the starting action path.
        BeforeActionTextBox.Text = BrowseForFile()
        If setari_backup_parametrii_initiali.actiunea_care_ruleaza_inainte <> BeforeActionTextBox.Text Then
            _changedControls(BeforeActionTextBox.GetHashCode) = True
        Else
            _changedControls(BeforeActionTextBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    Private Sub BrowseRunAtEndAction(ByVal sender As Object, ByVal e As EventArgs) Handles BrowseButton.Click
        ' As in BrowseRunBeforeAction, cancelling the dialog empties AfterActionTextBox.
        AfterActionTextBox.Text = BrowseForFile()
        If setari_backup_parametrii_initiali.actiunea_care_ruleaza_la_final <> AfterActionTextBox.Text Then
            _changedControls(AfterActionTextBox.GetHashCode) = True
        Else
            _changedControls(AfterActionTextBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Returns the chosen full path only when the dialog closes with OK. Cancel, closing the
    ''' dialog, or any exception gives String.Empty, and an exception also shows an error box with
    ''' its message first. Callers cannot tell a cancel from a failure.
    ''' </summary>
    Private Function BrowseForFile() As String
        Try
            Dim fd As OpenFileDialog = New OpenFileDialog()
            Dim strFileName As String

            fd.Multiselect = False
            fd.Title = StringTable.LookupString(382298062)
            ' The filter comes from the string table. A badly formed filter string makes this
            ' assignment throw, which the Catch below turns into an empty result.
            fd.Filter = StringTable.LookupString(382310952)

            If fd.ShowDialog() = Windows.Forms.DialogResult.OK Then
                strFileName = fd.FileName
                Return strFileName
            Else
                Return String.Empty
            End If
        Catch ex As Exception
            MessageBox.Show(StringTable.LookupString(382311032) & ex.Message, StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return String.Empty
        End Try
    End Function
End Class
