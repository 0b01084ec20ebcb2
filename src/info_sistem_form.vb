Imports System.Threading
Imports System.IO

Public Class info_sistem_form

#Region "Initializare"
    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub
#End Region

    'sa nu mai termine load pana nu va da return la delegate
    Private Sub info_sistem_form_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown, RescanButton.Click
        ' Shown and every Rescan click each start a new background thread, so repeated clicks run
        ' overlapping scans, and each one overwrites the three text boxes when it finishes.
        Dim nou_thread As New Threading.Thread(AddressOf preia_info)
        nou_thread.IsBackground = True 'threadul se va inchide cand se va inchide aplicatia
        nou_thread.Start()
    End Sub
    ''' <summary>
    ''' Runs off the UI thread. It gathers all three reports first and only then hands them to the
    ''' UI thread in one call.
    ''' </summary>
    Private Sub preia_info()

        'Parametri delegate
        Dim myinfo As New DriveInventory
        ' Carries the three report strings from this worker thread to actualizeaza_interfata as a
        ' single Invoke argument.
        Dim obtine_info As New SettingsHolder
        obtine_info.je_sistem_info(SystemReports.BuildSystemReport())
        obtine_info.je_info_disk(myinfo.ToString())
        obtine_info.je_network_info(SystemReports.BuildNetworkReport())

        myinfo = Nothing ' necesar

        ' Invoke runs the update on the UI thread and blocks this thread until the text boxes are
        ' filled, because controls may only be touched from the thread that created them. A window
        ' closed meanwhile has no handle left, and its reports are dropped.
        Try
            Invoke(New ScanReportCallback(AddressOf actualizeaza_interfata), obtine_info)
        Catch ex As InvalidOperationException When Me.IsDisposed Or Not Me.IsHandleCreated
        End Try
    End Sub
    ''' <summary>
    ''' Runs on the UI thread through Invoke. The disk report goes to SummaryTextBox and the network
    ''' report to DetailsTextBox, and Export writes those boxes back out in that mapping.
    ''' </summary>
    Private Sub actualizeaza_interfata(ByVal informatii As SettingsHolder)

        ReportTextBox.Text = informatii.je_sistem_info()
        SummaryTextBox.Text = informatii.je_info_disk()
        DetailsTextBox.Text = informatii.je_network_info()

        MainTabControl.Refresh()

    End Sub

    ''' <summary>
    ''' Its signature matches actualizeaza_interfata, so Invoke can pass the SettingsHolder as the
    ''' single element of its argument array.
    ''' </summary>
    Private Delegate Sub ScanReportCallback(ByVal informatii As SettingsHolder)

#Region "Programe"

    ''' <summary>
    ''' Thread entry point started with a boxed ScanRequest. The registry scan runs here, off the UI
    ''' thread, and only the finished list is sent to the UI.
    ''' </summary>
    Private Sub aplicatii(ByVal data As Object)
        Dim cerere As ScanRequest
        ' Unboxes the copy of the request that Thread.Start received.
        cerere = data
        Dim programe_instalate As System.Collections.Generic.List(Of RegistryEntry)
        programe_instalate = RegistryEntry.ListFromRemoteMachine(cerere.MachineName, cerere.IncludeHidden)
        Try
            Invoke(New ProgramListCallback(AddressOf actualizeaza_program_interfata), programe_instalate)
        Catch ex As InvalidOperationException When Me.IsDisposed Or Not Me.IsHandleCreated
        End Try
    End Sub

    Private Sub actualizeaza_program_interfata(ByVal programe_instalate As System.Collections.Generic.List(Of RegistryEntry))

        ' A Nothing list adds no rows, so the list stays empty and the user gets the "not found"
        ' message below.
        If programe_instalate IsNot Nothing Then

            Dim contor_aplicatii As Integer = 0
            ' Each entry becomes one row with three columns: name, version and category label.
            ' Export later reads these columns by index.
            For contor_aplicatii = 0 To programe_instalate.Count - 1

                '::::::::::::::::Adauganad in Listview
                Dim item_nou As New ListViewItem(programe_instalate(contor_aplicatii).GetName()) 'adauga un item
                item_nou.SubItems.Add(New ListViewItem.ListViewSubItem(item_nou, programe_instalate(contor_aplicatii).GetVersion())) ' la row1 adauga un item

                ' Update entries are listed as system updates only when either box is checked;
                ' the others only while MasterCheckBox is clear. With Master checked, Dependent is
                ' forced on, so only updates appear.
                If programe_instalate(contor_aplicatii).GetIsUpdate() = True Then
                    If MasterCheckBox.Checked = True Or DependentCheckBox.Checked = True Then
                        item_nou.SubItems.Add(New ListViewItem.ListViewSubItem(item_nou, "SYSTEM updates")) 'la row1 adauga un item la li 3=2
                        ProgramsListView.Items.Add(item_nou) 'adauga rowu 1 ca este format din 3 1 de LIE

                    End If
                Else
                    If MasterCheckBox.Checked = False Then
                        item_nou.SubItems.Add(New ListViewItem.ListViewSubItem(item_nou, "Programe"))
                        ProgramsListView.Items.Add(item_nou)
                    End If
                End If

            Next
        End If


        ' Undoes the disabling done in the Show Programs click. It happens only here, so the form
        ' stays disabled until the scan's Invoke reaches the UI thread.
        Me.Enabled = True
        ProgressBar.Style = ProgressBarStyle.Blocks

        ' The count covers only the rows that passed the checkbox filters. If every entry was
        ' filtered out, the error message appears even when the scan returned entries.
        If ProgramsListView.Items.Count = 0 Then
            MessageBox.Show("No installed programs were found", "Info Sistem", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            CountLabel.Text = ProgramsListView.Items.Count.ToString
        End If
    End Sub

    ''' <summary>
    ''' Passed to the worker thread as one Object because Thread.Start accepts only a single
    ''' parameter.
    ''' </summary>
    Private Structure ScanRequest
        Dim MachineName As String
        Dim IncludeHidden As Boolean
    End Structure

    Private Delegate Sub ProgramListCallback(ByVal programe_instalate As System.Collections.Generic.List(Of RegistryEntry))

    ''' <summary>
    ''' Clears the list and the counter and disables the form before the scan starts. The worker
    ''' then fills the list and re-enables the form.
    ''' </summary>
    Private Sub Afiseaza_programe_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ShowProgramsButton.Click

        Me.Enabled = False
        CountLabel.Text = 0
        ProgressBar.Style = ProgressBarStyle.Continuous
        ProgramsListView.Items.Clear()

        Dim cerere As ScanRequest
        ' Resets both fields to their defaults before they are set.
        cerere = Nothing
        cerere.MachineName = My.Computer.Name
        ' Hidden entries are requested whenever DependentCheckBox is checked, and that includes
        ' the forced check that MasterCheckBox applies.
        cerere.IncludeHidden = DependentCheckBox.Checked

        Dim thread_aplicatii As New Thread(AddressOf aplicatii)
        thread_aplicatii.IsBackground = True
        thread_aplicatii.Start(cerere)
        ' Export is enabled as soon as the scan starts, before any rows exist.
        Me.ExportButton.Enabled = True


    End Sub
#End Region
#Region "extended programs checkbox"
    ''' <summary>
    ''' Keeps the two boxes linked. Checking Master checks Dependent and locks it, and clearing
    ''' Master clears Dependent and unlocks it.
    ''' </summary>
    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MasterCheckBox.CheckedChanged
        DependentCheckBox.Enabled = Not MasterCheckBox.Checked

        DependentCheckBox.Checked = MasterCheckBox.Checked

    End Sub
#End Region
#Region "Export info"
    Private Sub Export_Button_Click(sender As Object, e As EventArgs) Handles ExportButton.Click
        Dim save_file As New SaveFileDialog
        With save_file
            .Title = "Save Zalrerel Backup info"
            .AddExtension = True
            .DefaultExt = ".txt"
            .Filter = "Text files|*.txt"
            If save_file.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim FS As FileStream
                Dim SW As StreamWriter
                ' FileMode.Create truncates an existing file. If the selected tab matches neither
                ' branch below, the file is left empty.
                FS = New FileStream(save_file.FileName, FileMode.Create)
                save_file = Nothing
                SW = New StreamWriter(FS)
                ' Tabs 0 to 2 all export the same thing: the system report, then the network
                ' report, then the disk report.
                If MainTabControl.SelectedIndex = 0 Or MainTabControl.SelectedIndex = 1 Or MainTabControl.SelectedIndex = 2 Then
                    SW.WriteLine("Info Sistem - Zalrerel Backup")
                    SW.WriteLine("")
                    SW.WriteLine("Generat de program.")
                    SW.WriteLine(ReportTextBox.Text)
                    SW.WriteLine()
                    SW.WriteLine(DetailsTextBox.Text)
                    SW.WriteLine()
                    SW.WriteLine(SummaryTextBox.Text)

                Else
                    ' Only tab 3 exports the program list, and only when it has rows.
                    If ProgramsListView.Items.Count <> 0 And MainTabControl.SelectedIndex = 3 Then
                        SW.WriteLine("Info Sistem - Zalrerel Backup")
                        SW.WriteLine("")
                        SW.WriteLine("Generat de program.")
                        SW.WriteLine("Program name" + "                                                               " + "Version" + "       " + "Date")
                        SW.WriteLine("")
                        SW.WriteLine()

                        For Each row As ListViewItem In ProgramsListView.Items
                            ' SubItems(1) holds the version and SubItems(2) holds the category
                            ' label added during the scan.
                            SW.WriteLine(row.Text + "   " + row.SubItems(1).Text + "   " + row.SubItems(2).Text + "   ")
                        Next
                    End If
                End If


                ' Closing the writer flushes its buffer into the file stream before the stream is
                ' closed.
                SW.Close()
                FS.Close()
            End If
        End With
    End Sub

    Private Sub TabControl1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MainTabControl.SelectedIndexChanged
        ' On tab 3, Export is enabled only when the list has rows. On every other tab it is always
        ' enabled.
        If ProgramsListView.Items.Count = 0 And MainTabControl.SelectedIndex = 3 Then
            ExportButton.Enabled = False 'cand am selectat alt tab nu se mai poate salva daca nu am informatii
        Else
            ExportButton.Enabled = True
        End If

        ' Rescan refills only the text boxes, so it is disabled while tab 3 is showing.
        If MainTabControl.SelectedIndex = 3 Then
            RescanButton.Enabled = False
        Else
            RescanButton.Enabled = True
        End If

    End Sub
#End Region

    Private Sub info_sistem_form_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.Text = "Info Sistem - "
        ' Removing the page at index 3 moves any later pages down one index. The checks for index
        ' 3 elsewhere then refer to whichever page ends up in that position.
        MainTabControl.TabPages.RemoveAt(3)

    End Sub
End Class
