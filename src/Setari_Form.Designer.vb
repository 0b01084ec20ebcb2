Partial Class Setari_Form
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Setari_Form))
        Me.Button01 = New System.Windows.Forms.Button
        Me.Button02 = New System.Windows.Forms.Button
        Me.GroupBox01 = New System.Windows.Forms.GroupBox
        Me.Panel01 = New System.Windows.Forms.Panel
        Me.TextBox03 = New System.Windows.Forms.TextBox
        Me.PictureBox01 = New System.Windows.Forms.PictureBox
        Me.TabPage02 = New System.Windows.Forms.TabPage
        Me.VssGroupBox = New System.Windows.Forms.GroupBox
        Me.VssOnlyCheckBox = New System.Windows.Forms.CheckBox
        Me.UseVssCheckBox = New System.Windows.Forms.CheckBox
        Me.RunActionsGroupBox = New System.Windows.Forms.GroupBox
        Me.RunAtEndWaitCheckBox = New System.Windows.Forms.CheckBox
        Me.RunBeforeWaitCheckBox = New System.Windows.Forms.CheckBox
        Me.RunAtEndCheckBox = New System.Windows.Forms.CheckBox
        Me.RunBeforeCheckBox = New System.Windows.Forms.CheckBox
        Me.BrowseButton = New System.Windows.Forms.Button
        Me.AfterActionTextBox = New System.Windows.Forms.TextBox
        Me.ExternalActionButton = New System.Windows.Forms.Button
        Me.BeforeActionTextBox = New System.Windows.Forms.TextBox
        Me.GroupBox08 = New System.Windows.Forms.GroupBox
        Me.ShowErrorMessageCheckBox = New System.Windows.Forms.CheckBox
        Me.GetCheckBox16 = New System.Windows.Forms.CheckBox
        Me.GetGroupBox17 = New System.Windows.Forms.GroupBox
        Me.LogMailCheckBox = New System.Windows.Forms.CheckBox
        Me.GetCheckBox22 = New System.Windows.Forms.CheckBox
        Me.CheckBox03 = New System.Windows.Forms.CheckBox
        Me.GetCheckBox19 = New System.Windows.Forms.CheckBox
        Me.GroupBox03 = New System.Windows.Forms.GroupBox
        Me.NumericUpDown01 = New System.Windows.Forms.NumericUpDown
        Me.Label01 = New System.Windows.Forms.Label
        Me.Label02 = New System.Windows.Forms.Label
        Me.CheckBox02 = New System.Windows.Forms.CheckBox
        Me.TabPage01 = New System.Windows.Forms.TabPage
        Me.GetGroupBox23 = New System.Windows.Forms.GroupBox
        Me.GetTextBox24 = New System.Windows.Forms.TextBox
        Me.GetGroupBox9 = New System.Windows.Forms.GroupBox
        Me.LogSendMailCheckBox = New System.Windows.Forms.CheckBox
        Me.GetButton14 = New System.Windows.Forms.Button
        Me.GetButton13 = New System.Windows.Forms.Button
        Me.GetTextBox11 = New System.Windows.Forms.TextBox
        Me.GetCheckBox12 = New System.Windows.Forms.CheckBox
        Me.GetButton10 = New System.Windows.Forms.Button
        Me.GroupBox13 = New System.Windows.Forms.GroupBox
        Me.GetRadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton05 = New System.Windows.Forms.RadioButton
        Me.RadioButton04 = New System.Windows.Forms.RadioButton
        Me.GetRadioButton2 = New System.Windows.Forms.RadioButton
        Me.GroupBox02 = New System.Windows.Forms.GroupBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.NumericUpDown02 = New System.Windows.Forms.NumericUpDown
        Me.CheckBox01 = New System.Windows.Forms.CheckBox
        Me.TabControl01 = New System.Windows.Forms.TabControl
        Me.GetTabPage28 = New System.Windows.Forms.TabPage
        Me.GetGroupBox29 = New System.Windows.Forms.GroupBox
        Me.GetLabel30 = New System.Windows.Forms.Label
        Me.GetTextBox31 = New System.Windows.Forms.TextBox
        Me.GetGroupBox32 = New System.Windows.Forms.GroupBox
        Me.GetLabel33 = New System.Windows.Forms.Label
        Me.GetTextBox34 = New System.Windows.Forms.TextBox
        Me.GetLabel35 = New System.Windows.Forms.Label
        Me.GetTextBox36 = New System.Windows.Forms.TextBox
        Me.GetLabel37 = New System.Windows.Forms.Label
        Me.GetTextBox38 = New System.Windows.Forms.TextBox
        Me.GetLabel39 = New System.Windows.Forms.Label
        Me.GetTextBox40 = New System.Windows.Forms.TextBox
        Me.GetGroupBox41 = New System.Windows.Forms.GroupBox
        Me.GetLabel45 = New System.Windows.Forms.Label
        Me.GetTextBox46 = New System.Windows.Forms.TextBox
        Me.GetLabel42 = New System.Windows.Forms.Label
        Me.GetTextBox43 = New System.Windows.Forms.TextBox
        Me.GetGroupBox47 = New System.Windows.Forms.GroupBox
        Me.GetRadioButton48 = New System.Windows.Forms.RadioButton
        Me.GetButton49 = New System.Windows.Forms.Button
        Me.GetButton50 = New System.Windows.Forms.Button
        Me.GetRadioButton51 = New System.Windows.Forms.RadioButton
        Me.RadioButton06 = New System.Windows.Forms.RadioButton
        Me.GetRadioButton53 = New System.Windows.Forms.RadioButton
        Me.TabPage03 = New System.Windows.Forms.TabPage
        Me.CopyCrcGroupBox = New System.Windows.Forms.GroupBox
        Me.CopyCrcCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox04 = New System.Windows.Forms.GroupBox
        Me.TextBox05 = New System.Windows.Forms.TextBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label03 = New System.Windows.Forms.Label
        Me.GroupBox05 = New System.Windows.Forms.GroupBox
        Me.ComboBox01 = New System.Windows.Forms.ComboBox
        Me.ComboBox02 = New System.Windows.Forms.ComboBox
        Me.Label04 = New System.Windows.Forms.Label
        Me.Label05 = New System.Windows.Forms.Label
        Me.GroupBox06 = New System.Windows.Forms.GroupBox
        Me.RadioButton01 = New System.Windows.Forms.RadioButton
        Me.RadioButton02 = New System.Windows.Forms.RadioButton
        Me.TabPage04 = New System.Windows.Forms.TabPage
        Me.GroupBox14 = New System.Windows.Forms.GroupBox
        Me.GetTextBox55 = New System.Windows.Forms.TextBox
        Me.GetCheckBox56 = New System.Windows.Forms.CheckBox
        Me.GroupBox07 = New System.Windows.Forms.GroupBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.RadioButton07 = New System.Windows.Forms.RadioButton
        Me.RadioButton03 = New System.Windows.Forms.RadioButton
        Me.Button03 = New System.Windows.Forms.Button
        Me.GroupBox15 = New System.Windows.Forms.GroupBox
        Me.TextBox06 = New System.Windows.Forms.TextBox
        Me.Label06 = New System.Windows.Forms.Label
        Me.Label07 = New System.Windows.Forms.Label
        Me.GroupBox09 = New System.Windows.Forms.GroupBox
        Me.ComboBox03 = New System.Windows.Forms.ComboBox
        Me.ComboBox04 = New System.Windows.Forms.ComboBox
        Me.Label08 = New System.Windows.Forms.Label
        Me.Label09 = New System.Windows.Forms.Label
        Me.GroupBox10 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TrackBar01 = New System.Windows.Forms.TrackBar
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabPage05 = New System.Windows.Forms.TabPage
        Me.FtpRetryGroupBox = New System.Windows.Forms.GroupBox
        Me.FtpRetryMinutesLabel = New System.Windows.Forms.Label
        Me.FtpRetryIntervalLabel = New System.Windows.Forms.Label
        Me.FtpRetryCountLabel = New System.Windows.Forms.Label
        Me.FtpRetryCountNumeric = New System.Windows.Forms.NumericUpDown
        Me.FtpRetryIntervalNumeric = New System.Windows.Forms.NumericUpDown
        Me.FtpRetryUploadCheckBox = New System.Windows.Forms.CheckBox
        Me.GetGroupBox21 = New System.Windows.Forms.GroupBox
        Me.GetCheckBox44 = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.FtpTimeoutNumeric = New System.Windows.Forms.NumericUpDown
        Me.GroupBox16 = New System.Windows.Forms.GroupBox
        Me.GetCheckBox27 = New System.Windows.Forms.CheckBox
        Me.GetButton6 = New System.Windows.Forms.Button
        Me.GetButton4 = New System.Windows.Forms.Button
        Me.GroupBox11 = New System.Windows.Forms.GroupBox
        Me.CheckBox04 = New System.Windows.Forms.CheckBox
        Me.GetCheckBox8 = New System.Windows.Forms.CheckBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.TextBox01 = New System.Windows.Forms.TextBox
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Button04 = New System.Windows.Forms.Button
        Me.TextBox04 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.TextBox02 = New System.Windows.Forms.TextBox
        Me.SyncTabPage = New System.Windows.Forms.TabPage
        Me.SyncMarginGroupBox = New System.Windows.Forms.GroupBox
        Me.SyncMarginTextBox = New System.Windows.Forms.TextBox
        Me.SyncMarginUnitLabel = New System.Windows.Forms.Label
        Me.SyncMarginLabel = New System.Windows.Forms.Label
        Me.SyncExcludeGroupBox = New System.Windows.Forms.GroupBox
        Me.SyncExcludeReadOnlyCheckBox = New System.Windows.Forms.CheckBox
        Me.SyncExcludeSystemCheckBox = New System.Windows.Forms.CheckBox
        Me.SyncExcludeHiddenCheckBox = New System.Windows.Forms.CheckBox
        Me.GroupBox01.SuspendLayout()
        Me.Panel01.SuspendLayout()
        CType(Me.PictureBox01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage02.SuspendLayout()
        Me.VssGroupBox.SuspendLayout()
        Me.RunActionsGroupBox.SuspendLayout()
        Me.GroupBox08.SuspendLayout()
        Me.GetGroupBox17.SuspendLayout()
        Me.GroupBox03.SuspendLayout()
        CType(Me.NumericUpDown01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage01.SuspendLayout()
        Me.GetGroupBox23.SuspendLayout()
        Me.GetGroupBox9.SuspendLayout()
        Me.GroupBox13.SuspendLayout()
        Me.GroupBox02.SuspendLayout()
        CType(Me.NumericUpDown02, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl01.SuspendLayout()
        Me.GetTabPage28.SuspendLayout()
        Me.GetGroupBox29.SuspendLayout()
        Me.GetGroupBox32.SuspendLayout()
        Me.GetGroupBox41.SuspendLayout()
        Me.GetGroupBox47.SuspendLayout()
        Me.TabPage03.SuspendLayout()
        Me.CopyCrcGroupBox.SuspendLayout()
        Me.GroupBox04.SuspendLayout()
        Me.GroupBox05.SuspendLayout()
        Me.GroupBox06.SuspendLayout()
        Me.TabPage04.SuspendLayout()
        Me.GroupBox14.SuspendLayout()
        Me.GroupBox07.SuspendLayout()
        Me.GroupBox15.SuspendLayout()
        Me.GroupBox09.SuspendLayout()
        Me.GroupBox10.SuspendLayout()
        CType(Me.TrackBar01, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage05.SuspendLayout()
        Me.FtpRetryGroupBox.SuspendLayout()
        CType(Me.FtpRetryCountNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FtpRetryIntervalNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GetGroupBox21.SuspendLayout()
        CType(Me.FtpTimeoutNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox16.SuspendLayout()
        Me.GroupBox11.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.SyncTabPage.SuspendLayout()
        Me.SyncMarginGroupBox.SuspendLayout()
        Me.SyncExcludeGroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button01
        '
        Me.Button01.BackColor = System.Drawing.SystemColors.Control
        Me.Button01.Location = New System.Drawing.Point(106, 499)
        Me.Button01.Name = StringTable.LookupString(382298499)
        Me.Button01.Size = New System.Drawing.Size(93, 31)
        Me.Button01.TabIndex = 12
        Me.Button01.Text = StringTable.LookupString(382298521)
        Me.Button01.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button01.UseVisualStyleBackColor = False
        '
        'Button02
        '
        Me.Button02.BackColor = System.Drawing.SystemColors.Control
        Me.Button02.Location = New System.Drawing.Point(205, 499)
        Me.Button02.Name = StringTable.LookupString(382298542)
        Me.Button02.Size = New System.Drawing.Size(93, 31)
        Me.Button02.TabIndex = 13
        Me.Button02.Text = StringTable.LookupString(382298564)
        Me.Button02.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Button02.UseVisualStyleBackColor = False
        '
        'GroupBox01
        '
        Me.GroupBox01.BackColor = System.Drawing.SystemColors.HighlightText
        Me.GroupBox01.Controls.Add(Me.Panel01)
        Me.GroupBox01.Controls.Add(Me.PictureBox01)
        Me.GroupBox01.Location = New System.Drawing.Point(0, 395)
        Me.GroupBox01.Name = StringTable.LookupString(382298580)
        Me.GroupBox01.Size = New System.Drawing.Size(402, 101)
        Me.GroupBox01.TabIndex = 100
        Me.GroupBox01.TabStop = False
        '
        'Panel01
        '
        Me.Panel01.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.Panel01.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel01.Controls.Add(Me.TextBox03)
        Me.Panel01.Location = New System.Drawing.Point(48, 12)
        Me.Panel01.Name = StringTable.LookupString(382276959)
        Me.Panel01.Size = New System.Drawing.Size(333, 81)
        Me.Panel01.TabIndex = 39
        '
        'TextBox03
        '
        Me.TextBox03.BackColor = System.Drawing.Color.RoyalBlue
        Me.TextBox03.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox03.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TextBox03.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox03.ForeColor = System.Drawing.Color.White
        Me.TextBox03.Location = New System.Drawing.Point(0, 0)
        Me.TextBox03.Multiline = True
        Me.TextBox03.Name = StringTable.LookupString(382276911)
        Me.TextBox03.Size = New System.Drawing.Size(331, 79)
        Me.TextBox03.TabIndex = 100
        Me.TextBox03.TabStop = False
        '
        'PictureBox01
        '
        Me.PictureBox01.Image = CType(resources.GetObject(StringTable.LookupString(382276962)), System.Drawing.Image)
        Me.PictureBox01.Location = New System.Drawing.Point(6, 36)
        Me.PictureBox01.Name = StringTable.LookupString(382276986)
        Me.PictureBox01.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox01.TabIndex = 38
        Me.PictureBox01.TabStop = False
        '
        'TabPage02
        '
        Me.TabPage02.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage02.Controls.Add(Me.VssGroupBox)
        Me.TabPage02.Controls.Add(Me.RunActionsGroupBox)
        Me.TabPage02.Controls.Add(Me.GroupBox08)
        Me.TabPage02.Controls.Add(Me.GetGroupBox17)
        Me.TabPage02.Controls.Add(Me.GroupBox03)
        Me.TabPage02.Location = New System.Drawing.Point(4, 22)
        Me.TabPage02.Name = StringTable.LookupString(382298596)
        Me.TabPage02.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage02.Size = New System.Drawing.Size(394, 363)
        Me.TabPage02.TabIndex = 1
        Me.TabPage02.Text = StringTable.LookupString(382298611)
        '
        'VssGroupBox
        '
        Me.VssGroupBox.Controls.Add(Me.VssOnlyCheckBox)
        Me.VssGroupBox.Controls.Add(Me.UseVssCheckBox)
        Me.VssGroupBox.Location = New System.Drawing.Point(8, 317)
        Me.VssGroupBox.Name = StringTable.LookupString(382298374)
        Me.VssGroupBox.Size = New System.Drawing.Size(378, 43)
        Me.VssGroupBox.TabIndex = 4
        Me.VssGroupBox.TabStop = False
        Me.VssGroupBox.Text = StringTable.LookupString(382298387)
        '
        'VssOnlyCheckBox
        '
        Me.VssOnlyCheckBox.AutoSize = True
        Me.VssOnlyCheckBox.Location = New System.Drawing.Point(240, 19)
        Me.VssOnlyCheckBox.Name = StringTable.LookupString(382298429)
        Me.VssOnlyCheckBox.Size = New System.Drawing.Size(100, 17)
        Me.VssOnlyCheckBox.TabIndex = 1
        Me.VssOnlyCheckBox.Text = StringTable.LookupString(382298451)
        Me.VssOnlyCheckBox.UseVisualStyleBackColor = True
        '
        'UseVssCheckBox
        '
        Me.UseVssCheckBox.AutoSize = True
        Me.UseVssCheckBox.Location = New System.Drawing.Point(11, 19)
        Me.UseVssCheckBox.Name = StringTable.LookupString(382298478)
        Me.UseVssCheckBox.Size = New System.Drawing.Size(195, 17)
        Me.UseVssCheckBox.TabIndex = 0
        Me.UseVssCheckBox.Text = StringTable.LookupString(382298753)
        Me.UseVssCheckBox.UseVisualStyleBackColor = True
        '
        'RunActionsGroupBox
        '
        Me.RunActionsGroupBox.Controls.Add(Me.RunAtEndWaitCheckBox)
        Me.RunActionsGroupBox.Controls.Add(Me.RunBeforeWaitCheckBox)
        Me.RunActionsGroupBox.Controls.Add(Me.RunAtEndCheckBox)
        Me.RunActionsGroupBox.Controls.Add(Me.RunBeforeCheckBox)
        Me.RunActionsGroupBox.Controls.Add(Me.BrowseButton)
        Me.RunActionsGroupBox.Controls.Add(Me.AfterActionTextBox)
        Me.RunActionsGroupBox.Controls.Add(Me.ExternalActionButton)
        Me.RunActionsGroupBox.Controls.Add(Me.BeforeActionTextBox)
        Me.RunActionsGroupBox.Location = New System.Drawing.Point(8, 198)
        Me.RunActionsGroupBox.Name = StringTable.LookupString(382298794)
        Me.RunActionsGroupBox.Size = New System.Drawing.Size(378, 112)
        Me.RunActionsGroupBox.TabIndex = 3
        Me.RunActionsGroupBox.TabStop = False
        Me.RunActionsGroupBox.Text = StringTable.LookupString(382298819)
        '
        'RunAtEndWaitCheckBox
        '
        Me.RunAtEndWaitCheckBox.AutoSize = True
        Me.RunAtEndWaitCheckBox.Location = New System.Drawing.Point(198, 65)
        Me.RunAtEndWaitCheckBox.Name = StringTable.LookupString(382298833)
        Me.RunAtEndWaitCheckBox.Size = New System.Drawing.Size(142, 17)
        Me.RunAtEndWaitCheckBox.TabIndex = 9
        Me.RunAtEndWaitCheckBox.Text = StringTable.LookupString(382298870)
        Me.RunAtEndWaitCheckBox.UseVisualStyleBackColor = True
        '
        'RunBeforeWaitCheckBox
        '
        Me.RunBeforeWaitCheckBox.AutoSize = True
        Me.RunBeforeWaitCheckBox.Location = New System.Drawing.Point(198, 19)
        Me.RunBeforeWaitCheckBox.Name = StringTable.LookupString(382298646)
        Me.RunBeforeWaitCheckBox.Size = New System.Drawing.Size(142, 17)
        Me.RunBeforeWaitCheckBox.TabIndex = 8
        Me.RunBeforeWaitCheckBox.Text = StringTable.LookupString(382298870)
        Me.RunBeforeWaitCheckBox.UseVisualStyleBackColor = True
        '
        'RunAtEndCheckBox
        '
        Me.RunAtEndCheckBox.AutoSize = True
        Me.RunAtEndCheckBox.Location = New System.Drawing.Point(11, 65)
        Me.RunAtEndCheckBox.Name = StringTable.LookupString(382298673)
        Me.RunAtEndCheckBox.Size = New System.Drawing.Size(98, 17)
        Me.RunAtEndCheckBox.TabIndex = 7
        Me.RunAtEndCheckBox.Text = StringTable.LookupString(382298709)
        Me.RunAtEndCheckBox.UseVisualStyleBackColor = True
        '
        'RunBeforeCheckBox
        '
        Me.RunBeforeCheckBox.AutoSize = True
        Me.RunBeforeCheckBox.Location = New System.Drawing.Point(11, 19)
        Me.RunBeforeCheckBox.Name = StringTable.LookupString(382298722)
        Me.RunBeforeCheckBox.Size = New System.Drawing.Size(100, 17)
        Me.RunBeforeCheckBox.TabIndex = 6
        Me.RunBeforeCheckBox.Text = StringTable.LookupString(382299008)
        Me.RunBeforeCheckBox.UseVisualStyleBackColor = True
        '
        'BrowseButton
        '
        Me.BrowseButton.Location = New System.Drawing.Point(344, 85)
        Me.BrowseButton.Name = StringTable.LookupString(382299038)
        Me.BrowseButton.Size = New System.Drawing.Size(28, 20)
        Me.BrowseButton.TabIndex = 5
        Me.BrowseButton.Text = StringTable.LookupString(382299058)
        Me.BrowseButton.UseVisualStyleBackColor = True
        '
        'AfterActionTextBox
        '
        Me.AfterActionTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.AfterActionTextBox.Location = New System.Drawing.Point(9, 85)
        Me.AfterActionTextBox.Name = StringTable.LookupString(382299076)
        Me.AfterActionTextBox.ReadOnly = True
        Me.AfterActionTextBox.Size = New System.Drawing.Size(331, 20)
        Me.AfterActionTextBox.TabIndex = 4
        '
        'ExternalActionButton
        '
        Me.ExternalActionButton.Location = New System.Drawing.Point(344, 39)
        Me.ExternalActionButton.Name = StringTable.LookupString(382299099)
        Me.ExternalActionButton.Size = New System.Drawing.Size(28, 20)
        Me.ExternalActionButton.TabIndex = 2
        Me.ExternalActionButton.Text = StringTable.LookupString(382299058)
        Me.ExternalActionButton.UseVisualStyleBackColor = True
        '
        'BeforeActionTextBox
        '
        Me.BeforeActionTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.BeforeActionTextBox.Location = New System.Drawing.Point(9, 39)
        Me.BeforeActionTextBox.Name = StringTable.LookupString(382299135)
        Me.BeforeActionTextBox.ReadOnly = True
        Me.BeforeActionTextBox.Size = New System.Drawing.Size(331, 20)
        Me.BeforeActionTextBox.TabIndex = 1
        '
        'GroupBox08
        '
        Me.GroupBox08.Controls.Add(Me.ShowErrorMessageCheckBox)
        Me.GroupBox08.Controls.Add(Me.GetCheckBox16)
        Me.GroupBox08.Location = New System.Drawing.Point(8, 150)
        Me.GroupBox08.Name = StringTable.LookupString(382298898)
        Me.GroupBox08.Size = New System.Drawing.Size(378, 41)
        Me.GroupBox08.TabIndex = 2
        Me.GroupBox08.TabStop = False
        Me.GroupBox08.Text = StringTable.LookupString(382298941)
        '
        'ShowErrorMessageCheckBox
        '
        Me.ShowErrorMessageCheckBox.AutoSize = True
        Me.ShowErrorMessageCheckBox.Location = New System.Drawing.Point(198, 18)
        Me.ShowErrorMessageCheckBox.Name = StringTable.LookupString(382298944)
        Me.ShowErrorMessageCheckBox.Size = New System.Drawing.Size(144, 17)
        Me.ShowErrorMessageCheckBox.TabIndex = 1
        Me.ShowErrorMessageCheckBox.Text = StringTable.LookupString(382298980)
        Me.ShowErrorMessageCheckBox.UseVisualStyleBackColor = True
        '
        'GetCheckBox16
        '
        Me.GetCheckBox16.AutoSize = True
        Me.GetCheckBox16.Location = New System.Drawing.Point(11, 18)
        Me.GetCheckBox16.Name = StringTable.LookupString(382297220)
        Me.GetCheckBox16.Size = New System.Drawing.Size(167, 17)
        Me.GetCheckBox16.TabIndex = 0
        Me.GetCheckBox16.Text = StringTable.LookupString(382297252)
        Me.GetCheckBox16.UseVisualStyleBackColor = True
        '
        'GetGroupBox17
        '
        Me.GetGroupBox17.Controls.Add(Me.LogMailCheckBox)
        Me.GetGroupBox17.Controls.Add(Me.GetCheckBox22)
        Me.GetGroupBox17.Controls.Add(Me.CheckBox03)
        Me.GetGroupBox17.Controls.Add(Me.GetCheckBox19)
        Me.GetGroupBox17.Location = New System.Drawing.Point(8, 81)
        Me.GetGroupBox17.Name = StringTable.LookupString(382297283)
        Me.GetGroupBox17.Size = New System.Drawing.Size(378, 62)
        Me.GetGroupBox17.TabIndex = 1
        Me.GetGroupBox17.TabStop = False
        Me.GetGroupBox17.Text = StringTable.LookupString(382297317)
        '
        'LogMailCheckBox
        '
        Me.LogMailCheckBox.AutoSize = True
        Me.LogMailCheckBox.Location = New System.Drawing.Point(182, 41)
        Me.LogMailCheckBox.Name = StringTable.LookupString(382297332)
        Me.LogMailCheckBox.Size = New System.Drawing.Size(134, 17)
        Me.LogMailCheckBox.TabIndex = 3
        Me.LogMailCheckBox.Text = StringTable.LookupString(382297106)
        Me.LogMailCheckBox.UseVisualStyleBackColor = True
        '
        'GetCheckBox22
        '
        Me.GetCheckBox22.AutoSize = True
        Me.GetCheckBox22.Location = New System.Drawing.Point(11, 42)
        Me.GetCheckBox22.Name = StringTable.LookupString(382297139)
        Me.GetCheckBox22.Size = New System.Drawing.Size(116, 17)
        Me.GetCheckBox22.TabIndex = 2
        Me.GetCheckBox22.Text = StringTable.LookupString(382297171)
        Me.GetCheckBox22.UseVisualStyleBackColor = True
        '
        'CheckBox03
        '
        Me.CheckBox03.AutoSize = True
        Me.CheckBox03.Location = New System.Drawing.Point(182, 18)
        Me.CheckBox03.Name = StringTable.LookupString(382297205)
        Me.CheckBox03.Size = New System.Drawing.Size(80, 17)
        Me.CheckBox03.TabIndex = 1
        Me.CheckBox03.Text = StringTable.LookupString(382297492)
        Me.CheckBox03.UseVisualStyleBackColor = True
        '
        'GetCheckBox19
        '
        Me.GetCheckBox19.AutoSize = True
        Me.GetCheckBox19.Checked = True
        Me.GetCheckBox19.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GetCheckBox19.Location = New System.Drawing.Point(11, 20)
        Me.GetCheckBox19.Name = StringTable.LookupString(382297510)
        Me.GetCheckBox19.Size = New System.Drawing.Size(98, 17)
        Me.GetCheckBox19.TabIndex = 0
        Me.GetCheckBox19.Text = StringTable.LookupString(382297542)
        Me.GetCheckBox19.UseVisualStyleBackColor = True
        '
        'GroupBox03
        '
        Me.GroupBox03.BackColor = System.Drawing.SystemColors.Window
        Me.GroupBox03.Controls.Add(Me.NumericUpDown01)
        Me.GroupBox03.Controls.Add(Me.Label01)
        Me.GroupBox03.Controls.Add(Me.Label02)
        Me.GroupBox03.Controls.Add(Me.CheckBox02)
        Me.GroupBox03.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox03.Name = StringTable.LookupString(382297567)
        Me.GroupBox03.Size = New System.Drawing.Size(378, 68)
        Me.GroupBox03.TabIndex = 0
        Me.GroupBox03.TabStop = False
        Me.GroupBox03.Text = StringTable.LookupString(382297583)
        '
        'NumericUpDown01
        '
        Me.NumericUpDown01.Location = New System.Drawing.Point(84, 39)
        Me.NumericUpDown01.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDown01.Name = StringTable.LookupString(382297596)
        Me.NumericUpDown01.Size = New System.Drawing.Size(51, 20)
        Me.NumericUpDown01.TabIndex = 7
        Me.NumericUpDown01.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'Label01
        '
        Me.Label01.AutoSize = True
        Me.Label01.Location = New System.Drawing.Point(141, 46)
        Me.Label01.Name = StringTable.LookupString(382297375)
        Me.Label01.Size = New System.Drawing.Size(121, 13)
        Me.Label01.TabIndex = 6
        Me.Label01.Text = StringTable.LookupString(382297390)
        '
        'Label02
        '
        Me.Label02.AutoSize = True
        Me.Label02.Location = New System.Drawing.Point(13, 44)
        Me.Label02.Name = StringTable.LookupString(382297423)
        Me.Label02.Size = New System.Drawing.Size(68, 13)
        Me.Label02.TabIndex = 4
        Me.Label02.Text = StringTable.LookupString(382297445)
        '
        'CheckBox02
        '
        Me.CheckBox02.AutoSize = True
        Me.CheckBox02.Location = New System.Drawing.Point(11, 19)
        Me.CheckBox02.Name = StringTable.LookupString(382297462)
        Me.CheckBox02.Size = New System.Drawing.Size(131, 17)
        Me.CheckBox02.TabIndex = 0
        Me.CheckBox02.Text = StringTable.LookupString(382297756)
        Me.CheckBox02.UseVisualStyleBackColor = True
        '
        'TabPage01
        '
        Me.TabPage01.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage01.Controls.Add(Me.GetGroupBox23)
        Me.TabPage01.Controls.Add(Me.GetGroupBox9)
        Me.TabPage01.Controls.Add(Me.GroupBox13)
        Me.TabPage01.Controls.Add(Me.GroupBox02)
        Me.TabPage01.Location = New System.Drawing.Point(4, 22)
        Me.TabPage01.Name = StringTable.LookupString(382297779)
        Me.TabPage01.Size = New System.Drawing.Size(394, 363)
        Me.TabPage01.TabIndex = 3
        Me.TabPage01.Text = StringTable.LookupString(382297803)
        '
        'GetGroupBox23
        '
        Me.GetGroupBox23.Controls.Add(Me.GetTextBox24)
        Me.GetGroupBox23.Location = New System.Drawing.Point(8, 188)
        Me.GetGroupBox23.Name = StringTable.LookupString(382297819)
        Me.GetGroupBox23.Size = New System.Drawing.Size(374, 65)
        Me.GetGroupBox23.TabIndex = 4
        Me.GetGroupBox23.TabStop = False
        Me.GetGroupBox23.Text = StringTable.LookupString(382297612)
        '
        'GetTextBox24
        '
        Me.GetTextBox24.Location = New System.Drawing.Point(16, 18)
        Me.GetTextBox24.Multiline = True
        Me.GetTextBox24.Name = StringTable.LookupString(382297636)
        Me.GetTextBox24.Size = New System.Drawing.Size(351, 39)
        Me.GetTextBox24.TabIndex = 4
        '
        'GetGroupBox9
        '
        Me.GetGroupBox9.Controls.Add(Me.LogSendMailCheckBox)
        Me.GetGroupBox9.Controls.Add(Me.GetButton14)
        Me.GetGroupBox9.Controls.Add(Me.GetButton13)
        Me.GetGroupBox9.Controls.Add(Me.GetTextBox11)
        Me.GetGroupBox9.Controls.Add(Me.GetCheckBox12)
        Me.GetGroupBox9.Controls.Add(Me.GetButton10)
        Me.GetGroupBox9.Location = New System.Drawing.Point(8, 267)
        Me.GetGroupBox9.Name = StringTable.LookupString(382276920)
        Me.GetGroupBox9.Size = New System.Drawing.Size(373, 92)
        Me.GetGroupBox9.TabIndex = 3
        Me.GetGroupBox9.TabStop = False
        Me.GetGroupBox9.Text = StringTable.LookupString(382297668)
        '
        'LogSendMailCheckBox
        '
        Me.LogSendMailCheckBox.AutoSize = True
        Me.LogSendMailCheckBox.Checked = True
        Me.LogSendMailCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.LogSendMailCheckBox.Location = New System.Drawing.Point(274, 44)
        Me.LogSendMailCheckBox.Name = StringTable.LookupString(382297689)
        Me.LogSendMailCheckBox.Size = New System.Drawing.Size(93, 17)
        Me.LogSendMailCheckBox.TabIndex = 5
        Me.LogSendMailCheckBox.Text = StringTable.LookupString(382297723)
        Me.LogSendMailCheckBox.UseVisualStyleBackColor = True
        '
        'GetButton14
        '
        Me.GetButton14.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton14.Location = New System.Drawing.Point(141, 63)
        Me.GetButton14.Name = StringTable.LookupString(382298001)
        Me.GetButton14.Size = New System.Drawing.Size(90, 23)
        Me.GetButton14.TabIndex = 4
        Me.GetButton14.Text = StringTable.LookupString(382273951)
        Me.GetButton14.UseVisualStyleBackColor = False
        '
        'GetButton13
        '
        Me.GetButton13.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton13.Location = New System.Drawing.Point(45, 63)
        Me.GetButton13.Name = StringTable.LookupString(382298032)
        Me.GetButton13.Size = New System.Drawing.Size(90, 23)
        Me.GetButton13.TabIndex = 3
        Me.GetButton13.Text = StringTable.LookupString(382298062)
        Me.GetButton13.UseVisualStyleBackColor = False
        '
        'GetTextBox11
        '
        Me.GetTextBox11.BackColor = System.Drawing.SystemColors.Window
        Me.GetTextBox11.Location = New System.Drawing.Point(16, 19)
        Me.GetTextBox11.Name = StringTable.LookupString(382298079)
        Me.GetTextBox11.ReadOnly = True
        Me.GetTextBox11.Size = New System.Drawing.Size(351, 20)
        Me.GetTextBox11.TabIndex = 0
        '
        'GetCheckBox12
        '
        Me.GetCheckBox12.AutoSize = True
        Me.GetCheckBox12.Checked = True
        Me.GetCheckBox12.CheckState = System.Windows.Forms.CheckState.Checked
        Me.GetCheckBox12.Location = New System.Drawing.Point(16, 44)
        Me.GetCheckBox12.Name = StringTable.LookupString(382298109)
        Me.GetCheckBox12.Size = New System.Drawing.Size(91, 17)
        Me.GetCheckBox12.TabIndex = 2
        Me.GetCheckBox12.Text = StringTable.LookupString(382297881)
        Me.GetCheckBox12.UseVisualStyleBackColor = True
        '
        'GetButton10
        '
        Me.GetButton10.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton10.Location = New System.Drawing.Point(237, 63)
        Me.GetButton10.Name = StringTable.LookupString(382297910)
        Me.GetButton10.Size = New System.Drawing.Size(90, 23)
        Me.GetButton10.TabIndex = 1
        Me.GetButton10.Text = StringTable.LookupString(382297941)
        Me.GetButton10.UseVisualStyleBackColor = False
        '
        'GroupBox13
        '
        Me.GroupBox13.Controls.Add(Me.GetRadioButton3)
        Me.GroupBox13.Controls.Add(Me.RadioButton05)
        Me.GroupBox13.Controls.Add(Me.RadioButton04)
        Me.GroupBox13.Controls.Add(Me.GetRadioButton2)
        Me.GroupBox13.Location = New System.Drawing.Point(8, 107)
        Me.GroupBox13.Name = StringTable.LookupString(382297955)
        Me.GroupBox13.Size = New System.Drawing.Size(374, 67)
        Me.GroupBox13.TabIndex = 2
        Me.GroupBox13.TabStop = False
        Me.GroupBox13.Text = StringTable.LookupString(382297970)
        '
        'GetRadioButton3
        '
        Me.GetRadioButton3.AutoSize = True
        Me.GetRadioButton3.Location = New System.Drawing.Point(221, 44)
        Me.GetRadioButton3.Name = StringTable.LookupString(382296212)
        Me.GetRadioButton3.Size = New System.Drawing.Size(65, 17)
        Me.GetRadioButton3.TabIndex = 4
        Me.GetRadioButton3.TabStop = True
        Me.GetRadioButton3.Text = StringTable.LookupString(382296233)
        Me.GetRadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton05
        '
        Me.RadioButton05.AutoSize = True
        Me.RadioButton05.Location = New System.Drawing.Point(221, 21)
        Me.RadioButton05.Name = StringTable.LookupString(382296254)
        Me.RadioButton05.Size = New System.Drawing.Size(68, 17)
        Me.RadioButton05.TabIndex = 3
        Me.RadioButton05.Text = StringTable.LookupString(382296274)
        Me.RadioButton05.UseVisualStyleBackColor = True
        '
        'RadioButton04
        '
        Me.RadioButton04.AutoSize = True
        Me.RadioButton04.Checked = True
        Me.RadioButton04.Location = New System.Drawing.Point(94, 44)
        Me.RadioButton04.Name = StringTable.LookupString(382296290)
        Me.RadioButton04.Size = New System.Drawing.Size(58, 17)
        Me.RadioButton04.TabIndex = 2
        Me.RadioButton04.TabStop = True
        Me.RadioButton04.Text = StringTable.LookupString(382296066)
        Me.RadioButton04.UseVisualStyleBackColor = True
        '
        'GetRadioButton2
        '
        Me.GetRadioButton2.AutoSize = True
        Me.GetRadioButton2.Location = New System.Drawing.Point(94, 21)
        Me.GetRadioButton2.Name = StringTable.LookupString(382296081)
        Me.GetRadioButton2.Size = New System.Drawing.Size(63, 17)
        Me.GetRadioButton2.TabIndex = 1
        Me.GetRadioButton2.Text = StringTable.LookupString(382296113)
        Me.GetRadioButton2.UseVisualStyleBackColor = True
        '
        'GroupBox02
        '
        Me.GroupBox02.Controls.Add(Me.Label15)
        Me.GroupBox02.Controls.Add(Me.Label16)
        Me.GroupBox02.Controls.Add(Me.NumericUpDown02)
        Me.GroupBox02.Controls.Add(Me.CheckBox01)
        Me.GroupBox02.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox02.Name = StringTable.LookupString(382296135)
        Me.GroupBox02.Size = New System.Drawing.Size(373, 81)
        Me.GroupBox02.TabIndex = 0
        Me.GroupBox02.TabStop = False
        Me.GroupBox02.Text = StringTable.LookupString(382296150)
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(18, 50)
        Me.Label15.Name = StringTable.LookupString(382296172)
        Me.Label15.Size = New System.Drawing.Size(50, 13)
        Me.Label15.TabIndex = 3
        Me.Label15.Text = StringTable.LookupString(382296453)
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(121, 50)
        Me.Label16.Name = StringTable.LookupString(382296468)
        Me.Label16.Size = New System.Drawing.Size(161, 13)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = StringTable.LookupString(382296480)
        '
        'NumericUpDown02
        '
        Me.NumericUpDown02.Location = New System.Drawing.Point(74, 48)
        Me.NumericUpDown02.Maximum = New Decimal(New Integer() {600, 0, 0, 0})
        Me.NumericUpDown02.Minimum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.NumericUpDown02.Name = StringTable.LookupString(382296527)
        Me.NumericUpDown02.Size = New System.Drawing.Size(42, 20)
        Me.NumericUpDown02.TabIndex = 1
        Me.NumericUpDown02.Value = New Decimal(New Integer() {12, 0, 0, 0})
        '
        'CheckBox01
        '
        Me.CheckBox01.AutoSize = True
        Me.CheckBox01.Location = New System.Drawing.Point(16, 19)
        Me.CheckBox01.Name = StringTable.LookupString(382296547)
        Me.CheckBox01.Size = New System.Drawing.Size(197, 17)
        Me.CheckBox01.TabIndex = 0
        Me.CheckBox01.Text = StringTable.LookupString(382296323)
        Me.CheckBox01.UseVisualStyleBackColor = True
        '
        'TabControl01
        '
        Me.TabControl01.Controls.Add(Me.TabPage01)
        Me.TabControl01.Controls.Add(Me.GetTabPage28)
        Me.TabControl01.Controls.Add(Me.TabPage02)
        Me.TabControl01.Controls.Add(Me.TabPage03)
        Me.TabControl01.Controls.Add(Me.TabPage04)
        Me.TabControl01.Controls.Add(Me.TabPage05)
        Me.TabControl01.Controls.Add(Me.SyncTabPage)
        Me.TabControl01.Location = New System.Drawing.Point(0, 0)
        Me.TabControl01.Name = StringTable.LookupString(382276288)
        Me.TabControl01.SelectedIndex = 0
        Me.TabControl01.Size = New System.Drawing.Size(402, 389)
        Me.TabControl01.TabIndex = 9
        '
        'GetTabPage28
        '
        Me.GetTabPage28.BackColor = System.Drawing.SystemColors.Window
        Me.GetTabPage28.Controls.Add(Me.GetGroupBox29)
        Me.GetTabPage28.Controls.Add(Me.GetGroupBox32)
        Me.GetTabPage28.Controls.Add(Me.GetGroupBox41)
        Me.GetTabPage28.Controls.Add(Me.GetGroupBox47)
        Me.GetTabPage28.Location = New System.Drawing.Point(4, 22)
        Me.GetTabPage28.Name = StringTable.LookupString(382296362)
        Me.GetTabPage28.Size = New System.Drawing.Size(394, 363)
        Me.GetTabPage28.TabIndex = 7
        Me.GetTabPage28.Text = StringTable.LookupString(382296390)
        '
        'GetGroupBox29
        '
        Me.GetGroupBox29.Controls.Add(Me.GetLabel30)
        Me.GetGroupBox29.Controls.Add(Me.GetTextBox31)
        Me.GetGroupBox29.Location = New System.Drawing.Point(10, 298)
        Me.GetGroupBox29.Name = StringTable.LookupString(382296405)
        Me.GetGroupBox29.Size = New System.Drawing.Size(374, 58)
        Me.GetGroupBox29.TabIndex = 4
        Me.GetGroupBox29.TabStop = False
        Me.GetGroupBox29.Text = StringTable.LookupString(382296431)
        '
        'GetLabel30
        '
        Me.GetLabel30.AutoSize = True
        Me.GetLabel30.Location = New System.Drawing.Point(12, 28)
        Me.GetLabel30.Name = StringTable.LookupString(382296446)
        Me.GetLabel30.Size = New System.Drawing.Size(79, 13)
        Me.GetLabel30.TabIndex = 23
        Me.GetLabel30.Text = StringTable.LookupString(382296717)
        '
        'GetTextBox31
        '
        Me.GetTextBox31.Location = New System.Drawing.Point(120, 25)
        Me.GetTextBox31.Name = StringTable.LookupString(382296730)
        Me.GetTextBox31.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox31.TabIndex = 10
        '
        'GetGroupBox32
        '
        Me.GetGroupBox32.Controls.Add(Me.GetLabel33)
        Me.GetGroupBox32.Controls.Add(Me.GetTextBox34)
        Me.GetGroupBox32.Controls.Add(Me.GetLabel35)
        Me.GetGroupBox32.Controls.Add(Me.GetTextBox36)
        Me.GetGroupBox32.Controls.Add(Me.GetLabel37)
        Me.GetGroupBox32.Controls.Add(Me.GetTextBox38)
        Me.GetGroupBox32.Controls.Add(Me.GetLabel39)
        Me.GetGroupBox32.Controls.Add(Me.GetTextBox40)
        Me.GetGroupBox32.Location = New System.Drawing.Point(10, 95)
        Me.GetGroupBox32.Name = StringTable.LookupString(382296763)
        Me.GetGroupBox32.Size = New System.Drawing.Size(374, 123)
        Me.GetGroupBox32.TabIndex = 2
        Me.GetGroupBox32.TabStop = False
        Me.GetGroupBox32.Text = StringTable.LookupString(382296792)
        '
        'GetLabel33
        '
        Me.GetLabel33.AutoSize = True
        Me.GetLabel33.Location = New System.Drawing.Point(12, 46)
        Me.GetLabel33.Name = StringTable.LookupString(382296808)
        Me.GetLabel33.Size = New System.Drawing.Size(35, 13)
        Me.GetLabel33.TabIndex = 21
        Me.GetLabel33.Text = StringTable.LookupString(382296831)
        '
        'GetTextBox34
        '
        Me.GetTextBox34.Location = New System.Drawing.Point(120, 43)
        Me.GetTextBox34.Name = StringTable.LookupString(382296589)
        Me.GetTextBox34.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox34.TabIndex = 5
        '
        'GetLabel35
        '
        Me.GetLabel35.AutoSize = True
        Me.GetLabel35.Location = New System.Drawing.Point(12, 100)
        Me.GetLabel35.Name = StringTable.LookupString(382296631)
        Me.GetLabel35.Size = New System.Drawing.Size(46, 13)
        Me.GetLabel35.TabIndex = 19
        Me.GetLabel35.Text = StringTable.LookupString(382296634)
        '
        'GetTextBox36
        '
        Me.GetTextBox36.Location = New System.Drawing.Point(120, 97)
        Me.GetTextBox36.Name = StringTable.LookupString(382296650)
        Me.GetTextBox36.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox36.TabIndex = 7
        Me.GetTextBox36.UseSystemPasswordChar = True
        '
        'GetLabel37
        '
        Me.GetLabel37.AutoSize = True
        Me.GetLabel37.Location = New System.Drawing.Point(12, 74)
        Me.GetLabel37.Name = StringTable.LookupString(382296693)
        Me.GetLabel37.Size = New System.Drawing.Size(56, 13)
        Me.GetLabel37.TabIndex = 17
        Me.GetLabel37.Text = StringTable.LookupString(382296696)
        '
        'GetTextBox38
        '
        Me.GetTextBox38.Location = New System.Drawing.Point(120, 71)
        Me.GetTextBox38.Name = StringTable.LookupString(382296980)
        Me.GetTextBox38.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox38.TabIndex = 6
        '
        'GetLabel39
        '
        Me.GetLabel39.AutoSize = True
        Me.GetLabel39.Location = New System.Drawing.Point(12, 20)
        Me.GetLabel39.Name = StringTable.LookupString(382297011)
        Me.GetLabel39.Size = New System.Drawing.Size(108, 13)
        Me.GetLabel39.TabIndex = 14
        Me.GetLabel39.Text = StringTable.LookupString(382297030)
        '
        'GetTextBox40
        '
        Me.GetTextBox40.Location = New System.Drawing.Point(120, 17)
        Me.GetTextBox40.Name = StringTable.LookupString(382297050)
        Me.GetTextBox40.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox40.TabIndex = 4
        '
        'GetGroupBox41
        '
        Me.GetGroupBox41.Controls.Add(Me.GetLabel45)
        Me.GetGroupBox41.Controls.Add(Me.GetTextBox46)
        Me.GetGroupBox41.Controls.Add(Me.GetLabel42)
        Me.GetGroupBox41.Controls.Add(Me.GetTextBox43)
        Me.GetGroupBox41.Location = New System.Drawing.Point(10, 224)
        Me.GetGroupBox41.Name = StringTable.LookupString(382297084)
        Me.GetGroupBox41.Size = New System.Drawing.Size(374, 68)
        Me.GetGroupBox41.TabIndex = 3
        Me.GetGroupBox41.TabStop = False
        Me.GetGroupBox41.Text = StringTable.LookupString(382296855)
        '
        'GetLabel45
        '
        Me.GetLabel45.AutoSize = True
        Me.GetLabel45.Location = New System.Drawing.Point(12, 42)
        Me.GetLabel45.Name = StringTable.LookupString(382296871)
        Me.GetLabel45.Size = New System.Drawing.Size(82, 13)
        Me.GetLabel45.TabIndex = 9
        Me.GetLabel45.Text = StringTable.LookupString(382296874)
        '
        'GetTextBox46
        '
        Me.GetTextBox46.Location = New System.Drawing.Point(120, 39)
        Me.GetTextBox46.Name = StringTable.LookupString(382296898)
        Me.GetTextBox46.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox46.TabIndex = 9
        '
        'GetLabel42
        '
        Me.GetLabel42.AutoSize = True
        Me.GetLabel42.Location = New System.Drawing.Point(12, 18)
        Me.GetLabel42.Name = StringTable.LookupString(382296929)
        Me.GetLabel42.Size = New System.Drawing.Size(47, 13)
        Me.GetLabel42.TabIndex = 7
        Me.GetLabel42.Text = StringTable.LookupString(382296948)
        '
        'GetTextBox43
        '
        Me.GetTextBox43.Location = New System.Drawing.Point(120, 15)
        Me.GetTextBox43.Name = StringTable.LookupString(382303365)
        Me.GetTextBox43.Size = New System.Drawing.Size(237, 20)
        Me.GetTextBox43.TabIndex = 8
        '
        'GetGroupBox47
        '
        Me.GetGroupBox47.Controls.Add(Me.GetRadioButton48)
        Me.GetGroupBox47.Controls.Add(Me.GetButton49)
        Me.GetGroupBox47.Controls.Add(Me.GetButton50)
        Me.GetGroupBox47.Controls.Add(Me.GetRadioButton51)
        Me.GetGroupBox47.Controls.Add(Me.RadioButton06)
        Me.GetGroupBox47.Controls.Add(Me.GetRadioButton53)
        Me.GetGroupBox47.Location = New System.Drawing.Point(10, 6)
        Me.GetGroupBox47.Name = StringTable.LookupString(382303397)
        Me.GetGroupBox47.Size = New System.Drawing.Size(374, 83)
        Me.GetGroupBox47.TabIndex = 1
        Me.GetGroupBox47.TabStop = False
        Me.GetGroupBox47.Text = StringTable.LookupString(382296390)
        '
        'GetRadioButton48
        '
        Me.GetRadioButton48.AutoSize = True
        Me.GetRadioButton48.Location = New System.Drawing.Point(120, 62)
        Me.GetRadioButton48.Name = StringTable.LookupString(382303408)
        Me.GetRadioButton48.Size = New System.Drawing.Size(145, 17)
        Me.GetRadioButton48.TabIndex = 22
        Me.GetRadioButton48.TabStop = True
        Me.GetRadioButton48.Text = StringTable.LookupString(382303463)
        Me.GetRadioButton48.UseVisualStyleBackColor = True
        '
        'GetButton49
        '
        Me.GetButton49.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton49.Location = New System.Drawing.Point(264, 10)
        Me.GetButton49.Name = StringTable.LookupString(382303238)
        Me.GetButton49.Size = New System.Drawing.Size(102, 23)
        Me.GetButton49.TabIndex = 20
        Me.GetButton49.Text = StringTable.LookupString(382303271)
        Me.GetButton49.UseVisualStyleBackColor = False
        '
        'GetButton50
        '
        Me.GetButton50.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton50.Location = New System.Drawing.Point(264, 39)
        Me.GetButton50.Name = StringTable.LookupString(382303280)
        Me.GetButton50.Size = New System.Drawing.Size(102, 23)
        Me.GetButton50.TabIndex = 21
        Me.GetButton50.Text = StringTable.LookupString(382303310)
        Me.GetButton50.UseVisualStyleBackColor = False
        '
        'GetRadioButton51
        '
        Me.GetRadioButton51.AutoSize = True
        Me.GetRadioButton51.Location = New System.Drawing.Point(120, 11)
        Me.GetRadioButton51.Name = StringTable.LookupString(382303315)
        Me.GetRadioButton51.Size = New System.Drawing.Size(69, 17)
        Me.GetRadioButton51.TabIndex = 1
        Me.GetRadioButton51.TabStop = True
        Me.GetRadioButton51.Text = StringTable.LookupString(382303357)
        Me.GetRadioButton51.UseVisualStyleBackColor = True
        '
        'RadioButton06
        '
        Me.RadioButton06.AutoSize = True
        Me.RadioButton06.Location = New System.Drawing.Point(120, 45)
        Me.RadioButton06.Name = StringTable.LookupString(382303628)
        Me.RadioButton06.Size = New System.Drawing.Size(90, 17)
        Me.RadioButton06.TabIndex = 3
        Me.RadioButton06.TabStop = True
        Me.RadioButton06.Text = StringTable.LookupString(382303658)
        Me.RadioButton06.UseVisualStyleBackColor = True
        '
        'GetRadioButton53
        '
        Me.GetRadioButton53.AutoSize = True
        Me.GetRadioButton53.Location = New System.Drawing.Point(120, 28)
        Me.GetRadioButton53.Name = StringTable.LookupString(382303681)
        Me.GetRadioButton53.Size = New System.Drawing.Size(56, 17)
        Me.GetRadioButton53.TabIndex = 2
        Me.GetRadioButton53.TabStop = True
        Me.GetRadioButton53.Text = StringTable.LookupString(382303718)
        Me.GetRadioButton53.UseVisualStyleBackColor = True
        '
        'TabPage03
        '
        Me.TabPage03.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage03.Controls.Add(Me.CopyCrcGroupBox)
        Me.TabPage03.Controls.Add(Me.GroupBox04)
        Me.TabPage03.Controls.Add(Me.GroupBox05)
        Me.TabPage03.Controls.Add(Me.GroupBox06)
        Me.TabPage03.Location = New System.Drawing.Point(4, 22)
        Me.TabPage03.Name = StringTable.LookupString(382303732)
        Me.TabPage03.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage03.Size = New System.Drawing.Size(394, 363)
        Me.TabPage03.TabIndex = 4
        Me.TabPage03.Text = StringTable.LookupString(382275004)
        '
        'CopyCrcGroupBox
        '
        Me.CopyCrcGroupBox.Controls.Add(Me.CopyCrcCheckBox)
        Me.CopyCrcGroupBox.Location = New System.Drawing.Point(8, 203)
        Me.CopyCrcGroupBox.Name = StringTable.LookupString(382303490)
        Me.CopyCrcGroupBox.Size = New System.Drawing.Size(378, 47)
        Me.CopyCrcGroupBox.TabIndex = 23
        Me.CopyCrcGroupBox.TabStop = False
        Me.CopyCrcGroupBox.Text = StringTable.LookupString(382303532)
        '
        'CopyCrcCheckBox
        '
        Me.CopyCrcCheckBox.AutoSize = True
        Me.CopyCrcCheckBox.Location = New System.Drawing.Point(145, 19)
        Me.CopyCrcCheckBox.Name = StringTable.LookupString(382303551)
        Me.CopyCrcCheckBox.Size = New System.Drawing.Size(88, 17)
        Me.CopyCrcCheckBox.TabIndex = 12
        Me.CopyCrcCheckBox.Text = StringTable.LookupString(382303570)
        Me.CopyCrcCheckBox.UseVisualStyleBackColor = True
        '
        'GroupBox04
        '
        Me.GroupBox04.Controls.Add(Me.TextBox05)
        Me.GroupBox04.Controls.Add(Me.Label18)
        Me.GroupBox04.Controls.Add(Me.Label03)
        Me.GroupBox04.Location = New System.Drawing.Point(8, 107)
        Me.GroupBox04.Name = StringTable.LookupString(382303597)
        Me.GroupBox04.Size = New System.Drawing.Size(373, 76)
        Me.GroupBox04.TabIndex = 4
        Me.GroupBox04.TabStop = False
        Me.GroupBox04.Text = StringTable.LookupString(382303613)
        '
        'TextBox05
        '
        Me.TextBox05.Location = New System.Drawing.Point(136, 32)
        Me.TextBox05.Name = StringTable.LookupString(382303887)
        Me.TextBox05.Size = New System.Drawing.Size(100, 20)
        Me.TextBox05.TabIndex = 3
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(242, 35)
        Me.Label18.Name = StringTable.LookupString(382303907)
        Me.Label18.Size = New System.Drawing.Size(35, 13)
        Me.Label18.TabIndex = 2
        Me.Label18.Text = StringTable.LookupString(382303921)
        '
        'Label03
        '
        Me.Label03.AutoSize = True
        Me.Label03.Location = New System.Drawing.Point(10, 35)
        Me.Label03.Name = StringTable.LookupString(382303940)
        Me.Label03.Size = New System.Drawing.Size(132, 13)
        Me.Label03.TabIndex = 0
        Me.Label03.Text = StringTable.LookupString(382303946)
        '
        'GroupBox05
        '
        Me.GroupBox05.Controls.Add(Me.ComboBox01)
        Me.GroupBox05.Controls.Add(Me.ComboBox02)
        Me.GroupBox05.Controls.Add(Me.Label04)
        Me.GroupBox05.Controls.Add(Me.Label05)
        Me.GroupBox05.Location = New System.Drawing.Point(8, 270)
        Me.GroupBox05.Name = StringTable.LookupString(382303990)
        Me.GroupBox05.Size = New System.Drawing.Size(373, 76)
        Me.GroupBox05.TabIndex = 3
        Me.GroupBox05.TabStop = False
        Me.GroupBox05.Text = StringTable.LookupString(382303767)
        '
        'ComboBox01
        '
        Me.ComboBox01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox01.FormattingEnabled = True
        Me.ComboBox01.Items.AddRange(New Object() {StringTable.LookupString(382303781), StringTable.LookupString(382303784)})
        Me.ComboBox01.Location = New System.Drawing.Point(136, 50)
        Me.ComboBox01.Name = StringTable.LookupString(382303812)
        Me.ComboBox01.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox01.TabIndex = 3
        '
        'ComboBox02
        '
        Me.ComboBox02.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox02.FormattingEnabled = True
        Me.ComboBox02.Items.AddRange(New Object() {StringTable.LookupString(382303781), StringTable.LookupString(382303784)})
        Me.ComboBox02.Location = New System.Drawing.Point(136, 19)
        Me.ComboBox02.Name = StringTable.LookupString(382303852)
        Me.ComboBox02.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox02.TabIndex = 2
        '
        'Label04
        '
        Me.Label04.AutoSize = True
        Me.Label04.Location = New System.Drawing.Point(17, 50)
        Me.Label04.Name = StringTable.LookupString(382304136)
        Me.Label04.Size = New System.Drawing.Size(109, 13)
        Me.Label04.TabIndex = 1
        Me.Label04.Text = StringTable.LookupString(382304158)
        '
        'Label05
        '
        Me.Label05.AutoSize = True
        Me.Label05.Location = New System.Drawing.Point(29, 22)
        Me.Label05.Name = StringTable.LookupString(382304188)
        Me.Label05.Size = New System.Drawing.Size(97, 13)
        Me.Label05.TabIndex = 0
        Me.Label05.Text = StringTable.LookupString(382304195)
        '
        'GroupBox06
        '
        Me.GroupBox06.Controls.Add(Me.RadioButton01)
        Me.GroupBox06.Controls.Add(Me.RadioButton02)
        Me.GroupBox06.Location = New System.Drawing.Point(8, 11)
        Me.GroupBox06.Name = StringTable.LookupString(382304229)
        Me.GroupBox06.Size = New System.Drawing.Size(373, 76)
        Me.GroupBox06.TabIndex = 2
        Me.GroupBox06.TabStop = False
        Me.GroupBox06.Text = StringTable.LookupString(382304245)
        '
        'RadioButton01
        '
        Me.RadioButton01.AutoSize = True
        Me.RadioButton01.Location = New System.Drawing.Point(132, 43)
        Me.RadioButton01.Name = StringTable.LookupString(382304007)
        Me.RadioButton01.Size = New System.Drawing.Size(69, 17)
        Me.RadioButton01.TabIndex = 1
        Me.RadioButton01.Text = StringTable.LookupString(382304025)
        Me.RadioButton01.UseVisualStyleBackColor = True
        '
        'RadioButton02
        '
        Me.RadioButton02.AutoSize = True
        Me.RadioButton02.Checked = True
        Me.RadioButton02.Location = New System.Drawing.Point(132, 20)
        Me.RadioButton02.Name = StringTable.LookupString(382304047)
        Me.RadioButton02.Size = New System.Drawing.Size(47, 17)
        Me.RadioButton02.TabIndex = 0
        Me.RadioButton02.TabStop = True
        Me.RadioButton02.Text = StringTable.LookupString(382304068)
        Me.RadioButton02.UseVisualStyleBackColor = True
        '
        'TabPage04
        '
        Me.TabPage04.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage04.Controls.Add(Me.GroupBox14)
        Me.TabPage04.Controls.Add(Me.GroupBox07)
        Me.TabPage04.Controls.Add(Me.GroupBox15)
        Me.TabPage04.Controls.Add(Me.GroupBox09)
        Me.TabPage04.Controls.Add(Me.GroupBox10)
        Me.TabPage04.Location = New System.Drawing.Point(4, 22)
        Me.TabPage04.Name = StringTable.LookupString(382304073)
        Me.TabPage04.Size = New System.Drawing.Size(394, 363)
        Me.TabPage04.TabIndex = 5
        Me.TabPage04.Text = StringTable.LookupString(382304102)
        '
        'GroupBox14
        '
        Me.GroupBox14.Controls.Add(Me.GetTextBox55)
        Me.GroupBox14.Controls.Add(Me.GetCheckBox56)
        Me.GroupBox14.Location = New System.Drawing.Point(11, 163)
        Me.GroupBox14.Name = StringTable.LookupString(382304119)
        Me.GroupBox14.Size = New System.Drawing.Size(373, 67)
        Me.GroupBox14.TabIndex = 9
        Me.GroupBox14.TabStop = False
        Me.GroupBox14.Text = StringTable.LookupString(382302359)
        '
        'GetTextBox55
        '
        Me.GetTextBox55.BackColor = System.Drawing.SystemColors.Window
        Me.GetTextBox55.Location = New System.Drawing.Point(6, 42)
        Me.GetTextBox55.Name = StringTable.LookupString(382302380)
        Me.GetTextBox55.ReadOnly = True
        Me.GetTextBox55.Size = New System.Drawing.Size(359, 20)
        Me.GetTextBox55.TabIndex = 1
        '
        'GetCheckBox56
        '
        Me.GetCheckBox56.AutoSize = True
        Me.GetCheckBox56.Location = New System.Drawing.Point(157, 20)
        Me.GetCheckBox56.Name = StringTable.LookupString(382302420)
        Me.GetCheckBox56.Size = New System.Drawing.Size(58, 17)
        Me.GetCheckBox56.TabIndex = 0
        Me.GetCheckBox56.Text = StringTable.LookupString(382302214)
        Me.GetCheckBox56.UseVisualStyleBackColor = True
        '
        'GroupBox07
        '
        Me.GroupBox07.Controls.Add(Me.Label17)
        Me.GroupBox07.Controls.Add(Me.RadioButton07)
        Me.GroupBox07.Controls.Add(Me.RadioButton03)
        Me.GroupBox07.Controls.Add(Me.Button03)
        Me.GroupBox07.Location = New System.Drawing.Point(11, 74)
        Me.GroupBox07.Name = StringTable.LookupString(382302231)
        Me.GroupBox07.Size = New System.Drawing.Size(373, 83)
        Me.GroupBox07.TabIndex = 8
        Me.GroupBox07.TabStop = False
        Me.GroupBox07.Text = StringTable.LookupString(382302246)
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(259, 57)
        Me.Label17.Name = StringTable.LookupString(382302261)
        Me.Label17.Size = New System.Drawing.Size(107, 13)
        Me.Label17.TabIndex = 25
        Me.Label17.Text = StringTable.LookupString(382302281)
        '
        'RadioButton07
        '
        Me.RadioButton07.AutoSize = True
        Me.RadioButton07.Location = New System.Drawing.Point(14, 34)
        Me.RadioButton07.Name = StringTable.LookupString(382302317)
        Me.RadioButton07.Size = New System.Drawing.Size(104, 17)
        Me.RadioButton07.TabIndex = 2
        Me.RadioButton07.TabStop = True
        Me.RadioButton07.Text = StringTable.LookupString(382302606)
        Me.RadioButton07.UseVisualStyleBackColor = True
        '
        'RadioButton03
        '
        Me.RadioButton03.AutoSize = True
        Me.RadioButton03.Checked = True
        Me.RadioButton03.Location = New System.Drawing.Point(14, 17)
        Me.RadioButton03.Name = StringTable.LookupString(382302631)
        Me.RadioButton03.Size = New System.Drawing.Size(79, 17)
        Me.RadioButton03.TabIndex = 1
        Me.RadioButton03.TabStop = True
        Me.RadioButton03.Text = StringTable.LookupString(382302661)
        Me.RadioButton03.UseVisualStyleBackColor = True
        '
        'Button03
        '
        Me.Button03.BackColor = System.Drawing.SystemColors.Control
        Me.Button03.Location = New System.Drawing.Point(118, 52)
        Me.Button03.Name = StringTable.LookupString(382302679)
        Me.Button03.Size = New System.Drawing.Size(137, 23)
        Me.Button03.TabIndex = 3
        Me.Button03.Text = StringTable.LookupString(382302711)
        Me.Button03.UseVisualStyleBackColor = False
        '
        'GroupBox15
        '
        Me.GroupBox15.Controls.Add(Me.TextBox06)
        Me.GroupBox15.Controls.Add(Me.Label06)
        Me.GroupBox15.Controls.Add(Me.Label07)
        Me.GroupBox15.Location = New System.Drawing.Point(11, 236)
        Me.GroupBox15.Name = StringTable.LookupString(382302473)
        Me.GroupBox15.Size = New System.Drawing.Size(373, 46)
        Me.GroupBox15.TabIndex = 7
        Me.GroupBox15.TabStop = False
        Me.GroupBox15.Text = StringTable.LookupString(382303613)
        '
        'TextBox06
        '
        Me.TextBox06.Location = New System.Drawing.Point(181, 18)
        Me.TextBox06.Name = StringTable.LookupString(382302489)
        Me.TextBox06.Size = New System.Drawing.Size(100, 20)
        Me.TextBox06.TabIndex = 4
        '
        'Label06
        '
        Me.Label06.AutoSize = True
        Me.Label06.Location = New System.Drawing.Point(287, 21)
        Me.Label06.Name = StringTable.LookupString(382302524)
        Me.Label06.Size = New System.Drawing.Size(35, 13)
        Me.Label06.TabIndex = 2
        Me.Label06.Text = StringTable.LookupString(382303921)
        '
        'Label07
        '
        Me.Label07.AutoSize = True
        Me.Label07.Location = New System.Drawing.Point(50, 21)
        Me.Label07.Name = StringTable.LookupString(382302530)
        Me.Label07.Size = New System.Drawing.Size(132, 13)
        Me.Label07.TabIndex = 0
        Me.Label07.Text = StringTable.LookupString(382303946)
        '
        'GroupBox09
        '
        Me.GroupBox09.Controls.Add(Me.ComboBox03)
        Me.GroupBox09.Controls.Add(Me.ComboBox04)
        Me.GroupBox09.Controls.Add(Me.Label08)
        Me.GroupBox09.Controls.Add(Me.Label09)
        Me.GroupBox09.Location = New System.Drawing.Point(11, 288)
        Me.GroupBox09.Name = StringTable.LookupString(382302544)
        Me.GroupBox09.Size = New System.Drawing.Size(373, 69)
        Me.GroupBox09.TabIndex = 6
        Me.GroupBox09.TabStop = False
        Me.GroupBox09.Text = StringTable.LookupString(382303767)
        '
        'ComboBox03
        '
        Me.ComboBox03.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox03.FormattingEnabled = True
        Me.ComboBox03.Items.AddRange(New Object() {StringTable.LookupString(382303781), StringTable.LookupString(382303784)})
        Me.ComboBox03.Location = New System.Drawing.Point(185, 41)
        Me.ComboBox03.Name = StringTable.LookupString(382302576)
        Me.ComboBox03.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox03.TabIndex = 6
        '
        'ComboBox04
        '
        Me.ComboBox04.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox04.FormattingEnabled = True
        Me.ComboBox04.Items.AddRange(New Object() {StringTable.LookupString(382303781), StringTable.LookupString(382303784)})
        Me.ComboBox04.Location = New System.Drawing.Point(185, 15)
        Me.ComboBox04.Name = StringTable.LookupString(382302875)
        Me.ComboBox04.Size = New System.Drawing.Size(121, 21)
        Me.ComboBox04.TabIndex = 5
        '
        'Label08
        '
        Me.Label08.AutoSize = True
        Me.Label08.Location = New System.Drawing.Point(66, 41)
        Me.Label08.Name = StringTable.LookupString(382302918)
        Me.Label08.Size = New System.Drawing.Size(109, 13)
        Me.Label08.TabIndex = 1
        Me.Label08.Text = StringTable.LookupString(382304158)
        '
        'Label09
        '
        Me.Label09.AutoSize = True
        Me.Label09.Location = New System.Drawing.Point(78, 18)
        Me.Label09.Name = StringTable.LookupString(382302932)
        Me.Label09.Size = New System.Drawing.Size(97, 13)
        Me.Label09.TabIndex = 0
        Me.Label09.Text = StringTable.LookupString(382304195)
        '
        'GroupBox10
        '
        Me.GroupBox10.Controls.Add(Me.Label10)
        Me.GroupBox10.Controls.Add(Me.TrackBar01)
        Me.GroupBox10.Controls.Add(Me.Label11)
        Me.GroupBox10.Controls.Add(Me.Label12)
        Me.GroupBox10.Location = New System.Drawing.Point(11, 7)
        Me.GroupBox10.Name = StringTable.LookupString(382302938)
        Me.GroupBox10.Size = New System.Drawing.Size(373, 61)
        Me.GroupBox10.TabIndex = 5
        Me.GroupBox10.TabStop = False
        Me.GroupBox10.Text = StringTable.LookupString(382302965)
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(225, 12)
        Me.Label10.Name = StringTable.LookupString(382302725)
        Me.Label10.Size = New System.Drawing.Size(52, 13)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = StringTable.LookupString(382302731)
        '
        'TrackBar01
        '
        Me.TrackBar01.AutoSize = False
        Me.TrackBar01.Location = New System.Drawing.Point(142, 23)
        Me.TrackBar01.Maximum = 9
        Me.TrackBar01.Name = StringTable.LookupString(382302747)
        Me.TrackBar01.Size = New System.Drawing.Size(104, 30)
        Me.TrackBar01.TabIndex = 0
        Me.TrackBar01.Value = 5
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(144, 12)
        Me.Label11.Name = StringTable.LookupString(382302776)
        Me.Label11.Size = New System.Drawing.Size(34, 13)
        Me.Label11.TabIndex = 10
        Me.Label11.Text = StringTable.LookupString(382302798)
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(101, 26)
        Me.Label12.Name = StringTable.LookupString(382302802)
        Me.Label12.Size = New System.Drawing.Size(40, 13)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = StringTable.LookupString(382302816)
        '
        'TabPage05
        '
        Me.TabPage05.BackColor = System.Drawing.SystemColors.Window
        Me.TabPage05.Controls.Add(Me.FtpRetryGroupBox)
        Me.TabPage05.Controls.Add(Me.GetGroupBox21)
        Me.TabPage05.Controls.Add(Me.GroupBox16)
        Me.TabPage05.Controls.Add(Me.GetButton6)
        Me.TabPage05.Controls.Add(Me.GetButton4)
        Me.TabPage05.Controls.Add(Me.GroupBox11)
        Me.TabPage05.Controls.Add(Me.GroupBox12)
        Me.TabPage05.Location = New System.Drawing.Point(4, 22)
        Me.TabPage05.Name = StringTable.LookupString(382302833)
        Me.TabPage05.Size = New System.Drawing.Size(394, 363)
        Me.TabPage05.TabIndex = 6
        Me.TabPage05.Text = StringTable.LookupString(382275028)
        '
        'FtpRetryGroupBox
        '
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryMinutesLabel)
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryIntervalLabel)
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryCountLabel)
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryCountNumeric)
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryIntervalNumeric)
        Me.FtpRetryGroupBox.Controls.Add(Me.FtpRetryUploadCheckBox)
        Me.FtpRetryGroupBox.Location = New System.Drawing.Point(8, 227)
        Me.FtpRetryGroupBox.Name = StringTable.LookupString(382303107)
        Me.FtpRetryGroupBox.Size = New System.Drawing.Size(378, 59)
        Me.FtpRetryGroupBox.TabIndex = 22
        Me.FtpRetryGroupBox.TabStop = False
        Me.FtpRetryGroupBox.Text = StringTable.LookupString(382303122)
        '
        'FtpRetryMinutesLabel
        '
        Me.FtpRetryMinutesLabel.AutoSize = True
        Me.FtpRetryMinutesLabel.Location = New System.Drawing.Point(335, 36)
        Me.FtpRetryMinutesLabel.Name = StringTable.LookupString(382303146)
        Me.FtpRetryMinutesLabel.Size = New System.Drawing.Size(38, 13)
        Me.FtpRetryMinutesLabel.TabIndex = 33
        Me.FtpRetryMinutesLabel.Text = StringTable.LookupString(382303189)
        '
        'FtpRetryIntervalLabel
        '
        Me.FtpRetryIntervalLabel.AutoSize = True
        Me.FtpRetryIntervalLabel.Location = New System.Drawing.Point(202, 36)
        Me.FtpRetryIntervalLabel.Name = StringTable.LookupString(382303192)
        Me.FtpRetryIntervalLabel.Size = New System.Drawing.Size(89, 13)
        Me.FtpRetryIntervalLabel.TabIndex = 32
        Me.FtpRetryIntervalLabel.Text = StringTable.LookupString(382303225)
        '
        'FtpRetryCountLabel
        '
        Me.FtpRetryCountLabel.AutoSize = True
        Me.FtpRetryCountLabel.Location = New System.Drawing.Point(2, 36)
        Me.FtpRetryCountLabel.Name = StringTable.LookupString(382302992)
        Me.FtpRetryCountLabel.Size = New System.Drawing.Size(82, 13)
        Me.FtpRetryCountLabel.TabIndex = 31
        Me.FtpRetryCountLabel.Text = StringTable.LookupString(382303028)
        '
        'FtpRetryCountNumeric
        '
        Me.FtpRetryCountNumeric.Location = New System.Drawing.Point(87, 33)
        Me.FtpRetryCountNumeric.Maximum = New Decimal(New Integer() {8, 0, 0, 0})
        Me.FtpRetryCountNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FtpRetryCountNumeric.Name = StringTable.LookupString(382303042)
        Me.FtpRetryCountNumeric.Size = New System.Drawing.Size(39, 20)
        Me.FtpRetryCountNumeric.TabIndex = 13
        Me.FtpRetryCountNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'FtpRetryIntervalNumeric
        '
        Me.FtpRetryIntervalNumeric.Location = New System.Drawing.Point(293, 33)
        Me.FtpRetryIntervalNumeric.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.FtpRetryIntervalNumeric.Minimum = New Decimal(New Integer() {2, 0, 0, 0})
        Me.FtpRetryIntervalNumeric.Name = StringTable.LookupString(382303082)
        Me.FtpRetryIntervalNumeric.Size = New System.Drawing.Size(39, 20)
        Me.FtpRetryIntervalNumeric.TabIndex = 14
        Me.FtpRetryIntervalNumeric.Value = New Decimal(New Integer() {5, 0, 0, 0})
        '
        'FtpRetryUploadCheckBox
        '
        Me.FtpRetryUploadCheckBox.AutoSize = True
        Me.FtpRetryUploadCheckBox.Checked = True
        Me.FtpRetryUploadCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.FtpRetryUploadCheckBox.Location = New System.Drawing.Point(149, 12)
        Me.FtpRetryUploadCheckBox.Name = StringTable.LookupString(382301336)
        Me.FtpRetryUploadCheckBox.Size = New System.Drawing.Size(81, 17)
        Me.FtpRetryUploadCheckBox.TabIndex = 12
        Me.FtpRetryUploadCheckBox.Text = StringTable.LookupString(382301362)
        Me.FtpRetryUploadCheckBox.UseVisualStyleBackColor = True
        '
        'GetGroupBox21
        '
        Me.GetGroupBox21.Controls.Add(Me.GetCheckBox44)
        Me.GetGroupBox21.Controls.Add(Me.Label20)
        Me.GetGroupBox21.Controls.Add(Me.Label21)
        Me.GetGroupBox21.Controls.Add(Me.FtpTimeoutNumeric)
        Me.GetGroupBox21.Location = New System.Drawing.Point(8, 174)
        Me.GetGroupBox21.Name = StringTable.LookupString(382301389)
        Me.GetGroupBox21.Size = New System.Drawing.Size(378, 47)
        Me.GetGroupBox21.TabIndex = 21
        Me.GetGroupBox21.TabStop = False
        Me.GetGroupBox21.Text = StringTable.LookupString(382296792)
        '
        'GetCheckBox44
        '
        Me.GetCheckBox44.AutoSize = True
        Me.GetCheckBox44.Location = New System.Drawing.Point(295, 19)
        Me.GetCheckBox44.Name = StringTable.LookupString(382301412)
        Me.GetCheckBox44.Size = New System.Drawing.Size(52, 17)
        Me.GetCheckBox44.TabIndex = 11
        Me.GetCheckBox44.Text = StringTable.LookupString(382301427)
        Me.GetCheckBox44.UseVisualStyleBackColor = True
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Location = New System.Drawing.Point(222, 19)
        Me.Label20.Name = StringTable.LookupString(382301191)
        Me.Label20.Size = New System.Drawing.Size(48, 13)
        Me.Label20.TabIndex = 10
        Me.Label20.Text = StringTable.LookupString(382301194)
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Location = New System.Drawing.Point(109, 19)
        Me.Label21.Name = StringTable.LookupString(382301208)
        Me.Label21.Size = New System.Drawing.Size(45, 13)
        Me.Label21.TabIndex = 9
        Me.Label21.Text = StringTable.LookupString(382301232)
        '
        'FtpTimeoutNumeric
        '
        Me.FtpTimeoutNumeric.Location = New System.Drawing.Point(165, 16)
        Me.FtpTimeoutNumeric.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.FtpTimeoutNumeric.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.FtpTimeoutNumeric.Name = StringTable.LookupString(382301254)
        Me.FtpTimeoutNumeric.Size = New System.Drawing.Size(51, 20)
        Me.FtpTimeoutNumeric.TabIndex = 10
        Me.FtpTimeoutNumeric.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'GroupBox16
        '
        Me.GroupBox16.Controls.Add(Me.GetCheckBox27)
        Me.GroupBox16.Location = New System.Drawing.Point(8, 292)
        Me.GroupBox16.Name = StringTable.LookupString(382301286)
        Me.GroupBox16.Size = New System.Drawing.Size(378, 35)
        Me.GroupBox16.TabIndex = 23
        Me.GroupBox16.TabStop = False
        Me.GroupBox16.Text = StringTable.LookupString(382303532)
        '
        'GetCheckBox27
        '
        Me.GetCheckBox27.AutoSize = True
        Me.GetCheckBox27.Location = New System.Drawing.Point(145, 12)
        Me.GetCheckBox27.Name = StringTable.LookupString(382301304)
        Me.GetCheckBox27.Size = New System.Drawing.Size(88, 17)
        Me.GetCheckBox27.TabIndex = 15
        Me.GetCheckBox27.Text = StringTable.LookupString(382303570)
        Me.GetCheckBox27.UseVisualStyleBackColor = True
        '
        'GetButton6
        '
        Me.GetButton6.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton6.Location = New System.Drawing.Point(249, 331)
        Me.GetButton6.Name = StringTable.LookupString(382301591)
        Me.GetButton6.Size = New System.Drawing.Size(137, 23)
        Me.GetButton6.TabIndex = 21
        Me.GetButton6.TabStop = False
        Me.GetButton6.Text = StringTable.LookupString(382301623)
        Me.GetButton6.UseVisualStyleBackColor = False
        '
        'GetButton4
        '
        Me.GetButton4.BackColor = System.Drawing.SystemColors.Control
        Me.GetButton4.Location = New System.Drawing.Point(8, 331)
        Me.GetButton4.Name = StringTable.LookupString(382301646)
        Me.GetButton4.Size = New System.Drawing.Size(137, 23)
        Me.GetButton4.TabIndex = 20
        Me.GetButton4.TabStop = False
        Me.GetButton4.Text = StringTable.LookupString(382303271)
        Me.GetButton4.UseVisualStyleBackColor = False
        '
        'GroupBox11
        '
        Me.GroupBox11.Controls.Add(Me.CheckBox04)
        Me.GroupBox11.Controls.Add(Me.GetCheckBox8)
        Me.GroupBox11.Controls.Add(Me.Label13)
        Me.GroupBox11.Controls.Add(Me.TextBox01)
        Me.GroupBox11.Location = New System.Drawing.Point(8, 110)
        Me.GroupBox11.Name = StringTable.LookupString(382301664)
        Me.GroupBox11.Size = New System.Drawing.Size(378, 54)
        Me.GroupBox11.TabIndex = 5
        Me.GroupBox11.TabStop = False
        Me.GroupBox11.Text = StringTable.LookupString(382301453)
        '
        'CheckBox04
        '
        Me.CheckBox04.AutoSize = True
        Me.CheckBox04.Location = New System.Drawing.Point(295, 34)
        Me.CheckBox04.Name = StringTable.LookupString(382301467)
        Me.CheckBox04.Size = New System.Drawing.Size(77, 17)
        Me.CheckBox04.TabIndex = 9
        Me.CheckBox04.Text = StringTable.LookupString(382301490)
        Me.CheckBox04.UseVisualStyleBackColor = True
        '
        'GetCheckBox8
        '
        Me.GetCheckBox8.AutoSize = True
        Me.GetCheckBox8.Location = New System.Drawing.Point(6, 34)
        Me.GetCheckBox8.Name = StringTable.LookupString(382301517)
        Me.GetCheckBox8.Size = New System.Drawing.Size(78, 17)
        Me.GetCheckBox8.TabIndex = 8
        Me.GetCheckBox8.Text = StringTable.LookupString(382301541)
        Me.GetCheckBox8.UseVisualStyleBackColor = True
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(115, 15)
        Me.Label13.Name = StringTable.LookupString(382301556)
        Me.Label13.Size = New System.Drawing.Size(44, 13)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = StringTable.LookupString(382301562)
        '
        'TextBox01
        '
        Me.TextBox01.Location = New System.Drawing.Point(163, 13)
        Me.TextBox01.Name = StringTable.LookupString(382301832)
        Me.TextBox01.Size = New System.Drawing.Size(100, 20)
        Me.TextBox01.TabIndex = 7
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.Label19)
        Me.GroupBox12.Controls.Add(Me.Button04)
        Me.GroupBox12.Controls.Add(Me.TextBox04)
        Me.GroupBox12.Controls.Add(Me.Label14)
        Me.GroupBox12.Controls.Add(Me.Label22)
        Me.GroupBox12.Controls.Add(Me.TextBox02)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 10)
        Me.GroupBox12.Name = StringTable.LookupString(382301866)
        Me.GroupBox12.Size = New System.Drawing.Size(378, 93)
        Me.GroupBox12.TabIndex = 3
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = StringTable.LookupString(382301893)
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(249, 70)
        Me.Label19.Name = StringTable.LookupString(382301908)
        Me.Label19.Size = New System.Drawing.Size(81, 13)
        Me.Label19.TabIndex = 26
        Me.Label19.Text = StringTable.LookupString(382301939)
        '
        'Button04
        '
        Me.Button04.BackColor = System.Drawing.SystemColors.Control
        Me.Button04.Location = New System.Drawing.Point(107, 64)
        Me.Button04.Name = StringTable.LookupString(382301704)
        Me.Button04.Size = New System.Drawing.Size(137, 23)
        Me.Button04.TabIndex = 3
        Me.Button04.Text = StringTable.LookupString(382302711)
        Me.Button04.UseVisualStyleBackColor = False
        '
        'TextBox04
        '
        Me.TextBox04.Location = New System.Drawing.Point(122, 13)
        Me.TextBox04.Name = StringTable.LookupString(382301736)
        Me.TextBox04.Size = New System.Drawing.Size(184, 20)
        Me.TextBox04.TabIndex = 1
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(57, 42)
        Me.Label14.Name = StringTable.LookupString(382301763)
        Me.Label14.Size = New System.Drawing.Size(47, 13)
        Me.Label14.TabIndex = 4
        Me.Label14.Text = StringTable.LookupString(382301777)
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Location = New System.Drawing.Point(49, 20)
        Me.Label22.Name = StringTable.LookupString(382301792)
        Me.Label22.Size = New System.Drawing.Size(61, 13)
        Me.Label22.TabIndex = 3
        Me.Label22.Text = StringTable.LookupString(382301893)
        '
        'TextBox02
        '
        Me.TextBox02.Location = New System.Drawing.Point(122, 39)
        Me.TextBox02.Name = StringTable.LookupString(382301814)
        Me.TextBox02.Size = New System.Drawing.Size(184, 20)
        Me.TextBox02.TabIndex = 2
        '
        'SyncTabPage
        '
        Me.SyncTabPage.BackColor = System.Drawing.SystemColors.Window
        Me.SyncTabPage.Controls.Add(Me.SyncMarginGroupBox)
        Me.SyncTabPage.Controls.Add(Me.SyncExcludeGroupBox)
        Me.SyncTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SyncTabPage.Name = StringTable.LookupString(382302089)
        Me.SyncTabPage.Size = New System.Drawing.Size(394, 363)
        Me.SyncTabPage.TabIndex = 8
        Me.SyncTabPage.Text = StringTable.LookupString(382275038)
        '
        'SyncMarginGroupBox
        '
        Me.SyncMarginGroupBox.Controls.Add(Me.SyncMarginTextBox)
        Me.SyncMarginGroupBox.Controls.Add(Me.SyncMarginUnitLabel)
        Me.SyncMarginGroupBox.Controls.Add(Me.SyncMarginLabel)
        Me.SyncMarginGroupBox.Location = New System.Drawing.Point(8, 146)
        Me.SyncMarginGroupBox.Name = StringTable.LookupString(382302106)
        Me.SyncMarginGroupBox.Size = New System.Drawing.Size(378, 76)
        Me.SyncMarginGroupBox.TabIndex = 8
        Me.SyncMarginGroupBox.TabStop = False
        Me.SyncMarginGroupBox.Text = StringTable.LookupString(382303613)
        '
        'SyncMarginTextBox
        '
        Me.SyncMarginTextBox.Location = New System.Drawing.Point(136, 32)
        Me.SyncMarginTextBox.Name = StringTable.LookupString(382302122)
        Me.SyncMarginTextBox.Size = New System.Drawing.Size(100, 20)
        Me.SyncMarginTextBox.TabIndex = 3
        '
        'SyncMarginUnitLabel
        '
        Me.SyncMarginUnitLabel.AutoSize = True
        Me.SyncMarginUnitLabel.Location = New System.Drawing.Point(242, 35)
        Me.SyncMarginUnitLabel.Name = StringTable.LookupString(382302165)
        Me.SyncMarginUnitLabel.Size = New System.Drawing.Size(35, 13)
        Me.SyncMarginUnitLabel.TabIndex = 2
        Me.SyncMarginUnitLabel.Text = StringTable.LookupString(382303921)
        '
        'SyncMarginLabel
        '
        Me.SyncMarginLabel.AutoSize = True
        Me.SyncMarginLabel.Location = New System.Drawing.Point(10, 35)
        Me.SyncMarginLabel.Name = StringTable.LookupString(382302171)
        Me.SyncMarginLabel.Size = New System.Drawing.Size(132, 13)
        Me.SyncMarginLabel.TabIndex = 0
        Me.SyncMarginLabel.Text = StringTable.LookupString(382303946)
        '
        'SyncExcludeGroupBox
        '
        Me.SyncExcludeGroupBox.Controls.Add(Me.SyncExcludeReadOnlyCheckBox)
        Me.SyncExcludeGroupBox.Controls.Add(Me.SyncExcludeSystemCheckBox)
        Me.SyncExcludeGroupBox.Controls.Add(Me.SyncExcludeHiddenCheckBox)
        Me.SyncExcludeGroupBox.Location = New System.Drawing.Point(8, 14)
        Me.SyncExcludeGroupBox.Name = StringTable.LookupString(382302185)
        Me.SyncExcludeGroupBox.Size = New System.Drawing.Size(378, 102)
        Me.SyncExcludeGroupBox.TabIndex = 5
        Me.SyncExcludeGroupBox.TabStop = False
        Me.SyncExcludeGroupBox.Text = StringTable.LookupString(382302201)
        '
        'SyncExcludeReadOnlyCheckBox
        '
        Me.SyncExcludeReadOnlyCheckBox.AutoSize = True
        Me.SyncExcludeReadOnlyCheckBox.Location = New System.Drawing.Point(117, 75)
        Me.SyncExcludeReadOnlyCheckBox.Name = StringTable.LookupString(382301964)
        Me.SyncExcludeReadOnlyCheckBox.Size = New System.Drawing.Size(144, 17)
        Me.SyncExcludeReadOnlyCheckBox.TabIndex = 6
        Me.SyncExcludeReadOnlyCheckBox.Text = StringTable.LookupString(382301978)
        Me.SyncExcludeReadOnlyCheckBox.UseVisualStyleBackColor = True
        '
        'SyncExcludeSystemCheckBox
        '
        Me.SyncExcludeSystemCheckBox.AutoSize = True
        Me.SyncExcludeSystemCheckBox.Location = New System.Drawing.Point(117, 46)
        Me.SyncExcludeSystemCheckBox.Name = StringTable.LookupString(382302011)
        Me.SyncExcludeSystemCheckBox.Size = New System.Drawing.Size(126, 17)
        Me.SyncExcludeSystemCheckBox.TabIndex = 5
        Me.SyncExcludeSystemCheckBox.Text = StringTable.LookupString(382302033)
        Me.SyncExcludeSystemCheckBox.UseVisualStyleBackColor = True
        '
        'SyncExcludeHiddenCheckBox
        '
        Me.SyncExcludeHiddenCheckBox.AutoSize = True
        Me.SyncExcludeHiddenCheckBox.Location = New System.Drawing.Point(117, 17)
        Me.SyncExcludeHiddenCheckBox.Name = StringTable.LookupString(382302068)
        Me.SyncExcludeHiddenCheckBox.Size = New System.Drawing.Size(137, 17)
        Me.SyncExcludeHiddenCheckBox.TabIndex = 4
        Me.SyncExcludeHiddenCheckBox.Text = StringTable.LookupString(382300301)
        Me.SyncExcludeHiddenCheckBox.UseVisualStyleBackColor = True
        '
        'Setari_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(404, 533)
        Me.Controls.Add(Me.GroupBox01)
        Me.Controls.Add(Me.TabControl01)
        Me.Controls.Add(Me.Button02)
        Me.Controls.Add(Me.Button01)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject(StringTable.LookupString(382276365)), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = StringTable.LookupString(382300323)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.LookupString(382300349)
        Me.GroupBox01.ResumeLayout(False)
        Me.Panel01.ResumeLayout(False)
        Me.Panel01.PerformLayout()
        CType(Me.PictureBox01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage02.ResumeLayout(False)
        Me.VssGroupBox.ResumeLayout(False)
        Me.VssGroupBox.PerformLayout()
        Me.RunActionsGroupBox.ResumeLayout(False)
        Me.RunActionsGroupBox.PerformLayout()
        Me.GroupBox08.ResumeLayout(False)
        Me.GroupBox08.PerformLayout()
        Me.GetGroupBox17.ResumeLayout(False)
        Me.GetGroupBox17.PerformLayout()
        Me.GroupBox03.ResumeLayout(False)
        Me.GroupBox03.PerformLayout()
        CType(Me.NumericUpDown01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage01.ResumeLayout(False)
        Me.GetGroupBox23.ResumeLayout(False)
        Me.GetGroupBox23.PerformLayout()
        Me.GetGroupBox9.ResumeLayout(False)
        Me.GetGroupBox9.PerformLayout()
        Me.GroupBox13.ResumeLayout(False)
        Me.GroupBox13.PerformLayout()
        Me.GroupBox02.ResumeLayout(False)
        Me.GroupBox02.PerformLayout()
        CType(Me.NumericUpDown02, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl01.ResumeLayout(False)
        Me.GetTabPage28.ResumeLayout(False)
        Me.GetGroupBox29.ResumeLayout(False)
        Me.GetGroupBox29.PerformLayout()
        Me.GetGroupBox32.ResumeLayout(False)
        Me.GetGroupBox32.PerformLayout()
        Me.GetGroupBox41.ResumeLayout(False)
        Me.GetGroupBox41.PerformLayout()
        Me.GetGroupBox47.ResumeLayout(False)
        Me.GetGroupBox47.PerformLayout()
        Me.TabPage03.ResumeLayout(False)
        Me.CopyCrcGroupBox.ResumeLayout(False)
        Me.CopyCrcGroupBox.PerformLayout()
        Me.GroupBox04.ResumeLayout(False)
        Me.GroupBox04.PerformLayout()
        Me.GroupBox05.ResumeLayout(False)
        Me.GroupBox05.PerformLayout()
        Me.GroupBox06.ResumeLayout(False)
        Me.GroupBox06.PerformLayout()
        Me.TabPage04.ResumeLayout(False)
        Me.GroupBox14.ResumeLayout(False)
        Me.GroupBox14.PerformLayout()
        Me.GroupBox07.ResumeLayout(False)
        Me.GroupBox07.PerformLayout()
        Me.GroupBox15.ResumeLayout(False)
        Me.GroupBox15.PerformLayout()
        Me.GroupBox09.ResumeLayout(False)
        Me.GroupBox09.PerformLayout()
        Me.GroupBox10.ResumeLayout(False)
        Me.GroupBox10.PerformLayout()
        CType(Me.TrackBar01, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage05.ResumeLayout(False)
        Me.FtpRetryGroupBox.ResumeLayout(False)
        Me.FtpRetryGroupBox.PerformLayout()
        CType(Me.FtpRetryCountNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FtpRetryIntervalNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GetGroupBox21.ResumeLayout(False)
        Me.GetGroupBox21.PerformLayout()
        CType(Me.FtpTimeoutNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox16.ResumeLayout(False)
        Me.GroupBox16.PerformLayout()
        Me.GroupBox11.ResumeLayout(False)
        Me.GroupBox11.PerformLayout()
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox12.PerformLayout()
        Me.SyncTabPage.ResumeLayout(False)
        Me.SyncMarginGroupBox.ResumeLayout(False)
        Me.SyncMarginGroupBox.PerformLayout()
        Me.SyncExcludeGroupBox.ResumeLayout(False)
        Me.SyncExcludeGroupBox.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button01 As System.Windows.Forms.Button
    Friend WithEvents Button02 As System.Windows.Forms.Button
    Friend WithEvents GroupBox01 As System.Windows.Forms.GroupBox
    Friend WithEvents Panel01 As System.Windows.Forms.Panel
    Friend WithEvents TextBox03 As System.Windows.Forms.TextBox
    Friend WithEvents PictureBox01 As System.Windows.Forms.PictureBox
    Friend WithEvents TabPage02 As System.Windows.Forms.TabPage
    Friend WithEvents VssGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents VssOnlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents UseVssCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RunActionsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RunAtEndWaitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RunBeforeWaitCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RunAtEndCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents RunBeforeCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents AfterActionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ExternalActionButton As System.Windows.Forms.Button
    Friend WithEvents BeforeActionTextBox As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox08 As System.Windows.Forms.GroupBox
    Friend WithEvents ShowErrorMessageCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox16 As System.Windows.Forms.CheckBox
    Friend WithEvents GetGroupBox17 As System.Windows.Forms.GroupBox
    Friend WithEvents LogMailCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox22 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox03 As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox19 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox03 As System.Windows.Forms.GroupBox
    Friend WithEvents NumericUpDown01 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label01 As System.Windows.Forms.Label
    Friend WithEvents Label02 As System.Windows.Forms.Label
    Friend WithEvents CheckBox02 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage01 As System.Windows.Forms.TabPage
    Friend WithEvents GetGroupBox23 As System.Windows.Forms.GroupBox
    Friend WithEvents GetTextBox24 As System.Windows.Forms.TextBox
    Friend WithEvents GetGroupBox9 As System.Windows.Forms.GroupBox
    Friend WithEvents LogSendMailCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GetButton14 As System.Windows.Forms.Button
    Friend WithEvents GetButton13 As System.Windows.Forms.Button
    Friend WithEvents GetTextBox11 As System.Windows.Forms.TextBox
    Friend WithEvents GetCheckBox12 As System.Windows.Forms.CheckBox
    Friend WithEvents GetButton10 As System.Windows.Forms.Button
    Friend WithEvents GroupBox13 As System.Windows.Forms.GroupBox
    Friend WithEvents GetRadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton05 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton04 As System.Windows.Forms.RadioButton
    Friend WithEvents GetRadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox02 As System.Windows.Forms.GroupBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown02 As System.Windows.Forms.NumericUpDown
    Friend WithEvents CheckBox01 As System.Windows.Forms.CheckBox
    Friend WithEvents TabControl01 As System.Windows.Forms.TabControl
    Friend WithEvents GetTabPage28 As System.Windows.Forms.TabPage
    Friend WithEvents GetGroupBox29 As System.Windows.Forms.GroupBox
    Friend WithEvents GetLabel30 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox31 As System.Windows.Forms.TextBox
    Friend WithEvents GetGroupBox32 As System.Windows.Forms.GroupBox
    Friend WithEvents GetLabel33 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox34 As System.Windows.Forms.TextBox
    Friend WithEvents GetLabel35 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox36 As System.Windows.Forms.TextBox
    Friend WithEvents GetLabel37 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox38 As System.Windows.Forms.TextBox
    Friend WithEvents GetLabel39 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox40 As System.Windows.Forms.TextBox
    Friend WithEvents GetGroupBox41 As System.Windows.Forms.GroupBox
    Friend WithEvents GetLabel45 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox46 As System.Windows.Forms.TextBox
    Friend WithEvents GetLabel42 As System.Windows.Forms.Label
    Friend WithEvents GetTextBox43 As System.Windows.Forms.TextBox
    Friend WithEvents GetGroupBox47 As System.Windows.Forms.GroupBox
    Friend WithEvents GetRadioButton48 As System.Windows.Forms.RadioButton
    Friend WithEvents GetButton49 As System.Windows.Forms.Button
    Friend WithEvents GetButton50 As System.Windows.Forms.Button
    Friend WithEvents GetRadioButton51 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton06 As System.Windows.Forms.RadioButton
    Friend WithEvents GetRadioButton53 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage03 As System.Windows.Forms.TabPage
    Friend WithEvents CopyCrcGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CopyCrcCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox04 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox05 As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label03 As System.Windows.Forms.Label
    Friend WithEvents GroupBox05 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox01 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox02 As System.Windows.Forms.ComboBox
    Friend WithEvents Label04 As System.Windows.Forms.Label
    Friend WithEvents Label05 As System.Windows.Forms.Label
    Friend WithEvents GroupBox06 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton01 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton02 As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage04 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox14 As System.Windows.Forms.GroupBox
    Friend WithEvents GetTextBox55 As System.Windows.Forms.TextBox
    Friend WithEvents GetCheckBox56 As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox07 As System.Windows.Forms.GroupBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents RadioButton07 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton03 As System.Windows.Forms.RadioButton
    Friend WithEvents Button03 As System.Windows.Forms.Button
    Friend WithEvents GroupBox15 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox06 As System.Windows.Forms.TextBox
    Friend WithEvents Label06 As System.Windows.Forms.Label
    Friend WithEvents Label07 As System.Windows.Forms.Label
    Friend WithEvents GroupBox09 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox03 As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBox04 As System.Windows.Forms.ComboBox
    Friend WithEvents Label08 As System.Windows.Forms.Label
    Friend WithEvents Label09 As System.Windows.Forms.Label
    Friend WithEvents GroupBox10 As System.Windows.Forms.GroupBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents TrackBar01 As System.Windows.Forms.TrackBar
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents TabPage05 As System.Windows.Forms.TabPage
    Friend WithEvents FtpRetryGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FtpRetryMinutesLabel As System.Windows.Forms.Label
    Friend WithEvents FtpRetryIntervalLabel As System.Windows.Forms.Label
    Friend WithEvents FtpRetryCountLabel As System.Windows.Forms.Label
    Friend WithEvents FtpRetryCountNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents FtpRetryIntervalNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents FtpRetryUploadCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents GetGroupBox21 As System.Windows.Forms.GroupBox
    Friend WithEvents GetCheckBox44 As System.Windows.Forms.CheckBox
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents FtpTimeoutNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox16 As System.Windows.Forms.GroupBox
    Friend WithEvents GetCheckBox27 As System.Windows.Forms.CheckBox
    Friend WithEvents GetButton6 As System.Windows.Forms.Button
    Friend WithEvents GetButton4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox11 As System.Windows.Forms.GroupBox
    Friend WithEvents CheckBox04 As System.Windows.Forms.CheckBox
    Friend WithEvents GetCheckBox8 As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents TextBox01 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Button04 As System.Windows.Forms.Button
    Friend WithEvents TextBox04 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents TextBox02 As System.Windows.Forms.TextBox
    Friend WithEvents SyncTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SyncMarginGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SyncMarginTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SyncMarginUnitLabel As System.Windows.Forms.Label
    Friend WithEvents SyncMarginLabel As System.Windows.Forms.Label
    Friend WithEvents SyncExcludeGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents SyncExcludeReadOnlyCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SyncExcludeSystemCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents SyncExcludeHiddenCheckBox As System.Windows.Forms.CheckBox
End Class
