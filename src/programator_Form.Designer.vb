<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class programator_Form
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(programator_Form))
        Me.ManualRadioButton = New System.Windows.Forms.RadioButton()
        Me.AutomaticRadioButton = New System.Windows.Forms.RadioButton()
        Me.StartupGroupBox = New System.Windows.Forms.GroupBox()
        Me.RevokeButton = New System.Windows.Forms.Button()
        Me.SaveButton = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.AllCheckBox = New System.Windows.Forms.CheckBox()
        Me.RunEveryNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.SundayCheckBox = New System.Windows.Forms.CheckBox()
        Me.FridayCheckBox = New System.Windows.Forms.CheckBox()
        Me.SaturdayCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThursdayCheckBox = New System.Windows.Forms.CheckBox()
        Me.WednesdayCheckBox = New System.Windows.Forms.CheckBox()
        Me.TuesdayCheckBox = New System.Windows.Forms.CheckBox()
        Me.MondayCheckBox = New System.Windows.Forms.CheckBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.IntervalLabel = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.AutomaticRunComboBox = New System.Windows.Forms.ComboBox()
        Me.SettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.StartDatePicker = New System.Windows.Forms.DateTimePicker()
        Me.StartTimePicker = New System.Windows.Forms.DateTimePicker()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.HelpTextBox = New System.Windows.Forms.TextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ConditionsGroupBox = New System.Windows.Forms.GroupBox()
        Me.DelayLabel = New System.Windows.Forms.Label()
        Me.CancelButton = New System.Windows.Forms.Button()
        Me.SecondsLabel = New System.Windows.Forms.Label()
        Me.CloseComputerNumericUpDown = New System.Windows.Forms.NumericUpDown()
        Me.CloseComputerCheckBox = New System.Windows.Forms.CheckBox()
        Me.WakeComputerCheckBox = New System.Windows.Forms.CheckBox()
        Me.StartupGroupBox.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.RunEveryNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SettingsGroupBox.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.Panel3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ConditionsGroupBox.SuspendLayout()
        CType(Me.CloseComputerNumericUpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ManualRadioButton
        '
        Me.ManualRadioButton.AutoSize = True
        Me.ManualRadioButton.Checked = True
        Me.ManualRadioButton.Location = New System.Drawing.Point(154, 20)
        Me.ManualRadioButton.Name = "Manual_RadioButton"
        Me.ManualRadioButton.Size = New System.Drawing.Size(60, 17)
        Me.ManualRadioButton.TabIndex = 7
        Me.ManualRadioButton.TabStop = True
        Me.ManualRadioButton.Text = "Manual"
        Me.ManualRadioButton.UseVisualStyleBackColor = True
        '
        'AutomaticRadioButton
        '
        Me.AutomaticRadioButton.AutoSize = True
        Me.AutomaticRadioButton.Location = New System.Drawing.Point(154, 43)
        Me.AutomaticRadioButton.Name = "Automat_RadioButton"
        Me.AutomaticRadioButton.Size = New System.Drawing.Size(64, 17)
        Me.AutomaticRadioButton.TabIndex = 8
        Me.AutomaticRadioButton.Text = "Automat"
        Me.AutomaticRadioButton.UseVisualStyleBackColor = True
        '
        'StartupGroupBox
        '
        Me.StartupGroupBox.Controls.Add(Me.ManualRadioButton)
        Me.StartupGroupBox.Controls.Add(Me.AutomaticRadioButton)
        Me.StartupGroupBox.Location = New System.Drawing.Point(12, 4)
        Me.StartupGroupBox.Name = "Tip_pornire_GroupBox"
        Me.StartupGroupBox.Size = New System.Drawing.Size(373, 67)
        Me.StartupGroupBox.TabIndex = 1
        Me.StartupGroupBox.TabStop = False
        Me.StartupGroupBox.Text = "Tip pornire"
        '
        'RevokeButton
        '
        Me.RevokeButton.BackColor = System.Drawing.SystemColors.Control
        Me.RevokeButton.Location = New System.Drawing.Point(205, 498)
        Me.RevokeButton.Name = "Revocare_Button"
        Me.RevokeButton.Size = New System.Drawing.Size(93, 31)
        Me.RevokeButton.TabIndex = 6
        Me.RevokeButton.Text = "Revocare"
        Me.RevokeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RevokeButton.UseVisualStyleBackColor = False
        '
        'SaveButton
        '
        Me.SaveButton.BackColor = System.Drawing.SystemColors.Control
        Me.SaveButton.Location = New System.Drawing.Point(106, 498)
        Me.SaveButton.Name = "Salveaza_Button"
        Me.SaveButton.Size = New System.Drawing.Size(93, 31)
        Me.SaveButton.TabIndex = 5
        Me.SaveButton.Text = "Aplica"
        Me.SaveButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.SaveButton.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.AllCheckBox)
        Me.Panel1.Controls.Add(Me.RunEveryNumericUpDown)
        Me.Panel1.Controls.Add(Me.SundayCheckBox)
        Me.Panel1.Controls.Add(Me.FridayCheckBox)
        Me.Panel1.Controls.Add(Me.SaturdayCheckBox)
        Me.Panel1.Controls.Add(Me.ThursdayCheckBox)
        Me.Panel1.Controls.Add(Me.WednesdayCheckBox)
        Me.Panel1.Controls.Add(Me.TuesdayCheckBox)
        Me.Panel1.Controls.Add(Me.MondayCheckBox)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.IntervalLabel)
        Me.Panel1.Location = New System.Drawing.Point(17, 106)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(338, 112)
        Me.Panel1.TabIndex = 2
        '
        'AllCheckBox
        '
        Me.AllCheckBox.AutoSize = True
        Me.AllCheckBox.Location = New System.Drawing.Point(277, 87)
        Me.AllCheckBox.Name = "Toate_CheckBox"
        Me.AllCheckBox.Size = New System.Drawing.Size(54, 17)
        Me.AllCheckBox.TabIndex = 20
        Me.AllCheckBox.Text = "Toate"
        Me.AllCheckBox.UseVisualStyleBackColor = True
        '
        'RunEveryNumericUpDown
        '
        Me.RunEveryNumericUpDown.Location = New System.Drawing.Point(164, 11)
        Me.RunEveryNumericUpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.RunEveryNumericUpDown.Name = "ruleaza_la_fiecare_NumericUpDown"
        Me.RunEveryNumericUpDown.Size = New System.Drawing.Size(40, 20)
        Me.RunEveryNumericUpDown.TabIndex = 12
        Me.RunEveryNumericUpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'SundayCheckBox
        '
        Me.SundayCheckBox.AutoSize = True
        Me.SundayCheckBox.Location = New System.Drawing.Point(133, 87)
        Me.SundayCheckBox.Name = "Duminica_CheckBox"
        Me.SundayCheckBox.Size = New System.Drawing.Size(70, 17)
        Me.SundayCheckBox.TabIndex = 19
        Me.SundayCheckBox.Text = "Duminica"
        Me.SundayCheckBox.UseVisualStyleBackColor = True
        '
        'FridayCheckBox
        '
        Me.FridayCheckBox.AutoSize = True
        Me.FridayCheckBox.Location = New System.Drawing.Point(133, 64)
        Me.FridayCheckBox.Name = "Vineri_CheckBox"
        Me.FridayCheckBox.Size = New System.Drawing.Size(52, 17)
        Me.FridayCheckBox.TabIndex = 17
        Me.FridayCheckBox.Text = "Vineri"
        Me.FridayCheckBox.UseVisualStyleBackColor = True
        '
        'SaturdayCheckBox
        '
        Me.SaturdayCheckBox.AutoSize = True
        Me.SaturdayCheckBox.Location = New System.Drawing.Point(206, 64)
        Me.SaturdayCheckBox.Name = "Sambata_CheckBox"
        Me.SaturdayCheckBox.Size = New System.Drawing.Size(68, 17)
        Me.SaturdayCheckBox.TabIndex = 18
        Me.SaturdayCheckBox.Text = "Sambata"
        Me.SaturdayCheckBox.UseVisualStyleBackColor = True
        '
        'ThursdayCheckBox
        '
        Me.ThursdayCheckBox.AutoSize = True
        Me.ThursdayCheckBox.Location = New System.Drawing.Point(63, 64)
        Me.ThursdayCheckBox.Name = "Joi_CheckBox"
        Me.ThursdayCheckBox.Size = New System.Drawing.Size(39, 17)
        Me.ThursdayCheckBox.TabIndex = 16
        Me.ThursdayCheckBox.Text = "Joi"
        Me.ThursdayCheckBox.UseVisualStyleBackColor = True
        '
        'WednesdayCheckBox
        '
        Me.WednesdayCheckBox.AutoSize = True
        Me.WednesdayCheckBox.Location = New System.Drawing.Point(206, 41)
        Me.WednesdayCheckBox.Name = "Miercuri_CheckBox"
        Me.WednesdayCheckBox.Size = New System.Drawing.Size(63, 17)
        Me.WednesdayCheckBox.TabIndex = 15
        Me.WednesdayCheckBox.Text = "Miercuri"
        Me.WednesdayCheckBox.UseVisualStyleBackColor = True
        '
        'TuesdayCheckBox
        '
        Me.TuesdayCheckBox.AutoSize = True
        Me.TuesdayCheckBox.Location = New System.Drawing.Point(133, 41)
        Me.TuesdayCheckBox.Name = "Marti_CheckBox"
        Me.TuesdayCheckBox.Size = New System.Drawing.Size(49, 17)
        Me.TuesdayCheckBox.TabIndex = 14
        Me.TuesdayCheckBox.Text = "Marti"
        Me.TuesdayCheckBox.UseVisualStyleBackColor = True
        '
        'MondayCheckBox
        '
        Me.MondayCheckBox.AutoSize = True
        Me.MondayCheckBox.Location = New System.Drawing.Point(63, 41)
        Me.MondayCheckBox.Name = "Luni_CheckBox"
        Me.MondayCheckBox.Size = New System.Drawing.Size(46, 17)
        Me.MondayCheckBox.TabIndex = 13
        Me.MondayCheckBox.Text = "Luni"
        Me.MondayCheckBox.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(105, 14)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(54, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "la fiecare "
        '
        'IntervalLabel
        '
        Me.IntervalLabel.AutoSize = True
        Me.IntervalLabel.Location = New System.Drawing.Point(209, 15)
        Me.IntervalLabel.Name = "interval_Label"
        Me.IntervalLabel.Size = New System.Drawing.Size(22, 13)
        Me.IntervalLabel.TabIndex = 6
        Me.IntervalLabel.Text = "zile"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(113, 78)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(37, 13)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "la zilele"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(104, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(46, 13)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Ruleaza"
        '
        'AutomaticRunComboBox
        '
        Me.AutomaticRunComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.AutomaticRunComboBox.FormattingEnabled = True
        Me.AutomaticRunComboBox.Items.AddRange(New Object() {"In fiecare zi", "In fiecare saptamana", "La pornirea calculatorului"})
        Me.AutomaticRunComboBox.Location = New System.Drawing.Point(156, 15)
        Me.AutomaticRunComboBox.Name = "tip_rulare_automata_ComboBox"
        Me.AutomaticRunComboBox.Size = New System.Drawing.Size(120, 21)
        Me.AutomaticRunComboBox.TabIndex = 9
        '
        'SettingsGroupBox
        '
        Me.SettingsGroupBox.Controls.Add(Me.Label2)
        Me.SettingsGroupBox.Controls.Add(Me.StartDatePicker)
        Me.SettingsGroupBox.Controls.Add(Me.StartTimePicker)
        Me.SettingsGroupBox.Controls.Add(Me.AutomaticRunComboBox)
        Me.SettingsGroupBox.Controls.Add(Me.Label1)
        Me.SettingsGroupBox.Controls.Add(Me.Panel1)
        Me.SettingsGroupBox.Controls.Add(Me.Label3)
        Me.SettingsGroupBox.Location = New System.Drawing.Point(12, 75)
        Me.SettingsGroupBox.Name = "Setari_GroupBox"
        Me.SettingsGroupBox.Size = New System.Drawing.Size(373, 232)
        Me.SettingsGroupBox.TabIndex = 2
        Me.SettingsGroupBox.TabStop = False
        Me.SettingsGroupBox.Text = "Setari"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(83, 48)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "inceputul lunii"
        '
        'StartDatePicker
        '
        Me.StartDatePicker.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.StartDatePicker.Location = New System.Drawing.Point(156, 46)
        Me.StartDatePicker.Name = "Data_inceput_DateTimePicker"
        Me.StartDatePicker.Size = New System.Drawing.Size(120, 20)
        Me.StartDatePicker.TabIndex = 10
        '
        'StartTimePicker
        '
        Me.StartTimePicker.CustomFormat = "HH:mm"
        Me.StartTimePicker.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.StartTimePicker.Location = New System.Drawing.Point(156, 76)
        Me.StartTimePicker.Name = "la_ora_DateTimePicker"
        Me.StartTimePicker.ShowUpDown = True
        Me.StartTimePicker.Size = New System.Drawing.Size(120, 20)
        Me.StartTimePicker.TabIndex = 11
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.HighlightText
        Me.GroupBox5.Controls.Add(Me.Panel3)
        Me.GroupBox5.Controls.Add(Me.PictureBox1)
        Me.GroupBox5.Location = New System.Drawing.Point(1, 391)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(402, 101)
        Me.GroupBox5.TabIndex = 101
        Me.GroupBox5.TabStop = False
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Controls.Add(Me.HelpTextBox)
        Me.Panel3.Location = New System.Drawing.Point(48, 12)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(333, 81)
        Me.Panel3.TabIndex = 39
        '
        'HelpTextBox
        '
        Me.HelpTextBox.BackColor = System.Drawing.Color.RoyalBlue
        Me.HelpTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpTextBox.ForeColor = System.Drawing.Color.White
        Me.HelpTextBox.Location = New System.Drawing.Point(0, 0)
        Me.HelpTextBox.Multiline = True
        Me.HelpTextBox.Name = "help_TextBox"
        Me.HelpTextBox.Size = New System.Drawing.Size(331, 79)
        Me.HelpTextBox.TabIndex = 100
        Me.HelpTextBox.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(6, 36)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.TabIndex = 38
        Me.PictureBox1.TabStop = False
        '
        'ConditionsGroupBox
        '
        Me.ConditionsGroupBox.Controls.Add(Me.DelayLabel)
        Me.ConditionsGroupBox.Controls.Add(Me.CancelButton)
        Me.ConditionsGroupBox.Controls.Add(Me.SecondsLabel)
        Me.ConditionsGroupBox.Controls.Add(Me.CloseComputerNumericUpDown)
        Me.ConditionsGroupBox.Controls.Add(Me.CloseComputerCheckBox)
        Me.ConditionsGroupBox.Controls.Add(Me.WakeComputerCheckBox)
        Me.ConditionsGroupBox.Location = New System.Drawing.Point(12, 311)
        Me.ConditionsGroupBox.Name = "Conditii_GroupBox"
        Me.ConditionsGroupBox.Size = New System.Drawing.Size(373, 81)
        Me.ConditionsGroupBox.TabIndex = 4
        Me.ConditionsGroupBox.TabStop = False
        Me.ConditionsGroupBox.Text = "alte setari"
        '
        'DelayLabel
        '
        Me.DelayLabel.AutoSize = True
        Me.DelayLabel.Location = New System.Drawing.Point(31, 60)
        Me.DelayLabel.Name = "Intarziere_Label"
        Me.DelayLabel.Size = New System.Drawing.Size(50, 13)
        Me.DelayLabel.TabIndex = 6
        Me.DelayLabel.Text = "Intarzie "
        '
        'CancelButton
        '
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Location = New System.Drawing.Point(292, 52)
        Me.CancelButton.Name = "Anuleaza_Button"
        Me.CancelButton.Size = New System.Drawing.Size(75, 23)
        Me.CancelButton.TabIndex = 24
        Me.CancelButton.Text = "Lanseaza"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'SecondsLabel
        '
        Me.SecondsLabel.AutoSize = True
        Me.SecondsLabel.Location = New System.Drawing.Point(140, 60)
        Me.SecondsLabel.Name = "secunde_Label"
        Me.SecondsLabel.Size = New System.Drawing.Size(48, 13)
        Me.SecondsLabel.TabIndex = 4
        Me.SecondsLabel.Text = "secunde"
        '
        'CloseComputerNumericUpDown
        '
        Me.CloseComputerNumericUpDown.Location = New System.Drawing.Point(85, 57)
        Me.CloseComputerNumericUpDown.Maximum = New Decimal(New Integer() {300, 0, 0, 0})
        Me.CloseComputerNumericUpDown.Minimum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.CloseComputerNumericUpDown.Name = "inchide_calculatorul_NumericUpDown"
        Me.CloseComputerNumericUpDown.Size = New System.Drawing.Size(53, 20)
        Me.CloseComputerNumericUpDown.TabIndex = 23
        Me.CloseComputerNumericUpDown.Value = New Decimal(New Integer() {30, 0, 0, 0})
        '
        'CloseComputerCheckBox
        '
        Me.CloseComputerCheckBox.AutoSize = True
        Me.CloseComputerCheckBox.Location = New System.Drawing.Point(13, 36)
        Me.CloseComputerCheckBox.Name = "inchide_calculatorul_CheckBox"
        Me.CloseComputerCheckBox.Size = New System.Drawing.Size(118, 17)
        Me.CloseComputerCheckBox.TabIndex = 22
        Me.CloseComputerCheckBox.Text = "Inchide calculatorul"
        Me.CloseComputerCheckBox.UseVisualStyleBackColor = True
        '
        'WakeComputerCheckBox
        '
        Me.WakeComputerCheckBox.AutoSize = True
        Me.WakeComputerCheckBox.Location = New System.Drawing.Point(13, 16)
        Me.WakeComputerCheckBox.Name = "Trezeste_calculatorul_CheckBox"
        Me.WakeComputerCheckBox.Size = New System.Drawing.Size(273, 17)
        Me.WakeComputerCheckBox.TabIndex = 21
        Me.WakeComputerCheckBox.Text = "Trezeste calculatorul atunci cand ruleaza backup-ul"
        Me.WakeComputerCheckBox.UseVisualStyleBackColor = True
        '
        'programator_v2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(404, 533)
        Me.Controls.Add(Me.ConditionsGroupBox)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.SettingsGroupBox)
        Me.Controls.Add(Me.RevokeButton)
        Me.Controls.Add(Me.SaveButton)
        Me.Controls.Add(Me.StartupGroupBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "programator_v2"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Setari backup automat"
        Me.StartupGroupBox.ResumeLayout(False)
        Me.StartupGroupBox.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.RunEveryNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SettingsGroupBox.ResumeLayout(False)
        Me.SettingsGroupBox.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ConditionsGroupBox.ResumeLayout(False)
        Me.ConditionsGroupBox.PerformLayout()
        CType(Me.CloseComputerNumericUpDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ManualRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents AutomaticRadioButton As System.Windows.Forms.RadioButton
    Friend WithEvents StartupGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RevokeButton As System.Windows.Forms.Button
    Friend WithEvents SaveButton As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents SundayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents FridayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SaturdayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThursdayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents WednesdayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents TuesdayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MondayCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents IntervalLabel As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents AutomaticRunComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents SettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents StartTimePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents HelpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents RunEveryNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents AllCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents StartDatePicker As System.Windows.Forms.DateTimePicker
    Friend WithEvents ConditionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents WakeComputerCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CloseComputerCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SecondsLabel As System.Windows.Forms.Label
    Friend WithEvents CloseComputerNumericUpDown As System.Windows.Forms.NumericUpDown
    Friend Shadows WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents DelayLabel As System.Windows.Forms.Label
End Class
