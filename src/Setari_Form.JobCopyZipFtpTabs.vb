' Event handlers for the copy, archive and FTP tabs of the settings form track which controls hold
' unsaved edits. Each control has a slot in _changedControls, keyed by its GetHashCode, that is
' True while its value differs from the matching field of setari_backup_parametrii_initiali. Most
' change handlers recompute their slot first and call RefreshApplyButton last, so that call sees
' the new flag. The FTP handlers also call UpdateButtonStates just before it. Some handlers
' enable, hide or clear dependent controls, and the zip password choice is compared with
' Form1.parola_zip_noua instead of the saved settings. Enter handlers write a help hint into the
' shared TextBox03.
Imports System.ComponentModel
Imports System.IO

Partial Public Class Setari_Form
    Inherits Form

    ''' <summary>
    ''' The slot is rewritten on every toggle, not only set. Toggling the checkbox twice therefore
    ''' returns it to False, and a round trip leaves no pending change for this control.
    ''' </summary>
    Private Sub RunBeforeWaitCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles RunBeforeWaitCheckBox.CheckedChanged
        If setari_backup_parametrii_initiali.ruleaza_inainte_WaitForExit <> RunBeforeWaitCheckBox.Checked Then
            _changedControls(RunBeforeWaitCheckBox.GetHashCode) = True
        Else
            _changedControls(RunBeforeWaitCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' This uses the same pattern as the run-before handler, compared against the saved
    ''' ruleza_la_final_WaitForExit field. Undoing an edit clears the slot again.
    ''' </summary>
    Private Sub RunAtEndWaitCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles RunAtEndWaitCheckBox.CheckedChanged
        If setari_backup_parametrii_initiali.ruleza_la_final_WaitForExit <> RunAtEndWaitCheckBox.Checked Then
            _changedControls(RunAtEndWaitCheckBox.GetHashCode) = True
        Else
            _changedControls(RunAtEndWaitCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' VssOnlyCheckBox is offered only while VSS is in use. When VSS is turned off, the VSS-only
    ''' option is cleared before it is hidden.
    ''' </summary>
    Private Sub VssCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles UseVssCheckBox.CheckedChanged
        If Me.UseVssCheckBox.Checked = True Then
            VssOnlyCheckBox.Visible = True
        Else
            ' Clearing VssOnlyCheckBox here raises its CheckedChanged when it was checked.
            ' VssOnlyCheckChanged then re-enables the copy groups and recomputes its own slot
            ' before this handler sets the UseVss slot. Example: both boxes are on and the user
            ' unchecks UseVss. VssOnly is cleared, the groups come back, and both slots are
            ' recomputed.
            VssOnlyCheckBox.Checked = False
            VssOnlyCheckBox.Visible = False
        End If
        If setari_backup_parametrii_initiali.foloseste_VSS <> UseVssCheckBox.Checked Then
            _changedControls(UseVssCheckBox.GetHashCode) = True
        Else
            _changedControls(UseVssCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Checking VSS-only disables the copy CRC box and GroupBox05/GroupBox09 as a block, and
    ''' unchecking re-enables GroupBox09, and the other two only in the Combinat copy mode.
    ''' </summary>
    Private Sub VssOnlyCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles VssOnlyCheckBox.CheckedChanged
        If Me.VssOnlyCheckBox.Checked = True Then
            CopyCrcGroupBox.Enabled = False
            GroupBox05.Enabled = False
            GroupBox09.Enabled = False
        Else
            CopyCrcGroupBox.Enabled = RadioButton02.Checked
            GroupBox05.Enabled = RadioButton02.Checked
            GroupBox09.Enabled = True
        End If
        ' The flag is computed after the enabling step, and neither step depends on the other. The
        ' slot is True only while the box differs from the saved numai_prin_vss.
        If setari_backup_parametrii_initiali.numai_prin_vss <> VssOnlyCheckBox.Checked Then
            _changedControls(VssOnlyCheckBox.GetHashCode) = True
        Else
            _changedControls(VssOnlyCheckBox.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' Each Show...Help handler puts one fixed string-table hint into the shared TextBox03,
    ''' replacing the previous one. Some hints are centred and the rest are left aligned.
    ''' </summary>
    Private Sub ShowDeleteAutomaticHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles CheckBox02.Enter

        ' Enter fires when the control gains focus by mouse or by Tab, so moving through the tab
        ' replaces the hint at each stop. No handler here clears the hint when focus leaves.
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382311337)

    End Sub
    Private Sub ShowDeleteDaysHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles NumericUpDown01.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382309509)

    End Sub
    Private Sub ShowJobWriteLogHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox19.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382309503)

    End Sub
    Private Sub ShowUploadLogFtpHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles CheckBox03.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382310098)

    End Sub
    Private Sub ShowSendLogMailHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles LogMailCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382310389)

    End Sub
    Private Sub ShowIncludeSystemInfoHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox22.Enter

        ' This hint is one of the centred ones. TextAlign is set on every call because the
        ' previous handler may have left a different alignment.
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382308514)

    End Sub
    Private Sub ShowWarningsHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox16.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382308737)

    End Sub
    Private Sub ShowErrorMessageHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles ShowErrorMessageCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382308713)

    End Sub
    Private Sub ShowRunBeforeHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RunBeforeCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382308915)

    End Sub
    Private Sub ShowRunAtEndHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RunAtEndCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382309364)

    End Sub
    Private Sub ShowRunBeforeWaitHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RunBeforeWaitCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382309195)

    End Sub
    Private Sub ShowRunAtEndWaitHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RunAtEndWaitCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382315522)

    End Sub
    Private Sub ShowUseVssHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles UseVssCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382315617)

    End Sub
    Private Sub ShowVssOnlyHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles VssOnlyCheckBox.Enter

        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382315811)

    End Sub

    ''' <summary>
    ''' This one handler serves both radios. A mode switch raises CheckedChanged twice, once for the
    ''' button losing the check and once for the button gaining it. Each call recomputes everything
    ''' from RadioButton02.Checked, so both calls reach the same final state.
    ''' </summary>
    Private Sub CopyModeCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton02.CheckedChanged, RadioButton01.CheckedChanged
        If RadioButton02.Checked = True Then
            ' Entering the Combinat mode enables GroupBox05 and the CRC box here without reading
            ' VssOnlyCheckBox.
            GroupBox05.Enabled = True
            CopyCrcGroupBox.Enabled = True
            ' Only one slot of the pair is ever True, so a mode switch counts as a single change.
            ' RadioButton01's slot is cleared in all four branches. Example: the saved mode is
            ' Windows and the user picks RadioButton02, so the 02 slot becomes True. Picking
            ' RadioButton01 again sets both slots to False.
            If setari_backup_parametrii_initiali.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Combinat Then
                _changedControls(RadioButton02.GetHashCode) = False
                _changedControls(RadioButton01.GetHashCode) = False
            Else
                _changedControls(RadioButton02.GetHashCode) = True
                _changedControls(RadioButton01.GetHashCode) = False
            End If
        Else
            GroupBox05.Enabled = False
            CopyCrcGroupBox.Enabled = False
            If setari_backup_parametrii_initiali.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows Then
                _changedControls(RadioButton01.GetHashCode) = False
                _changedControls(RadioButton02.GetHashCode) = False
            Else
                _changedControls(RadioButton01.GetHashCode) = False
                _changedControls(RadioButton02.GetHashCode) = True
            End If
        End If
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' Any key whose character code lies outside 48 to 57, the ASCII digits, is blocked, and code 8
    ''' (backspace) is then allowed again. For example, '7' (55) passes, '-' (45) and 'a' (97) are
    ''' dropped, and backspace still deletes. Both text boxes share this filter.
    ''' </summary>
    Private Sub RestrictToDigitsKeyPress(ByVal e As Object, ByVal [as] As KeyPressEventArgs) Handles TextBox05.KeyPress, TextBox06.KeyPress

        If Asc([as].KeyChar) < 48 Or Asc([as].KeyChar) > 57 Then
            [as].Handled = True

        End If

        If Asc([as].KeyChar) = 8 Then
            [as].Handled = False
        End If

    End Sub
    ''' <summary>
    ''' The comparison is between strings: the saved MB number's ToString against the trimmed text.
    ''' A saved 500 matches "500" and " 500 " but not "0500", which counts as changed. Only key
    ''' presses raise KeyUp, so text set in code does not recompute the slot.
    ''' </summary>
    Private Sub CopyFreeSpaceKeyUp(ByVal e As Object, ByVal [as] As KeyEventArgs) Handles TextBox05.KeyUp
        If setari_backup_parametrii_initiali.parametrii_copiere.marja_spatiu_liber_pe_disc_MB.ToString <> TextBox05.Text.Trim Then
            _changedControls(TextBox05.GetHashCode) = True
        Else
            _changedControls(TextBox05.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Validating runs as focus leaves the box, and an emptied box is refilled from the string
    ''' table so it does not stay blank. No slot is recomputed here, so the flag keeps whatever the
    ''' last KeyUp set.
    ''' </summary>
    Private Sub RestoreEmptyCopyMargin(ByVal e As Object, ByVal [as] As CancelEventArgs) Handles TextBox05.Validating
        If TextBox05.Text = String.Empty Then
            TextBox05.Text = StringTable.LookupString(382298173)
        End If
    End Sub
    ''' <summary>
    ''' The slot is False when the checkbox equals the saved verifica_crc32_copiere and True
    ''' otherwise.
    ''' </summary>
    Private Sub CrcCopyCheckChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles CopyCrcCheckBox.CheckedChanged
        If setari_backup_parametrii_initiali.parametrii_copiere.verifica_crc32_copiere = CopyCrcCheckBox.Checked Then
            _changedControls(CopyCrcCheckBox.GetHashCode) = False
        Else
            _changedControls(CopyCrcCheckBox.GetHashCode) = True
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Combo indexes 0, 1 and 2 stand for Read, ReadWrite and Write, and the saved access decides
    ''' which index counts as unchanged. Example: with ReadWrite saved, picking index 0 sets the
    ''' slot True, and returning to 1 sets it False. FileAccess has only these three values, so one
    ''' Case always runs.
    ''' </summary>
    Private Sub SourceAccessChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox02.SelectedIndexChanged
        Select Case setari_backup_parametrii_initiali.parametrii_copiere.parametrii_stream_sursa.GetFileAccess
            Case Is = FileAccess.Read
                If ComboBox02.SelectedIndex = 0 Then
                    _changedControls(ComboBox02.GetHashCode) = False
                Else
                    _changedControls(ComboBox02.GetHashCode) = True
                End If
            Case Is = FileAccess.ReadWrite
                If ComboBox02.SelectedIndex = 1 Then
                    _changedControls(ComboBox02.GetHashCode) = False
                Else
                    _changedControls(ComboBox02.GetHashCode) = True
                End If
            Case Is = FileAccess.Write
                If ComboBox02.SelectedIndex = 2 Then
                    _changedControls(ComboBox02.GetHashCode) = False
                Else
                    _changedControls(ComboBox02.GetHashCode) = True
                End If
        End Select
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' Indexes follow the same Read, ReadWrite, Write order for sharing. A saved FileShare outside
    ''' those three, such as None, matches no Case. The slot then keeps its previous value, although
    ''' RefreshApplyButton still runs.
    ''' </summary>
    Private Sub SourceShareChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox01.SelectedIndexChanged
        Select Case setari_backup_parametrii_initiali.parametrii_copiere.parametrii_stream_sursa.GetFileShare
            Case Is = FileShare.Read
                If ComboBox01.SelectedIndex = 0 Then
                    _changedControls(ComboBox01.GetHashCode) = False
                Else
                    _changedControls(ComboBox01.GetHashCode) = True
                End If
            Case Is = FileShare.ReadWrite
                If ComboBox01.SelectedIndex = 1 Then
                    _changedControls(ComboBox01.GetHashCode) = False
                Else
                    _changedControls(ComboBox01.GetHashCode) = True
                End If
            Case Is = FileShare.Write
                If ComboBox01.SelectedIndex = 2 Then
                    _changedControls(ComboBox01.GetHashCode) = False
                Else
                    _changedControls(ComboBox01.GetHashCode) = True
                End If
        End Select
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' Focusing either copy-mode radio shows the hint for that mode. The hint appears even when
    ''' focus arrives by Tab without changing the selection.
    ''' </summary>
    Private Sub ShowCombinedCopyHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton02.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382316268)
    End Sub
    Private Sub ShowWindowsCopyHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton01.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382316348)
    End Sub
    Private Sub ShowCopyMarginHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles TextBox05.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382314507)
    End Sub
    Private Sub ShowCopyCrcHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles CopyCrcCheckBox.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382314809)
    End Sub
    ''' <summary>
    ''' The access and share hints for both tabs are shown centred.
    ''' </summary>
    Private Sub ShowCopyAccessHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox02.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382315402)
    End Sub
    Private Sub ShowCopyShareHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox01.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382315503)
    End Sub
    ''' <summary>
    ''' ValueChanged also fires when Value is assigned in code. Loading the saved nivel_compresie
    ''' into the track bar therefore computes False, and only a real move away from it sets the
    ''' slot.
    ''' </summary>
    Private Sub CompressionLevelChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles TrackBar01.ValueChanged
        If setari_backup_parametrii_initiali.parametrii_zip.nivel_compresie <> TrackBar01.Value Then
            _changedControls(TrackBar01.GetHashCode) = True
        Else
            _changedControls(TrackBar01.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' RadioButton03 is the no-password choice, and RadioButton07 is the
    ''' with-password one. Label17 always follows whether parola_zip_noua is empty.
    ''' </summary>
    Public Sub Fara_parola_RadioButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles RadioButton03.Click
        ' Label17's text is chosen from parola_zip_noua before the radio is inspected. The text
        ' can therefore describe a pending new password even while the no-password choice is
        ' active, where Label17 is hidden.
        If My.Forms.Form1.parola_zip_noua = String.Empty Then
            status_parola(False)
        Else
            status_parola(True)
        End If
        ' Click also fires when the user clicks an already checked radio, so this handler can run
        ' with nothing new. The slots are recomputed the same way each time. A pending new
        ' password combined with the no-password choice counts as a change.
        If RadioButton03.Checked = True Then
            Button03.Enabled = False
            Label17.Visible = False

            If My.Forms.Form1.parola_zip_noua = String.Empty Then
                _changedControls(Me.RadioButton03.GetHashCode) = False
                _changedControls(Me.RadioButton07.GetHashCode) = False
            Else
                _changedControls(Me.RadioButton03.GetHashCode) = True
                _changedControls(Me.RadioButton07.GetHashCode) = False
            End If
        Else
            Button03.Enabled = True
        End If
        RefreshApplyButton()
    End Sub
    Private Sub PasswordModeChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton07.Click
        ' Label17's text is refreshed first, so the text is current when the Else branch below
        ' makes the label visible.
        If My.Forms.Form1.parola_zip_noua = String.Empty Then
            status_parola(False)
        Else
            status_parola(True)
        End If
        If RadioButton07.Checked = True Then 'with password
            Button03.Enabled = True
        Else
            Button03.Enabled = False
        End If

        ' The Else branch also runs when RadioButton07 is not checked. Whenever parola_zip_noua is
        ' non-empty, that branch shows Label17 and marks RadioButton07's slot changed. Choosing
        ' with-password while no new password is pending counts as no change.
        If RadioButton07.Checked = True And My.Forms.Form1.parola_zip_noua = String.Empty Then
            _changedControls(Me.RadioButton07.GetHashCode) = False
            _changedControls(Me.RadioButton03.GetHashCode) = False
        Else
            Label17.Visible = True
            _changedControls(Me.RadioButton07.GetHashCode) = True
            _changedControls(Me.RadioButton03.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The radios are set from parola_zip_noua. Assigning Checked in code does not raise Click, so
    ''' neither click handler runs and no slots change. Call this to align the controls with that
    ''' field without marking an edit.
    ''' </summary>
    Sub seteaza_optiuni_Arhivare()
        If My.Forms.Form1.parola_zip_noua = String.Empty Then 'without password
            Me.RadioButton03.Checked = True
            Button03.Enabled = False
            status_parola(False)
        Else
            Me.RadioButton07.Checked = True
            Button03.Enabled = True
            status_parola(True)
        End If
    End Sub

    ''' <summary>
    ''' cu_parola selects one of two string-table texts for Label17. Every caller here passes
    ''' whether parola_zip_noua is non-empty.
    ''' </summary>
    Sub status_parola(ByVal cu_parola As Boolean)
        If cu_parola = True Then
            Label17.Text = StringTable.LookupString(382315334)
        Else
            Label17.Text = StringTable.LookupString(382315355)
        End If
    End Sub
    ''' <summary>
    ''' Clicks on both the checkbox and the path box arrive here. While the box is unchecked, either
    ''' click opens the folder dialog, so clicking the visible path picks a new one. Checking the
    ''' box hides and clears the path. Setting Checked in the cancel branch raises no Click, so this
    ''' handler is not re-entered.
    ''' </summary>
    Private Sub TempFolderChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox56.Click, GetTextBox55.Click
        If GetCheckBox56.Checked = True Then
            GetTextBox55.Visible = False
            GetTextBox55.Text = String.Empty
        Else
            Dim folderBrowser As New FolderBrowserDialog
            ' Show the FolderBrowserDialog.

            folderBrowser.Description = StringTable.LookupString(382315385)
            ' Only OK stores the chosen path and shows the box. Any other result goes to the
            ' fallback branch.
            If folderBrowser.ShowDialog() = Windows.Forms.DialogResult.OK Then
                GetTextBox55.Text = folderBrowser.SelectedPath
                GetTextBox55.Visible = True
            Else
                ' Cancelling the dialog falls back to the default folder and returns before
                ' the flag and RefreshApplyButton.
                GetCheckBox56.Checked = True
                GetTextBox55.Text = String.Empty
                Exit Sub
            End If
        End If
        ' The flag is computed from the checkbox and path as they stand after the folder
        ' dialog above, so a folder picked in that dialog is part of this comparison.
        If setari_backup_parametrii_initiali.parametrii_zip.implicit_cale_fisier_temp = GetCheckBox56.Checked And setari_backup_parametrii_initiali.parametrii_zip.cale_fisier_temp = GetTextBox55.Text Then
            ' Example: the saved setting is the default folder with an empty path. The user
            ' unchecks the box and picks a folder, so Checked differs and the slot becomes True.
            ' Rechecking clears the path to empty, both fields match again, and the slot returns
            ' to False.
            _changedControls(Me.GetCheckBox56.GetHashCode) = False
        Else
            _changedControls(Me.GetCheckBox56.GetHashCode) = True
        End If
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' The zip free-space margin follows the copy-tab rules: a string comparison of the saved MB
    ''' ToString against the trimmed text. Only keystrokes update the slot.
    ''' </summary>
    Private Sub ZipFreeSpaceKeyUp(ByVal e As Object, ByVal [as] As KeyEventArgs) Handles TextBox06.KeyUp
        If setari_backup_parametrii_initiali.parametrii_zip.marja_spatiu_liber_pe_disc_MB.ToString <> TextBox06.Text.Trim Then
            _changedControls(TextBox06.GetHashCode) = True
        Else
            _changedControls(TextBox06.GetHashCode) = False
        End If
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The zip margin is refilled from the same string-table entry as the copy margin when it is
    ''' left empty. The slot is not recomputed.
    ''' </summary>
    Private Sub RestoreEmptyZipMargin(ByVal e As Object, ByVal [as] As CancelEventArgs) Handles TextBox06.Validating
        If TextBox06.Text = String.Empty Then
            TextBox06.Text = StringTable.LookupString(382298173)
        End If
    End Sub
    ''' <summary>
    ''' The zip source access uses the same index mapping as the copy tab: 0 Read, 1 ReadWrite, 2
    ''' Write. It is compared against the zip parameters' saved FileAccess.
    ''' </summary>
    Private Sub ZipSourceAccessChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox04.SelectedIndexChanged
        Select Case setari_backup_parametrii_initiali.parametrii_zip.parametrii_stream_sursa.GetFileAccess
            Case Is = FileAccess.Read
                If ComboBox04.SelectedIndex = 0 Then
                    _changedControls(ComboBox04.GetHashCode) = False
                Else
                    _changedControls(ComboBox04.GetHashCode) = True
                End If
            Case Is = FileAccess.ReadWrite
                If ComboBox04.SelectedIndex = 1 Then
                    _changedControls(ComboBox04.GetHashCode) = False
                Else
                    _changedControls(ComboBox04.GetHashCode) = True
                End If
            Case Is = FileAccess.Write
                If ComboBox04.SelectedIndex = 2 Then
                    _changedControls(ComboBox04.GetHashCode) = False
                Else
                    _changedControls(ComboBox04.GetHashCode) = True
                End If
        End Select
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' The zip sharing mode uses the same index mapping. A saved FileShare outside the three listed
    ''' values leaves the slot untouched.
    ''' </summary>
    Private Sub ZipSourceShareChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox03.SelectedIndexChanged
        Select Case setari_backup_parametrii_initiali.parametrii_zip.parametrii_stream_sursa.GetFileShare
            Case Is = FileShare.Read
                If ComboBox03.SelectedIndex = 0 Then
                    _changedControls(ComboBox03.GetHashCode) = False
                Else
                    _changedControls(ComboBox03.GetHashCode) = True
                End If
            Case Is = FileShare.ReadWrite
                If ComboBox03.SelectedIndex = 1 Then
                    _changedControls(ComboBox03.GetHashCode) = False
                Else
                    _changedControls(ComboBox03.GetHashCode) = True
                End If
            Case Is = FileShare.Write
                If ComboBox03.SelectedIndex = 2 Then
                    _changedControls(ComboBox03.GetHashCode) = False
                Else
                    _changedControls(ComboBox03.GetHashCode) = True
                End If
        End Select
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' The zip password dialog opens modally. PasswordModeChanged then reruns so Label17 and the
    ''' radio slots reflect whatever parola_zip_noua holds after the dialog closes. The e and [as]
    ''' arguments are passed through unchanged.
    ''' </summary>
    Private Sub OpenZipPasswordDialog(ByVal e As Object, ByVal [as] As EventArgs) Handles Button03.Click
        My.Forms.seteaza_parola_zip_Form.ShowDialog()
        PasswordModeChanged(e, [as])
    End Sub
    ''' <summary>
    ''' The compression level hint is centred, like the access and share hints.
    ''' </summary>
    Private Sub ShowCompressionLevelHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles TrackBar01.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382313661)
    End Sub
    Private Sub ShowNoPasswordHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton03.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382313704)
    End Sub
    Private Sub ShowWithPasswordHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles RadioButton07.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382313911)
    End Sub
    ''' <summary>
    ''' This hint is shown on focus only. Clicking the checkbox also runs TempFolderChanged, which
    ''' may open the folder dialog.
    ''' </summary>
    Private Sub ShowDefaultTempFolderHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox56.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382314175)
    End Sub
    Private Sub ShowZipMarginHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles TextBox06.Enter
        TextBox03.TextAlign = HorizontalAlignment.Left
        TextBox03.Text = StringTable.LookupString(382314272)
    End Sub
    Private Sub ShowZipAccessHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox04.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312518)
    End Sub
    Private Sub ShowZipShareHelp(ByVal e As Object, ByVal [as] As EventArgs) Handles ComboBox03.Enter
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312858)
    End Sub
    ''' <summary>
    ''' The server name is compared as trimmed text against server_ftp, so surrounding spaces alone
    ''' do not count as an edit. UpdateButtonStates runs before RefreshApplyButton in every FTP
    ''' field handler, and both run after the slot is set.
    ''' </summary>
    Private Sub FtpServerKeyUp(ByVal e As Object, ByVal [as] As KeyEventArgs) Handles TextBox04.KeyUp
        If setari_backup_parametrii_initiali.parametrii_ftp.server_ftp <> TextBox04.Text.Trim Then
            _changedControls(TextBox04.GetHashCode) = True
        Else
            _changedControls(TextBox04.GetHashCode) = False
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The user name is compared as trimmed text against the saved utilizator field.
    ''' </summary>
    Private Sub FtpUserKeyUp(ByVal e As Object, ByVal [as] As KeyEventArgs) Handles TextBox02.KeyUp
        If setari_backup_parametrii_initiali.parametrii_ftp.utilizator <> TextBox02.Text.Trim Then
            _changedControls(TextBox02.GetHashCode) = True
        Else
            _changedControls(TextBox02.GetHashCode) = False
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The hint is written before the modal password dialog opens. Afterwards
    ''' status_parola_ftp(True) is called only when parola_ftp_noua is non-empty. No slot is set
    ''' here, so an empty result leaves the FTP password status as it was.
    ''' </summary>
    Private Sub FtpPasswordButtonClick(ByVal e As Object, ByVal [as] As EventArgs) Handles Button04.Click
        TextBox03.TextAlign = HorizontalAlignment.Center
        TextBox03.Text = StringTable.LookupString(382312956)
        My.Forms.seteaza_parola_ftp_Form.ShowDialog()
        If My.Forms.Form1.parola_ftp_noua <> String.Empty Then
            status_parola_ftp(True)
        End If
    End Sub
    ''' <summary>
    ''' The identification label is compared as trimmed text against eticheta_identificare, using
    ''' the same True/False rule as the other FTP text fields.
    ''' </summary>
    Private Sub FtpIdentifierKeyUp(ByVal e As Object, ByVal [as] As KeyEventArgs) Handles TextBox01.KeyUp
        If setari_backup_parametrii_initiali.parametrii_ftp.eticheta_identificare <> TextBox01.Text.Trim Then
            _changedControls(TextBox01.GetHashCode) = True
        Else
            _changedControls(TextBox01.GetHashCode) = False
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The slot is False when the date-label checkbox equals the saved eticheta_anlunazi and True
    ''' otherwise.
    ''' </summary>
    Private Sub FtpAnlunaziChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox8.CheckedChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.eticheta_anlunazi = GetCheckBox8.Checked Then
            _changedControls(GetCheckBox8.GetHashCode) = False
        Else
            _changedControls(GetCheckBox8.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The time-label checkbox is compared the same way against eticheta_oraminute.
    ''' </summary>
    Private Sub FtpTimeFormatChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles CheckBox04.CheckedChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.eticheta_oraminute = CheckBox04.Checked Then
            _changedControls(CheckBox04.GetHashCode) = False
        Else
            _changedControls(CheckBox04.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The FTP CRC check is compared against the saved VerifyCrc32 flag.
    ''' </summary>
    Private Sub FtpCrc32Changed(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox27.CheckedChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.VerifyCrc32 = GetCheckBox27.Checked Then
            _changedControls(GetCheckBox27.GetHashCode) = False
        Else
            _changedControls(GetCheckBox27.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' Passive mode is compared against the saved pasiv flag.
    ''' </summary>
    Private Sub FtpPassiveChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles GetCheckBox44.CheckedChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.pasiv = GetCheckBox44.Checked Then
            _changedControls(GetCheckBox44.GetHashCode) = False
        Else
            _changedControls(GetCheckBox44.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The saved timeout is compared with the control's Value, and ValueChanged also fires on
    ''' assignments in code. Loading the saved timeout therefore yields False.
    ''' </summary>
    Private Sub FtpTimeoutChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles FtpTimeoutNumeric.ValueChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.timeout = FtpTimeoutNumeric.Value Then
            _changedControls(FtpTimeoutNumeric.GetHashCode) = False
        Else
            _changedControls(FtpTimeoutNumeric.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub

    ''' <summary>
    ''' The retry count and interval inputs, along with their three labels, are enabled only
    ''' while upload retry is on.
    ''' </summary>
    Private Sub FtpRetryUploadChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles FtpRetryUploadCheckBox.CheckedChanged
        If FtpRetryUploadCheckBox.Checked = True Then
            FtpRetryCountNumeric.Enabled = True
            FtpRetryIntervalNumeric.Enabled = True
            FtpRetryCountLabel.Enabled = True
            FtpRetryIntervalLabel.Enabled = True
            FtpRetryMinutesLabel.Enabled = True
        Else
            FtpRetryCountNumeric.Enabled = False
            FtpRetryIntervalNumeric.Enabled = False
            FtpRetryCountLabel.Enabled = False
            FtpRetryIntervalLabel.Enabled = False
            FtpRetryMinutesLabel.Enabled = False
        End If
        ' When the retry box matches the saved value, the count and interval slots are
        ' recomputed from their values, so edits made to them meanwhile still count. Otherwise
        ' only the checkbox slot is set, and those two keep their flags.
        If setari_backup_parametrii_initiali.parametrii_ftp.reincerca_upload = FtpRetryUploadCheckBox.Checked Then
            _changedControls(FtpRetryUploadCheckBox.GetHashCode) = False
            ' Example: retry is saved on with a count of 3. The user sets the count to 5, so its
            ' slot is True, then turns retry off, and only the checkbox slot changes. Turning
            ' retry back on clears the checkbox slot and recomputes 5 against 3, so the count
            ' still counts as changed.
            _changedControls(FtpRetryCountNumeric.GetHashCode) = setari_backup_parametrii_initiali.parametrii_ftp.nr_reincercari_upload <> FtpRetryCountNumeric.Value
            _changedControls(FtpRetryIntervalNumeric.GetHashCode) = setari_backup_parametrii_initiali.parametrii_ftp.interval_astepare_reincercare_upload <> FtpRetryIntervalNumeric.Value
        Else
            _changedControls(FtpRetryUploadCheckBox.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' This uses the same comparison against nr_reincercari_upload that FtpRetryUploadChanged
    ''' repeats when retry returns to its saved state. The two places stay in agreement.
    ''' </summary>
    Private Sub FtpRetryCountChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles FtpRetryCountNumeric.ValueChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.nr_reincercari_upload = FtpRetryCountNumeric.Value Then
            _changedControls(FtpRetryCountNumeric.GetHashCode) = False
        Else
            _changedControls(FtpRetryCountNumeric.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub
    ''' <summary>
    ''' The interval is compared against interval_astepare_reincercare_upload, the same rule
    ''' FtpRetryUploadChanged reapplies. Changing one comparison without the other would let the two
    ''' handlers disagree.
    ''' </summary>
    Private Sub FtpRetryIntervalChanged(ByVal e As Object, ByVal [as] As EventArgs) Handles FtpRetryIntervalNumeric.ValueChanged
        If setari_backup_parametrii_initiali.parametrii_ftp.interval_astepare_reincercare_upload = FtpRetryIntervalNumeric.Value Then
            _changedControls(FtpRetryIntervalNumeric.GetHashCode) = False
        Else
            _changedControls(FtpRetryIntervalNumeric.GetHashCode) = True
        End If
        UpdateButtonStates()
        RefreshApplyButton()
    End Sub

End Class
