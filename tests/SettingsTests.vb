Imports System.ComponentModel
Imports System.Reflection
Imports WindowsApplication1

''' <summary>
''' The general settings dialog (Setari_Form) and the zip and FTP password dialogs, driven through
''' their controls behind the start-up check. The dialog talks to the main window's default
''' instance (My.Forms.Form1), whose settings and log folders each test points at a temporary
''' folder. My.Settings is changed in memory only; nothing calls Save.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Every temporary root that Fresh creates. Dispose deletes them all, each inside its own Try,
    ''' so a folder that is still locked is left behind rather than failing the test that made it.
    ''' </summary>
    Private ReadOnly _roots As New List(Of String)
    Private ReadOnly _forms As New List(Of Form)
    ''' <summary>
    ''' The shared general parameters as they were when this instance was built. Fresh swaps in a
    ''' new Backup.Parametrii, and dialog tests opened from the main window write into it, so
    ''' Dispose puts this one back.
    ''' </summary>
    Private ReadOnly _general As Backup.Parametrii = Form1.setari_backup_general
    ''' <summary>
    ''' Every My.Settings value, keyed by property name, captured in the constructor and written
    ''' back in Dispose. This keeps the in-memory changes of one test from reaching the next;
    ''' nothing is saved to disk.
    ''' </summary>
    Private ReadOnly _valori As New Dictionary(Of String, Object)
    ''' <summary>
    ''' Set by Fresh. Dispose releases this window and its log writer, then clears the default
    ''' instance.
    ''' </summary>
    Private _main As Form1

    Public Sub New()
        ' The snapshot below is taken after ClearSharedEvents and before any test body runs, so it
        ' holds the values the test started from.
        ClearSharedEvents()
        For Each p As System.Configuration.SettingsProperty In Settings.Properties
            _valori(p.Name) = Settings.Item(p.Name)
        Next
    End Sub

    ''' <summary>
    ''' The forms are disposed first, while an answerer is active, so any message box shown during
    ''' their disposal is answered No instead of waiting for a user.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Using New DialogAnswerer(DialogResult.No)
            For Each f As Form In _forms
                If Not f.IsDisposed Then f.Dispose()
            Next
        End Using
        If _main IsNot Nothing Then
            ' The log writer is disposed before the window so the log file under the temporary
            ' root is released before the folders are deleted below.
            If _main.scrie_in_log_aplicatie IsNot Nothing Then _main.scrie_in_log_aplicatie.Dispose()
            _main.Dispose()
            ' Clearing the default instance keeps this disposed window from being handed to a
            ' later test through DefaultMain.
            SetDefaultMain(Nothing)
        End If
        Form1.setari_backup_general = _general
        ' The settings are restored by name from the constructor's snapshot. This also undoes the
        ' defaults Fresh wrote and anything a test or the dialog set.
        For Each v As KeyValuePair(Of String, Object) In _valori
            Settings.Item(v.Key) = v.Value
        Next
        For Each r As String In _roots
            Try
                ' Deletion is recursive. The empty Catch swallows a failure, such as a file still
                ' held open, so cleanup never fails the test.
                Directory.Delete(r, True)
            Catch
            End Try
        Next
    End Sub

#Region "helpers"

    ''' <summary>
    ''' A temporary root, the main window's folders in it, and every setting back at its default
    ''' (in memory).
    ''' </summary>
    Private Function Fresh() As String
        ' The root is recorded before anything else so Dispose removes it even when a later step
        ' throws.
        Dim root As String = NewTempFolder()
        _roots.Add(root)
        Dim main As Form1 = DefaultMain()
        _main = main
        ' The main window's application, settings and log locations all point inside the root. The
        ' dialog, which talks to this window, therefore reads and writes only there; for example,
        ' Setari.dat lands in root\settings.
        main.cale_aplicatie = root
        main.cale_fisiere_Setari = Path.Combine(root, "settings")
        Directory.CreateDirectory(main.cale_fisiere_Setari)
        main.nume_fisier_log_aplicatie = "aplicatie.log"
        ' The pending zip and FTP passwords start as Nothing. The reopen tests and
        ' ZipPasswordDialog_RefusesTwoDifferentPasswords assert on these fields, so a value left
        ' by an earlier test would mislead them.
        main.parola_zip_noua = Nothing
        main.parola_ftp_noua = Nothing
        main.vine_de_pe_adaugare_in_lista = False
        ' A new general-parameters object, so each test starts from the class defaults. The one
        ' captured in _general is put back by Dispose.
        Form1.setari_backup_general = New Backup.Parametrii
        ' Each setting with a declared default is reset by converting its default string through
        ' the property type's TypeConverter using the invariant culture. For example, "False"
        ' becomes Boolean False and "25" becomes Integer 25. A setting with no default keeps
        ' whatever value it already had.
        For Each p As System.Configuration.SettingsProperty In Settings.Properties
            If p.DefaultValue Is Nothing Then Continue For
            Settings.Item(p.Name) = TypeDescriptor.GetConverter(p.PropertyType).ConvertFromInvariantString(CStr(p.DefaultValue))
        Next
        ' The application log folder is set to the root, after the defaults loop so the reset
        ' cannot overwrite it. Log operations on aplicatie.log therefore target
        ' root\aplicatie.log.
        Settings.aplicatie_cale_Fisier_Log = root
        Return root
    End Function

    ''' <summary>Opens the dialog on the given parameters, as the main window does.</summary>
    Private Function Open(Optional ByVal initial As Backup.Parametrii = Nothing) As Setari_Form
        Dim d As New Setari_Form
        ' Passing Nothing gives the dialog fresh parameters. The reopen tests pass the previous
        ' dialog's buffer to see how saved values are shown again.
        d.setari_backup_parametrii_initiali = If(initial, New Backup.Parametrii)
        _forms.Add(d)
        ' Show is modeless, so control returns at once and the test can drive the controls
        ' directly. Dialogs that the main window opens modally are reached through DialogAnswerer
        ' instead.
        d.Show()
        Return d
    End Function

    ''' <summary>
    ''' Fetches a dialog member by name, ignoring case and including non-public members. It looks
    ''' for a property first because VB exposes WithEvents designer controls as properties, and
    ''' falls back to GetField otherwise. DirectCast throws if the member holds another type, which
    ''' fails the test at that lookup.
    ''' </summary>
    Private Shared Function C(Of T)(ByVal owner As Object, ByVal name As String) As T
        Dim p As PropertyInfo = owner.GetType().GetProperty(name, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.IgnoreCase)
        If p IsNot Nothing Then Return DirectCast(p.GetValue(owner, Nothing), T)
        Return DirectCast(GetField(owner, name), T)
    End Function

    Private Shared Sub Tab(ByVal d As Setari_Form, ByVal page As String)
        ' Setting SelectedTab switches pages as a user would, so the handlers tied to tab
        ' selection run before the page's controls are used.
        C(Of TabControl)(d, "TabControl01").SelectedTab = C(Of TabPage)(d, page)
    End Sub

    Private Shared Sub Click(ByVal c As Control)
        ' Invoking the protected OnClick raises Click even on controls without PerformClick. For a
        ' CheckBox with AutoCheck, OnClick also toggles Checked, so a click changes the state and
        ' runs the dialog's click handlers together.
        CallPrivate(c, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub Scrie(ByVal box As TextBox, ByVal text As String)
        ' Setting Text alone may not count as an edit. The End key-up that follows lets handlers
        ' that react to typing notice it; Ok relies on this, since it requires the OK button to be
        ' enabled.
        box.Text = text
        CallPrivate(box, "OnKeyUp", New KeyEventArgs(Keys.End))
    End Sub

    ''' <summary>
    ''' Raises KeyPress only. The text is not changed, so several calls can probe one box in the
    ''' same state. It returns True when a handler set Handled, which is how the dialog refuses a
    ''' character.
    ''' </summary>
    Private Shared Function KeyRefused(ByVal box As TextBox, ByVal key As Char) As Boolean
        Dim e As New KeyPressEventArgs(key)
        CallPrivate(box, "OnKeyPress", e)
        Return e.Handled
    End Function

    Private Shared Sub Ok(ByVal d As Setari_Form)
        ' Checking Enabled before the click separates "the dialog never saw a change" from a
        ' failure during saving, and the message says which one happened.
        Assert.True(C(Of Button)(d, "Button01").Enabled, "OK stays disabled: no change was seen")
        C(Of Button)(d, "Button01").PerformClick()
        ' After OK the dialog must be either disposed or hidden; either counts as closed.
        Assert.True(d.IsDisposed OrElse Not d.Visible)
    End Sub

    Private Shared Function Cipher() As Decryptor
        ' The tests use this only to read stored passwords back: cs for the mail password and
        ' Decript_3DES_cu_parola_de_criptare for the FTP one. Cr is used to build an already
        ' stored FTP password.
        Return New Decryptor
    End Function

#End Region

#Region "the dialog, opened by the main window"

    <Fact>
    Public Sub GeneralParameters_FromTheSettingsMenu_DropsTheSyncTab_AndTakesTheSavedBuffer()
        Dim root As String = Fresh()
        Dim pagini As New List(Of String)
        ' The main window shows the dialog modally, so the answerer's function does the work once
        ' the Setari_Form appears. It returns False for any other form and True once it has
        ' handled this one. The function records the tab names, turns on deletion after 9 days and
        ' presses OK itself.
        Using New DialogAnswerer(DialogResult.OK,
            Function(f As Form)
                Dim d As Setari_Form = TryCast(f, Setari_Form)
                If d Is Nothing Then Return False
                For Each p As TabPage In C(Of TabControl)(d, "TabControl01").TabPages
                    pagini.Add(p.Name)
                Next
                Tab(d, "TabPage02")
                C(Of CheckBox)(d, "CheckBox02").Checked = True
                C(Of NumericUpDown)(d, "NumericUpDown01").Value = 9
                C(Of Button)(d, "Button01").PerformClick()
                Return True
            End Function)
            ' Invokes the main window's settings handler with a Nothing sender, as a menu click
            ' would reach it.
            CallPrivate(DefaultMain(), "OnSettingsClicked", Nothing, EventArgs.Empty)
        End Using
        ' Six pages are present when the dialog is opened from the settings menu.
        Assert.Equal(6, pagini.Count)
        Assert.True(Form1.setari_backup_general.sterge_automat)
        ' The dialog's choices land in the shared general parameters. Setari.dat is then expected
        ' in the settings folder that Fresh created.
        Assert.Equal(9D, Form1.setari_backup_general.zile_stergere)
        Assert.True(File.Exists(Path.Combine(root, "settings", "Setari.dat")))
    End Sub

    <Fact>
    Public Sub EntryProperties_OfAZipEntry_KeepOnlyTheJobAndZipTabs()
        Dim root As String = Fresh()
        Dim sursa As String = Directory.CreateDirectory(Path.Combine(root, "sursa")).FullName
        ' A zip-type backup of an empty folder, placed in group 1, is what the main window's
        ' per-entry properties path is given.
        Dim b As New Backup(New DirectoryInfo(sursa), New Backup.Parametrii)
        b.SetBackupType(Backup.BackupType.Zip)
        b.SetGroupIndex(1)
        ' The instance held before the dialog opens. The last assertion checks that Cancel left
        ' this very object in place.
        Dim inainte As Backup.Parametrii = b.param_backup
        Dim ramase As New List(Of TabPage)
        Dim d As Setari_Form = Nothing
        Using New DialogAnswerer(DialogResult.OK,
            Function(f As Form)
                ' d is captured so its pages can still be fetched by name after the dialog has
                ' closed.
                d = TryCast(f, Setari_Form)
                If d Is Nothing Then Return False
                ramase.AddRange(C(Of TabControl)(d, "TabControl01").TabPages.Cast(Of TabPage))
                ' Button02 is Cancel, which closes without saving.
                C(Of Button)(d, "Button02").PerformClick()
                Return True
            End Function)
            CallPrivate(DefaultMain(), "setari_backup", b)
        End Using
        ' After the pages are removed, only TabPage02 and TabPage04 remain, in that order.
        Assert.Equal({C(Of TabPage)(d, "TabPage02"), C(Of TabPage)(d, "TabPage04")}, ramase.ToArray())
        Assert.Same(inainte, b.param_backup)
    End Sub

#End Region

#Region "application tab"

    <Fact>
    Public Sub AutoStart_WithItsDelay_IsSavedInMySettings()
        Fresh()
        Dim d As Setari_Form = Open()
        ' The delay box stays disabled until auto-start is turned on by the click on CheckBox01.
        Assert.False(C(Of NumericUpDown)(d, "NumericUpDown02").Enabled)
        Click(C(Of CheckBox)(d, "CheckBox01"))
        Assert.True(C(Of NumericUpDown)(d, "NumericUpDown02").Enabled)
        C(Of NumericUpDown)(d, "NumericUpDown02").Value = 45
        Ok(d)
        Assert.True(Settings.aplicatie_porneste_Automat)
        Assert.Equal(45, Settings.aplicatie_nr_Sec_porneste_automat)
    End Sub

    <Fact>
    Public Sub WindowMode_Minimised_IsSavedAndTheOthersCleared()
        Fresh()
        Dim d As Setari_Form = Open()
        ' Choosing the minimised radio button is saved as four window-mode flags, with only the
        ' minimised one true.
        C(Of RadioButton)(d, "RadioButton05").Checked = True
        Ok(d)
        Assert.True(Settings.aplicatie_ecran_minimizat)
        Assert.False(Settings.aplicatie_ecran_normal)
        Assert.False(Settings.aplicatie_ecran_complet)
        Assert.False(Settings.aplicatie_mod_bara)
    End Sub

    <Fact>
    Public Sub LocationDescription_TypedIsSavedTrimmed()
        Fresh()
        Dim d As Setari_Form = Open()
        ' Leading and trailing spaces are removed on save: "  Birou Cluj " is stored as "Birou
        ' Cluj".
        Scrie(C(Of TextBox)(d, "GetTextBox24"), "  Birou Cluj ")
        Ok(d)
        Assert.Equal("Birou Cluj", Settings.aplicatie_descriere_locatie)
    End Sub

    <Fact>
    Public Sub ApplicationLog_TurnedOff_AlsoStopsMailingIt()
        Fresh()
        Dim d As Setari_Form = Open()
        ' Turning off the application log clears and disables mailing the log, and disables the
        ' log folder button.
        C(Of CheckBox)(d, "GetCheckBox12").Checked = False
        Assert.False(C(Of CheckBox)(d, "LogSendMailCheckBox").Checked)
        Assert.False(C(Of CheckBox)(d, "LogSendMailCheckBox").Enabled)
        Assert.False(C(Of Button)(d, "GetButton10").Enabled)
        Ok(d)
        Assert.False(Settings.aplicatie_scrie_log)
        Assert.False(Settings.trimite_pe_mail_log_aplicatie)
    End Sub

    <Fact>
    Public Sub ApplicationLog_FolderChosenInTheDialog_IsSaved()
        Dim root As String = Fresh()
        Dim dosar As String = Directory.CreateDirectory(Path.Combine(root, "jurnal")).FullName
        Dim d As Setari_Form = Open()
        ' Choose(dosar) makes the folder chooser opened by GetButton10 return this folder, which
        ' then shows in GetTextBox11.
        Using New DialogAnswerer(DialogResult.OK, Choose(dosar))
            Click(C(Of Button)(d, "GetButton10"))
        End Using
        Assert.Equal(dosar, C(Of TextBox)(d, "GetTextBox11").Text)
        Ok(d)
        Assert.Equal(dosar, Settings.aplicatie_cale_Fisier_Log)
    End Sub

    <Fact>
    Public Sub ApplicationLog_Open_WhenTheFileIsMissing_SaysSo()
        Fresh()
        Dim d As Setari_Form = Open()
        Using a As New DialogAnswerer(DialogResult.OK)
            ' Fresh creates no aplicatie.log, so asking to open it produces exactly one message
            ' box.
            Click(C(Of Button)(d, "GetButton13"))
            Assert.Single(a.Seen)
        End Using
    End Sub

    <Fact>
    Public Sub ApplicationLog_Emptied_AndReopenedForWriting()
        Dim root As String = Fresh()
        Dim jurnal As String = Path.Combine(root, "aplicatie.log")
        ' The log starts with an old line so the check below can tell whether it was emptied.
        File.WriteAllText(jurnal, "linie veche" & vbCrLf)
        Dim d As Setari_Form = Open()
        ' Yes answers the confirmation, so the log is emptied and a writer is opened again on the
        ' main window.
        Using New DialogAnswerer(DialogResult.Yes)
            Click(C(Of Button)(d, "GetButton14"))
        End Using
        Dim main As Form1 = DefaultMain()
        Assert.NotNull(main.scrie_in_log_aplicatie)
        main.scrie_in_log_aplicatie.WriteLine("linie noua")
        main.scrie_in_log_aplicatie.Dispose()
        ' The writer is released here so the file can be read back. Setting it to Nothing also
        ' stops Dispose from disposing it a second time.
        main.scrie_in_log_aplicatie = Nothing
        ' Only the new line remains, which shows the file was truncated rather than appended to.
        Assert.Equal("linie noua", File.ReadAllText(jurnal).Trim())
    End Sub

#End Region

#Region "e-mail tab"

    <Fact>
    Public Sub MailMode_OnErrors_EnablesTheFieldsAndIsSaved()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "GetTabPage28")
        ' Selecting GetRadioButton53 and then GetRadioButton51 puts the mode in a known state in
        ' which GroupBox32 is disabled. Choosing RadioButton06 then enables it.
        C(Of RadioButton)(d, "GetRadioButton53").Checked = True
        C(Of RadioButton)(d, "GetRadioButton51").Checked = True
        Assert.False(C(Of GroupBox)(d, "GetGroupBox32").Enabled)
        C(Of RadioButton)(d, "RadioButton06").Checked = True
        Assert.True(C(Of GroupBox)(d, "GetGroupBox32").Enabled)
        Ok(d)
        Assert.True(Settings.mail_eroare)
        Assert.False(Settings.mail_nu_trimite)
        Assert.False(Settings.mail_trimite)
        Assert.False(Settings.mail_eroare_atentionari)
    End Sub

    <Fact>
    Public Sub MailAccount_IsSaved_WithThePasswordEncrypted_AndShownAgainOnReopen()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "GetTabPage28")
        ' GetRadioButton48 is saved as mail_eroare_atentionari, as the first assertion after OK
        ' shows.
        C(Of RadioButton)(d, "GetRadioButton48").Checked = True
        Scrie(C(Of TextBox)(d, "GetTextBox43"), "Birou")
        Scrie(C(Of TextBox)(d, "GetTextBox40"), "smtp.example.ro")
        ' The port typed as text "2525" is saved as the integer 2525.
        Scrie(C(Of TextBox)(d, "GetTextBox34"), "2525")
        Scrie(C(Of TextBox)(d, "GetTextBox38"), "ion")
        Scrie(C(Of TextBox)(d, "GetTextBox36"), "parola-mail")
        Scrie(C(Of TextBox)(d, "GetTextBox31"), "a@example.ro;b@example.ro")
        Scrie(C(Of TextBox)(d, "GetTextBox46"), "backup@example.ro")
        Ok(d)
        Assert.True(Settings.mail_eroare_atentionari)
        Assert.Equal("Birou", Settings.nume_locatie_mail)
        Assert.Equal("smtp.example.ro", Settings.server_mail)
        Assert.Equal(2525, Settings.port_server_mail)
        Assert.Equal("ion", Settings.utilizator_mail)
        Assert.Equal("a@example.ro;b@example.ro", Settings.adresa_mail_destinatar)
        Assert.Equal("backup@example.ro", Settings.adresa_mail_expeditor)
        ' The mail password is stored changed, not as typed. Cs turns the stored value back into
        ' "parola-mail".
        Assert.NotEqual("parola-mail", Settings.parola_mail)
        Assert.Equal("parola-mail", Cipher().cs(Settings.parola_mail))

        ' Reopening shows the stored password decoded again in GetTextBox36.
        Dim d2 As Setari_Form = Open()
        Assert.Equal("parola-mail", C(Of TextBox)(d2, "GetTextBox36").Text)
    End Sub

    <Fact>
    Public Sub MailClearAll_EmptiesEveryField_AndCountsAsAChange()
        Fresh()
        ' These values are set before Open so the dialog loads them. GetButton49 then has
        ' something to clear.
        Settings.mail_trimite = True
        Settings.mail_nu_trimite = False
        Settings.server_mail = "smtp.example.ro"
        Settings.utilizator_mail = "ion"
        Settings.adresa_mail_destinatar = "a@example.ro"
        Dim d As Setari_Form = Open()
        Tab(d, "GetTabPage28")
        Using New DialogAnswerer(DialogResult.Yes)
            Click(C(Of Button)(d, "GetButton49"))
        End Using
        ' After clearing, the mode falls back to GetRadioButton51, which is saved as
        ' mail_nu_trimite, and all six fields are empty. This counts as a change, because Ok
        ' requires the OK button to be enabled.
        Assert.True(C(Of RadioButton)(d, "GetRadioButton51").Checked)
        For Each nume As String In {"GetTextBox43", "GetTextBox40", "GetTextBox38", "GetTextBox36", "GetTextBox31", "GetTextBox46"}
            Assert.Equal(String.Empty, C(Of TextBox)(d, nume).Text)
        Next
        Ok(d)
        Assert.True(Settings.mail_nu_trimite)
        Assert.Equal(String.Empty, Settings.server_mail)
    End Sub

    <Fact>
    Public Sub TestMail_IsReceivedByTheServer()
        Dim root As String = Fresh()
        Dim cutie As String = Path.Combine(root, "cutie")
        Dim port As Integer = FreePort()
        ' A local mail server stores what it receives in cutie and listens on a free port. It is
        ' killed in Finally so it never outlives the test.
        Dim server As Process = StartMailServer(cutie, port)
        Try
            Dim d As Setari_Form = Open()
            Tab(d, "GetTabPage28")
            C(Of RadioButton)(d, "GetRadioButton53").Checked = True
            Scrie(C(Of TextBox)(d, "GetTextBox40"), "127.0.0.1")
            Scrie(C(Of TextBox)(d, "GetTextBox34"), port.ToString())
            Scrie(C(Of TextBox)(d, "GetTextBox31"), "destinatar@example.ro")
            Scrie(C(Of TextBox)(d, "GetTextBox46"), "backup@example.ro")
            ' The test button becomes usable once server, port, recipient and sender are filled.
            ' Its result message is answered OK.
            Assert.True(C(Of Button)(d, "GetButton50").Enabled)
            Using New DialogAnswerer(DialogResult.OK)
                Click(C(Of Button)(d, "GetButton50"))
            End Using
            ' The recipient and sender typed in the dialog appear in the message the server
            ' received.
            Dim mesaj As String = ReceivedMail(cutie)
            Assert.Contains("destinatar@example.ro", mesaj)
            Assert.Contains("backup@example.ro", mesaj)
        Finally
            server.Kill()
            server.WaitForExit(5000)
        End Try
    End Sub

#End Region

#Region "job tab"

    <Fact>
    Public Sub DeleteOldBackups_AfterNDays_GoesToTheBuffer()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        ' The day count is enabled only while automatic deletion is checked.
        Assert.False(C(Of NumericUpDown)(d, "NumericUpDown01").Enabled)
        C(Of CheckBox)(d, "CheckBox02").Checked = True
        Assert.True(C(Of NumericUpDown)(d, "NumericUpDown01").Enabled)
        C(Of NumericUpDown)(d, "NumericUpDown01").Value = 12
        Ok(d)
        ' When the dialog is opened directly, job settings go to its own buffer rather than to the
        ' shared general parameters. au_fost_modificari records that something changed.
        Assert.True(d.setari_backup_buffer.sterge_automat)
        Assert.Equal(12D, d.setari_backup_buffer.zile_stergere)
        Assert.True(d.au_fost_modificari)
    End Sub

    <Fact>
    Public Sub DeleteOldBackups_DaysChanged_StillSavedAfterTheTabIsSelectedAgain()
        Fresh()
        ' Starting with deletion already on keeps the day box enabled. The tab round trip then
        ' checks that reselecting TabPage02 does not reload the old value over 12.
        Dim d As Setari_Form = Open(New Backup.Parametrii With {.sterge_automat = True})
        Tab(d, "TabPage02")
        C(Of NumericUpDown)(d, "NumericUpDown01").Value = 12
        Tab(d, "TabPage03")
        Tab(d, "TabPage02")
        Ok(d)
        Assert.Equal(12D, d.setari_backup_buffer.zile_stergere)
    End Sub

    <Fact>
    Public Sub JobLog_WriteUploadMailAndSystemInfo_GoToTheBuffer()
        Fresh()
        ' With an FTP server in the general parameters, the upload-log box can be turned on.
        ' JobLogUploadByFtp_IsRefusedWithoutAnFtpServer shows the refusal when there is none.
        Form1.setari_backup_general.parametrii_ftp.server_ftp = "ftp.example.ro"
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        ' Turning the job log off disables its three dependent options. Turning it back on checks
        ' LogMailCheckBox again.
        C(Of CheckBox)(d, "GetCheckBox19").Checked = False
        Assert.False(C(Of CheckBox)(d, "CheckBox03").Enabled)
        Assert.False(C(Of CheckBox)(d, "LogMailCheckBox").Enabled)
        Assert.False(C(Of CheckBox)(d, "GetCheckBox22").Enabled)
        C(Of CheckBox)(d, "GetCheckBox19").Checked = True
        Assert.True(C(Of CheckBox)(d, "LogMailCheckBox").Checked)
        Click(C(Of CheckBox)(d, "CheckBox03"))
        C(Of CheckBox)(d, "GetCheckBox22").Checked = False
        Ok(d)
        Assert.True(d.setari_backup_buffer.scrie_log)
        Assert.True(d.setari_backup_buffer.upload_fisier_log_ftp)
        Assert.True(d.setari_backup_buffer.trimite_fisier_log_mail)
        Assert.False(d.setari_backup_buffer.include_in_log_info_sistem)
    End Sub

    <Fact>
    Public Sub WarningsWindowAndErrorMessages_AreSaved()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        C(Of CheckBox)(d, "GetCheckBox16").Checked = True
        C(Of CheckBox)(d, "ShowErrorMessageCheckBox").Checked = False
        Ok(d)
        Assert.True(d.setari_backup_buffer.afiseaza_fereastra_Atentionari)
        ' The warnings-window choice goes to the buffer, while the error-message choice is an
        ' application setting in My.Settings.
        Assert.False(Settings.aplicatie_afis_mesaj_eroare)
    End Sub

    <Fact>
    Public Sub ProgramsBeforeAndAfter_ChosenWithWait_AndAnEmptyOneIsTurnedOff()
        Dim root As String = Fresh()
        Dim program As String = Path.Combine(root, "inainte.sh")
        ' The file only has to exist so the chooser can return it. It is never run here.
        File.WriteAllText(program, "true")
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        Assert.False(C(Of Button)(d, "ExternalActionButton").Enabled)
        C(Of CheckBox)(d, "RunBeforeCheckBox").Checked = True
        Assert.True(C(Of Button)(d, "ExternalActionButton").Enabled)
        Using New DialogAnswerer(DialogResult.OK, Choose(program))
            Click(C(Of Button)(d, "ExternalActionButton"))
        End Using
        Assert.Equal(program, C(Of TextBox)(d, "BeforeActionTextBox").Text)
        C(Of CheckBox)(d, "RunBeforeWaitCheckBox").Checked = True
        ' The end action is checked but given no program, so it is saved as off, while its wait
        ' flag is still saved as true.
        C(Of CheckBox)(d, "RunAtEndCheckBox").Checked = True
        C(Of CheckBox)(d, "RunAtEndWaitCheckBox").Checked = True
        Ok(d)
        Assert.True(d.setari_backup_buffer.ruleaza_inainte)
        Assert.Equal(program, d.setari_backup_buffer.actiunea_care_ruleaza_inainte)
        Assert.True(d.setari_backup_buffer.ruleaza_inainte_WaitForExit)
        Assert.False(d.setari_backup_buffer.ruleaza_la_final)
        Assert.True(d.setari_backup_buffer.ruleza_la_final_WaitForExit)
    End Sub

    <Fact>
    Public Sub ShadowCopy_OnlyThroughVss_DisablesTheCopyOptions_AndIsSaved()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        ' The VSS-only option is hidden until VSS is turned on. Once checked, it disables
        ' GroupBox05.
        Assert.False(C(Of CheckBox)(d, "VssOnlyCheckBox").Visible)
        C(Of CheckBox)(d, "UseVssCheckBox").Checked = True
        Assert.True(C(Of CheckBox)(d, "VssOnlyCheckBox").Visible)
        C(Of CheckBox)(d, "VssOnlyCheckBox").Checked = True
        Assert.False(C(Of GroupBox)(d, "GroupBox05").Enabled)
        Ok(d)
        Assert.True(d.setari_backup_buffer.foloseste_VSS)
        Assert.True(d.setari_backup_buffer.numai_prin_vss)
    End Sub

#End Region

#Region "copy, zip and FTP tabs"

    <Fact>
    Public Sub CopyMode_Windows_DisablesTheStreamOptions_AndIsSaved()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage03")
        ' The Windows copy mode disables the stream options group and is saved as
        ' TransferMode.Windows.
        C(Of RadioButton)(d, "RadioButton01").Checked = True
        Assert.False(C(Of GroupBox)(d, "GroupBox05").Enabled)
        Ok(d)
        Assert.Equal(Copiere.parametrii.TransferMode.Windows, d.setari_backup_buffer.parametrii_copiere.tip_copiere)
    End Sub

    <Fact>
    Public Sub CopyMarginCrcAccessAndShare_GoToTheBuffer()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage03")
        ' The margin is entered in MB and also stored in bytes: 750 becomes 750 * 1024 * 1024 =
        ' 786432000.
        Scrie(C(Of TextBox)(d, "TextBox05"), "750")
        C(Of CheckBox)(d, "CopyCrcCheckBox").Checked = True
        ' Index 1 in each combo gives ReadWrite for both the source stream's access and its
        ' sharing.
        C(Of ComboBox)(d, "ComboBox02").SelectedIndex = 1
        C(Of ComboBox)(d, "ComboBox01").SelectedIndex = 1
        Ok(d)
        Dim p As Copiere.parametrii = d.setari_backup_buffer.parametrii_copiere
        Assert.Equal(750L, p.marja_spatiu_liber_pe_disc_MB)
        Assert.Equal(750L * 1024 * 1024, p.marja_spatiu_liber_pe_disc)
        Assert.True(p.verifica_crc32_copiere)
        Assert.Equal(FileAccess.ReadWrite, p.parametrii_stream_sursa.GetFileAccess())
        Assert.Equal(FileShare.ReadWrite, p.parametrii_stream_sursa.GetFileShare())
    End Sub

    <Fact>
    Public Sub ZipLevelTempFolderMarginAccessAndShare_GoToTheBuffer()
        Dim root As String = Fresh()
        Dim temp As String = Directory.CreateDirectory(Path.Combine(root, "temp")).FullName
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage04")
        C(Of TrackBar)(d, "TrackBar01").Value = 9
        Using New DialogAnswerer(DialogResult.OK, Choose(temp))
            ' Clicking this checkbox opens a folder chooser. Choose(temp) supplies the answer, and
            ' the default temp path is then no longer used.
            Click(C(Of CheckBox)(d, "GetCheckBox56"))
        End Using
        Assert.Equal(temp, C(Of TextBox)(d, "GetTextBox55").Text)
        ' 300 MB is stored in bytes as 300 * 1024 * 1024 = 314572800.
        Scrie(C(Of TextBox)(d, "TextBox06"), "300")
        C(Of ComboBox)(d, "ComboBox04").SelectedIndex = 1
        C(Of ComboBox)(d, "ComboBox03").SelectedIndex = 1
        Ok(d)
        Dim p As ZIP.Parametrii = d.setari_backup_buffer.parametrii_zip
        Assert.Equal(9, p.nivel_compresie)
        Assert.False(p.implicit_cale_fisier_temp)
        Assert.Equal(temp, p.cale_fisier_temp)
        Assert.Equal(300L * 1024 * 1024, p.marja_spatiu_liber_pe_disc)
        Assert.Equal(FileAccess.ReadWrite, p.parametrii_stream_sursa.GetFileAccess())
        Assert.Equal(FileShare.ReadWrite, p.parametrii_stream_sursa.GetFileShare())
    End Sub

    <Fact>
    Public Sub ZipPassword_SetInItsDialog_IsSaved_AndSelectedOnReopen()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage04")
        ' RadioButton03 is selected by default. Choosing RadioButton07 enables Button03, which
        ' opens the zip password dialog.
        Assert.True(C(Of RadioButton)(d, "RadioButton03").Checked)
        Click(C(Of RadioButton)(d, "RadioButton07"))
        Assert.True(C(Of Button)(d, "Button03").Enabled)
        Using New DialogAnswerer(DialogResult.OK,
            Function(f As Form)
                ' The answerer types the same password twice into the zip password dialog and
                ' accepts it. Returning False lets other forms through to the default answer.
                If Not TypeOf f Is seteaza_parola_zip_Form Then Return False
                C(Of TextBox)(f, "parola_arhiva_TextBox").Text = "parola-zip"
                C(Of TextBox)(f, "reintroduceti_parola_arhiva_TextBox").Text = "parola-zip"
                CallPrivate(C(Of Button)(f, "Acceptare_Button"), "OnClick", EventArgs.Empty)
                Return True
            End Function)
            Click(C(Of Button)(d, "Button03"))
        End Using
        Ok(d)
        Assert.Equal("parola-zip", d.setari_backup_buffer.parametrii_zip.parola_zip)

        ' Reopening on the saved buffer selects the password option again and puts the password
        ' back into the main window's parola_zip_noua.
        Dim d2 As Setari_Form = Open(d.setari_backup_buffer)
        Assert.True(C(Of RadioButton)(d2, "RadioButton07").Checked)
        Assert.Equal("parola-zip", DefaultMain().parola_zip_noua)
    End Sub

    <Fact>
    Public Sub FtpServerLabelsTimeoutPassiveRetryAndCrc_GoToTheBuffer()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage05")
        Scrie(C(Of TextBox)(d, "TextBox04"), "ftp.example.ro")
        Scrie(C(Of TextBox)(d, "TextBox02"), "ion")
        ' The password button is enabled once both a server and a user are typed.
        Assert.True(C(Of Button)(d, "Button04").Enabled)
        Scrie(C(Of TextBox)(d, "TextBox01"), "birou")
        C(Of CheckBox)(d, "GetCheckBox8").Checked = True
        C(Of CheckBox)(d, "CheckBox04").Checked = True
        C(Of NumericUpDown)(d, "FtpTimeoutNumeric").Value = 120
        C(Of CheckBox)(d, "GetCheckBox44").Checked = True
        C(Of CheckBox)(d, "FtpRetryUploadCheckBox").Checked = False
        ' The retry count is disabled while retrying is off, and is set only after retrying is
        ' turned back on.
        Assert.False(C(Of NumericUpDown)(d, "FtpRetryCountNumeric").Enabled)
        C(Of CheckBox)(d, "FtpRetryUploadCheckBox").Checked = True
        C(Of NumericUpDown)(d, "FtpRetryCountNumeric").Value = 3
        C(Of NumericUpDown)(d, "FtpRetryIntervalNumeric").Value = 10
        C(Of CheckBox)(d, "GetCheckBox27").Checked = True
        Ok(d)
        Dim p As FTP.Parametrii = d.setari_backup_buffer.parametrii_ftp
        Assert.Equal("ftp.example.ro", p.server_ftp)
        Assert.Equal("ion", p.utilizator)
        Assert.Equal("birou", p.eticheta_identificare)
        Assert.True(p.eticheta_anlunazi)
        Assert.True(p.eticheta_oraminute)
        Assert.Equal(120, p.timeout)
        Assert.True(p.pasiv)
        Assert.True(p.reincerca_upload)
        Assert.Equal(3, p.nr_reincercari_upload)
        Assert.Equal(10, p.interval_astepare_reincercare_upload)
        Assert.True(p.VerifyCrc32)
    End Sub

    <Fact>
    Public Sub FtpPassword_SetInItsDialog_IsSavedEncrypted_AndComesBackOnReopen()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage05")
        Scrie(C(Of TextBox)(d, "TextBox04"), "ftp.example.ro")
        Scrie(C(Of TextBox)(d, "TextBox02"), "ion")
        Using New DialogAnswerer(DialogResult.OK,
            Function(f As Form)
                If Not TypeOf f Is seteaza_parola_ftp_Form Then Return False
                C(Of TextBox)(f, "parola_ftp_TextBox").Text = "parola-ftp"
                C(Of TextBox)(f, "reintroduceti_parola_ftp_TextBox").Text = "parola-ftp"
                CallPrivate(C(Of Button)(f, "Acceptare_Button"), "OnClick", EventArgs.Empty)
                Return True
            End Function)
            Click(C(Of Button)(d, "Button04"))
        End Using
        ' Label19 becomes visible after a password is accepted.
        Assert.True(C(Of Label)(d, "Label19").Visible)
        Ok(d)
        Dim stocata As String = d.setari_backup_buffer.parametrii_ftp.parola
        Assert.NotEqual("parola-ftp", stocata)
        ' The buffer holds the FTP password changed, not as typed.
        ' Decript_3DES_cu_parola_de_criptare turns it back into "parola-ftp".
        Assert.Equal("parola-ftp", Cipher().Decript_3DES_cu_parola_de_criptare(stocata))

        Dim d2 As Setari_Form = Open(d.setari_backup_buffer)
        Assert.Equal("parola-ftp", DefaultMain().parola_ftp_noua)
        ' On reopen, the decrypted password is in the main window's parola_ftp_noua, and the label
        ' reads "Cu parola".
        Assert.Equal("Cu parola", C(Of Label)(d2, "Label19").Text)
    End Sub

    <Fact>
    Public Sub FtpClearAll_EmptiesTheLoginAndPassword()
        Fresh()
        ' Parameters prepared as if already saved: server, user, a password made by cr, and
        ' passive mode.
        Dim p As New Backup.Parametrii
        p.parametrii_ftp.server_ftp = "ftp.example.ro"
        p.parametrii_ftp.utilizator = "ion"
        p.parametrii_ftp.parola = Cipher().cr("parola-ftp")
        p.parametrii_ftp.pasiv = True
        Dim d As Setari_Form = Open(p)
        Tab(d, "TabPage05")
        Using New DialogAnswerer(DialogResult.Yes)
            ' Yes confirms the clear. Login fields, passive mode and password are all reset, and
            ' the label changes to "Fara parola".
            Click(C(Of Button)(d, "GetButton4"))
        End Using
        Assert.Equal(String.Empty, C(Of TextBox)(d, "TextBox04").Text)
        Assert.Equal(String.Empty, C(Of TextBox)(d, "TextBox02").Text)
        Assert.False(C(Of CheckBox)(d, "GetCheckBox44").Checked)
        Assert.Equal("Fara parola", C(Of Label)(d, "Label19").Text)
        Ok(d)
        Assert.Equal(String.Empty, d.setari_backup_buffer.parametrii_ftp.server_ftp)
        Assert.Equal(String.Empty, d.setari_backup_buffer.parametrii_ftp.parola)
    End Sub

#End Region

#Region "OK, Cancel, closing, help texts"

    <Fact>
    Public Sub Cancel_ClosesWithoutPrompt_AndKeepsTheSettings()
        Fresh()
        Dim d As Setari_Form = Open()
        Scrie(C(Of TextBox)(d, "GetTextBox24"), "alt birou")
        Using a As New DialogAnswerer(DialogResult.Yes)
            ' Cancel closes with no prompt even though a field was edited. Nothing is saved, and
            ' au_fost_modificari stays false.
            C(Of Button)(d, "Button02").PerformClick()
            Assert.Empty(a.Seen)
        End Using
        Assert.True(d.IsDisposed)
        Assert.False(d.au_fost_modificari)
        Assert.Equal(String.Empty, Settings.aplicatie_descriere_locatie)
    End Sub

    <Fact>
    Public Sub Closing_WithUnsavedChanges_AnsweredYes_Saves()
        Fresh()
        Dim d As Setari_Form = Open()
        Scrie(C(Of TextBox)(d, "GetTextBox24"), "alt birou")
        Using a As New DialogAnswerer(DialogResult.Yes)
            ' Closing with an unsaved edit shows exactly one prompt. Yes saves before the dialog
            ' is disposed.
            d.Close()
            Assert.Single(a.Seen)
        End Using
        Assert.True(d.IsDisposed)
        Assert.True(d.au_fost_modificari)
        Assert.Equal("alt birou", Settings.aplicatie_descriere_locatie)
    End Sub

    <Fact>
    Public Sub HelpText_FollowsTheControlEntered()
        Fresh()
        Dim d As Setari_Form = Open()
        Dim ajutor As TextBox = C(Of TextBox)(d, "TextBox03")
        ' The help box is centred at first, left-aligned while CheckBox01 has focus, and centred
        ' again for GetRadioButton2.
        Assert.Equal(HorizontalAlignment.Center, ajutor.TextAlign)
        CallPrivate(C(Of CheckBox)(d, "CheckBox01"), "OnEnter", EventArgs.Empty)
        Assert.Equal(HorizontalAlignment.Left, ajutor.TextAlign)
        CallPrivate(C(Of RadioButton)(d, "GetRadioButton2"), "OnEnter", EventArgs.Empty)
        Assert.Equal(HorizontalAlignment.Center, ajutor.TextAlign)
    End Sub

    <Fact>
    Public Sub ZipPasswordDialog_RefusesTwoDifferentPasswords()
        Fresh()
        ' The zip password dialog is opened on its own. It is recorded in _forms so Dispose
        ' releases it.
        Dim z As New seteaza_parola_zip_Form
        _forms.Add(z)
        z.Show()
        C(Of TextBox)(z, "parola_arhiva_TextBox").Text = "una"
        C(Of TextBox)(z, "reintroduceti_parola_arhiva_TextBox").Text = "alta"
        Using a As New DialogAnswerer(DialogResult.OK)
            CallPrivate(C(Of Button)(z, "Acceptare_Button"), "OnClick", EventArgs.Empty)
            ' Two different entries produce one message. The dialog stays open and no password
            ' reaches the main window.
            Assert.Single(a.Seen)
        End Using
        Assert.True(z.Visible)
        Assert.Null(DefaultMain().parola_zip_noua)
    End Sub

#End Region

#Region "rules the options rest on"

    <Fact>
    Public Sub Closing_WithUnsavedChanges_AnsweredCancel_IsRefused()
        Fresh()
        Dim d As Setari_Form = Open()
        Scrie(C(Of TextBox)(d, "GetTextBox24"), "alt birou")
        ' Cancel on the closing prompt keeps the dialog open and saves nothing.
        Using a As New DialogAnswerer(DialogResult.Cancel)
            d.Close()
            Assert.Single(a.Seen)
        End Using
        Assert.False(d.IsDisposed)
        Assert.True(d.Visible)
        Assert.Equal(String.Empty, Settings.aplicatie_descriere_locatie)
    End Sub

    <Fact>
    Public Sub MailPort_TakesOnlyDigits_UpToSix()
        Fresh()
        Dim d As Setari_Form = Open()
        Dim port As TextBox = C(Of TextBox)(d, "GetTextBox34")
        ' The key checks leave the text at "25", so a letter is refused and a digit accepted. At
        ' six characters, "123456", a seventh digit is refused. Backspace, ChrW(8), is still
        ' accepted.
        port.Text = "25"
        Assert.True(KeyRefused(port, "a"c))
        Assert.False(KeyRefused(port, "7"c))
        port.Text = "123456"
        Assert.True(KeyRefused(port, "7"c))
        Assert.False(KeyRefused(port, ChrW(8)))
    End Sub

    <Fact>
    Public Sub FreeSpaceMargins_TakeOnlyDigits()
        Fresh()
        Dim d As Setari_Form = Open()
        For Each nume As String In {"TextBox05", "TextBox06"}
            Dim marja As TextBox = C(Of TextBox)(d, nume)
            ' Both margin boxes take digits and backspace only. A minus sign is refused like a
            ' letter, so negative margins cannot be typed.
            Assert.True(KeyRefused(marja, "x"c))
            Assert.True(KeyRefused(marja, "-"c))
            Assert.False(KeyRefused(marja, "5"c))
            Assert.False(KeyRefused(marja, ChrW(8)))
        Next
    End Sub

    <Fact>
    Public Sub JobLogUploadByFtp_IsRefusedWithoutAnFtpServer()
        Fresh()
        Dim d As Setari_Form = Open()
        Tab(d, "TabPage02")
        Using a As New DialogAnswerer(DialogResult.OK)
            ' Fresh's new parameters have no FTP server, so the click gives one message and the
            ' box stays unchecked.
            Click(C(Of CheckBox)(d, "CheckBox03"))
            Assert.Single(a.Seen)
        End Using
        Assert.False(C(Of CheckBox)(d, "CheckBox03").Checked)
    End Sub

    <Fact>
    Public Sub AutoStartOff_IsRefusedWhenManualBackupIsNotAllowed()
        Fresh()
        ' With auto-start on and manual backup not allowed, the click that would turn auto-start
        ' off gives one message and leaves it checked.
        Settings.aplicatie_porneste_Automat = True
        Settings.backup_manual = False
        Dim d As Setari_Form = Open()
        Using a As New DialogAnswerer(DialogResult.OK)
            Click(C(Of CheckBox)(d, "CheckBox01"))
            Assert.Single(a.Seen)
        End Using
        Assert.True(C(Of CheckBox)(d, "CheckBox01").Checked)
    End Sub

#End Region

End Class
