Imports System.IO
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Management
Imports System.Threading
Imports System.Windows.Forms
Imports Microsoft.Win32.TaskScheduler
Imports System.Runtime.InteropServices

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

    'variabile declarate 

    'Threaduri 

#Region "Setari"
    Public Sub salveaza_lista_si_parametrii()


        _logSink?.Invoke("Scriu c:\Setari.dat")
        ' This only updates the in-memory My.Settings value; nothing in this method saves
        ' My.Settings to disk.
        My.Settings.destinatie_fixa = CheckBox2.Checked
        Dim bf_setari As BinaryFormatter = New BinaryFormatter()
        Dim lista_backupuri As List(Of Backup) = New List(Of Backup)
        ' Each row's Tag is converted to Backup as it is added, so the list file keeps the rows'
        ' on-screen order. A Tag of another type throws here, outside both Try blocks, before
        ' either file is written.
        For Each item_lv As ListViewItem In ListView1.Items
            lista_backupuri.Add(item_lv.Tag)
        Next
        'scriere setari generale
        Try
            ' FileMode.Create replaces any existing Setari.dat. A failure here is logged and
            ' shown, but the backup list below is still written.
            Using stream_params_generale As FileStream = New FileStream(IO.Path.Combine(cale_fisiere_Setari, "Setari.dat"), FileMode.Create)
                bf_setari.Serialize(stream_params_generale, setari_backup_general)
            End Using
        Catch ex As Exception
            _logSink?.Invoke("Eroare la scrierea listei de Backupuri:" & _timeStamper.LongTime & " : " & ex.Message)
            MessageBox.Show(ex.Message, "Eroare scriere setari generale", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
        'scriere setari backup
        If declansare_eroare_fatala_serializare = False Then
            If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat")) Then
                ' If the delete fails, the error is shown and the write below is still attempted
                ' with FileMode.Create.
                Try
                    System.IO.File.Delete(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat"))
                Catch ex As Exception
                    MessageBox.Show("Eroare stergere fisier existent: " & ex.Message, "Eroare Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If

            Try
                Using Stream_Process_List As FileStream = New FileStream(IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat"), FileMode.Create)
                    bf_setari.Serialize(Stream_Process_List, lista_backupuri)
                End Using
            Catch ex As Exception
                _logSink?.Invoke(_timeStamper.LongTime & "Eroare la scrierea listei de Backupuri:" & ex.Message)
                MessageBox.Show(ex.Message, "Eroare scriere lista Backupuri", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        Else
            _logSink?.Invoke("Declansa eroare fatala: " & _timeStamper.LongTime & " Nu se mai scriu Setarile Backupului")
        End If

    End Sub
    ''' <summary>
    ''' Set once LoadBackupState has read the saved files. A window closed before that, by the
    ''' start-up checks, has nothing of its own to save and leaves the saved files as they are.
    ''' </summary>
    Private lista_incarcata As Boolean
    ''' <summary>
    ''' Reads the backup list first and then the general settings. A missing list file only
    ''' refreshes the enabled state of the controls. Each unreadable file is reported and deleted,
    ''' so the next load skips that part. lista_incarcata is set at the end of every path that
    ''' returns normally, including after such a reset.
    ''' </summary>
    Private Sub LoadBackupState()

        'Citeste setari
        If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat")) Then
            Try
                Dim lista_backupuri As List(Of Backup)
                Using Stream_Process_List As FileStream = New FileStream(IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat"), FileMode.Open)
                    Dim bf_setari As BinaryFormatter = New BinaryFormatter()
                    ' The binder must be set before Deserialize runs, so that every type name in
                    ' the stream passes through SetariSerializationBinder.BindToType.
                    bf_setari.Binder = New SetariSerializationBinder()
                    lista_backupuri = CType(bf_setari.Deserialize(Stream_Process_List), List(Of Backup))
                End Using
                ' The inner Try covers only building the rows. A list that deserialized but cannot
                ' be shown, for example because a Backup has a group index with no matching
                ' ListView1 group, clears the rows and deletes the file. The application then
                ' keeps running with an empty list.
                Try
                    Me.Invoke(New BackupItemHandler(AddressOf PopulateBackupList), lista_backupuri)
                Catch ex As Exception
                    MessageBox.Show("Eroare Form Loader: " & System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat") & " - probabil Backup invalid." & vbNewLine & vbNewLine & "Se va reseta aplicatia!", "Eroare initializare lista", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    _logSink?.Invoke("Eroare Form Loader ... Reset Backup." & _timeStamper.LongTime & " Nu se mai scriu Setarile Backupului")
                    ListView1.Items.Clear()

                    If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat")) Then
                        Try
                            System.IO.File.Delete(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat"))
                        Catch exq As Exception
                            MessageBox.Show("Eroare stergere fisier: " & System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat") & " - " & exq.Message, "Eroare reset Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try
                    End If
                End Try
            Catch ex As Exception
                ' Reached when the file cannot be opened or deserialized, including a type the
                ' binder refuses.
                _logSink?.Invoke("Eroare Form Loader." & _timeStamper.LongTime & " Nu se mai scriu Setarile Backupului")
                MessageBox.Show(Global.StringTable.LookupString(382284763) & ex.Message, Global.StringTable.LookupString(382284567), MessageBoxButtons.OK, MessageBoxIcon.Error)
                If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat")) Then
                    Try
                        System.IO.File.Delete(System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat"))
                    Catch exq As Exception
                        MessageBox.Show("Eroare stergere fisier: " & System.IO.Path.Combine(cale_fisiere_Setari, "SetariListaBackupuri.dat") & " - " & exq.Message, "Eroare reset Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Finally
                        Me.Invoke(New UiActionHandler(AddressOf ExitApplication))
                    End Try
                End If
            End Try

        Else
            'daca nu exista fisierul cu lista backupuri
            Me.Invoke(New UiActionHandler(AddressOf controale_activare_dezactivare))
        End If


        'citeste setari backup general 
        If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "Setari.dat")) Then
            Try
                Using stream_params_generale As FileStream = New FileStream(IO.Path.Combine(cale_fisiere_Setari, "Setari.dat"), FileMode.Open)
                    Dim bf_setari_generale = New BinaryFormatter()
                    bf_setari_generale.Binder = New SetariSerializationBinder()
                    ' The whole settings object is replaced. If deserialization throws,
                    ' setari_backup_general keeps whatever value it had before.
                    setari_backup_general = bf_setari_generale.Deserialize(stream_params_generale)

                    ' A Nothing lista_unitati_mapate throws here; the Catch below then treats
                    ' Setari.dat as unreadable and deletes it.
                    If setari_backup_general.lista_unitati_mapate.Count <> 0 Then
                        _logSink?.Invoke("Extrag unitatile din setarile speciale ale programului!")

                        For Each unitate As Backup.unitatate_retea In setari_backup_general.lista_unitati_mapate
                            ' Logs one tab-separated line per mapped drive: the drive name and
                            ' mapped path, then markers for forced mapping on save (✓), persistent
                            ' (F), a user set (U) and a password set (P). The user and password
                            ' values themselves are not logged. A persistent mapping that has only
                            ' a user gives an empty first marker, then F, then U, then an empty
                            ' slot.
                            _logSink?.Invoke("Adaugat " & unitate.GetDrive.Name.ToString & Chr(9) & unitate.GetMappedPath & Chr(9) & IIf(unitate.IsForcedMappingOnSave = True, "✓", String.Empty) & Chr(9) & IIf(unitate.IsPersistent = True, "F", String.Empty) & Chr(9) & IIf(unitate.GetUser <> String.Empty, "U", String.Empty) & Chr(9) & IIf(unitate.GetPassword <> String.Empty, "P", String.Empty))
                        Next
                    End If

                End Using
            Catch ex As Exception
                _logSink?.Invoke("Eroare la serializarea setarilor Generale:" & _timeStamper.LongTime & " Nu se mai scriu Setarile Backupului")
                MessageBox.Show("Eroare la preluarea Setarilor Generale din fisierul: '" & System.IO.Path.Combine(cale_fisiere_Setari, "Setari.dat") & "' : ", "Eroare preluare setari Generale", MessageBoxButtons.OK, MessageBoxIcon.Error)
                If System.IO.File.Exists(System.IO.Path.Combine(cale_fisiere_Setari, "Setari.dat")) Then
                    Try
                        System.IO.File.Delete(System.IO.Path.Combine(cale_fisiere_Setari, "Setari.dat"))
                    Catch exq As Exception
                        MessageBox.Show("Eroare stergere fisier: " & System.IO.Path.Combine(cale_fisiere_Setari, "Setari.dat") & " - " & exq.Message, "Eroare reset Backup", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End Try

                End If
            End Try
        End If
        lista_incarcata = True
    End Sub
    ''' <summary>
    ''' Turns each deserialized Backup into one ListView1 row. The row text is the source path,
    ''' followed by sub-items in this order: destination (1), source info placeholder (2), performed
    ''' date (3), status (4) and auto-delete (5). StartSourceInfoRefresh reads column 1 and writes
    ''' column 2, so this order must stay the same.
    ''' </summary>
    Private Sub PopulateBackupList(ByVal e As Object)
        For Each backup_in_lista As Backup In e
            If backup_in_lista.IsDirectory Then
                ' ListView1.Groups is indexed directly by GetGroupIndex, so an index outside the
                ' groups throws. That exception reaches the inner Catch in LoadBackupState.
                ListView1.Items.Add(backup_in_lista.SourceDirectory.FullName).Group = ListView1.Groups(backup_in_lista.GetGroupIndex)
            Else
                ListView1.Items.Add(backup_in_lista.SourceFile.FullName).Group = ListView1.Groups(backup_in_lista.GetGroupIndex)
            End If
            ' Count - 1 is the row that was just added, because Items.Add appends at the end.
            ListView1.Items(ListView1.Items.Count - 1).Checked = True
            ListView1.Items(ListView1.Items.Count - 1).Tag = backup_in_lista
            ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(backup_in_lista.DestinationDirectory.FullName)
            ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("În curs de calcul...")
            ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(backup_in_lista.GetPerformedDate)
            ' An FTP backup shows its upload status; every other type shows the general status.
            If backup_in_lista.GetBackupType <> Backup.BackupType.FTP Then
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(backup_in_lista.GetStatus.ToString)
            ElseIf backup_in_lista.GetBackupType = Backup.BackupType.FTP Then
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(backup_in_lista.GetFtpUploadStatus.ToString)
            End If
            If backup_in_lista.param_backup.sterge_automat Then
                ' For example, zile_stergere = 30 displays "30 zile vechime".
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add(backup_in_lista.param_backup.zile_stergere.ToString & " zile vechime")
            Else
                ListView1.Items(ListView1.Items.Count - 1).SubItems.Add("Nu")
            End If
            ' Stores the row index on the Backup. CalculateSourceInfo later uses it to write the
            ' measured summary back into the right row.
            backup_in_lista.SetCurrentItem(ListView1.Items.Count - 1)

        Next

        ' On a manual start the full source refresh runs, and it also starts the drive refresh. On
        ' an automatic start only the drive list is refreshed, so column 2 keeps its placeholder
        ' text.
        If Not My.Settings.aplicatie_porneste_Automat Then
            StartSourceInfoRefresh()
        Else
            StartDriveListRefresh()
        End If
        controale_activare_dezactivare()
    End Sub
    ''' <summary>
    ''' Lets the formatters that read Setari.dat and SetariListaBackupuri.dat build only the types
    ''' those files hold: the program's own types, lists and arrays of them, and the framework types
    ''' their fields and message delegates are saved with. Any other type is refused with a
    ''' SerializationException, which the load's Catch reports.
    ''' </summary>
    Private NotInheritable Class SetariSerializationBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' String, Decimal and DateTime are not primitive types, so only those listed here pass
        ''' this check. String is listed; Decimal and DateTime are not, so fields of those two types
        ''' are refused.
        ''' </summary>
        Private Shared ReadOnly tipuri_permise As Type() = {GetType(String), GetType(Guid), GetType(Type), GetType(List(Of )), GetType(DirectoryInfo), GetType(FileInfo), _
            GetType(FileAttributes), GetType(FileAccess), GetType(FileShare), GetType(System.Text.StringBuilder), Type.GetType("System.DelegateSerializationHolder"), _
            Type.GetType("System.DelegateSerializationHolder+DelegateEntry"), Type.GetType("System.Reflection.MemberInfoSerializationHolder")}

        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            ' With throwOnError set to False, an unresolvable name returns Nothing and is then
            ' refused like a disallowed type.
            Dim tip As Type = Type.GetType(typeName & ", " & assemblyName, False)
            If tip Is Nothing OrElse Not este_permis(tip) Then Throw New System.Runtime.Serialization.SerializationException("Tip nepermis in fisierul de setari: " & typeName)
            Return tip
        End Function

        Private Shared Function este_permis(ByVal tip As Type) As Boolean
            ' Arrays are judged by their element type, so Backup() is allowed exactly when Backup
            ' is allowed.
            If tip.HasElementType Then Return este_permis(tip.GetElementType())
            ' A closed generic type needs both its definition and all its arguments to be allowed.
            ' List(Of Backup) passes because List(Of ) is listed and Backup is in this assembly.
            ' Dictionary(Of String, Backup) fails because the Dictionary definition is not listed.
            If tip.IsGenericType AndAlso Not tip.IsGenericTypeDefinition Then Return este_permis(tip.GetGenericTypeDefinition()) AndAlso tip.GetGenericArguments().All(AddressOf este_permis)
            Return tip.Assembly Is GetType(Form1).Assembly OrElse tip.IsPrimitive OrElse tipuri_permise.Contains(tip)
        End Function
    End Class
#End Region


    ''' <summary>
    ''' Runs on the form's thread, because it styles ListView1 rows directly. Only rows whose source
    ''' and destination both exist are queued for measuring. The other rows are struck out in red
    ''' italic and keep the placeholder text in column 2.
    ''' </summary>
    Private Sub StartSourceInfoRefresh()
        Dim lista_inregistrari_pt_calc_info_sursa As New List(Of Backup)
        _backgroundThread = New System.Threading.Thread(AddressOf reimprospateaza_info_sursa)
        _backgroundThread.IsBackground = True
        StartDriveListRefresh()
        For Each ListViewITEM As ListViewItem In ListView1.Items
            ListViewITEM.SubItems(2).Text = ("În curs de calcul...")
            Dim elementul_curent As Backup = ListViewITEM.Tag

            ' Re-stores the row index, because rows may have moved or been removed since
            ' PopulateBackupList assigned it.
            elementul_curent.SetCurrentItem(ListViewITEM.Index)

            If elementul_curent.IsDirectory = True Then
                Dim dirSursa As IO.DirectoryInfo = New IO.DirectoryInfo(ListViewITEM.Text)
                Dim dirDest As IO.DirectoryInfo = New IO.DirectoryInfo(ListViewITEM.SubItems(1).Text)
                If dirSursa.Exists = True And dirDest.Exists = True Then
                    lista_inregistrari_pt_calc_info_sursa.Add(elementul_curent)
                    If (elementul_curent.GetStatus = Backup.tip_status.Eroare And elementul_curent.GetBackupType <> Backup.BackupType.FTP) Or (elementul_curent.GetFtpUploadStatus = Backup.tip_status.Eroare And elementul_curent.GetBackupType = Backup.BackupType.FTP) Then
                        ' FontStyle.Regular is 0, so this And clears every style. For example,
                        ' Italic Or Strikeout (10) And 0 gives 0, which undoes the marking left by
                        ' an earlier refresh.
                        ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style And FontStyle.Regular And FontStyle.Regular)
                        ListViewITEM.ForeColor = Color.Red
                    Else
                        ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style And FontStyle.Regular And FontStyle.Regular)
                        ListViewITEM.ForeColor = Color.Black
                    End If
                    ListViewITEM.Checked = True
                Else
                    ' Or adds Strikeout and Italic to whatever style the row already has.
                    ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style Or FontStyle.Strikeout Or FontStyle.Italic)
                    ListViewITEM.ForeColor = Color.Red
                    ListViewITEM.Checked = True
                End If
            Else

                ' For a single-file backup the source is checked as a file, while the destination
                ' is still a directory.
                Dim dirSursa As IO.FileInfo = New IO.FileInfo(ListViewITEM.Text)
                Dim dirDest As IO.DirectoryInfo = New IO.DirectoryInfo(ListViewITEM.SubItems(1).Text)
                If dirSursa.Exists = True And dirDest.Exists = True Then
                    lista_inregistrari_pt_calc_info_sursa.Add(elementul_curent)
                    If (elementul_curent.GetStatus = Backup.tip_status.Eroare And elementul_curent.GetBackupType <> Backup.BackupType.FTP) Or (elementul_curent.GetFtpUploadStatus = Backup.tip_status.Eroare And elementul_curent.GetBackupType = Backup.BackupType.FTP) Then
                        ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style And FontStyle.Regular And FontStyle.Regular)
                        ListViewITEM.ForeColor = Color.Red
                    Else
                        ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style And FontStyle.Regular And FontStyle.Regular)
                        ListViewITEM.ForeColor = Color.Black
                    End If
                    ListViewITEM.Checked = True
                Else
                    ListViewITEM.Font = New Font(ListViewITEM.Font, ListViewITEM.Font.Style Or FontStyle.Strikeout Or FontStyle.Italic)
                    ListViewITEM.ForeColor = Color.Red
                    ListViewITEM.Checked = True
                End If
            End If
        Next

        If _isAutoStarting = False Then
            Me.Invoke(New StatusBarHandler(AddressOf mesaj_status_bar), "Aștept finalizarea calculului informațiilor despre surse ...", 3)
        End If
        ' The thread starts only after the loop, so it receives the complete list. The form does
        ' not use that list afterwards.
        _backgroundThread.Start(lista_inregistrari_pt_calc_info_sursa)
    End Sub
    ''' <summary>
    ''' Runs on the background thread and measures the queued backups one after another, in row
    ''' order.
    ''' </summary>
    Public Sub reimprospateaza_info_sursa(ByVal lista_inregistrari_pt_calc_info_sursa As Object)

        For Each backup_de_calculat As Backup In lista_inregistrari_pt_calc_info_sursa
            CalculateSourceInfo(backup_de_calculat)
        Next
    End Sub
    ''' <summary>
    ''' _isCalculatingInfo is True only while one item is being measured. It is reset after each
    ''' item, and only when the summary call returns normally.
    ''' </summary>
    Private Sub CalculateSourceInfo(ByVal e As Object)
        _isCalculatingInfo = True
        Dim elementul_curent As Backup = CType(e, Backup)

        If elementul_curent.IsDirectory = True Then
            elementul_curent.info_sursa_inceput = directoare.GetDirectorySummary(elementul_curent.SourceDirectory.FullName)
            ' Only the upper bound is checked, to skip rows removed since the index was stored.
            ' The summary stays on the Backup even when the row is skipped. Me.Invoke blocks this
            ' worker until the form's thread has written the text.
            If ListView1.Items.Count > elementul_curent.GetCurrentItem Then Me.Invoke(New DirectoryProgressHandler(AddressOf SetDirectoryInfoText), elementul_curent.GetCurrentItem, elementul_curent.info_sursa_inceput)
        Else
            elementul_curent.info_sursa_inceput_fisier = directoare.GetFileSummary(elementul_curent.SourceFile.FullName)
            If ListView1.Items.Count > elementul_curent.GetCurrentItem Then Me.Invoke(New FileProgressHandler(AddressOf SetFileInfoText), elementul_curent.GetCurrentItem, elementul_curent.info_sursa_inceput_fisier)
        End If

        If elementul_curent IsNot Nothing Then elementul_curent = Nothing

        _isCalculatingInfo = False
    End Sub
    ''' <summary>
    ''' Column 2 is the source info column that PopulateBackupList and StartSourceInfoRefresh set to
    ''' the placeholder text.
    ''' </summary>
    Private Sub SetDirectoryInfoText(ByVal e As Integer, ByVal info As directoare.info_director)
        ListView1.Items(e).SubItems(2).Text = info.ToSummaryString
    End Sub
    Private Sub SetFileInfoText(ByVal e As Integer, ByVal info As directoare.info_fisier)
        ListView1.Items(e).SubItems(2).Text = info.ToSummaryString
    End Sub


    ''' <summary>
    ''' Each call starts a new background thread and keeps no reference to it, so refreshes can
    ''' overlap. Each refresh replaces ListView2's contents when it finishes.
    ''' </summary>
    Private Sub StartDriveListRefresh()
        Dim thread_culegere_info_exlusa As System.Threading.Thread
        thread_culegere_info_exlusa = New System.Threading.Thread(AddressOf LoadDriveList)
        thread_culegere_info_exlusa.IsBackground = True
        thread_culegere_info_exlusa.Start()
    End Sub
    ''' <summary>
    ''' Drive enumeration runs on the worker thread. Only the finished Drives collection is handed
    ''' to the form's thread, through BackupItemHandler, whose parameter is an Object.
    ''' </summary>
    Private Sub LoadDriveList()
        Dim info_harti_Unitati As New DriveInventory
        info_harti_Unitati.LoadDrives()
        Me.Invoke(New BackupItemHandler(AddressOf FillDriveList), info_harti_Unitati.Drives)
        info_harti_Unitati = Nothing
    End Sub
    Private Sub FillDriveList(ByVal harti As Object)

        ' Clearing first means the last refresh to finish decides what ListView2 shows.
        ListView2.Items.Clear()
        For Each par As DriveInventory.DriveEntry In harti
            ' IconIndex selects the image from ListView2's image list; the sub-items then follow
            ' in column order.
            ListView2.Items.Add(par.Name, par.IconIndex)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.PercentFree)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.TotalSize)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.FreeSpace)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.DriveFormat)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.DriveTypeName)
            ListView2.Items(ListView2.Items.Count - 1).SubItems.Add(par.VolumeLabel)
        Next

    End Sub

End Class
