''' <summary>
''' Asks for a new FTP password twice. Accepting stores it in Form1.parola_ftp_noua and closes
''' the dialog, while Revocare closes it without storing anything.
''' </summary>
Public Class seteaza_parola_ftp_Form


    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub seteaza_parola_ftp_Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The dialog opens with both boxes empty and Accept disabled, and focus goes to the first
        ' box.
        Me.Acceptare_Button.Enabled = False
        Me.parola_ftp_TextBox.Text = String.Empty
        Me.reintroduceti_parola_ftp_TextBox.Text = String.Empty
        Me.parola_ftp_TextBox.Focus()

    End Sub

    Private Sub parola_ftp_TextBox_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles parola_ftp_TextBox.KeyDown
        ' Any key pressed in the first box enables Accept, including keys such as Shift or the
        ' arrow keys that do not change the text.
        Me.Acceptare_Button.Enabled = True

    End Sub

    Private Sub Afiseaza_parola_CheckBox_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Afiseaza_parola_CheckBox.CheckedChanged

        ' Showing the password disables the confirmation box, since the typed characters can be
        ' read directly.
        If Me.Afiseaza_parola_CheckBox.Checked = True Then
            Me.parola_ftp_TextBox.UseSystemPasswordChar = False
            Me.parola_ftp_TextBox.Refresh()
            Me.reintroduceti_parola_ftp_TextBox.Enabled = False
            Me.reintroduceti_parola_ftp_Label.Enabled = False
        Else
            Me.reintroduceti_parola_ftp_TextBox.Enabled = True
            Me.reintroduceti_parola_ftp_Label.Enabled = True
            Me.parola_ftp_TextBox.UseSystemPasswordChar = True
            Me.parola_ftp_TextBox.Refresh()

        End If

    End Sub

    Private Sub parola_ftp_TextBox_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles parola_ftp_TextBox.Leave
        ' Leaving the first box empty disables Accept again until the next key press in that box.
        If Me.parola_ftp_TextBox.Text = String.Empty Then
            Me.Acceptare_Button.Enabled = False

        End If

    End Sub

    Private Sub Acceptare_Button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Acceptare_Button.Click

        ' When the password is shown, the match check is skipped. Otherwise the trimmed texts must
        ' match, so "abc " and "abc" are accepted as the same.
        If Me.Afiseaza_parola_CheckBox.Checked OrElse Me.parola_ftp_TextBox.Text.Trim = Me.reintroduceti_parola_ftp_TextBox.Text.Trim Then
            ' The trimmed value is stored on Form1. If the boxes do not match, the dialog stays
            ' open.
            Form1.parola_ftp_noua = Me.parola_ftp_TextBox.Text.Trim
            Me.Close()
        Else
            MessageBox.Show("Parolele scrise in cele doua casute text nu coincid.", "Zalrerel Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

    End Sub

    Private Sub Revocare_button_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Revocare_button.Click
        Me.Close()
    End Sub

End Class
