' Fills an about dialog with the application's version and product name, then loads a license text
' in RTF format from the application's folder into a rich text box. Two link labels open the same
' web page. Failures while loading the file or opening the page are caught and shown in an error
' box, so the form stays open.
Imports System.IO
Imports System.Diagnostics

Public Class Despre_Form

    Private Sub Despre_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        VersionLabel.Text = "Versiune " & My.Application.Info.Version.ToString
        AppNameLabel.Text = My.Application.Info.ProductName
        Try
            ' Builds the path from the executable's directory rather than the working directory,
            ' so the file is found whatever folder the program is started from.
            LicenseRichTextBox.LoadFile(Path.Combine(My.Application.Info.DirectoryPath, "FileEula2.rtf"))
        Catch excepţie As Exception

            MessageBox.Show(excepţie.Message, "Eroare program", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub WebsiteLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles WebsiteLinkLabel.LinkClicked
        Try
            Process.Start("http://www.softwarehouse.example")

        Catch excepţie As Exception

            MessageBox.Show("Eroare deschidere pagină web: " & excepţie.Message, "Eroare program", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub ProjectLinkLabel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles ProjectLinkLabel.LinkClicked

        Try
            ' Opens the same address as the website link.
            Process.Start("http://www.softwarehouse.example")

        Catch excepţie As Exception

            MessageBox.Show("Eroare deschidere pagină web: " & excepţie.Message, "Eroare program", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
End Class
