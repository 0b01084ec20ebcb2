''' <summary>
''' Registration window that checks a licence key against one built by SystemReports.BuildKeyForName
''' from the code in Form1.inter and the owner name. On load, a stored licence that still matches is
''' shown read-only and the entry controls are hidden. Otherwise the form stays editable, and
''' activez runs again on every edit to enable its controls step by step. A key that passes is saved
''' with the upper-cased name in My.Settings, and the form closes.
''' </summary>
Public Class Inregistreaza_Form

    Private mare As System.Drawing.Size

    Private Sub Inregistreaza_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = "ProductBackup - Inregistrare produs"

        Try
            Me.Text = "ProductBackup - Inregistrare produs " + My.Application.Info.Version.ToString
            ' A stored licence counts as valid only when it equals the key rebuilt from the
            ' current Form1.inter value and the stored owner name, so a change in either input
            ' makes it fail.
            If My.Settings.licenta = SystemReports.BuildKeyForName(My.Forms.Form1.inter, My.Settings.detinator_licenta) Then
                LinkLabel1.Visible = False
                Label1.Text = "Licenta dumneavoastra este deja valida."
                Label.Text = "(produsul nu trebuie reinregistrat)"
                nume_TextBox.Text = My.Settings.detinator_licenta
                nume_TextBox.TabStop = False
                licenta_TextBox.Text = My.Settings.licenta
                licenta_TextBox.ReadOnly = True
                licenta_TextBox.TabStop = False
                nume_TextBox.ReadOnly = True
                inregistreaza_Button.Visible = False
                cod_unic_calculator_TextBox.Visible = False
                Label4.Visible = False
                Me.Size = mare
            Else
                LinkLabel1.Visible = True
                activez()
            End If

            ' This box is filled in both branches because the register click builds the expected
            ' key from its text; any exception reading the codes or settings goes to the catch and
            ' is only reported.
            cod_unic_calculator_TextBox.Text = My.Forms.Form1.inter
        Catch ex As Exception
            MessageBox.Show("Nu am putut determina codurile de inregistrare pentru ProductBackup - " & ex.Message, "Avertisment", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub inregistreaza_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles inregistreaza_Button.Click
        ' All three inputs are trimmed before comparing, so spaces around the name, code or key do
        ' not cause a rejection.
        If licenta_TextBox.Text.Trim = SystemReports.BuildKeyForName(cod_unic_calculator_TextBox.Text.Trim, nume_TextBox.Text.Trim) Then
            My.Settings.licenta = licenta_TextBox.Text.Trim
            ' The name is stored upper-cased, and this stored form is what the load check later
            ' passes to BuildKeyForName.
            My.Settings.detinator_licenta = nume_TextBox.Text.Trim.ToUpper()
            MessageBox.Show("Produsul a fost inregistrat cu succes !", "Avertisment", MessageBoxButtons.OK, MessageBoxIcon.Information)
            My.Forms.Form1.Text = "v2"
            Me.Close()
        Else
            MessageBox.Show("Licenta nu este valida !", "Avertisment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End If
    End Sub

    Private Sub activez()
        ' The licence box is enabled only once a name is typed, and the register button only once
        ' both boxes hold text; text of only spaces still counts as filled.
        If nume_TextBox.Text = String.Empty Then
            licenta_TextBox.Enabled = False
            inregistreaza_Button.Enabled = False
        ElseIf Not nume_TextBox.Text = String.Empty And licenta_TextBox.Text = String.Empty Then
            licenta_TextBox.Enabled = True
            inregistreaza_Button.Enabled = False
        ElseIf Not nume_TextBox.Text = String.Empty And Not licenta_TextBox.Text = String.Empty Then
            licenta_TextBox.Enabled = True
            inregistreaza_Button.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Handles TextChanged of both boxes, so the enabling rules track every keystroke.
    ''' </summary>
    Private Sub scriu(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles licenta_TextBox.TextChanged, nume_TextBox.TextChanged
        activez()
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Try
            ' Opens the page with the system's default handler; any failure to launch is caught
            ' and shown.
            Process.Start("http://www.vendor-site.example")
        Catch ex As Exception
            MessageBox.Show("A aparut o eroare in timpul deschiderii paginii web: " + ex.Message, "Avertisment", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
End Class
