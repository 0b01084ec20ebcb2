''' <summary>
''' Lets the user choose between manual backup and an automatic backup that runs daily, weekly or at
''' logon, and stores that choice in My.Settings and in the Windows Task Scheduler. Load copies the
''' saved settings into the controls. Each change handler compares its control with the saved value
''' and records the result in schimbari_valori under that control's hash code, and
''' verifica_Hashtable turns the Save button on while any entry is True. Saving calls the scheduler
''' code before writing settings; the Eroare field carries a scheduler failure back so that neither
''' the settings nor the close go through. The closing handler uses the Save button's state to
''' decide whether to ask about unsaved changes.
''' </summary>
Public Class programator_Form

    ''' <summary>
    ''' Keys are control hash codes and values are True while that control differs from the saved
    ''' setting; the indexer assignments in the handlers add a key or overwrite it, so each control
    ''' keeps at most one entry.
    ''' </summary>
    Dim schimbari_valori As Hashtable = New Hashtable()
    ''' <summary>
    ''' Set only by the revoke button so that the closing handler skips the unsaved-changes prompt
    ''' and the edits are discarded.
    ''' </summary>
    Dim iesire_controlata As Boolean = False
    ''' <summary>
    ''' Shared result flag between the save routine, the scheduler routine and the closing and
    ''' save-click handlers; True means the last save attempt stopped and nothing should close.
    ''' </summary>
    Dim Eroare As Boolean = False
    Dim XMLRead As New Decryptor

    ' Activeaza setarile doar cand backup-ul este automat.
    Private Sub activeaza_setari_automate()

        ' Called on load and whenever the manual radio button changes, so the schedule controls
        ' are only editable in automatic mode.
        If ManualRadioButton.Checked Then
            SettingsGroupBox.Enabled = False
            WakeComputerCheckBox.Enabled = False
        Else

            SettingsGroupBox.Enabled = True
            WakeComputerCheckBox.Enabled = True

        End If
    End Sub

    Private Sub tip_rulare_automata_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AutomaticRunComboBox.SelectedIndexChanged

        Actualizeaza_Tip_Rulare()

    End Sub

    Private Sub Actualizeaza_Tip_Rulare()

        ' Index 0 is daily: the interval counts days and weekdays are meaningless, so they are
        ' disabled and unchecked; unchecking fires each day handler, so a saved weekly selection
        ' now shows as a pending change.
        If AutomaticRunComboBox.SelectedIndex = 0 Then
            StartDatePicker.Enabled = True
            StartTimePicker.Enabled = True
            Panel1.Enabled = True
            IntervalLabel.Text = "zile"
            ' dezactivam alegerile neseparate
            MondayCheckBox.Enabled = False
            TuesdayCheckBox.Enabled = False
            WednesdayCheckBox.Enabled = False
            ThursdayCheckBox.Enabled = False
            FridayCheckBox.Enabled = False
            SaturdayCheckBox.Enabled = False
            SundayCheckBox.Enabled = False
            AllCheckBox.Enabled = False
            MondayCheckBox.Checked = False
            TuesdayCheckBox.Checked = False
            WednesdayCheckBox.Checked = False
            ThursdayCheckBox.Checked = False
            FridayCheckBox.Checked = False
            SaturdayCheckBox.Checked = False
            SundayCheckBox.Checked = False
            AllCheckBox.Checked = False
        ElseIf AutomaticRunComboBox.SelectedIndex = 1 Then

            ' Index 1 is weekly: the day boxes are enabled but keep their current checks, which
            ' lets a loaded weekly setup show its saved days.
            StartDatePicker.Enabled = True
            StartTimePicker.Enabled = True
            Panel1.Enabled = True
            IntervalLabel.Text = "inceputul saptamanii"

            ' activam alegerile neseparate
            MondayCheckBox.Enabled = True
            TuesdayCheckBox.Enabled = True
            WednesdayCheckBox.Enabled = True
            ThursdayCheckBox.Enabled = True
            FridayCheckBox.Enabled = True
            SaturdayCheckBox.Enabled = True
            SundayCheckBox.Enabled = True
            AllCheckBox.Enabled = True
        ElseIf AutomaticRunComboBox.SelectedIndex = 2 Then

            ' dezactivam alegerile neseparate toate in caz ca sunt active

            StartDatePicker.Enabled = False
            ' Index 2 is logon: no date, time or interval applies, so those controls are disabled
            ' and the days cleared; the days' Enabled state and the interval label are left as
            ' they were.
            StartTimePicker.Enabled = False
            Panel1.Enabled = False
            MondayCheckBox.Checked = False
            TuesdayCheckBox.Checked = False
            WednesdayCheckBox.Checked = False
            ThursdayCheckBox.Checked = False
            FridayCheckBox.Checked = False
            SaturdayCheckBox.Checked = False
            SundayCheckBox.Checked = False
            AllCheckBox.Checked = False

        End If


    End Sub

    Private Sub control_colectia_modificari()
        ' Seeds one False entry for every direct child of the form; Add throws on a duplicate key,
        ' so this only runs right after the table is cleared.
        For Each ctrl As Control In Controls
            schimbari_valori.Add(ctrl.GetHashCode(), False)
        Next ctrl
    End Sub

    Private Sub verifica_Hashtable()
        ' Save is enabled as soon as one True entry is found; an empty table or all-False entries
        ' disable it.
        For Each ctrl As DictionaryEntry In schimbari_valori
            If DirectCast(ctrl.Value, Boolean) Then
                SaveButton.Enabled = True
                Exit Sub
            End If
        Next

        SaveButton.Enabled = False
    End Sub

    Private Sub Salveaza_Button_ClickExecute()
        Try
            ' Reset first so a failure from an earlier attempt does not block this one.
            Eroare = False
            If ManualRadioButton.Checked Then
                'setam valoarea in settings.xml
                My.Settings.backup_manual = True
                ' Manual mode keeps no schedule, so the schedule-related settings go back to
                ' neutral values and the start date becomes today with no time part.
                My.Settings.rulare_automata = Nothing
                My.Settings.este_lansat_la_fiecare = 1
                My.Settings.luni = False
                My.Settings.marti = False
                My.Settings.miercuri = False
                My.Settings.joi = False
                My.Settings.vineri = False
                My.Settings.sambata = False
                My.Settings.duminica = False
                My.Settings.Data_start = Date.Now.Date ' luam doar data dar nu si ora prin Date.Now.Date
                My.Settings.Trezeste_calculatorul = False
                ' The shutdown options are saved in both modes because they do not depend on the
                ' schedule; after that the call below removes any scheduled task with this
                ' program's name.
                My.Settings.inchide_calculatorul = CloseComputerCheckBox.Checked
                My.Settings.interval_inchidere = CloseComputerNumericUpDown.Value

                ' apel sa sterg task-ul din scheduler
                Task_Scheduler_AddTask(True)

            ElseIf AutomaticRadioButton.Checked Then
                'setam valoarea in settings.xml
                If Not MondayCheckBox.Checked And Not TuesdayCheckBox.Checked And Not WednesdayCheckBox.Checked And Not ThursdayCheckBox.Checked And Not FridayCheckBox.Checked And Not SaturdayCheckBox.Checked And Not SundayCheckBox.Checked And AutomaticRunComboBox.SelectedIndex = 1 Then
                    ' Weekly mode with no day checked would give the trigger an empty day mask, so
                    ' the save stops here and the Eroare flag keeps the form open.
                    Eroare = True
                    MessageBox.Show("Alegeti cel putin o zi", "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    'apel pentru a adauga/actualiza valorile tabelei scheduler
                    Task_Scheduler_AddTask(False)
                    'in caz ca apare o eroare nu se muta datele in memoria "activa"
                    If Eroare = False Then

                        ' Settings are written only after the scheduler registration succeeded, so
                        ' My.Settings and the registered task stay in step; on failure the old
                        ' values remain.
                        My.Settings.aplicatie_porneste_Automat = True
                        My.Settings.backup_manual = False
                        My.Settings.rulare_automata = AutomaticRunComboBox.SelectedIndex
                        My.Settings.ora_start = StartTimePicker.Value
                        My.Settings.este_lansat_la_fiecare = RunEveryNumericUpDown.Value
                        My.Settings.luni = MondayCheckBox.Checked
                        My.Settings.marti = TuesdayCheckBox.Checked
                        My.Settings.miercuri = WednesdayCheckBox.Checked
                        My.Settings.joi = ThursdayCheckBox.Checked
                        My.Settings.vineri = FridayCheckBox.Checked
                        My.Settings.sambata = SaturdayCheckBox.Checked
                        My.Settings.duminica = SundayCheckBox.Checked
                        My.Settings.Data_start = StartDatePicker.Value.Date   ' luam doar data, fara ora
                        My.Settings.Trezeste_calculatorul = WakeComputerCheckBox.Checked
                        My.Settings.inchide_calculatorul = CloseComputerCheckBox.Checked
                        My.Settings.interval_inchidere = CloseComputerNumericUpDown.Value

                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("Eroare: " & ex.Message, "Info", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try
    End Sub

    ' Adauga task-ul in Task Scheduler sau il sterge, depinzand de cea ceruta.
    Private Sub Task_Scheduler_AddTask(ByVal is_manual As Boolean)
        ' With is_manual False it builds and registers a task that starts this program's
        ' executable; with True it deletes the task with the same name. The task name is the
        ' assembly name, which is how the two branches find the same task.
        Dim Input_Scheduler As New Microsoft.Win32.TaskScheduler.TaskService
        Dim g_TaskName As String = My.Application.Info.AssemblyName
        Dim runDateTime As DateTime
        Dim StrAnStart As String  'facem aceste variabile pentru a lua separat ziua, luna si anul 
        Dim StrLunaStart As String
        Dim StrZiStart As String
        Dim StrCommand As String   ' variabila care o folosim pentru a lansa programul

        If Not is_manual Then
            ' iau luna separat
            StrAnStart = StartDatePicker.Value.Year.ToString
            ' The date comes from the date picker and the time from the time picker with seconds
            ' forced to zero; for hour 7 and minute 5 the string ends in "7:5:00", which
            ' DateTime.Parse reads as 07:05.
            StrLunaStart = StartDatePicker.Value.Month.ToString
            StrZiStart = StartDatePicker.Value.Day.ToString
            StrCommand = System.IO.Path.Combine(My.Application.Info.DirectoryPath, _
            My.Application.Info.AssemblyName) & ".exe"
            runDateTime = DateTime.Parse(StrAnStart & "/" & StrLunaStart & "/" & StrZiStart & " " & StartTimePicker.Value.Hour.ToString & ":" & StartTimePicker.Value.Minute & ":00")

            ' cu metoda asta preluam utilizatorul curent
            Input_Scheduler.UserName = String.Empty
            ' Empty user name and password make the service connect as the current user, as the
            ' comment above says.
            Input_Scheduler.UserPassword = String.Empty
            Try
                ' definim un nou task
                Dim task As Microsoft.Win32.TaskScheduler.TaskDefinition = Input_Scheduler.NewTask()
                ' stabilim descrierea , autorul, prioritatea si celelalte parametrii principali ai task urilor
                task.RegistrationInfo.Description = "Se ruleaza la trezie backup-ul"
                task.RegistrationInfo.Author = "John Doe"
                ' PASUL 1 - stabilim comportamentul
                task.Settings.StopIfGoingOnBatteries = False
                ' Battery settings are turned off so the backup is neither refused nor stopped on
                ' a laptop running on battery.
                task.Settings.DisallowStartIfOnBatteries = False
                ' PASUL 2 - setam task-ul sa trezeasca calculatorul
                If WakeComputerCheckBox.Checked Then
                    task.Settings.WakeToRun = True
                Else
                    task.Settings.WakeToRun = False
                End If
                ' PASUL 3 - Setam prioritatea
                task.Settings.Priority = System.Diagnostics.ProcessPriorityClass.Normal

                ' pastram in Windows scheduler unul din tipurile selectate din combobox

                Select Case AutomaticRunComboBox.SelectedIndex
                    ' The combo index picks the trigger type; the numeric value is the repeat
                    ' interval in days for daily and in weeks for weekly, and is unused for logon.
                    Case 0 'zilnic
                        'declaram un trigger pentru zi
                        Dim aux_daily As Microsoft.Win32.TaskScheduler.DailyTrigger = New Microsoft.Win32.TaskScheduler.DailyTrigger(&H1)
                        ' The values passed to the trigger constructors are replaced by the
                        ' DaysInterval, WeeksInterval and DaysOfWeek assignments that follow.
                        aux_daily.StartBoundary = runDateTime
                        'setam la cate zile se executa
                        aux_daily.DaysInterval = Convert.ToInt16(RunEveryNumericUpDown.Value)
                        ' adaugam in scheduler trigger-ul declarat mai sus 
                        task.Triggers.Add(aux_daily)
                    Case 1
                        'Saptamanal

                        'declaram un trigger saptamanal
                        Dim aux As Microsoft.Win32.TaskScheduler.WeeklyTrigger = New Microsoft.Win32.TaskScheduler.WeeklyTrigger(&H1, &H1)

                        ' Setam ora de executie
                        aux.StartBoundary = runDateTime

                        'setam la cate saptamani se executa
                        aux.WeeksInterval = Convert.ToInt16(RunEveryNumericUpDown.Value)
                        ' Each checked day adds its bit to the mask; with Monday and Friday
                        ' checked the result is &H2 Or &H20 = &H22.
                        Dim daysWeekly As Short
                        ' Zilele bifate se combina cu operatorul OR
                        ' Luni are valoarea &H2 in binar 0000000010
                        ' Marti are valoarera &H4 in binar 0000000100
                        ' Miercuri are valoarera &H8 in binar 0000001000
                        ' Joi are valoarera &H10 in binar 0000010000
                        ' Vineri are valoarera &H20 in binar 0000100000
                        ' Sambata are valoarera &H40 in binar 0001000000
                        ' Duminica are valoarera &H1 in binar 0000000001
                        daysWeekly = CShort(IIf(MondayCheckBox.Checked, &H2, Nothing) _
                                   Or IIf(TuesdayCheckBox.Checked, &H4, Nothing) _
                                   Or IIf(WednesdayCheckBox.Checked, &H8, Nothing) _
                                   Or IIf(ThursdayCheckBox.Checked, &H10, Nothing) _
                                   Or IIf(FridayCheckBox.Checked, &H20, Nothing) _
                                   Or IIf(SaturdayCheckBox.Checked, &H40, Nothing) _
                                   Or IIf(SundayCheckBox.Checked, &H1, Nothing))


                        ' The Short mask is cast directly to the library's DaysOfTheWeek flags, so
                        ' the bit values above must match that enumeration.
                        aux.DaysOfWeek = CType(daysWeekly, Microsoft.Win32.TaskScheduler.DaysOfTheWeek)

                        'Adaugam triggerul in scheduler
                        task.Triggers.Add(aux)

                    Case 2 ' La logare

                        ' Declaram un trigger la logare
                        Dim aux_logon As Microsoft.Win32.TaskScheduler.LogonTrigger = New Microsoft.Win32.TaskScheduler.LogonTrigger

                        ' Adaugam in scheduler trigger-ul declarat mai sus 
                        task.Triggers.Add(aux_logon)
                End Select

                ' definim actiunea
                task.Actions.Add(New Microsoft.Win32.TaskScheduler.ExecAction(StrCommand))
                'inregistram task-ul creat in TaskFolder
                Input_Scheduler.RootFolder.RegisterTaskDefinition(g_TaskName, task)
                ' daca task-ul a fost creat cu succes mesaj informativ
                If Not AutomaticRunComboBox.SelectedIndex = 2 Then
                    ' The confirmation text follows the trigger type: daily or weekly wording when
                    ' the interval is 1, otherwise the interval number with days or weeks, and
                    ' fixed logon wording for index 2.
                    If RunEveryNumericUpDown.Value = 1 Then
                        MessageBox.Show("Task-ul a fost creat cu succes, acesta  Se va porni automat la ora " & runDateTime.ToString & " " & IIf(AutomaticRunComboBox.SelectedIndex = 0, "in fiecare zi", "in fiecare saptamana"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("Task-ul a fost creat cu succes, acesta se va porni automat la ora " & runDateTime.ToString & " " & RunEveryNumericUpDown.Value.ToString & " " & IIf(AutomaticRunComboBox.SelectedIndex = 0, "zile", "saptamani"), "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                Else
                    MessageBox.Show("Task-ul a fost creat cu succes , Se va porni automat la logarea in windows", "Info", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Catch ex As Exception
                ' Any exception from building, converting the interval to Int16 or registering
                ' lands here and sets Eroare so that the caller does not save settings or close.
                Eroare = True
                MessageBox.Show("Eroare: " & ex.Message, "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally ' Se curata memoria
                Input_Scheduler.Dispose()
            End Try

        Else
            ' se sterg task-urile care se numesc la fel ca si "g_TaskName"
            Try
                ' Every task in the root folder is compared by name, and only tasks named like
                ' this program are deleted; errors here are shown but do not set Eroare, so manual
                ' mode still saves.
                For Each tsk As Microsoft.Win32.TaskScheduler.Task In Input_Scheduler.RootFolder.Tasks
                    ' daca s-a gasit un task cu numele "g_TaskName" atunci il sterge
                    If tsk.Name = g_TaskName Then
                        Input_Scheduler.RootFolder.DeleteTask(g_TaskName)
                    End If
                Next
            Catch ex As Exception
                MessageBox.Show("Eroare: " & ex.Message, "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Finally
                Input_Scheduler.Dispose()
            End Try
        End If

    End Sub


    ''' <summary>
    ''' Restores every control from My.Settings. Setting the values fires the change handlers, which
    ''' fill schimbari_valori, so the table is cleared and Save disabled at the end to start with no
    ''' pending changes.
    ''' </summary>
    Private Sub programator_load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' modificam titlul formularului
        Me.Text = "Programator"
        'setam initial/curent valorile pentru tip backup

        If My.Settings.backup_manual = True Then
            'daca e manual atunci selectam button-ul manual si

            ManualRadioButton.Checked = True
            'setam valoarea pentru control DateTimePicker
            StartTimePicker.Value = Date.Now
            ' In manual mode no start time is saved, so the pickers show the current moment.
            StartDatePicker.Value = Date.Now
        Else
            AutomaticRadioButton.Checked = True
            StartTimePicker.Value = My.Settings.ora_start
            StartDatePicker.Value = My.Settings.Data_start
        End If

        ' Setting SelectedIndex in code raises SelectedIndexChanged, which updates the control
        ' states, but not SelectionChangeCommitted, so loading does not mark the combo as changed;
        ' any other stored value leaves the combo as it was.
        If My.Settings.rulare_automata = 0 Then

            ' Setam tipul de rulare - zilnic, saptamanal sau la logare
            AutomaticRunComboBox.SelectedIndex = 0
        ElseIf My.Settings.rulare_automata = 1 Then
            AutomaticRunComboBox.SelectedIndex = 1
        ElseIf My.Settings.rulare_automata = 2 Then
            AutomaticRunComboBox.SelectedIndex = 2
        End If
        ' NumericUpDown.Value throws ArgumentOutOfRangeException if the saved number is outside
        ' the control's Minimum and Maximum.
        RunEveryNumericUpDown.Value = My.Settings.este_lansat_la_fiecare


        ' setam valorile controalelor CheckBox

        MondayCheckBox.Checked = My.Settings.luni

        ' Day boxes are restored after the combo index is set, so the daily branch of
        ' Actualizeaza_Tip_Rulare cannot clear them before they are loaded.
        TuesdayCheckBox.Checked = My.Settings.marti

        WednesdayCheckBox.Checked = My.Settings.miercuri

        ThursdayCheckBox.Checked = My.Settings.joi

        FridayCheckBox.Checked = My.Settings.vineri

        SaturdayCheckBox.Checked = My.Settings.sambata

        SundayCheckBox.Checked = My.Settings.duminica

        WakeComputerCheckBox.Checked = My.Settings.Trezeste_calculatorul

        CloseComputerCheckBox.Checked = My.Settings.inchide_calculatorul

        CloseComputerNumericUpDown.Value = My.Settings.interval_inchidere

        ' Runs after all values are set so the Enabled states match the restored mode and run
        ' type.
        activeaza_setari_automate()

        Actualizeaza_Tip_Rulare()

        HelpTextBox.TextAlign = HorizontalAlignment.Center

        ' The help text describes the saved setup, using the picker's formatted time and the
        ' interval in days or weeks.
        If ManualRadioButton.Checked Then
            HelpTextBox.Text = "Daca pornirea backup-ului este setata Manual, aceasta se va lansa apasand un singur buton butonul 'Porneste backup-ul manual' din fereastra principala"
        Else

            If AutomaticRunComboBox.SelectedIndex <> 2 Then


                Dim Input_Scheduler As New Microsoft.Win32.TaskScheduler.TaskService
                If RunEveryNumericUpDown.Value = 1 Then
                    HelpTextBox.Text = "Setarile de backup vor porni automat la ora " & StartTimePicker.Text & " " & IIf(AutomaticRunComboBox.SelectedIndex = 0, "in fiecare zi.", "in fiecare saptamana.")
                Else
                    HelpTextBox.Text = "Setarile de backup vor porni automat la ora " & StartTimePicker.Text & " lanseaza-se la " & RunEveryNumericUpDown.Value.ToString & IIf(AutomaticRunComboBox.SelectedIndex = 0, " zile.", "saptamani.")
                End If

                Input_Scheduler.Dispose()
            Else
                HelpTextBox.Text = "Programatorul  nu va mai fi lansat automat, va fi pornit automat la logarea in windows"
            End If

        End If


        ' Undoes the entries and Save state produced by the change handlers that fired while the
        ' values were loaded above.
        SaveButton.Enabled = False
        schimbari_valori.Clear()


        ' The shutdown delay controls are enabled only while shutdown is checked, matching what
        ' the checkbox handler does later.
        If CloseComputerCheckBox.Checked Then

            DelayLabel.Enabled = True
            CloseComputerNumericUpDown.Enabled = True
            SecondsLabel.Enabled = True
            CancelButton.Enabled = True
        Else
            DelayLabel.Enabled = False
            CloseComputerNumericUpDown.Enabled = False
            SecondsLabel.Enabled = False
            CancelButton.Enabled = False
        End If
    End Sub

    Private Sub programator_form_closing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' A prompt appears only when the user did not revoke and Save is enabled, meaning at least
        ' one control differs from the saved settings.
        If Not iesire_controlata Then
            If SaveButton.Enabled Then
                Select Case MessageBox.Show("Doriti sa salvati inainte de a iesi ?", "Info", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)

                    ' No closes without saving.
                    Case System.Windows.Forms.DialogResult.No
                    Case System.Windows.Forms.DialogResult.Yes
                        ' Yes saves first; if the scheduler or the weekday check failed, Eroare
                        ' keeps the form open so the user can correct it.
                        Salveaza_Button_ClickExecute()
                        If Eroare = True Then
                            e.Cancel = True
                        End If

                    ' Cancel keeps the form open with the edits intact.
                    Case System.Windows.Forms.DialogResult.Cancel
                        e.Cancel = True

                End Select
            End If
        End If

    End Sub

    Private Sub programator_form_closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears the change table so no stale entries remain after the form is closed.
        schimbari_valori.Clear()
    End Sub

    Private Sub Salveaza_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveButton.Click
        Salveaza_Button_ClickExecute()   ' in caz ca este eroare programul nu se inchide si comanda se intrerupe

        ' Only a successful save resets tracking: the table is cleared and seeded with False for
        ' every control, so later edits start from the newly saved values.
        If Not Eroare = True Then

            'reseteaza hastable
            schimbari_valori.Clear()
            control_colectia_modificari()
            SaveButton.Enabled = False

            ' The main form's shutdown and auto-start labels are refreshed from the settings just
            ' written.
            If My.Settings.inchide_calculatorul Then
                My.Forms.Form1.ShutdownLabel.Visible = True
            Else
                My.Forms.Form1.ShutdownLabel.Visible = False
            End If

            If My.Settings.aplicatie_porneste_Automat Then
                My.Forms.Form1.AutoStartLabel.Visible = True
            Else
                My.Forms.Form1.AutoStartLabel.Visible = False
            End If

            ' Save is already disabled here, so the closing handler does not prompt again.
            Me.Close()
        End If
    End Sub

    Private Sub Iesire_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RevokeButton.Click
        ' Setting the flag before Close makes the closing handler skip the prompt, so unsaved
        ' edits are dropped.
        iesire_controlata = True
        Me.Close()
    End Sub

    Private Sub Info_FileNotFound_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' /k keeps the command window open after it lists the current directory; /q turns off
            ' command echo. A start failure is shown as a plain message box.
            Process.Start("cmd.exe", " /q /k dir")
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub

    Private Sub Manual_RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualRadioButton.CheckedChanged
        ' Guards against the event firing before the group box field has been assigned, when the
        ' call below would fail with a null reference.
        If SettingsGroupBox Is Nothing Then Exit Sub
        activeaza_setari_automate()
        ' A mode change is recorded only under the manual button's key: True when the current
        ' choice differs from the saved backup_manual value. The automatic key stays False, so one
        ' switch never counts twice.
        If ManualRadioButton.Checked Then
            If My.Settings.backup_manual Then
                schimbari_valori(ManualRadioButton.GetHashCode()) = False
                schimbari_valori(AutomaticRadioButton.GetHashCode()) = False
            Else
                schimbari_valori(ManualRadioButton.GetHashCode()) = True
                schimbari_valori(AutomaticRadioButton.GetHashCode()) = False
            End If

        Else
            ' Example: saved manual and the user picks automatic, so the manual key becomes True
            ' and Save turns on; picking manual again sets it back to False.
            If Not My.Settings.backup_manual Then
                schimbari_valori(AutomaticRadioButton.GetHashCode()) = False
                schimbari_valori(ManualRadioButton.GetHashCode()) = False
            Else
                schimbari_valori(AutomaticRadioButton.GetHashCode()) = False
                schimbari_valori(ManualRadioButton.GetHashCode()) = True
            End If

        End If

        verifica_Hashtable()
    End Sub


    Private Sub tip_rulare_automata_ComboBox_SelectionChangeCommitted(sender As System.Object, e As System.EventArgs) Handles AutomaticRunComboBox.SelectionChangeCommitted
        ' Modificarile fiecarui control sunt retinute intr-un hashtable, cu hashcode-ul controlului drept cheie.
        ' Intrarea este adaugata daca nu exista sau actualizata daca exista deja.
        Select Case My.Settings.rulare_automata
            ' SelectionChangeCommitted fires only on a user's choice; the entry is True whenever
            ' the new index differs from the saved run type, and no entry is written if the saved
            ' value is outside 0 to 2.
            Case 0

                If AutomaticRunComboBox.SelectedIndex = 0 Then

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = False
                Else

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = True
                End If


            Case 1
                If AutomaticRunComboBox.SelectedIndex = 1 Then

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = False
                Else

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = True
                End If


            Case 2
                If AutomaticRunComboBox.SelectedIndex = 2 Then

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = False
                Else

                    schimbari_valori(AutomaticRunComboBox.GetHashCode()) = True
                End If

        End Select

        verifica_Hashtable()
    End Sub



    Private Sub la_ora_DateTimePicker_ValueChanged(sender As System.Object, e As System.EventArgs) Handles StartTimePicker.ValueChanged
        ' Se retine in hashtable daca ora difera de cea salvata
        ' sunt doar orele si minutele dar la data actuala
        If My.Settings.ora_start.Hour <> StartTimePicker.Value.Hour Or _
            My.Settings.ora_start.Minute <> StartTimePicker.Value.Minute Or _
            My.Settings.ora_start.Second <> StartTimePicker.Value.Second Then
            ' Only the time of day is compared, so the date part of either value does not count as
            ' a change.
            schimbari_valori(StartTimePicker.GetHashCode()) = True
        Else

            schimbari_valori(StartTimePicker.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub


    Private Sub ruleaza_la_fiecare_NumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles RunEveryNumericUpDown.ValueChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.este_lansat_la_fiecare <> RunEveryNumericUpDown.Value Then
            ' The saved interval is compared with the current value; returning to the saved number
            ' sets the entry back to False.
            schimbari_valori(RunEveryNumericUpDown.GetHashCode()) = True
        Else
            schimbari_valori(RunEveryNumericUpDown.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Luni_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles MondayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.luni <> MondayCheckBox.Checked Then
            ' The day handlers all follow one pattern: the entry is True only while the box
            ' differs from its saved setting, so checking and then unchecking leaves no pending
            ' change.
            schimbari_valori(MondayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(MondayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Marti_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles TuesdayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.marti <> TuesdayCheckBox.Checked Then
            schimbari_valori(TuesdayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(TuesdayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Miercuri_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles WednesdayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.miercuri <> WednesdayCheckBox.Checked Then
            schimbari_valori(WednesdayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(WednesdayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Joi_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles ThursdayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.joi <> ThursdayCheckBox.Checked Then
            schimbari_valori(ThursdayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(ThursdayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Vineri_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles FridayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.vineri <> FridayCheckBox.Checked Then
            schimbari_valori(FridayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(FridayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Sambata_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SaturdayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.sambata <> SaturdayCheckBox.Checked Then
            schimbari_valori(SaturdayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(SaturdayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub


    Private Sub Duminica_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles SundayCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.duminica <> SundayCheckBox.Checked Then
            schimbari_valori(SundayCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(SundayCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    ''' <summary>
    ''' The All box has no entry of its own; each day it sets fires that day's handler, which
    ''' updates the table and the Save button.
    ''' </summary>
    Private Sub Toate_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles AllCheckBox.CheckedChanged
        ' Bifeaza sau debifeaza toate zilele

        If AllCheckBox.Checked Then
            ' Setting a day that already has the requested value does not fire its handler, so
            ' only days that actually change are recorded.
            MondayCheckBox.Checked = True
            TuesdayCheckBox.Checked = True
            WednesdayCheckBox.Checked = True
            ThursdayCheckBox.Checked = True
            FridayCheckBox.Checked = True
            SaturdayCheckBox.Checked = True
            SundayCheckBox.Checked = True
        Else
            MondayCheckBox.Checked = False
            TuesdayCheckBox.Checked = False
            WednesdayCheckBox.Checked = False
            ThursdayCheckBox.Checked = False
            FridayCheckBox.Checked = False
            SaturdayCheckBox.Checked = False
            SundayCheckBox.Checked = False
        End If


    End Sub

    Private Sub Data_inceput_DateTimePicker_ValueChanged(sender As System.Object, e As System.EventArgs) Handles StartDatePicker.ValueChanged

        ' Se retine in hashtable daca data difera de cea salvata

        If My.Settings.Data_start.Day <> StartDatePicker.Value.Day Or _
            My.Settings.Data_start.Month <> StartDatePicker.Value.Month Or _
            My.Settings.Data_start.Year <> StartDatePicker.Value.Year Then
            ' Only day, month and year are compared, so a different time of day in the date picker
            ' is not a change.
            schimbari_valori(StartDatePicker.GetHashCode()) = True
        Else

            schimbari_valori(StartDatePicker.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Trezeste_calculatorul_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles WakeComputerCheckBox.CheckedChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.Trezeste_calculatorul <> WakeComputerCheckBox.Checked Then
            ' The wake flag feeds WakeToRun on the scheduled task; here it only records whether it
            ' differs from the saved value.
            schimbari_valori(WakeComputerCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(WakeComputerCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub inchide_calculatorul_CheckBox_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles CloseComputerCheckBox.CheckedChanged
        ' Se activeaza controalele pentru inchidere si se retine in hashtable daca valoarea difera de cea salvata

        If CloseComputerCheckBox.Checked Then
            ' The delay controls follow the checkbox before the change is recorded, so they are
            ' usable only while shutdown is on.
            DelayLabel.Enabled = True
            CloseComputerNumericUpDown.Enabled = True
            SecondsLabel.Enabled = True
            CancelButton.Enabled = True
        Else
            DelayLabel.Enabled = False
            CloseComputerNumericUpDown.Enabled = False
            SecondsLabel.Enabled = False
            CancelButton.Enabled = False
        End If

        ' Compared with the saved shutdown flag, so unchecking back to the saved state clears the
        ' pending change.
        If My.Settings.inchide_calculatorul <> CloseComputerCheckBox.Checked Then
            schimbari_valori(CloseComputerCheckBox.GetHashCode()) = True
        Else
            schimbari_valori(CloseComputerCheckBox.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub Anuleaza_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Dim sHelpPath As String = "http://support.example"
        Dim prProcess As New Process
        ' With UseShellExecute on, the shell opens the address with the system's default handler;
        ' a failure to start is shown as a warning.
        prProcess.StartInfo.FileName = sHelpPath
        prProcess.StartInfo.Arguments = String.Empty
        prProcess.StartInfo.UseShellExecute = True
        prProcess.StartInfo.CreateNoWindow = True

        Try
            prProcess.Start()
        Catch ex As Exception
            MessageBox.Show("Eroare: " & ex.Message, "Info", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try

    End Sub

    Private Sub inchide_calculatorul_NumericUpDown_ValueChanged(sender As System.Object, e As System.EventArgs) Handles CloseComputerNumericUpDown.ValueChanged
        ' Se retine in hashtable daca valoarea difera de cea salvata

        If My.Settings.interval_inchidere <> CloseComputerNumericUpDown.Value Then
            ' The shutdown delay is tracked like the other values, against the saved
            ' interval_inchidere.
            schimbari_valori(CloseComputerNumericUpDown.GetHashCode()) = True
        Else
            schimbari_valori(CloseComputerNumericUpDown.GetHashCode()) = False
        End If

        verifica_Hashtable()
    End Sub

    Private Sub inchide_calculatorul_CheckBox_Enter(sender As Object, e As System.EventArgs) Handles CloseComputerCheckBox.Enter
        ' The help text changes when focus enters the shutdown checkbox, before any click.
        HelpTextBox.Text = "Bifati daca va restartati/inchideti calculatorul si aplicatia de backup va fi lansata automat atunci cand se porneste calculatorul"
    End Sub

End Class
