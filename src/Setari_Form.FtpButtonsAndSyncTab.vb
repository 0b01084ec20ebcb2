' Clears and opens the FTP login held on the settings form, shows sample input in TextBox03 for
' various fields, and tracks edits to the sync options. The FTP handlers share state with Form1
' through parola_ftp_noua, the pending password that UpdateButtonStates reads alongside the FTP
' text boxes to decide which buttons are enabled. Each sync handler compares its control with
' setari_backup_parametrii_initiali.parametrii_sincronizare, stores the result in _changedControls
' under the control's hash code, and then calls RefreshApplyButton.
Imports Microsoft.Win32
Imports ICSharpCode.SharpZipLib
Imports AlphaVSS.Common
Imports System.Security
Imports System.Security.AccessControl
Imports System.ComponentModel

Partial Public Class Setari_Form
    Inherits System.Windows.Forms.Form

    Private Sub ClearFtpLogin(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton4.Click

        ' Nothing is cleared unless the user answers Yes.
        If MessageBox.Show("Esti sigur ca vrei sa stergi parola serverului FTP?", "Zalrerel Backup", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            Me.status_parola_ftp(False)
            ' The pending password is held on Form1 rather than in a text box, so it is cleared
            ' there. UpdateButtonStates reads it from there.
            Form1.parola_ftp_noua = String.Empty
            ' The fields are emptied before UpdateButtonStates runs, so that method sees every FTP
            ' input empty and disables Button04, GetButton6 and GetButton4.
            Me.TextBox04.Text = String.Empty
            Me.TextBox02.Text = String.Empty
            Me.TextBox01.Text = String.Empty
            Me.GetCheckBox8.Checked = False
            Me.GetCheckBox44.Checked = False
            Me.Button04.Enabled = False
            Me.UpdateButtonStates()
            ' These run after UpdateButtonStates, so they take precedence over what it set:
            ' Button01 ends enabled and GetButton6 disabled.
            Me.Button01.Enabled = True
            Me.GetButton6.Enabled = False
            Me.CheckBox04.Checked = False

            Exit Sub
        Else
            Exit Sub
        End If

    End Sub

    Private Sub OpenFtpConnection(ByVal sender As Object, ByVal e As EventArgs) Handles GetButton6.Click

        Form1.salt_la_Folder_sau_Fisier("file://" + Me.TextBox02.Text.Trim + "\" + Me.TextBox04.Text.Trim)

    End Sub

    ''' <summary>
    ''' Sets the password status text on Label19, and makes the label visible only when a password
    ''' is present.
    ''' </summary>
    Public Sub status_parola_ftp(ByVal cu_parola As Boolean)
        If cu_parola = True Then

            Me.Label19.Visible = True
            Me.Label19.Text = "Cu parola"

        Else
            ' Visibility is left unchanged here, so a label already shown stays visible with the
            ' "no password" text.
            Me.Label19.Text = "Fara parola"
        End If

    End Sub

    ''' <summary>
    ''' Recomputes the FTP button states from the current text boxes, the two check boxes and
    ''' Form1's pending password.
    ''' </summary>
    Private Sub UpdateButtonStates()

        ' Button04 and GetButton6 both need TextBox04 and TextBox02 to be non-empty, and
        ' whitespace counts as content.
        If Me.TextBox04.Text = String.Empty Or Me.TextBox02.Text = String.Empty Then
            Me.Button04.Enabled = False
            Me.GetButton6.Enabled = False

        Else
            Me.GetButton6.Enabled = True
            Me.Button04.Enabled = True
        End If

        ' GetButton4 is disabled only when every input is empty and both check boxes are
        ' unchecked.
        If Me.TextBox04.Text = String.Empty And Me.TextBox02.Text = String.Empty And Form1.parola_ftp_noua = String.Empty And Me.TextBox01.Text = String.Empty And Me.GetCheckBox8.Checked = False And Me.GetCheckBox44.Checked = False Then
            Me.GetButton4.Enabled = False
        ElseIf Not Me.TextBox04.Text = String.Empty Or Not Me.TextBox02.Text = String.Empty Or Not Form1.parola_ftp_noua = String.Empty Or Not Me.TextBox01.Text = String.Empty And Me.GetCheckBox8.Checked = False And Me.GetCheckBox44.Checked = False Then
            Me.GetButton4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Each ShowHint handler puts a sample value for one field into TextBox03 and sets the
    ''' alignment it is shown with.
    ''' </summary>
    Private Sub ShowHintCentered1(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = "Default. Ex: \\computerser\subiect"
    End Sub


    Private Sub ShowHintCentered2(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = "Default, mai scurta pentru afisarea titlurilor. Ex: C:\Docs..."
    End Sub

    Private Sub ShowHintLeft1(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: '*' permite afisarea titlurilor la aproape orice destinatie"
    End Sub

    Private Sub ShowHintLeft2(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: C:\backup manager; Lasa-l necompletat pentru a afisa setari pt. orice backup manager intalnit"
    End Sub

    Private Sub ShowHintLeft3(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: backup_manager"
    End Sub


    Private Sub ShowHintLeft4(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: backup_manager.exe;backup_manager.cfg;c:\backup_manager\backup_manager.cfg"
    End Sub

    Private Sub ShowHintLeft5(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: backup_manager.exe;backup_manager.cfg;c:\backup_manager\backup_manager.cfg"

    End Sub


    Private Sub ShowHintCentered3(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = "Numar subfoldere, exemplu: subfolder1\\subfolderA\\subfolderb\\subfolder etc "

    End Sub

    Private Sub ShowHintLeft6(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Administrator, http://www.sample.example/admin."
    End Sub

    Private Sub ShowHintLeft7(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Exemplu: %SystemDrive%\\Program Files\Windows NT" + vbNewLine + "Exemplu: %programfiles%; $tf kernel32.dll"
    End Sub

    Private Sub ShowHintLeft8(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Exemplu: srv01.example"
    End Sub

    Private Sub MarkHiddenFilesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SyncExcludeHiddenCheckBox.CheckedChanged


        ' The flag is cleared as well as set, so toggling back to the loaded value removes this
        ' control from the pending changes.
        If setari_backup_parametrii_initiali.parametrii_sincronizare.exclude_fisiere_ascunse <> Me.SyncExcludeHiddenCheckBox.Checked Then
            _changedControls(Me.SyncExcludeHiddenCheckBox.GetHashCode) = True
        Else
            _changedControls(Me.SyncExcludeHiddenCheckBox.GetHashCode) = False
        End If

        RefreshApplyButton()

    End Sub

    Private Sub MarkSystemFilesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SyncExcludeSystemCheckBox.CheckedChanged


        If setari_backup_parametrii_initiali.parametrii_sincronizare.exclude_fisiere_sistem <> Me.SyncExcludeSystemCheckBox.Checked Then
            _changedControls(Me.SyncExcludeSystemCheckBox.GetHashCode) = True
        Else
            _changedControls(Me.SyncExcludeSystemCheckBox.GetHashCode) = False
        End If

        RefreshApplyButton()

    End Sub

    Private Sub MarkReadOnlyFilesChanged(ByVal sender As Object, ByVal e As EventArgs) Handles SyncExcludeReadOnlyCheckBox.CheckedChanged

        If setari_backup_parametrii_initiali.parametrii_sincronizare.exclude_fisiere_readonly <> Me.SyncExcludeReadOnlyCheckBox.Checked Then
            _changedControls(Me.SyncExcludeReadOnlyCheckBox.GetHashCode) = True
        Else
            _changedControls(Me.SyncExcludeReadOnlyCheckBox.GetHashCode) = False
        End If

        RefreshApplyButton()

    End Sub

    Private Sub SyncMarginKeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles SyncMarginTextBox.KeyUp

        ' The comparison is between strings: with a stored 200, the text " 200 " counts as
        ' unchanged after trimming, while "0200" counts as changed.
        If setari_backup_parametrii_initiali.parametrii_sincronizare.marja_spatiu_liber_pe_disc_MB.ToString <> Me.SyncMarginTextBox.Text.Trim Then
            _changedControls(Me.SyncMarginTextBox.GetHashCode) = True

        Else
            _changedControls(Me.SyncMarginTextBox.GetHashCode) = False
        End If

        RefreshApplyButton()
    End Sub

    Private Sub ShowHintLeft9(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Exemplu: %systemdrive%\\Users\\user1\\Pozeici\\; d:\Download\info.txt "

    End Sub


    ''' <summary>
    ''' Empty text is replaced by 200 when the box loses validation focus. This is an assignment,
    ''' not a key press, so SyncMarginKeyUp does not run and the change flag is not recomputed. Text
    ''' made only of spaces is not empty and is kept.
    ''' </summary>
    Private Sub RestoreDefaultMargin(ByVal sender As Object, ByVal e As CancelEventArgs) Handles SyncMarginTextBox.Validating
        If Me.SyncMarginTextBox.Text = String.Empty Then
            Me.SyncMarginTextBox.Text = "200"
        End If

    End Sub

    Private Sub ShowHintCentered4(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = "Delphi, C#, Pascal, Visual, VBA"

    End Sub

    Private Sub ShowHintCentered5(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Center

        Me.TextBox03.Text = "C++, Svn, SvnProject, ClearCase"
    End Sub

    Private Sub ShowHintCentered6(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Center
        Me.TextBox03.Text = ".exe, .com, .scr, .bat, .reg"
    End Sub

    Private Sub ShowHintLeft10(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Ex: $tf update.bat; /v backup_manager.exe; %windir%\system32;"

    End Sub

    Private Sub ShowHintLeft11(ByVal sender As Object, ByVal e As EventArgs)

        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = ".txt;.gif;.jpg;.tif;.log;.txt;.gif;.jpg;.tif;.wbk;.chm"

    End Sub

    Private Sub ShowHintLeft12(ByVal sender As Object, ByVal e As EventArgs)
        Me.TextBox03.TextAlign = HorizontalAlignment.Left
        Me.TextBox03.Text = "Parseaza automat ce gaseste in interior pe <param>valoare_parametru</param>"
    End Sub

End Class
