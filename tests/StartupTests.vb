''' <summary>The start behind the integrity check: settings and log folders, type list, log header.</summary>
Public Class StartupTests

    <Fact>
    Public Sub InitializeApplication_FillsTypeListWithoutSyncAndWritesLogHeader()
        Dim root As String = NewTempFolder()
        Settings.aplicatie_scrie_log = True
        Dim f As TestForm1 = StartMainForm(root)
        Try
            Dim tipuri As ToolStripComboBox = f.GetProfileComboBox()
            Assert.Equal(3, tipuri.Items.Count)
            Assert.True(Directory.Exists(f.cale_fisiere_Setari))
            Assert.Equal(f.cale_fisiere_Setari, Settings.aplicatie_cale_Fisier_Log)
            Dim log As String = Path.Combine(f.cale_fisiere_Setari, f.nume_fisier_log_aplicatie)
            Assert.True(File.Exists(log))
            Assert.NotEqual(0, File.ReadAllLines(log).Length)
        Finally
            f.Dispose()
        End Try
    End Sub

End Class
