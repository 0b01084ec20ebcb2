' Lets the user pick a drive letter and a UNC share, map it by running "net use", and keep mapping
' records in the shared list Form1.setari_backup_general.lista_unitati_mapate, which UnitListView
' mirrors. Load builds the letter list and fills the view from that shared list. The map and add
' buttons stay disabled until browsing or path validation sees a path starting with two
' backslashes. Mapping runs net and records the mapping only when net printed output, while adding
' records it without running net. Both replace any record with the same drive name, and the
' context-menu delete removes the record and its row together.
Imports System.IO
Imports WindowsApplication1.Backup

Public Class mapeaza_unitate_Form
    Private _lista_ocupate_hashtable As New Hashtable
    Private _posib_comutare As Boolean = False
    Private _mapeaza_pers_in_memorie As Boolean = False
    Private _lista_informatii_unitate As New Decryptor
    Private Sub mapeaza_unitate_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer
        Me.Text = "Mapează unitate de rețea"

        MapButton.Enabled = False
        AddToListButton.Enabled = False
        'Incepand cu verificarea spatiilor de nume logice:
        Dim litere_disponibile As New List(Of String)
        Dim litera As Char
        ' x is the character code of 'a'. The loop stops one below the code of 'z', so it yields
        ' "A:" through "Y:"; for example code 97 gives "a", which is uppercased and gets a colon
        ' to make "A:".
        x = System.Convert.ToInt16("a"c)
        For i As Integer = x To System.Convert.ToInt16("z"c) - 1
            litera = ChrW(i)
            litere_disponibile.Add(litera.ToString.ToUpper + ":")
        Next
        ' Each existing drive's name is cut to two characters ("C:\" becomes "C:") and removed
        ' from the free letters. Network drives are then added back with a " - retea" suffix,
        ' after the free letters, so they stay selectable but look different.
        For Each unitate As DriveInfo In DriveInfo.GetDrives()
            litere_disponibile.Remove(Strings.Left(unitate.Name, 2).ToUpper)
            If unitate.DriveType = System.IO.DriveType.Network Then
                litere_disponibile.Add(Strings.Left(unitate.Name, 2).ToUpper + " - retea")
            End If
        Next
        UnitComboBox.DataSource = litere_disponibile

        'Acum selectez unitatea L daca aceasta e disponibilă.
        If (UnitComboBox.Items.IndexOf("L:") <> -1) Then
            UnitComboBox.SelectedIndex = UnitComboBox.Items.IndexOf("L:")
        ElseIf (UnitComboBox.Items.IndexOf("M:") <> -1) Then
            UnitComboBox.SelectedIndex = UnitComboBox.Items.IndexOf("M:")
        ElseIf (UnitComboBox.Items.IndexOf("N:") <> -1) Then
            UnitComboBox.SelectedIndex = UnitComboBox.Items.IndexOf("N:")
        End If
        'Acum verific lista unitati mapate si let afisez:
        For Each unitate_mapata As unitatate_retea In Form1.setari_backup_general.lista_unitati_mapate
            UnitListView.Items.Add(unitate_mapata.GetDrive().Name)
            UnitListView.Items(UnitListView.Items.Count - 1).Tag = unitate_mapata
            UnitListView.Items(UnitListView.Items.Count - 1).SubItems.Add(unitate_mapata.GetMappedPath())
            ' Status column: four labels joined by single spaces, with missing flags turned into
            ' empty strings. For example, persistent with a user but no password and no force
            ' gives "Persistentă  Utilizator resursa " with the gaps left in.
            UnitListView.Items(UnitListView.Items.Count - 1).SubItems.Add( _
            CStr(IIf(unitate_mapata.IsPersistent() = True, "Persistentă", String.Empty)) & " " & _
            CStr(IIf(unitate_mapata.IsForcedMappingOnSave() = True, "Forțează", String.Empty)) & " " & _
            CStr(IIf((unitate_mapata.GetUser() <> String.Empty), "Utilizator resursa", String.Empty)) & " " & _
            CStr(IIf((unitate_mapata.GetPassword() <> String.Empty), "Parola resursa", String.Empty)))
        Next
        'Disable Persistent:
        PersistentCheckBox.Enabled = False
        AdditionalSettingsGroupBox.Enabled = False
        'Helptext:
        HelpTextBox.Text = "Folosiți acest modul pentru a mapa unități de rețea." & vbNewLine & _
        "Pentru a confirma mapările adăugați-le în lista persistentă, pentru ca acestea să fie revalidate la pornirea ferestrei."
    End Sub
    Private Sub Rasfoieste_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BrowseButton.Click
        Try
            Dim fisier_input As New FolderBrowserDialog
            fisier_input.Description = "Fereastra de răsfoire"
            If (fisier_input.ShowDialog() = DialogResult.OK) Then
                ' Only UNC paths are accepted. Picking a local folder shows a warning and leaves
                ' the path box and buttons unchanged.
                If (fisier_input.SelectedPath.StartsWith("\\")) Then
                    DirectoryTextBox.Text = fisier_input.SelectedPath.Trim
                    PersistentCheckBox.Enabled = True
                    AdditionalSettingsGroupBox.Enabled = True
                    MapButton.Enabled = True
                    AddToListButton.Enabled = True
                Else
                    MessageBox.Show("Calea: " + fisier_input.SelectedPath + " nu este o cale de rețea.", "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        Catch exp As Exception
            MessageBox.Show(exp.Message, "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' After an exception the path is cleared, but the buttons keep whatever state they
            ' had.
            DirectoryTextBox.Text = String.Empty
        End Try
    End Sub
    Private Sub Revocare_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevokeButton.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Quotes one command-line argument. Backslashes just before a quote are doubled and the quote
    ''' is escaped, and trailing backslashes are doubled so the closing quote is not escaped.
    ''' Example: \\srv\share\ becomes "\\srv\share\\", and a"b becomes "a\"b".
    ''' </summary>
    Private Shared Function QuoteArgument(ByVal value As String) As String
        Dim escaped As String = System.Text.RegularExpressions.Regex.Replace(value, "(\\*)""", "$1$1\""")
        escaped = System.Text.RegularExpressions.Regex.Replace(escaped, "(\\+)$", "$1$1")
        Return """" & escaped & """"
    End Function
    Private Sub Mapeaza_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MapButton.Click
        Try
            'mapare - procedura:
            Dim nume_director As String = QuoteArgument(DirectoryTextBox.Text.Trim)


            Dim _hmp As New unitatate_retea 'handle mapare
            Dim mp_proc As New Process 'process mapare
            mp_proc.StartInfo.FileName = "net"
            ' The user is added only when a user name is present. A password without a user follows
            ' the share path and is checked for the current user.
            If (UserTextBox.Text = String.Empty) And (PasswordTextBox.Text = String.Empty) Then
                ' With persistence checked, letter L: and path \\srv\share, this gives: use
                ' /persistent:yes  L: "\\srv\share". The double space comes from the trailing
                ' space in the option text plus the appended one.
                mp_proc.StartInfo.Arguments = "use " & CStr(IIf(PersistentCheckBox.Checked, "/persistent:yes ", "/persistent:no ")) & " " & UnitComboBox.SelectedItem.ToString & " " & nume_director
            ElseIf (UserTextBox.Text = String.Empty) And (PasswordTextBox.Text <> String.Empty) Then
                mp_proc.StartInfo.Arguments = "use " & CStr(IIf(PersistentCheckBox.Checked, "/persistent:yes ", "/persistent:no ")) & " " & UnitComboBox.SelectedItem.ToString & " " & nume_director & " " & QuoteArgument(PasswordTextBox.Text.Trim)
            ElseIf (UserTextBox.Text <> String.Empty) And (PasswordTextBox.Text = String.Empty) Then
                mp_proc.StartInfo.Arguments = "use " & CStr(IIf(PersistentCheckBox.Checked, "/persistent:yes ", "/persistent:no ")) & " " & UnitComboBox.SelectedItem.ToString & " " & nume_director & " /user:" & QuoteArgument(UserTextBox.Text.Trim)
            ElseIf (UserTextBox.Text <> String.Empty) And (PasswordTextBox.Text <> String.Empty) Then
                mp_proc.StartInfo.Arguments = "use " & CStr(IIf(PersistentCheckBox.Checked, "/persistent:yes ", "/persistent:no ")) & " " & UnitComboBox.SelectedItem.ToString & " " & nume_director & " /user:" & QuoteArgument(UserTextBox.Text.Trim) & " " & QuoteArgument(PasswordTextBox.Text.Trim)
            End If
            ' Output can only be redirected with UseShellExecute off, and CreateNoWindow keeps the
            ' console hidden.
            mp_proc.StartInfo.UseShellExecute = False
            mp_proc.StartInfo.RedirectStandardOutput = True
            mp_proc.StartInfo.CreateNoWindow = True
            mp_proc.Start()
            ' The process must finish before its whole output is read in one call.
            mp_proc.WaitForExit()

            Dim mesaj_sortire As String = mp_proc.StandardOutput.ReadToEnd
            ' Success is judged only by net having written something to standard output; the exit
            ' code is never checked.
            If mesaj_sortire <> String.Empty Then
                ' The record is built from the current inputs, the same way the add button builds
                ' it.
                _hmp.SetMappedPath(DirectoryTextBox.Text.Trim)
                _hmp.SetForcedMappingOnSave(ForceMappingCheckBox.Checked)
                _hmp.SetUser(UserTextBox.Text.Trim)
                _hmp.SetPassword(PasswordTextBox.Text.Trim)
                _hmp.SetDrive(New DriveInfo(UnitComboBox.SelectedItem.ToString))
                _hmp.SetPersistent(PersistentCheckBox.Checked)
                ' Any record with the same drive name is replaced. Exit For is required because
                ' enumeration cannot continue after removing an item from the list being
                ' enumerated.
                For Each unitate_mapata_vezi As unitatate_retea In Form1.setari_backup_general.lista_unitati_mapate
                    If unitate_mapata_vezi.GetDrive().Name = _hmp.GetDrive().Name Then
                        Form1.setari_backup_general.lista_unitati_mapate.Remove(unitate_mapata_vezi)
                        Exit For
                    End If
                Next
                Form1.setari_backup_general.lista_unitati_mapate.Add(_hmp)
                ' net's own output text is shown as the confirmation.
                MessageBox.Show(mesaj_sortire, "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show("Unitatea dvs. de rețea nu a putut fi mapată." & vbNewLine & _
                                "Vă sfătuiesc să verificați dacă ați tastat credențialele corecte.", "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            ' The form closes in every case (success, failure or exception), so mapping another
            ' drive means reopening it. The list view is not refreshed here.
            Me.Close()
        End Try
    End Sub
    Private Sub Afiseaza_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowPasswordCheckBox.CheckedChanged
        ' Toggles masking so the typed password can be checked. Refresh redraws the box with the
        ' new setting.
        If Me.ShowPasswordCheckBox.Checked = True Then
            Me.PasswordTextBox.UseSystemPasswordChar = False
            Me.PasswordTextBox.Refresh()
        Else
            Me.PasswordTextBox.UseSystemPasswordChar = True
            Me.PasswordTextBox.Refresh()
        End If
    End Sub
    Private Sub sterge_unitate_backup_toolstripmenuitem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteMenuItem.Click
        ' The count is taken once at the start. Each pass removes the first selected row, which
        ' shrinks the selection so index 0 moves to the next one. With two rows selected, pass one
        ' removes the first and pass two removes the other.
        For i As Integer = 0 To UnitListView.SelectedIndices.Count - 1
            ' Tag holds the record object added from the settings list, so this removes that entry
            ' from the settings too.
            Form1.setari_backup_general.lista_unitati_mapate.Remove(CType(UnitListView.SelectedItems(0).Tag, unitatate_retea))
            UnitListView.Items.RemoveAt(UnitListView.SelectedIndices(0))
        Next
    End Sub

    ''' <summary>
    ''' Saves a record without running net, so the mapping is only remembered, not made.
    ''' </summary>
    Private Sub Adauga_in_lista_unitati_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddToListButton.Click
        Try
            Dim _hmp As New unitatate_retea 'handle mapare
            _hmp.SetMappedPath(DirectoryTextBox.Text.Trim)
            _hmp.SetForcedMappingOnSave(ForceMappingCheckBox.Checked)
            _hmp.SetUser(UserTextBox.Text.Trim)
            _hmp.SetPassword(PasswordTextBox.Text.Trim)
            _hmp.SetDrive(New DriveInfo(UnitComboBox.SelectedItem.ToString))
            _hmp.SetPersistent(PersistentCheckBox.Checked)
            ' Same replace-by-drive-name rule as mapping, so adding the same letter again
            ' overwrites the earlier record instead of duplicating it.
            For Each unitate_mapata_vezi As unitatate_retea In Form1.setari_backup_general.lista_unitati_mapate
                If unitate_mapata_vezi.GetDrive().Name = _hmp.GetDrive().Name Then
                    Form1.setari_backup_general.lista_unitati_mapate.Remove(unitate_mapata_vezi)
                    Exit For
                End If
            Next
            Form1.setari_backup_general.lista_unitati_mapate.Add(_hmp)
            ' The view is rebuilt from the settings list rather than patched, since an older row
            ' may have just been replaced.
            UnitListView.Items.Clear()
            'AFISARE UNITATI MAPATE
            'Acum verific lista unitati mapate si let afisez:
            For Each unitate_mapata As unitatate_retea In Form1.setari_backup_general.lista_unitati_mapate
                UnitListView.Items.Add(unitate_mapata.GetDrive().Name)
                UnitListView.Items(UnitListView.Items.Count - 1).Tag = unitate_mapata
                UnitListView.Items(UnitListView.Items.Count - 1).SubItems.Add(unitate_mapata.GetMappedPath())
                UnitListView.Items(UnitListView.Items.Count - 1).SubItems.Add( _
                CStr(IIf(unitate_mapata.IsPersistent() = True, "Persistentă", String.Empty)) & " " & _
                CStr(IIf(unitate_mapata.IsForcedMappingOnSave() = True, "Forțează", String.Empty)) & " " & _
                CStr(IIf((unitate_mapata.GetUser() <> String.Empty), "Utilizator resursa", String.Empty)) & " " & _
                CStr(IIf((unitate_mapata.GetPassword() <> String.Empty), "Parola resursa", String.Empty)))
            Next
        Catch exc As Exception
            MessageBox.Show(exc.Message, "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            'Aranjez ceva setari dupa ce sa terminat cu metodele de mapare.
            DirectoryTextBox.Text = String.Empty
            ' Both checkboxes go back to checked. Every action control is disabled again until a
            ' valid path is browsed or typed.
            PersistentCheckBox.Checked = True
            ForceMappingCheckBox.Checked = True
            UserTextBox.Text = String.Empty
            PasswordTextBox.Text = String.Empty
            AddToListButton.Enabled = False
            MapButton.Enabled = False
            PersistentCheckBox.Enabled = False
            AdditionalSettingsGroupBox.Enabled = False
        End Try
    End Sub

    ''' <summary>
    ''' The Enter handlers below replace the help text for whichever control gains focus. Short
    ''' texts are centered and the multi-line ones are left-aligned.
    ''' </summary>
    Private Sub Persistent_CheckBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PersistentCheckBox.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Center
        Me.HelpTextBox.Text = "Alegeți opțiunea persistentă dacă doriți să setați unitatea mapată ca persistentă."
    End Sub
    Private Sub Director_TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DirectoryTextBox.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Center
        Me.HelpTextBox.Text = "Pentru a mapa o unitate de rețea, rășfoiți în dialogul de rășfoire pentru a gasi unitatea"
    End Sub
    ''' <summary>
    ''' This one fires on CheckedChanged, not Enter. So its help text also appears when the add
    ''' handler's cleanup switches the box back to checked.
    ''' </summary>
    Private Sub forteaza_mapare_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ForceMappingCheckBox.CheckedChanged
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Left
        Me.HelpTextBox.Text = "Opțiunea 'Forțează maparea' permite remaparea literelor deja mapate și întreruperea compromisului din momentul " _
        & "demarării procedurii de mapare." & vbNewLine & _
        "Este o metoda iresponsabilă de a administra resursele rețelei dacă se dovedește o intervenție neadecvată."
    End Sub
    Private Sub Utilizator_TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UserTextBox.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Center
        Me.HelpTextBox.Text = "Dacă unitatea de rețea este protejată cu nume și parolă, atunci acestea trebuie specificate; " & _
        "dacă autentificarea nu reușește atunci întreaga încercare va eșua."
    End Sub
    Private Sub parola_TextBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PasswordTextBox.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Center
        Me.HelpTextBox.Text = "Dacă autentificarea reușește atunci rețeaua este mapată, dacă parola / numele de utilizator pe care l-ai " & _
        "introdus pentru a deschide sesiunea ca utilizator curent sunt diferite față de cele transmise de Sistemul de operare."
    End Sub
    ''' <summary>
    ''' Runs on a form click and after the path box validates, and sets one of three states. A
    ''' non-UNC path warns and disables actions, an empty path just disables them, and a UNC path
    ''' enables everything.
    ''' </summary>
    Private Sub mapeaza_unitate_Form_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Click, DirectoryTextBox.Validated
        If (DirectoryTextBox.Text.StartsWith("\\") = False) And (DirectoryTextBox.Text <> String.Empty) Then
            MessageBox.Show("Calea: " + DirectoryTextBox.Text.Trim + " nu este o cale de rețea.", "Atenţie!", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            ' Focus goes back to the path box with its text selected, so the user can correct it
            ' right away.
            DirectoryTextBox.Focus()
            DirectoryTextBox.SelectAll()
            Me.MapButton.Enabled = False
            AddToListButton.Enabled = False
            PersistentCheckBox.Enabled = False
            AdditionalSettingsGroupBox.Enabled = False
        ElseIf DirectoryTextBox.Text = String.Empty Then
            PersistentCheckBox.Enabled = False
            AdditionalSettingsGroupBox.Enabled = False
            Me.MapButton.Enabled = False
            AddToListButton.Enabled = False
        Else
            PersistentCheckBox.Enabled = True
            AdditionalSettingsGroupBox.Enabled = True
            Me.MapButton.Enabled = True
            AddToListButton.Enabled = True
        End If
    End Sub
    Private Sub lista_unitati_mapate_ListView_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitListView.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Left
        Me.HelpTextBox.Text = "Următoarele unități au fost / sunt mapate în contextul setărilor programului de backup. " + vbNewLine + _
            "Pentru a adăuga unități folosiți butonul 'Mapează unitate...' și alegeți ""Adaugă"" pentru a adăuga unitatea " + vbNewLine + _
            "ca persistentă sau ""Mapează"" dacă doriți doar să mapați unitatea"
    End Sub
    Private Sub Unitate_ComboBox_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UnitComboBox.Enter
        Me.HelpTextBox.TextAlign = HorizontalAlignment.Center
        Me.HelpTextBox.Text = "Unitatea care va fi mapată."
    End Sub

    ''' <summary>
    ''' Delete is enabled only when rows are selected as the menu opens, so the delete loop never
    ''' runs with an empty selection from this menu.
    ''' </summary>
    Private Sub lista_unitati_listview_ContextMenuStrip_Opened(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListContextMenu.Opened
        If Me.UnitListView.SelectedItems.Count = 0 Then
            Me.DeleteMenuItem.Enabled = False
        Else
            Me.DeleteMenuItem.Enabled = True
        End If

    End Sub
End Class
