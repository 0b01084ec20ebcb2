''' <summary>
''' Lets the user build a list of source folders. Each button click reopens the same folder browser,
''' and only an OK result appends the chosen path to the list box, with no duplicate check.
''' </summary>
Public Class Form_Selectati_subdir

    Private set_dir As New FolderBrowserDialog

    Private Sub adauga_sursa_subdir_Button_Click(ByVal sender As System.Object, _
                                                 ByVal e As System.EventArgs) _
        Handles adauga_sursa_subdir_Button.Click
        set_dir.Description = "Alegti directorul sursa:"
        If set_dir.ShowDialog() = DialogResult.OK Then
            Me.Sursa_subdir_ListBox.Items.Add(set_dir.SelectedPath)
            Me.Sursa_subdir_ListBox.Refresh()
        End If

    End Sub

End Class
