''' <summary>
''' Asks for an archive password and confirms it. OK is enabled once a key is pressed in the
''' password box and disabled again when that box is left empty. Unless the password is shown, OK
''' requires both trimmed entries to match. It then stores the trimmed password in
''' Form1.parola_zip_noua and closes.
''' </summary>
Public Class seteaza_parola_zip_Form



    Public Sub New()

        InitializeComponent()
    End Sub

    Private Sub seteaza_parola_zip_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Starting disabled with empty boxes means OK cannot store an empty password before
        ' anything is typed.
        Me.Acceptare_Button.Enabled = False
        Me.parola_arhiva_TextBox.Text = String.Empty
        Me.reintroduceti_parola_arhiva_TextBox.Text = String.Empty
        Me.parola_arhiva_TextBox.Focus()
    End Sub

    Private Sub parola_arhiva_TextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles parola_arhiva_TextBox.KeyDown
        ' Any key enables OK, even Backspace on an empty box; the Leave handler repeats the
        ' emptiness check.
        Me.Acceptare_Button.Enabled = True


    End Sub

    Private Sub Afiseaza_parola_CheckBox_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Afiseaza_parola_CheckBox.CheckedChanged
        If Afiseaza_parola_CheckBox.Checked = True Then
            Me.parola_arhiva_TextBox.UseSystemPasswordChar = False
            parola_arhiva_TextBox.Refresh()
            ' While the password is shown, the confirmation box is disabled but keeps its text,
            ' and OK skips the comparison with it.
            Me.reintroduceti_parola_arhiva_TextBox.Enabled = False
            Me.reintroduceti_parola_arhiva_Label.Enabled = False
        Else
            Me.reintroduceti_parola_arhiva_TextBox.Enabled = True
            Me.reintroduceti_parola_arhiva_Label.Enabled = True
            Me.parola_arhiva_TextBox.UseSystemPasswordChar = True
            parola_arhiva_TextBox.Refresh()
        End If
    End Sub

    Private Sub parola_arhiva_TextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles parola_arhiva_TextBox.Leave
        ' Only an exactly empty text disables OK; spaces alone pass here and trim to an empty
        ' password on accept.
        If Me.parola_arhiva_TextBox.Text = String.Empty Then Acceptare_Button.Enabled = False
    End Sub

    Private Sub Acceptare_Button_Click(sender As Object, e As System.EventArgs) Handles Acceptare_Button.Click
        ' Both sides are trimmed, so "abc " and "abc" count as equal.
        If Afiseaza_parola_CheckBox.Checked OrElse parola_arhiva_TextBox.Text.Trim = reintroduceti_parola_arhiva_TextBox.Text.Trim Then
            My.Forms.Form1.parola_zip_noua = parola_arhiva_TextBox.Text.Trim
            Me.Close()
        Else
            ' On a mismatch the dialog stays open with both entries kept.
            MessageBox.Show(StringTable.LookupString(382318150), StringTable.LookupString(382274759), MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If
    End Sub

    Private Sub Revocare_button_Click(sender As System.Object, e As System.EventArgs) Handles Revocare_button.Click
        ' Closing without OK leaves Form1.parola_zip_noua unchanged.
        Me.Close()
    End Sub
End Class
