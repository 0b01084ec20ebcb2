Imports System.Net
Imports System.Reflection
Imports Microsoft.Win32.TaskScheduler
Imports WindowsApplication1

''' <summary>
''' The scheduler, network-drive, system-information, registration, computer-code and about
''' windows, behind the start-up check, on data each test makes. They talk to the main window's
''' default instance (My.Forms.Form1) and to My.Settings, which are changed in memory only and put
''' back after each test; the scheduler's tasks live in the Task Scheduler stand-in.
''' </summary>
Public Class WindowsTests
    Implements IDisposable

    ''' <summary>
    ''' Settings the tests change, read by name from My.Settings. The constructor copies each value
    ''' into _setari before writing any of them, and Dispose writes them back, so a test's changes
    ''' live in memory only and end with the test. The licence, owner and auto-start entries are not
    ''' reset by the constructor, but they are still put back.
    ''' </summary>
    Private Shared ReadOnly SetariAtinse As String() = {"backup_manual", "rulare_automata", "este_lansat_la_fiecare", "luni", "marti", "miercuri", "joi", "vineri", "sambata", "duminica", "Data_start", "ora_start", "Trezeste_calculatorul", "inchide_calculatorul", "interval_inchidere", "aplicatie_porneste_Automat", "licenta", "detinator_licenta"}

    ''' <summary>
    ''' Setting name to the value it had before the test, filled in the constructor.
    ''' </summary>
    Private ReadOnly _setari As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Windows made by Deschide and Creeaza; Dispose disposes each one not yet disposed.
    ''' </summary>
    Private ReadOnly _forms As New List(Of Form)
    ''' <summary>
    ''' Each test instance gets its own temporary folder, removed in Dispose.
    ''' </summary>
    Private ReadOnly _root As String = NewTempFolder()
    ''' <summary>
    ''' The program's shared backup parameters as they were. The constructor replaces them with a
    ''' new Backup.Parametrii so each test starts from fresh parameters, and Dispose puts these
    ''' back.
    ''' </summary>
    Private ReadOnly _general As Backup.Parametrii = Form1.setari_backup_general
    Private ReadOnly _main As Form1

    ''' <summary>
    ''' Listeners that earlier tests' windows left on Shared events are dropped first. The settings
    ''' are copied before the defaults below are written; otherwise Dispose would restore those
    ''' defaults rather than the earlier values.
    ''' </summary>
    Public Sub New()
        ClearSharedEvents()
        For Each nume As String In SetariAtinse
            _setari(nume) = Settings(nume)
        Next
        ' Reading My.Forms.Form1 makes the default main window if there is none. The windows under
        ' test talk to this instance, and Dispose disposes it.
        _main = DefaultMain()
        Form1.setari_backup_general = New Backup.Parametrii
        ' Starts from an empty Task Scheduler root folder, so TaskInregistrat's Single and the
        ' Assert.Empty checks see only what the test registers.
        StergeTaskuri()
        ' A stored schedule every test starts from: manual, daily, every day, no day, no shutdown.
        Settings.backup_manual = True
        ' Index 0 of AutomaticRunComboBox is the choice stored as 0; the weekly test stores 1.
        Settings.rulare_automata = 0
        Settings.este_lansat_la_fiecare = 1
        For Each zi As String In {"luni", "marti", "miercuri", "joi", "vineri", "sambata", "duminica"}
            Settings(zi) = False
        Next
        Settings.Trezeste_calculatorul = False
        Settings.inchide_calculatorul = False
        Settings.interval_inchidere = 30
        Settings.ora_start = Date.Now
        Settings.Data_start = Date.Today
    End Sub

    ''' <summary>
    ''' The windows are disposed inside an answerer that says No to any box they open while closing.
    ''' The settings are restored only after that, so anything a window stores as it closes is
    ''' overwritten.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using New DialogAnswerer(DialogResult.No)
            For Each f As Form In _forms
                If Not f.IsDisposed Then f.Dispose()
            Next
        End Using
        StergeTaskuri()
        For Each pereche As KeyValuePair(Of String, Object) In _setari
            Settings(pereche.Key) = pereche.Value
        Next
        ' The default main window is disposed and the default instance dropped, so the next test's
        ' DefaultMain builds a new one.
        _main.Dispose()
        SetDefaultMain(Nothing)
        Form1.setari_backup_general = _general
        ' A failed delete is ignored and leaves the folder behind.
        Try
            Directory.Delete(_root, True)
        Catch
        End Try
    End Sub

#Region "helpers"

    ''' <summary>The name the scheduler registers its task under (My.Application.Info.AssemblyName).</summary>
    Private Shared Function NumeTask() As String
        ' The assembly name, read from My.Application.Info through InfoAplicatie, is the name the
        ' scheduler's task is registered under.
        Return CStr(InfoAplicatie("AssemblyName"))
    End Function

    ''' <summary>
    ''' Deletes, by name, every task in the root folder, not only the program's.
    ''' </summary>
    Private Shared Sub StergeTaskuri()
        Dim serviciu As New TaskService()
        For Each tsk As Task In serviciu.RootFolder.Tasks
            serviciu.RootFolder.DeleteTask(tsk.Name)
        Next
    End Sub

    ''' <summary>
    ''' Makes, records and shows a window. Show raises Load, and the one DoEvents lets messages
    ''' posted meanwhile, such as Shown, run before the test reads the controls.
    ''' </summary>
    Private Function Deschide(Of T As {Form, New})() As T
        Dim f As New T
        _forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' Makes and records a window without showing it. Reading Handle creates its native window, so
    ''' the test can call its handlers directly.
    ''' </summary>
    Private Function Creeaza(Of T As {Form, New})() As T
        Dim f As New T
        _forms.Add(f)
        Dim h As IntPtr = f.Handle
        Return f
    End Function

    ''' <summary>
    ''' Single throws unless exactly one task carries the program's name.
    ''' </summary>
    Private Shared Function TaskInregistrat() As Task
        Return New TaskService().RootFolder.Tasks.Single(Function(tsk) tsk.Name = NumeTask())
    End Function

    ''' <summary>
    ''' My.MyProject is reached by reflection because it belongs to the program's assembly. nume is
    ''' a property of My.Application.Info, such as AssemblyName, Version or ProductName.
    ''' </summary>
    Private Shared Function InfoAplicatie(ByVal nume As String) As Object
        Dim aplicatie As Object = MyProjectMember("Application")
        Dim info As Object = aplicatie.GetType().GetProperty("Info").GetValue(aplicatie, Nothing)
        Return info.GetType().GetProperty(nume).GetValue(info, Nothing)
    End Function

#End Region

#Region "scheduler"

    <Fact>
    Public Sub Scheduler_AutomaticDailySave_RegistersTheTaskAndStoresTheSchedule()
        Dim f As programator_Form = Deschide(Of programator_Form)()
        f.AutomaticRadioButton.Checked = True
        f.AutomaticRunComboBox.SelectedIndex = 0
        f.RunEveryNumericUpDown.Value = 3
        f.StartDatePicker.Value = New Date(2030, 5, 17)
        ' Seconds are dropped from the start: 9:07:45 on the picked day is registered as 9:07:00.
        f.StartTimePicker.Value = New Date(2030, 5, 17, 9, 7, 45)
        f.WakeComputerCheckBox.Checked = True

        ' A successful automatic save opens exactly one message box, answered OK.
        Using d As New DialogAnswerer()
            f.SaveButton.PerformClick()
            Assert.Single(d.Seen)
        End Using

        Dim definitie As TaskDefinition = TaskInregistrat().Definition
        ' The first choice with Run every 3 gives a single daily trigger every 3 days, and the
        ' same 3 is stored as the Decimal este_lansat_la_fiecare.
        Dim zilnic As DailyTrigger = Assert.IsType(Of DailyTrigger)(Assert.Single(definitie.Triggers))
        Assert.Equal(3S, zilnic.DaysInterval)
        Assert.Equal(New Date(2030, 5, 17, 9, 7, 0), zilnic.StartBoundary)
        Assert.True(definitie.Settings.WakeToRun)
        ' The task's one action runs an executable named after the assembly.
        Assert.Equal(NumeTask() & ".exe", Path.GetFileName(Assert.IsType(Of ExecAction)(Assert.Single(definitie.Actions)).Path))
        Assert.False(Settings.backup_manual)
        ' Automatic start is switched on by the save and restored from the copy afterwards.
        Assert.True(Settings.aplicatie_porneste_Automat)
        Assert.Equal(0, Settings.rulare_automata)
        Assert.Equal(3D, Settings.este_lansat_la_fiecare)
        Assert.Equal(New Date(2030, 5, 17), Settings.Data_start)
        ' A successful save closes and disposes the window.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Scheduler_ManualSave_DeletesTheTask()
        ' The stored state is automatic, and a task with a logon trigger is registered under the
        ' program's name, so the manual save has something to delete.
        Settings.backup_manual = False
        Dim serviciu As New TaskService()
        Dim definitie As TaskDefinition = serviciu.NewTask()
        definitie.Triggers.Add(New LogonTrigger())
        serviciu.RootFolder.RegisterTaskDefinition(NumeTask(), definitie)
        Dim f As programator_Form = Deschide(Of programator_Form)()

        f.ManualRadioButton.Checked = True
        Using d As New DialogAnswerer()
            f.SaveButton.PerformClick()
            ' Switching to manual saves without any message box.
            Assert.Empty(d.Seen)
        End Using

        Assert.DoesNotContain(serviciu.RootFolder.Tasks, Function(tsk) tsk.Name = NumeTask())
        Assert.True(Settings.backup_manual)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Scheduler_WeeklyChoice_ChecksTheDaysIntoTheTriggerWithTheWeekInterval()
        Dim f As programator_Form = Deschide(Of programator_Form)()
        f.AutomaticRadioButton.Checked = True
        ' Index 1 is the weekly choice. The same Run every box then counts weeks, so 2 gives a
        ' trigger every second week.
        f.AutomaticRunComboBox.SelectedIndex = 1
        f.MondayCheckBox.Checked = True
        f.FridayCheckBox.Checked = True
        f.RunEveryNumericUpDown.Value = 2

        Using New DialogAnswerer()
            f.SaveButton.PerformClick()
        End Using

        Dim saptamanal As WeeklyTrigger = Assert.IsType(Of WeeklyTrigger)(Assert.Single(TaskInregistrat().Definition.Triggers))
        ' The checked boxes become the trigger's day flags. The settings of the two checked days
        ' are stored True, while that of an unchecked day stays False.
        Assert.Equal(DaysOfTheWeek.Monday Or DaysOfTheWeek.Friday, saptamanal.DaysOfWeek)
        Assert.Equal(2S, saptamanal.WeeksInterval)
        Assert.True(Settings.luni And Settings.vineri And Not Settings.marti)
        Assert.Equal(1, Settings.rulare_automata)
    End Sub

    <Fact>
    Public Sub Scheduler_WeeklyWithoutADay_IsRefusedAndNothingIsRegisteredOrStored()
        Dim f As programator_Form = Deschide(Of programator_Form)()
        f.AutomaticRadioButton.Checked = True
        f.AutomaticRunComboBox.SelectedIndex = 1
        f.RunEveryNumericUpDown.Value = 4

        Using d As New DialogAnswerer()
            f.SaveButton.PerformClick()
            ' The refusal is one message box. After it no task exists, the stored schedule keeps
            ' the constructor's manual mode and interval 1 rather than 4, and the window stays
            ' open.
            Assert.Single(d.Seen)
        End Using

        Assert.Empty(New TaskService().RootFolder.Tasks)
        Assert.True(Settings.backup_manual)
        Assert.Equal(1D, Settings.este_lansat_la_fiecare)
        Assert.True(f.Visible)
    End Sub

    <Fact>
    Public Sub Scheduler_HelpButtonWithTheShutdownBoxChecked_RaisesNoError()
        Dim f As programator_Form = Deschide(Of programator_Form)()
        f.CloseComputerCheckBox.Checked = True

        Using New DialogAnswerer()
            ' Record.Exception returns Nothing when no exception escapes the click; the answerer
            ' closes any box the click opens.
            Assert.Null(Record.Exception(Sub() f.CancelButton.PerformClick()))
        End Using
    End Sub

#End Region

#Region "network drive"

    <Fact>
    Public Sub NetworkDrive_Load_ListsTheFreeLettersAndTheKnownMappings()
        ' A known mapping on the first drive the system reports, with a UNC path and a user.
        Dim mapare As New Backup.unitatate_retea
        mapare.SetDrive(New DriveInfo(DriveInfo.GetDrives()(0).Name))
        mapare.SetMappedPath("\\server\share")
        mapare.SetUser("utilizator")
        Form1.setari_backup_general.lista_unitati_mapate.Add(mapare)

        Dim f As mapeaza_unitate_Form = Deschide(Of mapeaza_unitate_Form)()

        Dim litere As List(Of String) = f.UnitComboBox.Items.Cast(Of String)().ToList()
        ' The expected letters run from A: to Y: (25 letters from A, so Z: is never offered),
        ' minus any letter an existing drive name starts with. With only C: present, that leaves
        ' 24 entries: A:, B:, D: … Y:.
        Assert.Equal(Enumerable.Range(AscW("A"c), 25).Select(Function(c) ChrW(c) & ":").Where(Function(l) Not DriveInfo.GetDrives().Any(Function(u) u.Name.ToUpper().StartsWith(l))), litere)
        ' L: is the preselected letter.
        Assert.Equal("L:", f.UnitComboBox.SelectedItem)
        ' The one mapping gives one row whose Tag is the same object, with the path in the second
        ' column and the user label in the third.
        Dim rand As ListViewItem = Assert.Single(f.UnitListView.Items.Cast(Of ListViewItem)())
        Assert.Same(mapare, rand.Tag)
        Assert.Equal("\\server\share", rand.SubItems(1).Text)
        Assert.Contains("Utilizator resursa", rand.SubItems(2).Text)
        ' Map stays disabled on load; the path check tested below is what enables it.
        Assert.False(f.MapButton.Enabled)
    End Sub

    <Fact>
    Public Sub NetworkDrive_Map_WithoutNetUse_ShowsTheErrorRecordsNothingAndCloses()
        Dim f As mapeaza_unitate_Form = Creeaza(Of mapeaza_unitate_Form)()
        f.DirectoryTextBox.Text = "\\server\share"
        f.UnitComboBox.Items.Add("L:")
        f.UnitComboBox.SelectedIndex = 0

        Using d As New DialogAnswerer()
            ' The handler is called by name with a Nothing sender.
            CallPrivate(f, "Mapeaza_Button_Click", Nothing, EventArgs.Empty)
            ' Mapping is expected to fail here: one error box, no mapping recorded, and the window
            ' disposed.
            Assert.Single(d.Seen)
        End Using

        Assert.Empty(Form1.setari_backup_general.lista_unitati_mapate)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub NetworkDrive_RecordWithoutMapping_WithoutDriveLetters_ShowsTheErrorAndResetsTheWindow()
        Dim f As mapeaza_unitate_Form = Creeaza(Of mapeaza_unitate_Form)()
        f.DirectoryTextBox.Text = "\\server\share"
        f.UserTextBox.Text = "utilizator"
        f.UnitComboBox.Items.Add("L:")
        f.UnitComboBox.SelectedIndex = 0
        ' The add button is enabled by hand, as the path check would do.
        f.AddToListButton.Enabled = True

        Using d As New DialogAnswerer()
            CallPrivate(f, "Adauga_in_lista_unitati_Button_Click", Nothing, EventArgs.Empty)
            ' One error box appears. Nothing is recorded, both text boxes are cleared, and the add
            ' button is disabled again.
            Assert.Single(d.Seen)
        End Using

        Assert.Empty(Form1.setari_backup_general.lista_unitati_mapate)
        Assert.Equal(String.Empty, f.DirectoryTextBox.Text)
        Assert.Equal(String.Empty, f.UserTextBox.Text)
        Assert.False(f.AddToListButton.Enabled)
    End Sub

    <Fact>
    Public Sub NetworkDrive_Delete_RemovesTheSelectedMappingFromTheListAndTheSettings()
        Dim pastrata As New Backup.unitatate_retea
        pastrata.SetMappedPath("\\server\pastrata")
        Dim stearsa As New Backup.unitatate_retea
        stearsa.SetMappedPath("\\server\stearsa")
        Form1.setari_backup_general.lista_unitati_mapate.Add(pastrata)
        Form1.setari_backup_general.lista_unitati_mapate.Add(stearsa)
        Dim f As mapeaza_unitate_Form = Creeaza(Of mapeaza_unitate_Form)()
        Dim lista As ListView = f.UnitListView
        ' Each row carries its mapping in Tag. The handler removes both the selected row and the
        ' mapping it is tagged with from the shared list.
        lista.Items.Add("K:").Tag = pastrata
        lista.Items.Add("L:").Tag = stearsa
        ' The list's handle is made before the second row is selected.
        Dim h As IntPtr = lista.Handle
        lista.Items(1).Selected = True

        CallPrivate(f, "sterge_unitate_backup_toolstripmenuitem_Click", Nothing, EventArgs.Empty)

        ' Only the unselected mapping remains, matched by identity.
        Assert.Same(pastrata, Assert.Single(Form1.setari_backup_general.lista_unitati_mapate))
        Assert.Equal("K:", Assert.Single(lista.Items.Cast(Of ListViewItem)()).Text)
    End Sub

    <Fact>
    Public Sub NetworkDrive_PathCheck_RefusesALocalPathAndAcceptsAUncPath()
        Dim f As mapeaza_unitate_Form = Creeaza(Of mapeaza_unitate_Form)()
        Dim cale As TextBox = f.DirectoryTextBox

        ' A local drive path is refused with one message box and leaves both buttons disabled.
        cale.Text = "C:\local"
        Using d As New DialogAnswerer()
            CallPrivate(f, "mapeaza_unitate_Form_Click", cale, EventArgs.Empty)
            Assert.Single(d.Seen)
        End Using
        Assert.False(f.MapButton.Enabled)
        Assert.False(f.AddToListButton.Enabled)

        ' A UNC path passes without a message and enables both buttons.
        cale.Text = "\\server\share"
        Using d As New DialogAnswerer()
            CallPrivate(f, "mapeaza_unitate_Form_Click", cale, EventArgs.Empty)
            Assert.Empty(d.Seen)
        End Using
        Assert.True(f.MapButton.Enabled)
        Assert.True(f.AddToListButton.Enabled)
    End Sub

#End Region

#Region "system information"

    ' Shown and Rescan gather the reports on a worker thread; BuildSystemReport needs netapi32 and
    ' HKLM keys (Windows-only), so the tests hand the reports in themselves.

    <Fact>
    Public Sub SystemInfo_DiskAndNetworkReports_ReachTheWindowThroughTheHolder()
        Dim f As info_sistem_form = Creeaza(Of info_sistem_form)()
        Dim rapoarte As New SettingsHolder
        rapoarte.je_sistem_info("raportul sistemului")
        ' DriveInventory.ToString gives the disk report and BuildNetworkReport the network report,
        ' both built on this machine.
        rapoarte.je_info_disk(New DriveInventory().ToString())
        rapoarte.je_network_info(SystemReports.BuildNetworkReport())

        ' The holder's system report goes to ReportTextBox, the network report (which names this
        ' host) to DetailsTextBox, and the disk report (which names a ready drive) to
        ' SummaryTextBox.
        CallPrivate(f, "actualizeaza_interfata", rapoarte)

        Assert.Equal("raportul sistemului", f.ReportTextBox.Text)
        Assert.Contains(Dns.GetHostName(), f.DetailsTextBox.Text)
        Assert.Contains(DriveInfo.GetDrives().First(Function(u) u.IsReady).Name, f.SummaryTextBox.Text)
    End Sub

    <Fact>
    Public Sub SystemInfo_Export_WritesTheThreeReportsToTheChosenFile()
        Dim f As info_sistem_form = Creeaza(Of info_sistem_form)()
        f.ReportTextBox.Text = "sistem"
        f.SummaryTextBox.Text = "unitati"
        f.DetailsTextBox.Text = "retea"
        Dim fisier As String = Path.Combine(_root, "info.txt")

        ' Choose answers the file dialog by typing the path into its name box and clicking its
        ' button; any other box gets OK.
        Using New DialogAnswerer(DialogResult.OK, Choose(fisier))
            CallPrivate(f, "Export_Button_Click", Nothing, EventArgs.Empty)
        End Using

        ' After three lines the test does not check, the file holds the system, network and disk
        ' reports separated by empty lines. That is a different order from the window's boxes.
        Assert.Equal({"sistem", "", "retea", "", "unitati"}, File.ReadAllLines(fisier).Skip(3))
    End Sub

    <Fact>
    Public Sub SystemInfo_NetworkReport_ListsTheDnsServersOfAnAdapterWithoutAGateway()
        Dim placi As NetworkInformation.NetworkInterface() = NetworkInformation.NetworkInterface.GetAllNetworkInterfaces()
        ' Picks the first adapter with no gateway, at least one DNS server and a non-zero speed;
        ' the test needs such an adapter on the machine.
        Dim i As Integer = Array.FindIndex(placi, Function(n) n.GetIPProperties().GatewayAddresses.Count = 0 AndAlso n.GetIPProperties().DnsAddresses.Count > 0 AndAlso n.Speed <> 0)
        Assert.NotEqual(-1, i)

        ' Each adapter's part starts with its type and name on one line (the label between them is hidden).
        Dim parti As String() = SystemReports.BuildNetworkReport().Split(placi.Select(Function(n) Environment.NewLine & n.NetworkInterfaceType.ToString() & n.Name & vbNewLine).ToArray(), StringSplitOptions.None)

        ' Splitting on every adapter's header leaves the text before the first header in parti(0).
        ' So when the report lists adapters in GetAllNetworkInterfaces order, parti(i + 1) is
        ' adapter i's part, and its first DNS server must start a line there.
        Assert.Contains(Environment.NewLine & placi(i).GetIPProperties().DnsAddresses(0).ToString(), parti(i + 1))
    End Sub

    <Fact>
    Public Sub SystemInfo_DiskReport_BuiltTwice_ListsEachDriveOnce()
        Dim inventar As New DriveInventory
        ' The same inventory is turned into a report twice; equal line counts show that the second
        ' build does not add the drives again.
        Dim primul As String = inventar.ToString()

        Assert.Equal(primul.Split(CChar(vbLf)).Length, inventar.ToString().Split(CChar(vbLf)).Length)
    End Sub

#End Region

#Region "registration and computer code"

    <Fact>
    Public Sub ComputerCode_ShowsTheCodeBuiltFromThisMachine()
        Dim main As Form1 = DefaultMain()
        ' Form1_Load is run by hand on the default main window before the code window opens. The
        ' code window must then show 32 lowercase hex digits equal to what BuildLicenseKey
        ' returns.
        CallPrivate(main, "Form1_Load", main, EventArgs.Empty)

        Dim f As Cod_calculator_Form = Deschide(Of Cod_calculator_Form)()

        Dim cod As String = f.cod_unic_calculator_TextBox.Text
        Assert.Matches("^[0-9a-f]{32}$", cod)
        Assert.Equal(SystemReports.BuildLicenseKey(), cod)
    End Sub

    <Fact>
    Public Sub Registration_ShowsTheCodeAndEnablesTheBoxesAsTheUserTypes()
        Settings.licenta = String.Empty
        Settings.detinator_licenta = String.Empty
        ' The main window's inter is set to a fixed 32-digit code, which the registration window
        ' shows as the computer code.
        DefaultMain().inter = "0123456789abcdef0123456789abcdef"
        Dim f As Inregistreaza_Form = Deschide(Of Inregistreaza_Form)()
        Dim nume As TextBox = f.nume_TextBox
        Dim licenta As TextBox = f.licenta_TextBox
        Dim buton As Button = f.inregistreaza_Button

        Assert.Equal("0123456789abcdef0123456789abcdef", f.cod_unic_calculator_TextBox.Text)
        ' The boxes open in order: the licence box waits for a name, and the register button waits
        ' for both a name and a key.
        Assert.False(licenta.Enabled)
        Assert.False(buton.Enabled)
        nume.Text = "Ion Popescu"
        Assert.True(licenta.Enabled)
        Assert.False(buton.Enabled)
        licenta.Text = "cheie"
        Assert.True(buton.Enabled)
    End Sub

    <Fact>
    Public Sub Registration_WrongKey_IsRefusedAndTheStoredLicenceStays()
        ' A stored licence and owner that a refused key must leave in place.
        Settings.licenta = "licenta-memorata"
        Settings.detinator_licenta = "PROPRIETAR"
        DefaultMain().inter = "0123456789abcdef0123456789abcdef"
        Dim f As Inregistreaza_Form = Deschide(Of Inregistreaza_Form)()
        f.nume_TextBox.Text = "Ion Popescu"
        f.licenta_TextBox.Text = "ffffffffffffffffffffffffffffffff"

        Using d As New DialogAnswerer()
            f.inregistreaza_Button.PerformClick()
            ' The refusal is one message box. The stored values stay, the window stays open, and
            ' the main window's title is not set to "v2".
            Assert.Single(d.Seen)
        End Using

        Assert.Equal("licenta-memorata", Settings.licenta)
        Assert.Equal("PROPRIETAR", Settings.detinator_licenta)
        Assert.True(f.Visible)
        Assert.NotEqual("v2", DefaultMain().Text)
    End Sub

#End Region

#Region "about"

    <Fact>
    Public Sub About_ShowsVersionProductNameAndTheLicenceText()
        Dim f As Despre_Form
        ' The window opens inside an answerer only to catch any box it might raise; none is
        ' expected.
        Using d As New DialogAnswerer()
            f = Deschide(Of Despre_Form)()
            Assert.Empty(d.Seen)
        End Using

        ' The version label is "Versiune " followed by the assembly's version.
        Assert.Equal("Versiune " & InfoAplicatie("Version").ToString(), f.VersionLabel.Text)
        Assert.Equal(CStr(InfoAplicatie("ProductName")), f.AppNameLabel.Text)
        Assert.StartsWith("{\rtf", f.LicenseRichTextBox.Rtf)
    End Sub

#End Region

End Class
