Imports System.ComponentModel
Imports System.Globalization
Imports System.Reflection
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Threading
Imports WindowsApplication1

''' <summary>
''' The main window's jobs, each begun behind the start-up check on entries and folders the test
''' makes, driven through the window's controls (or its handler where the control cannot be
''' clicked), with its dialogs and message boxes answered by the test. The test window is made the
''' default instance (My.Forms.Form1), as the started program's window is, because the other
''' windows talk to that instance.
''' </summary>
Public Class Form1Tests
    Implements IDisposable

    ''' <summary>
    ''' Each folder made by NewRoot is listed here. Dispose deletes them recursively after all
    ''' windows are gone.
    ''' </summary>
    Private ReadOnly _roots As New List(Of String)
    ''' <summary>
    ''' Every main window the test makes is listed here, whether started or only created. Dispose
    ''' waits for each one's run threads, then disposes it, in the order the windows were made.
    ''' </summary>
    Private ReadOnly _forms As New List(Of Form)
    ''' <summary>
    ''' The field initialiser runs before the constructor body replaces the shared general
    ''' parameters. This keeps the object that was there before the test, and Dispose puts it back.
    ''' </summary>
    Private ReadOnly _general As Backup.Parametrii = Form1.setari_backup_general

    ''' <summary>
    ''' Resets every setting that declares a default, converting the invariant default string with
    ''' the property type's TypeDescriptor converter. A setting one test changes, such as
    ''' aplicatie_porneste_Automat, is therefore back at its default for the next test.
    ''' </summary>
    Public Sub New()
        ClearSharedEvents()
        ' Settings whose DefaultValue is Nothing are skipped and keep whatever value they last
        ' had.
        For Each p As System.Configuration.SettingsProperty In Settings.Properties
            If p.DefaultValue IsNot Nothing Then Settings.Item(p.Name) = TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(p.DefaultValue))
        Next
        ' The error summary after a run is a message box on a worker thread of its own; answering
        ' such a box from the window's thread deadlocks Mono now and then, so the runs here go
        ' without it.
        Settings.aplicatie_afis_mesaj_eroare = False
        ' Writes such as zile_stergere = 21 land on this fresh object, not on the instance shared
        ' before the test.
        Form1.setari_backup_general = New Backup.Parametrii
    End Sub

    ''' <summary>
    ''' Cleanup order matters. Runs must end before windows close, and secondary windows close
    ''' before the main ones are disposed. Shared events, the default instance and the general
    ''' parameters are reset only after no window can raise or use them, and only then are the
    ''' folders deleted.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In _forms
            ' Allows each window up to 60 s for its BackupThread, then lets its background and
            ' status-bar threads finish. Otherwise a run could still be writing into a folder that
            ' is about to be deleted.
            PumpUntil(Function() Not Alive(f, "BackupThread"), 60000)
            Settle(f)
        Next
        ' Any message box raised while the windows close is answered No.
        Using New DialogAnswerer(DialogResult.No)
            ' ToList takes a snapshot, because each Close removes a window from
            ' Application.OpenForms during the loop.
            For Each w As Form In Application.OpenForms.Cast(Of Form)().ToList()
                ' Main windows are skipped here and disposed in the loop below.
                If TypeOf w IsNot Form1 Then w.Close()
            Next
            For Each f As Form In _forms
                If Not f.IsDisposed Then
                    ' The window's _closeRequested field is set by reflection before Dispose, so
                    ' its handling of that flag sees the close as already requested.
                    SetField(f, "_closeRequested", True)
                    f.Dispose()
                End If
            Next
        End Using
        ClearSharedEvents()
        SetDefaultMain(Nothing)
        Form1.setari_backup_general = _general
        For Each r As String In _roots
            ' A folder that cannot be deleted, for instance one still held open, is left behind
            ' rather than failing the test's cleanup.
            Try
                Directory.Delete(r, True)
            Catch
            End Try
        Next
    End Sub

#Region "helpers"

    ''' <summary>
    ''' Registering the folder in _roots is what gets it deleted in Dispose.
    ''' </summary>
    Private Function NewRoot() As String
        Dim r As String = NewTempFolder()
        _roots.Add(r)
        Return r
    End Function

    ''' <summary>
    ''' CreateMainForm, made the default instance. The program files that InitializeApplication looks
    ''' for in the program folder are named by hidden strings, which the stand-in makes empty, so each
    ''' resolves to cale_aplicatie itself: the test makes that a file it owns, standing for a program
    ''' folder that holds its files.
    ''' </summary>
    Private Function Create(ByVal root As String) As TestForm1
        ' The window is added to _forms before anything else can throw, so Dispose still cleans it
        ' up if a later step fails.
        Dim f As TestForm1 = CreateMainForm(root)
        _forms.Add(f)
        SetDefaultMain(f)
        f.cale_aplicatie = Path.Combine(f.cale_aplicatie, "program")
        ' WriteAllText creates the file empty, or empties it if it already exists.
        File.WriteAllText(f.cale_aplicatie, String.Empty)
        Return f
    End Function

    ''' <summary>Create, then the start-up that runs behind the check.</summary>
    Private Function Start(ByVal root As String) As TestForm1
        Dim f As TestForm1 = Create(root)
        ' Every box or dialog raised during start-up gets the answerer's default answer. Settle
        ' then waits for the threads start-up leaves running.
        Using New DialogAnswerer()
            CallPrivate(f, "InitializeApplication")
        End Using
        Settle(f)
        Return f
    End Function

    ''' <summary>
    ''' Looks the property up on Form1, not on f's own type, so TestForm1 instances and non-public
    ''' designer properties are both reachable. An unknown name makes GetProperty return Nothing,
    ''' and the GetValue call then throws. A control of another type fails the DirectCast.
    ''' </summary>
    Private Shared Function Ctl(Of T)(ByVal f As Form, ByVal name As String) As T
        Return DirectCast(GetType(Form1).GetProperty(name, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(f, Nothing), T)
    End Function

    Private Shared Function Item(ByVal f As Form, ByVal name As String) As ToolStripItem
        Return Ctl(Of ToolStripItem)(f, name)
    End Function

    Private Shared Function Lista(ByVal f As Form) As ListView
        Return Ctl(Of ListView)(f, "ListView1")
    End Function

    ''' <summary>
    ''' CBool of a Nothing field gives False.
    ''' </summary>
    Private Shared Function Flag(ByVal f As Form, ByVal name As String) As Boolean
        Return CBool(GetField(f, name))
    End Function

    ''' <summary>
    ''' False when the field is Nothing, holds something other than a Thread, or holds a thread that
    ''' has finished.
    ''' </summary>
    Private Shared Function Alive(ByVal f As Form, ByVal name As String) As Boolean
        Dim t As Thread = TryCast(GetField(f, name), Thread)
        Return t IsNot Nothing AndAlso t.IsAlive
    End Function

    ''' <summary>
    ''' Lets the start-up and source-information threads finish, and the status-bar pause (Delay) end.
    ''' </summary>
    Private Shared Sub Settle(ByVal f As Form)
        ' Waits at most 20 s, then 0.3 s, then 10 s, so a window that never settles costs about
        ' 30.3 s.
        PumpUntil(Function() Not Alive(f, "_backgroundThread"), 20000)
        ' The condition is never true, so PumpUntil simply pumps messages for the whole 300 ms.
        ' This lets anything the threads posted back to the window be handled. The same idiom
        ' appears throughout the tests.
        PumpUntil(Function() False, 300)
        PumpUntil(Function() Not Alive(f, "_delayThread"), 10000)
    End Sub

    ''' <summary>A folder entry of the given type, its source holding one file, its destination empty.</summary>
    Private Shared Function Entry(ByVal root As String, ByVal name As String, Optional ByVal tip As Backup.BackupType = Backup.BackupType.Copiere) As Backup
        Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, name)).FullName
        File.WriteAllText(Path.Combine(sursa, "a.txt"), "continut " & name)
        Dim dest As String = Directory.CreateDirectory(Path.Combine(root, name & "-dest")).FullName
        Dim b As New Backup(New DirectoryInfo(sursa), New Backup.Parametrii)
        b.SetBackupType(tip)
        ' The group index is the numeric value of the type. SaveAndReload expects a Zip entry to
        ' land in the list's Groups(1).
        b.SetGroupIndex(CInt(tip))
        ' Only FTP entries get an upload status, set to Neefectuat.
        If tip = Backup.BackupType.FTP Then b.SetFtpUploadStatus(Backup.tip_status.Neefectuat)
        b.DestinationDirectory(New DirectoryInfo(dest))
        Return b
    End Function

    ''' <summary>Puts the entries in the list the way a loaded list file does.</summary>
    Private Shared Sub Add(ByVal f As Form, ByVal ParamArray entries As Backup())
        ' A new list is built from the ParamArray. Settle then waits for the source-information
        ' work the list triggers.
        CallPrivate(f, "PopulateBackupList", New List(Of Backup)(entries))
        Settle(f)
    End Sub

    ''' <summary>Writes the list file the window loads at start-up.</summary>
    Private Shared Sub SaveListFile(ByVal root As String, ByVal ParamArray entries As Backup())
        ' SaveListFile writes under root\settings, while ListFile and SavedList read under the
        ' window's cale_fisiere_Setari. Tests that write a file and let a window load it depend on
        ' those naming the same folder.
        Directory.CreateDirectory(Path.Combine(root, "settings"))
        Using s As New FileStream(Path.Combine(root, "settings", "SetariListaBackupuri.dat"), FileMode.Create)
            ' BinaryFormatter serializes the whole object graph of each Backup, delegate fields
            ' included. The refused-type test relies on that.
            Call New BinaryFormatter().Serialize(s, New List(Of Backup)(entries))
        End Using
    End Sub

    Private Shared Function ListFile(ByVal f As Form1) As String
        Return Path.Combine(f.cale_fisiere_Setari, "SetariListaBackupuri.dat")
    End Function

    Private Shared Function SavedList(ByVal f As Form1) As List(Of Backup)
        ' FileMode.Open throws when no list was saved. Tests expecting no file check File.Exists
        ' instead.
        Using s As New FileStream(ListFile(f), FileMode.Open)
            Return DirectCast(New BinaryFormatter().Deserialize(s), List(Of Backup))
        End Using
    End Function

    ''' <summary>Waits until a run started from the window has finished and the window is idle.</summary>
    Private Shared Sub WaitRun(ByVal f As Form)
        ' Both conditions are needed: the flag can drop before the thread has returned, and the
        ' thread can be gone while the flag is still set. The extra 500 ms pump lets row updates
        ' posted at the end of a run reach the list.
        Assert.True(PumpUntil(Function() Not Flag(f, "_isRunning") AndAlso Not Alive(f, "BackupThread"), 60000), "the run did not end")
        PumpUntil(Function() False, 500)
    End Sub

    Private Shared Function AppLog(ByVal f As Form1) As String
        ' FileShare.ReadWrite lets the log be read while the application still holds it open for
        ' writing.
        Using s As New FileStream(Path.Combine(Settings.aplicatie_cale_Fisier_Log, f.nume_fisier_log_aplicatie), FileMode.Open, FileAccess.Read, FileShare.ReadWrite)
            Using r As New StreamReader(s)
                Return r.ReadToEnd()
            End Using
        End Using
    End Function

    Private Shared Function Lines(ByVal text As String) As String()
        ' The separators are tried in order, so "a\r\nb" splits into "a" and "b" rather than
        ' leaving "a\r". RemoveEmptyEntries drops blank lines, so line counts include only
        ' non-empty lines.
        Return text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>
    ''' Answers the folder and file dialogs in turn with the given paths (OK) and records them; every
    ''' other window, and any dialog past the last path, gets the answerer's default answer.
    ''' </summary>
    Private Shared Function Pick(ByVal dialogs As List(Of Object), ByVal ParamArray paths As String()) As Func(Of Form, Boolean)
        ' The paths are used in the order the dialogs appear, e.g. source first, then destination.
        Dim coada As New Queue(Of String)(paths)
        Return Function(w As Form)
                   ' A dialog's window is recognised by its private "owner" field holding the
                   ' dialog object. Message boxes and other forms without that field yield Nothing
                   ' and fall through to the default answer.
                   Dim camp As FieldInfo = w.GetType().GetField("owner", BindingFlags.Instance Or BindingFlags.NonPublic)
                   Dim dialog As Object = If(camp Is Nothing, Nothing, camp.GetValue(w))
                   If Not (TypeOf dialog Is FolderBrowserDialog OrElse TypeOf dialog Is FileDialog) Then Return False
                   ' Every dialog is recorded, including those after the queue is empty. Tests can
                   ' therefore count how many dialogs a command asked, not only how many were
                   ' answered.
                   dialogs.Add(dialog)
                   ' Once the paths run out, Return False hands the dialog to the answerer's
                   ' default, which is Cancel in the tests that use Pick.
                   If coada.Count = 0 Then Return False
                   If Not Choose(coada.Dequeue())(w) Then w.DialogResult = DialogResult.OK
                   Return True
               End Function
    End Function

    ''' <summary>
    ''' Raises OnClick directly, with no real mouse input. For a CheckBox this runs its own toggle,
    ''' so Checked flips exactly as a user click would.
    ''' </summary>
    Private Shared Sub Click(ByVal c As Control)
        CallPrivate(c, "OnClick", EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' OnKeyDown is raised on the form itself, so the keys reach its handler regardless of which
    ''' control has focus.
    ''' </summary>
    Private Shared Sub Key(ByVal f As Form, ByVal k As Keys)
        CallPrivate(f, "OnKeyDown", New KeyEventArgs(k))
    End Sub

#End Region

#Region "start-up"

    <Fact>
    Public Sub StartUp_CreatesTheSettingsFolder_WritesTheLogHeader_AndFillsTheTypeListWithoutSync()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Assert.True(Directory.Exists(f.cale_fisiere_Setari))
        Dim tipuri As String() = Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
        ' The exact order matters: the F2 tests below rely on index 2 being the last type.
        Assert.Equal(New String() {"Copiere", "Zip", "FTP"}, tipuri)
        Assert.Equal(f.cale_fisiere_Setari, Settings.aplicatie_cale_Fisier_Log)
        Assert.NotEmpty(Lines(AppLog(f)))
        Assert.Equal(FormWindowState.Normal, f.WindowState)
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub StartUpCheck_WithoutTheProtectedFile_WarnsAndClosesTheWindow_KeepingTheSavedList()
        Dim root As String = NewRoot()
        SaveListFile(root, Entry(root, "sursa"))
        Dim f As TestForm1 = CreateMainForm(root)
        _forms.Add(f)
        Using a As New DialogAnswerer()
            CallPrivate(f, "aplicatie_start_ca_aplicatie_shown", f, EventArgs.Empty)
            ' Pumps for up to 5 s so the warning can be answered and the window can close itself.
            ' Seen then proves a box appeared.
            PumpUntil(Function() f.IsDisposed, 5000)
            Assert.NotEmpty(a.Seen)
        End Using
        Assert.True(f.IsDisposed)
        ' No type was added to the combo box, so the start-up that fills it never ran.
        Assert.Equal(0, Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").Items.Count)
        ' The one-entry list written before the check is still on disk, so refusing start did not
        ' remove it.
        Assert.Equal(1, SavedList(f).Count)
    End Sub

    <Fact>
    Public Sub AutoStart_RunsTheLoadedList_ThenExits()
        Dim root As String = NewRoot()
        Dim b As Backup = Entry(root, "sursa")
        SaveListFile(root, b)
        ' With a 1 s countdown, InitializeApplication starts the run itself and the window is
        ' expected to exit when it ends. The wait allows up to 60 s for that.
        Settings.aplicatie_porneste_Automat = True
        Settings.aplicatie_nr_Sec_porneste_automat = 1
        Dim f As TestForm1 = Create(root)
        Using New DialogAnswerer()
            CallPrivate(f, "InitializeApplication")
            Assert.True(PumpUntil(Function() f.IsDisposed, 60000), "the window did not exit after the run")
        End Using
        ' The entry is read back from the saved list file, so the window saved the entry's
        ' performed date before exiting.
        Dim dupa As Backup = SavedList(f)(0)
        Assert.NotEqual("Neefectuat", dupa.GetPerformedDate())
        ' GetDirectoryStructure is a shared value. A non-empty result shows the run used a dated
        ' subfolder, and the next line checks it exists under the destination.
        Assert.NotEqual(String.Empty, Backup.GetDirectoryStructure())
        Assert.True(Directory.Exists(Path.Combine(b.DestinationDirectory.FullName, Backup.GetDirectoryStructure())))
    End Sub

    <Fact>
    Public Sub Stop_DuringTheAutoStartCountdown_CancelsTheRun()
        Dim root As String = NewRoot()
        Dim b As Backup = Entry(root, "sursa")
        SaveListFile(root, b)
        Settings.aplicatie_porneste_Automat = True
        Settings.aplicatie_nr_Sec_porneste_automat = 20
        Dim f As TestForm1 = Create(root)
        Dim ceas As Stopwatch = Stopwatch.StartNew()
        ' A Windows Forms timer ticks on the window's own thread. Its tick can only arrive while
        ' InitializeApplication is pumping messages during the countdown. The tick stops the timer
        ' first, so Stop is clicked exactly once.
        Using t As New System.Windows.Forms.Timer With {.Interval = 1500}
            AddHandler t.Tick, Sub()
                                   t.Stop()
                                   Item(f, "StopButton").PerformClick()
                               End Sub
            t.Start()
            Using New DialogAnswerer()
                CallPrivate(f, "InitializeApplication")
            End Using
        End Using
        ' Finishing well under the 20 s countdown shows Stop ended the wait early rather than the
        ' countdown running out.
        Assert.True(ceas.Elapsed.TotalSeconds < 15)
        Assert.False(Flag(f, "_isAutoStarting"))
        Assert.True(Flag(f, "_autoStartAborted"))
        ' BackupThread is still Nothing, so no run thread was ever created.
        Assert.Null(GetField(f, "BackupThread"))
        Assert.False(f.IsDisposed)
    End Sub

#End Region

#Region "adding entries"

    <Fact>
    Public Sub AddFolder_OfEachType_AsksSourceAndDestination_ThenTheHiddenPrefixCheckRefusesIt()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        For tip As Integer = 0 To 2
            Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, "s" & tip)).FullName
            Dim dest As String = Directory.CreateDirectory(Path.Combine(root, "d" & tip)).FullName
            Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").SelectedIndex = tip
            Dim dialoguri As New List(Of Object)
            ' Cancel answers anything beyond the two paths, including the refusal box, which Pick
            ' passes over because it is not a dialog.
            Using a As New DialogAnswerer(DialogResult.Cancel, Pick(dialoguri, sursa, dest))
                Item(f, "MenuItem11").PerformClick()
                PumpUntil(Function() False, 300)
                Assert.Equal(2, dialoguri.Count)
                Assert.True(dialoguri.All(Function(d) TypeOf d Is FolderBrowserDialog))
                ' Seen counts the two folder dialogs as well, so the third window is the one shown
                ' after them.
                Assert.Equal(3, a.Seen.Count)
            End Using
            Assert.Equal(0, Lista(f).Items.Count)
        Next
        Assert.False(File.Exists(ListFile(f)))
    End Sub

    <Fact>
    Public Sub AddSeveral_StopsAfterTheFirstFolderIsRefused()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim s1 As String = Directory.CreateDirectory(Path.Combine(root, "s1")).FullName
        Dim d1 As String = Directory.CreateDirectory(Path.Combine(root, "d1")).FullName
        Dim dialoguri As New List(Of Object)
        Using New DialogAnswerer(DialogResult.Cancel, Pick(dialoguri, s1, d1, s1, d1))
            Item(f, "MenuItem15").PerformClick()
            PumpUntil(Function() False, 300)
        End Using
        Assert.Equal(2, dialoguri.Count)
        Assert.Equal(0, Lista(f).Items.Count)
    End Sub

    <Fact>
    Public Sub AddFile_AsksTheFileAndTheDestination()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim fisier As String = Path.Combine(root, "f.txt")
        File.WriteAllText(fisier, "x")
        Dim dest As String = Directory.CreateDirectory(Path.Combine(root, "d")).FullName
        Dim dialoguri As New List(Of Object)
        Using New DialogAnswerer(DialogResult.Cancel, Pick(dialoguri, fisier, dest))
            Item(f, "MenuItem17").PerformClick()
            PumpUntil(Function() False, 300, waitOutPauses:=True)
        End Using
        Assert.Equal(2, dialoguri.Count)
        Assert.IsType(Of OpenFileDialog)(dialoguri(0))
        Assert.IsType(Of FolderBrowserDialog)(dialoguri(1))
        Assert.Equal(0, Lista(f).Items.Count)
    End Sub

    <Fact>
    Public Sub AddSpecialFolder_Documents_AsksOnlyTheDestination()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim dest As String = Directory.CreateDirectory(Path.Combine(root, "d")).FullName
        Dim dialoguri As New List(Of Object)
        Using New DialogAnswerer(DialogResult.Cancel, Pick(dialoguri, dest))
            Item(f, "MenuItem19").PerformClick()
            PumpUntil(Function() False, 300)
        End Using
        Assert.Single(dialoguri)
        Assert.IsType(Of FolderBrowserDialog)(dialoguri(0))
    End Sub

    <Fact>
    Public Sub AddSpecialFolder_Favorites_WhichMonoLeavesEmpty_ShowsTheError_AndKeepsTheEntries()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Using a As New DialogAnswerer()
            Item(f, "MenuItem27").PerformClick()
            Add(f, Entry(root, "unu"))
            Item(f, "MenuItem27").PerformClick()
            Assert.Equal(2, a.Seen.Count)
        End Using
        Assert.Equal(1, Lista(f).Items.Count)
    End Sub

    <Fact>
    Public Sub FixedDestination_TheNextFolderTakesTheDestinationOfTheEntryBefore()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "prima"))
        Click(Ctl(Of CheckBox)(f, "CheckBox2"))
        Assert.True(Ctl(Of CheckBox)(f, "CheckBox2").Checked)
        Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, "a-doua")).FullName
        Dim dialoguri As New List(Of Object)
        Using New DialogAnswerer(DialogResult.Cancel, Pick(dialoguri, sursa))
            Item(f, "MenuItem11").PerformClick()
            PumpUntil(Function() False, 300)
        End Using
        Assert.Single(dialoguri)
        ' Saving writes the checkbox state into the destinatie_fixa setting, which the next line
        ' reads back.
        CallPrivate(f, "salveaza_lista_si_parametrii")
        Assert.True(Settings.destinatie_fixa)
    End Sub

#End Region

#Region "the list"

    <Fact>
    Public Sub DeleteSelected_RemovesTheSelectedEntry_AndSavesTheList()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b1 As Backup = Entry(root, "unu")
        Dim b2 As Backup = Entry(root, "doi")
        Add(f, b1, b2)
        Lista(f).Items(0).Selected = True
        Using New DialogAnswerer()
            Item(f, "ToolButton1").PerformClick()
        End Using
        Assert.Equal(1, Lista(f).Items.Count)
        Assert.Same(b2, Lista(f).Items(0).Tag)
        Assert.Equal(b2.SourceDirectory.FullName, SavedList(f).Single().SourceDirectory.FullName)
    End Sub

    <Fact>
    Public Sub DeleteAll_AnsweredYes_EmptiesAndSavesTheList()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "unu"), Entry(root, "doi"))
        Using New DialogAnswerer(DialogResult.Yes)
            Item(f, "MenuItem14").PerformClick()
        End Using
        Assert.Equal(0, Lista(f).Items.Count)
        Assert.Empty(SavedList(f))
    End Sub

    <Fact>
    Public Sub SaveAndReload_TheListAndTheGeneralParameters()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "unu"), Entry(root, "doi", Backup.BackupType.Zip))
        Form1.setari_backup_general.zile_stergere = 21
        CallPrivate(f, "salveaza_lista_si_parametrii")
        Form1.setari_backup_general = New Backup.Parametrii
        Dim g As TestForm1 = Start(root)
        ' Loading can fill the list after Start returns, so the test waits up to 10 s for both
        ' rows.
        Assert.True(PumpUntil(Function() Lista(g).Items.Count = 2, 10000))
        Assert.Equal(Path.Combine(root, "unu"), Lista(g).Items(0).Text)
        Assert.Equal(Path.Combine(root, "doi-dest"), Lista(g).Items(1).SubItems(1).Text)
        Assert.Same(Lista(g).Groups(1), Lista(g).Items(1).Group)
        Assert.Equal(21D, Form1.setari_backup_general.zile_stergere)
    End Sub

    ''' <summary>
    ''' An entry whose message delegate points at a method of a framework collection brings that
    ''' collection's type into the list file; loading refuses it, says so and resets the list.
    ''' </summary>
    <Fact>
    Public Sub SaveAndReload_AListFileHoldingAnotherType_IsRefusedAndReset()
        ' Binds the entry's message delegate to Remove on a StringCollection instance. Serializing
        ' the entry then pulls that collection into the file. CreateDelegate throws if Remove does
        ' not match the field's delegate type.
        Dim root As String = NewRoot()
        Dim b As Backup = Entry(root, "unu")
        Dim camp As FieldInfo = GetType(Backup).GetField("var_delegat_mesaje", BindingFlags.Instance Or BindingFlags.NonPublic)
        camp.SetValue(b, [Delegate].CreateDelegate(camp.FieldType, New System.Collections.Specialized.StringCollection(), "Remove"))
        SaveListFile(root, b)
        Dim g As TestForm1 = Create(root)
        Using a As New DialogAnswerer()
            ' Create does not load anything, so LoadBackupState runs once, alone, and must show a
            ' box about the refused file.
            CallPrivate(g, "LoadBackupState")
            Assert.NotEmpty(a.Seen)
        End Using
        Settle(g)
        Assert.Equal(0, Lista(g).Items.Count)
        ' The refused file is removed as well as the list being emptied.
        Assert.False(File.Exists(ListFile(g)))
    End Sub

    <Fact>
    Public Sub TickAll_UnticksAndTicksEveryEntry()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "unu"), Entry(root, "doi"))
        Dim toate As CheckBox = Ctl(Of CheckBox)(f, "CheckBox1")
        Click(toate)
        Assert.False(toate.Checked)
        Assert.True(Lista(f).Items.Cast(Of ListViewItem).All(Function(i) Not i.Checked))
        Click(toate)
        Assert.True(Lista(f).Items.Cast(Of ListViewItem).All(Function(i) i.Checked))
    End Sub

    <Fact>
    Public Sub TypeList_ChoosingATypeEnablesTheAddCommands()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        ' The four add commands are disabled by hand first, so only the selection handler can have
        ' enabled them again.
        For Each n As String In {"MenuItem15", "MenuItem17", "MenuItem16", "MenuItem12"}
            Item(f, n).Enabled = False
        Next
        Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").SelectedIndex = 2
        For Each n As String In {"MenuItem15", "MenuItem17", "MenuItem16", "MenuItem12"}
            Assert.True(Item(f, n).Enabled, n)
        Next
        Assert.True(Ctl(Of CheckBox)(f, "CheckBox2").Enabled)
    End Sub

    <Fact>
    Public Sub Keys_F2MovesToTheNextType_AndDeleteRemovesTheSelectedEntry()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b1 As Backup = Entry(root, "unu")
        Add(f, b1, Entry(root, "doi"))
        Key(f, Keys.F2)
        Assert.Equal(1, Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").SelectedIndex)
        Lista(f).Items(1).Selected = True
        Using New DialogAnswerer()
            Key(f, Keys.Delete)
        End Using
        Assert.Equal(1, Lista(f).Items.Count)
        Assert.Same(b1, Lista(f).Items(0).Tag)
    End Sub

    <Fact>
    Public Sub Keys_F2OnTheLastType_GoesBackToTheFirst()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").SelectedIndex = 2
        Using a As New DialogAnswerer()
            Key(f, Keys.F2)
            Assert.Empty(a.Seen)
        End Using
        Assert.Equal(0, Ctl(Of ToolStripComboBox)(f, "BackupTypeComboBox").SelectedIndex)
    End Sub

    <Fact>
    Public Sub Properties_OfOneEntry_TakeTheDialogsRetention_ForEveryEntryWithThatDestination()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "unu")
        Add(f, b)
        Lista(f).Items(0).Selected = True
        ' OK answers any other window raised during the command.
        Using New DialogAnswerer(DialogResult.OK,
            Function(w As Form)
                Dim d As Setari_Form = TryCast(w, Setari_Form)
                If d Is Nothing Then Return False
                DirectCast(GetType(Setari_Form).GetProperty("CheckBox02", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(d, Nothing), CheckBox).Checked = True
                DirectCast(GetType(Setari_Form).GetProperty("NumericUpDown01", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(d, Nothing), NumericUpDown).Value = 30
                DirectCast(GetType(Setari_Form).GetProperty("Button01", BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).GetValue(d, Nothing), Button).PerformClick()
                Return True
            End Function)
            Item(f, "BackupSettingsMenuItem").PerformClick()
        End Using
        Assert.True(b.param_backup.sterge_automat)
        Assert.Equal(30D, b.param_backup.zile_stergere)
        Assert.StartsWith("30", Lista(f).Items(0).SubItems(5).Text)
        Assert.True(File.Exists(ListFile(f)))
    End Sub

    <Fact>
    Public Sub RefreshInfo_FillsTheSourceInformation()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "unu")
        Add(f, b)
        Lista(f).Items(0).SubItems(2).Text = "-"
        Item(f, "MenuItem29").PerformClick()
        Settle(f)
        Assert.Equal(directoare.GetDirectorySummary(b.SourceDirectory.FullName).ToSummaryString(), Lista(f).Items(0).SubItems(2).Text)
    End Sub

    <Fact>
    Public Sub StopRefresh_AbortsTheSourceInformationThread()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "mare")
        For i As Integer = 0 To 199
            Dim d As String = Directory.CreateDirectory(Path.Combine(b.SourceDirectory.FullName, "d" & i)).FullName
            For j As Integer = 0 To 49
                File.WriteAllText(Path.Combine(d, "f" & j), "x")
            Next
        Next
        Add(f, b)
        Item(f, "MenuItem29").PerformClick()
        Assert.True(PumpUntil(Function() Flag(f, "_isCalculatingInfo"), 10000))
        ' The thread is captured before stopping, because its state is checked after the window
        ' has dropped its flag.
        Dim fir As Thread = DirectCast(GetField(f, "_backgroundThread"), Thread)
        Using a As New DialogAnswerer()
            Item(f, "StopSourceInfoMenuItem").PerformClick()
            Assert.Empty(a.Seen)
        End Using
        Assert.False(Flag(f, "_isCalculatingInfo"))
        ' ThreadState is a bit set. A non-zero And shows at least one of abort requested, aborted
        ' or stopped is set.
        Assert.NotEqual(0, fir.ThreadState And (ThreadState.AbortRequested Or ThreadState.Aborted Or ThreadState.Stopped))
        Assert.True(PumpUntil(Function() Not fir.IsAlive, 30000))
    End Sub

    <Fact>
    Public Sub GoToLogFile_OfAnEntryNeverRun_SaysThereIsNone()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "unu"))
        Lista(f).Items(0).Selected = True
        Using a As New DialogAnswerer()
            Item(f, "MenuItem28").PerformClick()
            Assert.Single(a.Seen)
        End Using
    End Sub

#End Region

#Region "runs"

    <Fact>
    Public Sub Start_MakesTheDatedFolder_WritesTheJobLog_AndMailsTheReport()
        Dim root As String = NewRoot()
        Dim cutie As String = Path.Combine(root, "cutie")
        Dim port As Integer = FreePort()
        Dim server As Process = StartMailServer(cutie, port)
        Try
            Dim f As TestForm1 = Start(root)
            Settings.mail_nu_trimite = False
            Settings.mail_trimite = True
            Settings.server_mail = "127.0.0.1"
            Settings.port_server_mail = port
            Settings.adresa_mail_destinatar = "destinatar@example.ro"
            Settings.adresa_mail_expeditor = "backup@example.ro"
            Dim b As Backup = Entry(root, "sursa")
            Dim b2 As Backup = Entry(root, "doi")
            b.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows
            b2.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows
            Add(f, b, b2)
            Using a As New DialogAnswerer()
                ' No box is expected during the run, because the error summary is off and both
                ' entries succeed.
                Ctl(Of ToolStripSplitButton)(f, "SplitButton2").PerformButtonClick()
                WaitRun(f)
                Assert.Empty(a.Seen)
            End Using
            Dim datat As String = Path.Combine(b.DestinationDirectory.FullName, Backup.GetDirectoryStructure())
            ' Trailing slashes are trimmed so the comparison is not thrown off by a separator. The
            ' paths differ only when the dated structure is non-empty.
            Assert.NotEqual(b.DestinationDirectory.FullName.TrimEnd("/"c), datat.TrimEnd("/"c))
            Assert.True(Directory.Exists(datat))
            Assert.Equal(datat, b.GetLogFile().DirectoryName)
            Assert.True(b.GetLogFile().Exists)
            For Each rand As ListViewItem In Lista(f).Items
                Assert.Equal("Ok", rand.SubItems(4).Text)
                ' ParseExact throws if the date column is not in dd/MM/yyyy HH:mm:ss, which fails
                ' the test.
                DateTime.ParseExact(rand.SubItems(3).Text, "dd/MM/yyyy HH:mm:ss", CultureInfo.InvariantCulture)
            Next
            Assert.Contains(b2.SourceDirectory.FullName, Ctl(Of TextBox)(f, "TextBox1").Text)
            ' The shared report event of Backup has no handlers left once the run has finished.
            Assert.Null(GetField(GetType(Backup), "raport_final_backupEvent"))
            Dim mesaj As String = ReceivedMail(cutie)
            Assert.Contains("destinatar@example.ro", mesaj)
            Assert.Contains("Raportul salvarilor", mesaj)
            ' The report must not show any entry as not performed.
            Assert.DoesNotContain("Neefectuat", mesaj)
        Finally
            server.Kill()
            server.WaitForExit(5000)
        End Try
    End Sub

    <Fact>
    Public Sub PlainCopy_RunsWithoutADatedFolder()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "sursa")
        Add(f, b)
        Using New DialogAnswerer()
            Item(f, "MenuItem26").PerformClick()
            WaitRun(f)
        End Using
        Assert.Equal(String.Empty, Backup.GetDirectoryStructure())
        Assert.Equal(b.DestinationDirectory.FullName.TrimEnd("/"c), b.GetLogFile().DirectoryName.TrimEnd("/"c))
        Assert.Empty(Directory.GetDirectories(b.DestinationDirectory.FullName).Where(Function(d) Not Path.GetFileName(d) = "sursa"))
    End Sub

    <Fact>
    Public Sub PlainCopy_AnEntryWhoseSourceIsMissing_ShowsTheErrorOnItsOwnRow()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b2 As Backup = Entry(root, "doi")
        Dim b3 As Backup = Entry(root, "trei")
        b3.param_backup.parametrii_copiere.tip_copiere = Copiere.parametrii.TransferMode.Windows
        Add(f, Entry(root, "unu"), b2, b3)
        Lista(f).Items(0).Selected = True
        Using New DialogAnswerer()
            Item(f, "ToolButton1").PerformClick()
        End Using
        Directory.Delete(b2.SourceDirectory.FullName, True)
        Using New DialogAnswerer()
            Item(f, "MenuItem26").PerformClick()
            WaitRun(f)
        End Using
        Assert.Equal("Eroare", Lista(f).Items(0).SubItems(4).Text)
        Assert.Equal("Ok", Lista(f).Items(1).SubItems(4).Text)
    End Sub

    <Fact>
    Public Sub PlainCopy_AnFtpJobWhoseUploadFails_KeepsItsOldBackups()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "sursa", Backup.BackupType.FTP)
        b.param_backup.sterge_automat = True
        With b.param_backup.parametrii_ftp
            .server_ftp = "127.0.0.1:" & FreePort().ToString
            .utilizator = "u"
            .parola = New Decryptor().cr("p")
            .reincerca_upload = False
        End With
        ' FastZip's arguments are the zip path, the folder to pack, recursion on and no file
        ' filter.
        Call New ICSharpCode.SharpZipLib.Zip.FastZip().CreateZip(Path.Combine(b.DestinationDirectory.FullName, "sursa.zip"), b.SourceDirectory.FullName, True, Nothing)
        Add(f, b)
        Using New DialogAnswerer()
            Item(f, "MenuItem26").PerformClick()
            WaitRun(f)
        End Using
        Assert.Equal(Backup.tip_status.Eroare, b.GetFtpUploadStatus())
        Assert.Contains("Nu voi sterge directorul " & b.DestinationDirectory.FullName, AppLog(f))
    End Sub

    ''' <summary>
    ''' The menu item starts RunSimulation on a worker thread, where the engine shows the simulation
    ''' result in a message box; Mono deadlocks now and then when a box on a worker thread is
    ''' closed while the window's thread pumps, so the test runs the worker on the window's thread.
    ''' </summary>
    <Fact>
    Public Sub Simulate_TheSelectedEntry_ShowsItsReportInTheInfoBox_AndCopiesNothing()
        ' Setting _isSimulating by hand gives the state the menu item would set before starting
        ' the worker. RunSimulation must clear it again.
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b As Backup = Entry(root, "sursa")
        Add(f, b)
        SetField(f, "_isSimulating", True)
        Using a As New DialogAnswerer()
            CallPrivate(f, "RunSimulation", b)
            Assert.NotEmpty(a.Seen)
        End Using
        Assert.False(Flag(f, "_isSimulating"))
        Assert.Contains(b.SourceDirectory.FullName, Ctl(Of TextBox)(f, "TextBox1").Text)
        ' The destination stays empty, so simulating copied nothing.
        Assert.Empty(Directory.GetFileSystemEntries(b.DestinationDirectory.FullName))
    End Sub

    <Fact>
    Public Sub ElapsedTimer_CountsWhileARunIsActive_AndStopsAfter()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        SetField(f, "_isRunning", True)
        CallPrivate(f, "StartElapsedTimer")
        Dim ceas As ToolStripItem = Item(f, "ElapsedStatusLabel")
        Dim inceput As String = ceas.Text
        Assert.True(PumpUntil(Function() ceas.Text <> inceput, 5000))
        SetField(f, "_isRunning", False)
        Assert.True(PumpUntil(Function() Not Ctl(Of System.Windows.Forms.Timer)(f, "ElapsedTimer").Enabled, 5000))
    End Sub

    <Fact>
    Public Sub CountdownTimer_ShowsTheSecondsLeft_AndStopsAtOne()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        SetField(f, "_autoStartDelaySeconds", 3)
        CallPrivate(f, "StartCountdown")
        Dim eticheta As ToolStripItem = Item(f, "StatusLabel1")
        Assert.True(PumpUntil(Function() eticheta.Text = "2", 5000))
        Assert.True(PumpUntil(Function() Not Ctl(Of System.Windows.Forms.Timer)(f, "CountdownTimer").Enabled, 5000))
    End Sub

    <Fact>
    Public Sub CountdownTimer_ATickMoreThanASecondLate_StillStops()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        SetField(f, "_autoStartDelaySeconds", 2)
        CallPrivate(f, "StartCountdown")
        Thread.Sleep(2100)
        Assert.True(PumpUntil(Function() Not Ctl(Of System.Windows.Forms.Timer)(f, "CountdownTimer").Enabled, 3000))
    End Sub

#End Region

#Region "drives, log and other windows"

    <Fact>
    Public Sub DrivePanel_ListsTheDrives_AndRefreshes()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim unitati As ListView = Ctl(Of ListView)(f, "ListView2")
        Assert.True(PumpUntil(Function() unitati.Items.Count > 0, 10000))
        unitati.Items.Clear()
        Item(f, "RefreshDrivesMenuItem").PerformClick()
        Assert.True(PumpUntil(Function() unitati.Items.Count > 0, 10000))
        Assert.Contains(unitati.Items.Cast(Of ListViewItem), Function(i) i.Text = "/")
    End Sub

    <Fact>
    Public Sub ApplicationLog_GetsTheListSavingAndTheClosing()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim inainte As Integer = Lines(AppLog(f)).Length
        CallPrivate(f, "salveaza_lista_si_parametrii")
        Assert.Contains("Scriu c:\Setari.dat", AppLog(f))
        f.Close()
        ' Close on a shown, non-modal window also disposes it.
        Assert.True(f.IsDisposed)
        Assert.True(Lines(AppLog(f)).Length >= inainte + 2)
        Assert.Contains("Scriu c:\Setari.dat", f.log_aplicatie_pt_email.ToString())
    End Sub

    <Fact>
    Public Sub Closing_IsRefusedWhileARunIsActive()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        SetField(f, "_isRunning", True)
        Using a As New DialogAnswerer()
            f.Close()
            Assert.Single(a.Seen)
        End Using
        Assert.False(f.IsDisposed)
        Assert.True(f.Visible)
        SetField(f, "_isRunning", False)
        f.Close()
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub NewEntryValidation_ADestinationInsideTheSource_IsRefusedBeforeThePrefixCheck()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, "sursa")).FullName
        Dim dest As String = Directory.CreateDirectory(Path.Combine(sursa, "copii")).FullName
        Lista(f).Items.Add(sursa).SubItems.Add(dest)
        SetField(f, "_entryRejected", True)
        Using a As New DialogAnswerer()
            CallPrivate(f, "ValidateBackupPath", sursa, dest, 0)
            Assert.Single(a.Seen)
        End Using
        Assert.Equal(0, Lista(f).Items.Count)
        Assert.True(Flag(f, "_entryRejected"))
        ' The last log line must not name the source, so no acceptance was logged. The sibling
        ' test below checks the opposite.
        Assert.DoesNotContain(sursa, Lines(AppLog(f)).Last())
    End Sub

    <Fact>
    Public Sub NewEntryValidation_ASiblingDestinationBeginningWithTheSourceName_IsNotTakenAsInsideIt()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, "sursa")).FullName
        Dim dest As String = Directory.CreateDirectory(Path.Combine(root, "sursa-copii")).FullName
        Lista(f).Items.Add(sursa).SubItems.Add(dest)
        Using New DialogAnswerer()
            CallPrivate(f, "ValidateBackupPath", sursa, dest, 0)
        End Using
        Assert.Contains(sursa, Lines(AppLog(f)).Last())
    End Sub

    <Fact>
    Public Sub Retention_NewDaysGoToEveryEntrySavingIntoThatFolder()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim b1 As Backup = Entry(root, "unu")
        Dim b2 As Backup = Entry(root, "doi")
        Dim b3 As Backup = Entry(root, "trei")
        b2.DestinationDirectory(b1.DestinationDirectory)
        Add(f, b1, b2, b3)
        Lista(f).Items(1).SubItems(1).Text = b1.DestinationDirectory.FullName
        ' 14 days with automatic deletion go to b1 and b2, which save into that folder. Their rows
        ' show days starting with "14", while b3 and its "Nu" column stay untouched.
        CallPrivate(f, "UpdateRetention", 14D, b1.DestinationDirectory.FullName, True)
        Assert.True(b1.param_backup.sterge_automat AndAlso b2.param_backup.sterge_automat)
        Assert.Equal(14D, b2.param_backup.zile_stergere)
        Assert.StartsWith("14", Lista(f).Items(1).SubItems(5).Text)
        Assert.False(b3.param_backup.sterge_automat)
        Assert.Equal("Nu", Lista(f).Items(2).SubItems(5).Text)
    End Sub

    <Fact>
    Public Sub SettingsMenu_OpensTheGeneralSettings_AndCancelKeepsThem()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim inainte As Backup.Parametrii = Form1.setari_backup_general
        Using a As New DialogAnswerer(DialogResult.Cancel)
            Item(f, "MenuItem6").PerformClick()
            Assert.IsType(Of Setari_Form)(a.Seen.First())
        End Using
        Assert.Same(inainte, Form1.setari_backup_general)
    End Sub

    <Fact>
    Public Sub SchedulerMenu_WithEntriesInTheList_OpensTheScheduler()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Add(f, Entry(root, "unu"))
        Using a As New DialogAnswerer(DialogResult.Cancel)
            Item(f, "SchedulerMenuItem").PerformClick()
            Assert.Contains(a.Seen, Function(w) TypeOf w Is programator_Form)
        End Using
    End Sub

    <Fact>
    Public Sub MapDriveMenu_OpensTheNetworkDriveWindow_ThenRefreshesTheDrives()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim unitati As ListView = Ctl(Of ListView)(f, "ListView2")
        PumpUntil(Function() unitati.Items.Count > 0, 10000)
        unitati.Items.Clear()
        Using a As New DialogAnswerer(DialogResult.Cancel)
            Item(f, "MapNetworkDriveMenuItem").PerformClick()
            Assert.Contains(a.Seen, Function(w) TypeOf w Is mapeaza_unitate_Form)
        End Using
        Assert.True(PumpUntil(Function() unitati.Items.Count > 0, 10000))
    End Sub

    <Fact>
    Public Sub SystemInfoMenu_OpensTheSystemInformationWindow()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Item(f, "MenuItem9").PerformClick()
        Assert.True(PumpUntil(Function() Application.OpenForms.OfType(Of info_sistem_form)().Any(Function(w) w.Visible), 20000))
        Dim fereastra As info_sistem_form = Application.OpenForms.OfType(Of info_sistem_form)().First()
        fereastra.Invoke(New MethodInvoker(AddressOf fereastra.Close))
        Assert.True(PumpUntil(Function() Not Application.OpenForms.OfType(Of info_sistem_form)().Any(), 10000))
        fereastra.Dispose()
    End Sub

    <Fact>
    Public Sub RegisterMenu_OpensTheRegistrationWindow_WithTheComputerCode()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim cod As String = Nothing
        Using a As New DialogAnswerer(DialogResult.Cancel,
            Function(w As Form)
                If TypeOf w Is Inregistreaza_Form Then cod = w.Controls.Find("cod_unic_calculator_TextBox", True).First().Text
                Return False
            End Function)
            CallPrivate(f, "OnRegisterClicked", Nothing, EventArgs.Empty)
            Assert.Contains(a.Seen, Function(w) TypeOf w Is Inregistreaza_Form)
        End Using
        Assert.False(String.IsNullOrEmpty(f.inter))
        Assert.Equal(f.inter, cod)
    End Sub

    <Fact>
    Public Sub ComputerCodeMenu_ShowsTheComputerCode()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Dim cod As String = Nothing
        Using a As New DialogAnswerer(DialogResult.Cancel,
            Function(w As Form)
                If TypeOf w Is Cod_calculator_Form Then cod = w.Controls.Find("cod_unic_calculator_TextBox", True).First().Text
                Return False
            End Function)
            Item(f, "ComputerCodeMenuItem").PerformClick()
            Assert.Contains(a.Seen, Function(w) TypeOf w Is Cod_calculator_Form)
        End Using
        Assert.Equal(f.inter, cod)
    End Sub

    <Fact>
    Public Sub AboutMenu_ShowsTheAboutWindow()
        Dim root As String = NewRoot()
        Dim f As TestForm1 = Start(root)
        Using New DialogAnswerer()
            Item(f, "MenuItem3").PerformClick()
            Assert.True(PumpUntil(Function() Application.OpenForms.OfType(Of Despre_Form)().Any(Function(w) w.Visible), 10000))
        End Using
    End Sub

#End Region

End Class
