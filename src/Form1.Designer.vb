Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me._components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim ListViewGroup1 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringTable.LookupString(382275004), System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup2 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringTable.LookupString(382275010), System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup3 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringTable.LookupString(382275028), System.Windows.Forms.HorizontalAlignment.Left)
        Dim ListViewGroup4 As System.Windows.Forms.ListViewGroup = New System.Windows.Forms.ListViewGroup(StringTable.LookupString(382275038), System.Windows.Forms.HorizontalAlignment.Left)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me._components)
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.MenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem10 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem29 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopSourceInfoMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem9 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem6 = New System.Windows.Forms.ToolStripMenuItem()
        Me.SchedulerMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MapNetworkDriveMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.RegisterMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ComputerCodeMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetOptionsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetMenuSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.GetVersionLabel = New System.Windows.Forms.ToolStripLabel()
        Me.Label1 = New System.Windows.Forms.ToolStripLabel()
        Me.BackupTypeComboBox = New System.Windows.Forms.ToolStripComboBox()
        Me.Label2 = New System.Windows.Forms.ToolStripLabel()
        Me.SplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.MenuItem15 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem17 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem16 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem23 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem27 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem24 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolButton1 = New System.Windows.Forms.ToolStripButton()
        Me.GetToolbarLabel = New System.Windows.Forms.ToolStripLabel()
        Me.GetTopSeparator = New System.Windows.Forms.ToolStripSeparator()
        Me.SetToolbarInfoLabel = New System.Windows.Forms.ToolStripLabel()
        Me.SplitButton2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.MenuItem26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.StopButton = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenu1 = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.MenuItem20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem18 = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackupSettingsMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem28 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.HelpTextBox = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GetContentPanel = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader3 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader4 = New System.Windows.Forms.ColumnHeader()
        Me.ColumnHeader5 = New System.Windows.Forms.ColumnHeader()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.GetColumnProgressHeader = New System.Windows.Forms.ColumnHeader()
        Me.StatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel3 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ProgressBar1 = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusLabel4 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ElapsedStatusLabel = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel5 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.StatusLabel6 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ListView2 = New System.Windows.Forms.ListView()
        Me.GetColumnNameHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetColumnSourceHeader = New System.Windows.Forms.ColumnHeader()
        Me.SetColumnPathHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetColumnSizeHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetColumnTypeHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetColumnDateHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetColumnStatusHeader = New System.Windows.Forms.ColumnHeader()
        Me.GetListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.RefreshDrivesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GetIconImageList = New System.Windows.Forms.ImageList(Me._components)
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MessagesContextMenu = New System.Windows.Forms.ContextMenuStrip(Me._components)
        Me.ClearMessagesMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ElapsedTimer = New System.Windows.Forms.Timer(Me._components)
        Me.CountdownTimer = New System.Windows.Forms.Timer(Me._components)
        Me.GetMainTabControl = New System.Windows.Forms.TabControl()
        Me.SetSettingsTabPage = New System.Windows.Forms.TabPage()
        Me.ShutdownLabel = New System.Windows.Forms.Label()
        Me.AutoStartLabel = New System.Windows.Forms.Label()
        Me.GetWebsiteLinkLabel = New System.Windows.Forms.LinkLabel()
        Me.MainMenu.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.ContextMenu1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GetContentPanel.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.GetListContextMenu.SuspendLayout()
        Me.MessagesContextMenu.SuspendLayout()
        Me.GetMainTabControl.SuspendLayout()
        Me.SetSettingsTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject(StringTable.LookupString(382275051)), System.Windows.Forms.ImageListStreamer)
        ' Blank placeholders when the stream (read under a hidden key) is absent: the code indexes images 0-16.
        If Me.ImageList1.Images.Count = 0 Then Me.ImageList1.Images.AddStrip(New System.Drawing.Bitmap(16 * 17, 16))
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, StringTable.LookupString(382274830))
        Me.ImageList1.Images.SetKeyName(1, StringTable.LookupString(382274852))
        Me.ImageList1.Images.SetKeyName(2, StringTable.LookupString(382274871))
        Me.ImageList1.Images.SetKeyName(3, StringTable.LookupString(382274882))
        Me.ImageList1.Images.SetKeyName(4, StringTable.LookupString(382274910))
        Me.ImageList1.Images.SetKeyName(5, StringTable.LookupString(382274933))
        Me.ImageList1.Images.SetKeyName(6, StringTable.LookupString(382275212))
        Me.ImageList1.Images.SetKeyName(7, StringTable.LookupString(382275226))
        Me.ImageList1.Images.SetKeyName(8, StringTable.LookupString(382275255))
        Me.ImageList1.Images.SetKeyName(9, StringTable.LookupString(382275278))
        Me.ImageList1.Images.SetKeyName(10, StringTable.LookupString(382274910))
        Me.ImageList1.Images.SetKeyName(11, StringTable.LookupString(382275288))
        Me.ImageList1.Images.SetKeyName(12, StringTable.LookupString(382275316))
        Me.ImageList1.Images.SetKeyName(13, StringTable.LookupString(382275078))
        Me.ImageList1.Images.SetKeyName(14, StringTable.LookupString(382275102))
        Me.ImageList1.Images.SetKeyName(15, StringTable.LookupString(382275112))
        Me.ImageList1.Images.SetKeyName(16, StringTable.LookupString(382275130))
        '
        'MainMenu
        '
        Me.MainMenu.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MainMenu.Font = New System.Drawing.Font(StringTable.LookupString(382275165), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem4, Me.MenuItem8, Me.MenuItem5, Me.MenuItem1})
        Me.MainMenu.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu.Name = StringTable.LookupString(382275168)
        Me.MainMenu.Size = New System.Drawing.Size(1092, 24)
        Me.MainMenu.TabIndex = 11
        Me.MainMenu.Text = StringTable.LookupString(382275168)
        '
        'MenuItem4
        '
        Me.MenuItem4.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem10, Me.MenuItem7, Me.MenuItem21})
        Me.MenuItem4.Name = StringTable.LookupString(382275187)
        Me.MenuItem4.Size = New System.Drawing.Size(44, 20)
        Me.MenuItem4.Text = StringTable.LookupString(382275473)
        '
        'MenuItem10
        '
        Me.MenuItem10.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem11, Me.MenuItem12, Me.MenuItem13, Me.MenuItem14, Me.MenuItem29, Me.StopSourceInfoMenuItem})
        Me.MenuItem10.Image = CType(resources.GetObject(StringTable.LookupString(382275495)), System.Drawing.Image)
        Me.MenuItem10.Name = StringTable.LookupString(382275529)
        Me.MenuItem10.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem10.Text = StringTable.LookupString(382275573)
        '
        'MenuItem11
        '
        Me.MenuItem11.Image = CType(resources.GetObject(StringTable.LookupString(382275330)), System.Drawing.Image)
        Me.MenuItem11.Name = StringTable.LookupString(382275369)
        Me.MenuItem11.ShortcutKeys = System.Windows.Forms.Keys.Insert
        Me.MenuItem11.Size = New System.Drawing.Size(192, 22)
        Me.MenuItem11.Text = StringTable.LookupString(382275406)
        Me.MenuItem11.ToolTipText = StringTable.LookupString(382275421)
        '
        'MenuItem12
        '
        Me.MenuItem12.Image = CType(resources.GetObject(StringTable.LookupString(382273674)), System.Drawing.Image)
        Me.MenuItem12.Name = StringTable.LookupString(382273728)
        Me.MenuItem12.Size = New System.Drawing.Size(192, 22)
        Me.MenuItem12.Text = StringTable.LookupString(382273776)
        Me.MenuItem12.ToolTipText = StringTable.LookupString(382273547)
        '
        'MenuItem13
        '
        Me.MenuItem13.Image = CType(resources.GetObject(StringTable.LookupString(382273605)), System.Drawing.Image)
        Me.MenuItem13.Name = StringTable.LookupString(382273653)
        Me.MenuItem13.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.MenuItem13.Size = New System.Drawing.Size(192, 22)
        Me.MenuItem13.Text = StringTable.LookupString(382273951)
        Me.MenuItem13.ToolTipText = StringTable.LookupString(382273954)
        '
        'MenuItem14
        '
        Me.MenuItem14.Image = CType(resources.GetObject(StringTable.LookupString(382274011)), System.Drawing.Image)
        Me.MenuItem14.Name = StringTable.LookupString(382273794)
        Me.MenuItem14.Size = New System.Drawing.Size(192, 22)
        Me.MenuItem14.Text = StringTable.LookupString(382273839)
        Me.MenuItem14.ToolTipText = StringTable.LookupString(382273848)
        '
        'MenuItem29
        '
        Me.MenuItem29.Image = CType(resources.GetObject(StringTable.LookupString(382273911)), System.Drawing.Image)
        Me.MenuItem29.Name = StringTable.LookupString(382274202)
        Me.MenuItem29.ShortcutKeys = System.Windows.Forms.Keys.F9
        Me.MenuItem29.Size = New System.Drawing.Size(192, 22)
        Me.MenuItem29.Text = StringTable.LookupString(382274243)
        Me.MenuItem29.ToolTipText = StringTable.LookupString(382274265)
        '
        'StopSourceInfoMenuItem
        '
        Me.StopSourceInfoMenuItem.Name = StringTable.LookupString(382274123)
        Me.StopSourceInfoMenuItem.Size = New System.Drawing.Size(192, 22)
        Me.StopSourceInfoMenuItem.Text = StringTable.LookupString(382274174)
        Me.StopSourceInfoMenuItem.ToolTipText = StringTable.LookupString(382274461)
        '
        'MenuItem7
        '
        Me.MenuItem7.Image = CType(resources.GetObject(StringTable.LookupString(382274315)), System.Drawing.Image)
        Me.MenuItem7.Name = StringTable.LookupString(382274356)
        Me.MenuItem7.ShortcutKeys = System.Windows.Forms.Keys.F5
        Me.MenuItem7.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem7.Text = StringTable.LookupString(382274379)
        Me.MenuItem7.ToolTipText = StringTable.LookupString(382274399)
        '
        'MenuItem21
        '
        Me.MenuItem21.Image = CType(resources.GetObject(StringTable.LookupString(382272672)), System.Drawing.Image)
        Me.MenuItem21.Name = StringTable.LookupString(382272706)
        Me.MenuItem21.Size = New System.Drawing.Size(143, 22)
        Me.MenuItem21.Text = StringTable.LookupString(382272742)
        '
        'MenuItem8
        '
        Me.MenuItem8.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem9})
        Me.MenuItem8.Name = StringTable.LookupString(382272747)
        Me.MenuItem8.Size = New System.Drawing.Size(50, 20)
        Me.MenuItem8.Text = StringTable.LookupString(382272514)
        '
        'MenuItem9
        '
        Me.MenuItem9.Image = CType(resources.GetObject(StringTable.LookupString(382272528)), System.Drawing.Image)
        Me.MenuItem9.Name = StringTable.LookupString(382272568)
        Me.MenuItem9.Size = New System.Drawing.Size(128, 22)
        Me.MenuItem9.Text = StringTable.LookupString(382272602)
        Me.MenuItem9.ToolTipText = StringTable.LookupString(382272628)
        '
        'MenuItem5
        '
        Me.MenuItem5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem6, Me.SchedulerMenuItem, Me.MapNetworkDriveMenuItem})
        Me.MenuItem5.Name = StringTable.LookupString(382272921)
        Me.MenuItem5.Size = New System.Drawing.Size(53, 20)
        Me.MenuItem5.Text = StringTable.LookupString(382272959)
        '
        'MenuItem6
        '
        Me.MenuItem6.Image = CType(resources.GetObject(StringTable.LookupString(382272972)), System.Drawing.Image)
        Me.MenuItem6.Name = StringTable.LookupString(382273010)
        Me.MenuItem6.Size = New System.Drawing.Size(183, 22)
        Me.MenuItem6.Text = StringTable.LookupString(382272794)
        Me.MenuItem6.ToolTipText = StringTable.LookupString(382272816)
        '
        'SchedulerMenuItem
        '
        Me.SchedulerMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382273153)), System.Drawing.Image)
        Me.SchedulerMenuItem.Name = StringTable.LookupString(382273192)
        Me.SchedulerMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.SchedulerMenuItem.Text = StringTable.LookupString(382273237)
        Me.SchedulerMenuItem.ToolTipText = StringTable.LookupString(382273255)
        '
        'MapNetworkDriveMenuItem
        '
        Me.MapNetworkDriveMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382273108)), System.Drawing.Image)
        Me.MapNetworkDriveMenuItem.Name = StringTable.LookupString(382273415)
        Me.MapNetworkDriveMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.MapNetworkDriveMenuItem.Text = StringTable.LookupString(382273448)
        Me.MapNetworkDriveMenuItem.ToolTipText = StringTable.LookupString(382273484)
        '
        'MenuItem1
        '
        Me.MenuItem1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.MenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem2, Me.RegisterMenuItem, Me.ComputerCodeMenuItem, Me.GetOptionsMenuItem, Me.GetMenuSeparator, Me.MenuItem3})
        Me.MenuItem1.Name = StringTable.LookupString(382273297)
        Me.MenuItem1.Size = New System.Drawing.Size(49, 20)
        Me.MenuItem1.Text = StringTable.LookupString(382273333)
        '
        'MenuItem2
        '
        Me.MenuItem2.Image = CType(resources.GetObject(StringTable.LookupString(382273339)), System.Drawing.Image)
        Me.MenuItem2.Name = StringTable.LookupString(382273389)
        Me.MenuItem2.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.MenuItem2.Size = New System.Drawing.Size(184, 22)
        Me.MenuItem2.Text = StringTable.LookupString(382271625)
        '
        'RegisterMenuItem
        '
        Me.RegisterMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382271654)), System.Drawing.Image)
        Me.RegisterMenuItem.Name = StringTable.LookupString(382271691)
        Me.RegisterMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.RegisterMenuItem.Text = StringTable.LookupString(382271734)
        Me.RegisterMenuItem.Visible = False
        '
        'ComputerCodeMenuItem
        '
        Me.ComputerCodeMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382271502)), System.Drawing.Image)
        Me.ComputerCodeMenuItem.Name = StringTable.LookupString(382271548)
        Me.ComputerCodeMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.ComputerCodeMenuItem.Text = StringTable.LookupString(382271588)
        '
        'GetOptionsMenuItem
        '
        Me.GetOptionsMenuItem.Name = StringTable.LookupString(382271615)
        Me.GetOptionsMenuItem.Size = New System.Drawing.Size(184, 22)
        Me.GetOptionsMenuItem.Text = StringTable.LookupString(382271898)
        Me.GetOptionsMenuItem.Visible = False
        '
        'GetMenuSeparator
        '
        Me.GetMenuSeparator.Name = StringTable.LookupString(382271921)
        Me.GetMenuSeparator.Size = New System.Drawing.Size(181, 6)
        '
        'MenuItem3
        '
        Me.MenuItem3.Name = StringTable.LookupString(382271947)
        Me.MenuItem3.Size = New System.Drawing.Size(184, 22)
        Me.MenuItem3.Text = StringTable.LookupString(382271977)
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Location = New System.Drawing.Point(10, 80)
        Me.CheckBox1.Name = StringTable.LookupString(382271756)
        Me.CheckBox1.Size = New System.Drawing.Size(54, 17)
        Me.CheckBox1.TabIndex = 30
        Me.CheckBox1.Text = StringTable.LookupString(382271777)
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'CheckBox2
        '
        Me.CheckBox2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.CheckBox2.Font = New System.Drawing.Font(StringTable.LookupString(382275165), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.Location = New System.Drawing.Point(443, 76)
        Me.CheckBox2.Name = StringTable.LookupString(382271797)
        Me.CheckBox2.Size = New System.Drawing.Size(102, 21)
        Me.CheckBox2.TabIndex = 29
        Me.CheckBox2.Text = StringTable.LookupString(382271809)
        Me.CheckBox2.UseVisualStyleBackColor = False
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.GetVersionLabel, Me.Label1, Me.BackupTypeComboBox, Me.Label2, Me.SplitButton1, Me.ToolButton1, Me.GetToolbarLabel, Me.GetTopSeparator, Me.SetToolbarInfoLabel, Me.SplitButton2, Me.StopButton})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = StringTable.LookupString(382271839)
        Me.ToolStrip1.Size = New System.Drawing.Size(1092, 48)
        Me.ToolStrip1.TabIndex = 32
        Me.ToolStrip1.Text = StringTable.LookupString(382271839)
        '
        'GetVersionLabel
        '
        Me.GetVersionLabel.Name = StringTable.LookupString(382271854)
        Me.GetVersionLabel.Size = New System.Drawing.Size(10, 45)
        Me.GetVersionLabel.Text = StringTable.LookupString(382272132)
        '
        'Label1
        '
        Me.Label1.Name = StringTable.LookupString(382272140)
        Me.Label1.Size = New System.Drawing.Size(98, 45)
        Me.Label1.Text = StringTable.LookupString(382272173)
        '
        'BackupTypeComboBox
        '
        Me.BackupTypeComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BackupTypeComboBox.FlatStyle = System.Windows.Forms.FlatStyle.Standard
        Me.BackupTypeComboBox.Name = StringTable.LookupString(382272196)
        Me.BackupTypeComboBox.Size = New System.Drawing.Size(140, 48)
        Me.BackupTypeComboBox.ToolTipText = StringTable.LookupString(382272230)
        '
        'Label2
        '
        Me.Label2.Name = StringTable.LookupString(382272057)
        Me.Label2.Size = New System.Drawing.Size(13, 45)
        Me.Label2.Text = StringTable.LookupString(382272087)
        '
        'SplitButton1
        '
        Me.SplitButton1.AutoSize = False
        Me.SplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem15, Me.MenuItem17, Me.MenuItem16})
        Me.SplitButton1.Image = CType(resources.GetObject(StringTable.LookupString(382272094)), System.Drawing.Image)
        Me.SplitButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.SplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitButton1.Name = StringTable.LookupString(382272390)
        Me.SplitButton1.Size = New System.Drawing.Size(100, 40)
        Me.SplitButton1.Text = StringTable.LookupString(382272416)
        Me.SplitButton1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SplitButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SplitButton1.ToolTipText = StringTable.LookupString(382272445)
        '
        'MenuItem15
        '
        Me.MenuItem15.Image = CType(resources.GetObject(StringTable.LookupString(382272472)), System.Drawing.Image)
        Me.MenuItem15.Name = StringTable.LookupString(382272265)
        Me.MenuItem15.Size = New System.Drawing.Size(179, 22)
        Me.MenuItem15.Text = StringTable.LookupString(382273776)
        Me.MenuItem15.ToolTipText = StringTable.LookupString(382273547)
        '
        'MenuItem17
        '
        Me.MenuItem17.Image = CType(resources.GetObject(StringTable.LookupString(382272304)), System.Drawing.Image)
        Me.MenuItem17.Name = StringTable.LookupString(382272357)
        Me.MenuItem17.Size = New System.Drawing.Size(179, 22)
        Me.MenuItem17.Text = StringTable.LookupString(382278784)
        Me.MenuItem17.ToolTipText = StringTable.LookupString(382278807)
        '
        'MenuItem16
        '
        Me.MenuItem16.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem19, Me.MenuItem22, Me.MenuItem25, Me.MenuItem23, Me.MenuItem27, Me.MenuItem24})
        Me.MenuItem16.Name = StringTable.LookupString(382278861)
        Me.MenuItem16.Size = New System.Drawing.Size(179, 22)
        Me.MenuItem16.Text = StringTable.LookupString(382278908)
        Me.MenuItem16.ToolTipText = StringTable.LookupString(382278678)
        '
        'MenuItem19
        '
        Me.MenuItem19.Image = CType(resources.GetObject(StringTable.LookupString(382278734)), System.Drawing.Image)
        Me.MenuItem19.Name = StringTable.LookupString(382278769)
        Me.MenuItem19.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem19.Text = StringTable.LookupString(382279058)
        '
        'MenuItem22
        '
        Me.MenuItem22.Image = CType(resources.GetObject(StringTable.LookupString(382279087)), System.Drawing.Image)
        Me.MenuItem22.Name = StringTable.LookupString(382279114)
        Me.MenuItem22.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem22.Text = StringTable.LookupString(382279147)
        '
        'MenuItem25
        '
        Me.MenuItem25.Image = CType(resources.GetObject(StringTable.LookupString(382279160)), System.Drawing.Image)
        Me.MenuItem25.Name = StringTable.LookupString(382278944)
        Me.MenuItem25.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem25.Text = StringTable.LookupString(382278978)
        '
        'MenuItem23
        '
        Me.MenuItem23.Image = CType(resources.GetObject(StringTable.LookupString(382279004)), System.Drawing.Image)
        Me.MenuItem23.Name = StringTable.LookupString(382279035)
        Me.MenuItem23.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem23.Text = StringTable.LookupString(382279320)
        '
        'MenuItem27
        '
        Me.MenuItem27.Image = CType(resources.GetObject(StringTable.LookupString(382279342)), System.Drawing.Image)
        Me.MenuItem27.Name = StringTable.LookupString(382279383)
        Me.MenuItem27.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem27.Text = StringTable.LookupString(382279414)
        '
        'MenuItem24
        '
        Me.MenuItem24.Image = CType(resources.GetObject(StringTable.LookupString(382279174)), System.Drawing.Image)
        Me.MenuItem24.Name = StringTable.LookupString(382279216)
        Me.MenuItem24.Size = New System.Drawing.Size(155, 22)
        Me.MenuItem24.Text = StringTable.LookupString(382279268)
        '
        'ToolButton1
        '
        Me.ToolButton1.AutoSize = False
        Me.ToolButton1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ToolButton1.Image = CType(resources.GetObject(StringTable.LookupString(382279283)), System.Drawing.Image)
        Me.ToolButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolButton1.Name = StringTable.LookupString(382279580)
        Me.ToolButton1.Size = New System.Drawing.Size(100, 40)
        Me.ToolButton1.Text = StringTable.LookupString(382279603)
        Me.ToolButton1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ToolButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolButton1.ToolTipText = StringTable.LookupString(382273954)
        '
        'GetToolbarLabel
        '
        Me.GetToolbarLabel.Name = StringTable.LookupString(382279628)
        Me.GetToolbarLabel.Size = New System.Drawing.Size(13, 45)
        Me.GetToolbarLabel.Text = StringTable.LookupString(382272087)
        '
        'GetTopSeparator
        '
        Me.GetTopSeparator.Name = StringTable.LookupString(382279642)
        Me.GetTopSeparator.Size = New System.Drawing.Size(6, 48)
        '
        'SetToolbarInfoLabel
        '
        Me.SetToolbarInfoLabel.Name = StringTable.LookupString(382279676)
        Me.SetToolbarInfoLabel.Size = New System.Drawing.Size(13, 45)
        Me.SetToolbarInfoLabel.Text = StringTable.LookupString(382272087)
        '
        'SplitButton2
        '
        Me.SplitButton2.AutoSize = False
        Me.SplitButton2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem26})
        Me.SplitButton2.Image = CType(resources.GetObject(StringTable.LookupString(382279434)), System.Drawing.Image)
        Me.SplitButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SplitButton2.Name = StringTable.LookupString(382279475)
        Me.SplitButton2.Size = New System.Drawing.Size(100, 40)
        Me.SplitButton2.Text = StringTable.LookupString(382279506)
        Me.SplitButton2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.SplitButton2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.SplitButton2.ToolTipText = StringTable.LookupString(382274399)
        '
        'MenuItem26
        '
        Me.MenuItem26.AutoToolTip = True
        Me.MenuItem26.Image = CType(resources.GetObject(StringTable.LookupString(382279533)), System.Drawing.Image)
        Me.MenuItem26.Name = StringTable.LookupString(382277782)
        Me.MenuItem26.Size = New System.Drawing.Size(141, 22)
        Me.MenuItem26.Text = StringTable.LookupString(382277821)
        Me.MenuItem26.ToolTipText = StringTable.LookupString(382277838)
        '
        'StopButton
        '
        Me.StopButton.AutoSize = False
        Me.StopButton.Image = CType(resources.GetObject(StringTable.LookupString(382277658)), System.Drawing.Image)
        Me.StopButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.StopButton.Name = StringTable.LookupString(382277701)
        Me.StopButton.Size = New System.Drawing.Size(100, 40)
        Me.StopButton.Text = StringTable.LookupString(382277726)
        Me.StopButton.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.StopButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.StopButton.ToolTipText = StringTable.LookupString(382277737)
        '
        'ContextMenu1
        '
        Me.ContextMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem20, Me.MenuItem18, Me.BackupSettingsMenuItem, Me.MenuItem30, Me.MenuItem33})
        Me.ContextMenu1.Name = StringTable.LookupString(382278045)
        Me.ContextMenu1.Size = New System.Drawing.Size(163, 114)
        '
        'MenuItem20
        '
        Me.MenuItem20.Image = CType(resources.GetObject(StringTable.LookupString(382278069)), System.Drawing.Image)
        Me.MenuItem20.Name = StringTable.LookupString(382278108)
        Me.MenuItem20.Size = New System.Drawing.Size(162, 22)
        Me.MenuItem20.Text = StringTable.LookupString(382275406)
        Me.MenuItem20.ToolTipText = StringTable.LookupString(382278137)
        '
        'MenuItem18
        '
        Me.MenuItem18.Image = CType(resources.GetObject(StringTable.LookupString(382277930)), System.Drawing.Image)
        Me.MenuItem18.Name = StringTable.LookupString(382277974)
        Me.MenuItem18.Size = New System.Drawing.Size(162, 22)
        Me.MenuItem18.Text = StringTable.LookupString(382278004)
        Me.MenuItem18.ToolTipText = StringTable.LookupString(382273954)
        '
        'BackupSettingsMenuItem
        '
        Me.BackupSettingsMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382278275)), System.Drawing.Image)
        Me.BackupSettingsMenuItem.Name = StringTable.LookupString(382278327)
        Me.BackupSettingsMenuItem.Size = New System.Drawing.Size(162, 22)
        Me.BackupSettingsMenuItem.Text = StringTable.LookupString(382278365)
        Me.BackupSettingsMenuItem.ToolTipText = StringTable.LookupString(382278379)
        '
        'MenuItem30
        '
        Me.MenuItem30.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem31, Me.MenuItem32, Me.MenuItem28})
        Me.MenuItem30.Image = CType(resources.GetObject(StringTable.LookupString(382278226)), System.Drawing.Image)
        Me.MenuItem30.Name = StringTable.LookupString(382278265)
        Me.MenuItem30.Size = New System.Drawing.Size(162, 22)
        Me.MenuItem30.Text = StringTable.LookupString(382278558)
        '
        'MenuItem31
        '
        Me.MenuItem31.Image = CType(resources.GetObject(StringTable.LookupString(382278570)), System.Drawing.Image)
        Me.MenuItem31.Name = StringTable.LookupString(382278615)
        Me.MenuItem31.Size = New System.Drawing.Size(171, 22)
        Me.MenuItem31.Text = StringTable.LookupString(382278634)
        Me.MenuItem31.ToolTipText = StringTable.LookupString(382278654)
        '
        'MenuItem32
        '
        Me.MenuItem32.Image = CType(resources.GetObject(StringTable.LookupString(382278453)), System.Drawing.Image)
        Me.MenuItem32.Name = StringTable.LookupString(382278493)
        Me.MenuItem32.Size = New System.Drawing.Size(171, 22)
        Me.MenuItem32.Text = StringTable.LookupString(382278527)
        Me.MenuItem32.ToolTipText = StringTable.LookupString(382276753)
        '
        'MenuItem28
        '
        Me.MenuItem28.Image = CType(resources.GetObject(StringTable.LookupString(382276811)), System.Drawing.Image)
        Me.MenuItem28.Name = StringTable.LookupString(382276848)
        Me.MenuItem28.Size = New System.Drawing.Size(171, 22)
        Me.MenuItem28.Text = StringTable.LookupString(382276627)
        Me.MenuItem28.ToolTipText = StringTable.LookupString(382276642)
        '
        'MenuItem33
        '
        Me.MenuItem33.Image = CType(resources.GetObject(StringTable.LookupString(382276709)), System.Drawing.Image)
        Me.MenuItem33.Name = StringTable.LookupString(382277004)
        Me.MenuItem33.Size = New System.Drawing.Size(162, 22)
        Me.MenuItem33.Text = StringTable.LookupString(382277033)
        Me.MenuItem33.ToolTipText = StringTable.LookupString(382277052)
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.HelpTextBox)
        Me.Panel1.Location = New System.Drawing.Point(131, 11)
        Me.Panel1.Name = StringTable.LookupString(382276871)
        Me.Panel1.Size = New System.Drawing.Size(829, 71)
        Me.Panel1.TabIndex = 36
        '
        'HelpTextBox
        '
        Me.HelpTextBox.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.HelpTextBox.BackColor = System.Drawing.Color.RoyalBlue
        Me.HelpTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpTextBox.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpTextBox.Location = New System.Drawing.Point(0, 0)
        Me.HelpTextBox.Multiline = True
        Me.HelpTextBox.Name = StringTable.LookupString(382276911)
        Me.HelpTextBox.ReadOnly = True
        Me.HelpTextBox.Size = New System.Drawing.Size(825, 67)
        Me.HelpTextBox.TabIndex = 0
        Me.HelpTextBox.TabStop = False
        Me.HelpTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.GetContentPanel)
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(2, 355)
        Me.GroupBox1.Name = StringTable.LookupString(382276920)
        Me.GroupBox1.Size = New System.Drawing.Size(1090, 89)
        Me.GroupBox1.TabIndex = 33
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = StringTable.LookupString(382276936)
        '
        'GetContentPanel
        '
        Me.GetContentPanel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GetContentPanel.Controls.Add(Me.PictureBox1)
        Me.GetContentPanel.Location = New System.Drawing.Point(26, 19)
        Me.GetContentPanel.Name = StringTable.LookupString(382276959)
        Me.GetContentPanel.Size = New System.Drawing.Size(75, 48)
        Me.GetContentPanel.TabIndex = 41
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject(StringTable.LookupString(382276962)), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(20, 10)
        Me.PictureBox1.Name = StringTable.LookupString(382276986)
        Me.PictureBox1.Size = New System.Drawing.Size(35, 35)
        Me.PictureBox1.TabIndex = 39
        Me.PictureBox1.TabStop = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = StringTable.LookupString(382278634)
        Me.ColumnHeader1.Width = 350
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = StringTable.LookupString(382278527)
        Me.ColumnHeader2.Width = 266
        '
        'ColumnHeader3
        '
        Me.ColumnHeader3.Text = StringTable.LookupString(382277268)
        Me.ColumnHeader3.Width = 170
        '
        'ColumnHeader4
        '
        Me.ColumnHeader4.Text = StringTable.LookupString(382277287)
        Me.ColumnHeader4.Width = 130
        '
        'ColumnHeader5
        '
        Me.ColumnHeader5.Text = StringTable.LookupString(382273951)
        Me.ColumnHeader5.Width = 100
        '
        'ListView1
        '
        Me.ListView1.Alignment = System.Windows.Forms.ListViewAlignment.SnapToGrid
        Me.ListView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView1.BackColor = System.Drawing.Color.White
        Me.ListView1.BackgroundImageTiled = True
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2, Me.ColumnHeader3, Me.ColumnHeader4, Me.GetColumnProgressHeader, Me.ColumnHeader5})
        Me.ListView1.ContextMenuStrip = Me.ContextMenu1
        Me.ListView1.FullRowSelect = True
        ListViewGroup1.Header = StringTable.LookupString(382275004)
        ListViewGroup1.Name = StringTable.LookupString(382277298)
        ListViewGroup2.Header = StringTable.LookupString(382275010)
        ListViewGroup2.Name = StringTable.LookupString(382277334)
        ListViewGroup3.Header = StringTable.LookupString(382275028)
        ListViewGroup3.Name = StringTable.LookupString(382277358)
        ListViewGroup4.Header = StringTable.LookupString(382275038)
        ListViewGroup4.Name = StringTable.LookupString(382277126)
        Me.ListView1.Groups.AddRange(New System.Windows.Forms.ListViewGroup() {ListViewGroup1, ListViewGroup2, ListViewGroup3, ListViewGroup4})
        Me.ListView1.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(2, 100)
        Me.ListView1.Name = StringTable.LookupString(382277145)
        Me.ListView1.Size = New System.Drawing.Size(1090, 123)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 4
        Me.ListView1.TabStop = False
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.Details
        '
        'GetColumnProgressHeader
        '
        Me.GetColumnProgressHeader.Text = StringTable.LookupString(382277165)
        Me.GetColumnProgressHeader.Width = 90
        '
        'StatusLabel1
        '
        Me.StatusLabel1.AutoSize = False
        Me.StatusLabel1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel1.Name = StringTable.LookupString(382277168)
        Me.StatusLabel1.Size = New System.Drawing.Size(328, 20)
        Me.StatusLabel1.Text = StringTable.LookupString(382277212)
        Me.StatusLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel2
        '
        Me.StatusLabel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabel2.BorderStyle = System.Windows.Forms.Border3DStyle.Etched
        Me.StatusLabel2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.StatusLabel2.Name = StringTable.LookupString(382277232)
        Me.StatusLabel2.Size = New System.Drawing.Size(580, 19)
        Me.StatusLabel2.Text = StringTable.LookupString(382277531)
        Me.StatusLabel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StatusLabel3
        '
        Me.StatusLabel3.Name = StringTable.LookupString(382277587)
        Me.StatusLabel3.Size = New System.Drawing.Size(0, 20)
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Name = StringTable.LookupString(382277623)
        Me.ProgressBar1.Size = New System.Drawing.Size(100, 19)
        '
        'StatusLabel4
        '
        Me.StatusLabel4.AutoSize = False
        Me.StatusLabel4.Name = StringTable.LookupString(382277404)
        Me.StatusLabel4.Size = New System.Drawing.Size(33, 20)
        Me.StatusLabel4.Text = StringTable.LookupString(382277434)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.StatusLabel1, Me.ElapsedStatusLabel, Me.StatusLabel5, Me.StatusLabel3, Me.StatusLabel6, Me.ProgressBar1, Me.StatusLabel4, Me.StatusLabel2})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 447)
        Me.StatusStrip1.Name = StringTable.LookupString(382277454)
        Me.StatusStrip1.Size = New System.Drawing.Size(1092, 25)
        Me.StatusStrip1.TabIndex = 24
        Me.StatusStrip1.Text = StringTable.LookupString(382277454)
        '
        'ElapsedStatusLabel
        '
        Me.ElapsedStatusLabel.AutoSize = False
        Me.ElapsedStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Right
        Me.ElapsedStatusLabel.Name = StringTable.LookupString(382277467)
        Me.ElapsedStatusLabel.Size = New System.Drawing.Size(62, 20)
        Me.ElapsedStatusLabel.Text = StringTable.LookupString(382275718)
        '
        'StatusLabel5
        '
        Me.StatusLabel5.Image = CType(resources.GetObject(StringTable.LookupString(382275735)), System.Drawing.Image)
        Me.StatusLabel5.Name = StringTable.LookupString(382275771)
        Me.StatusLabel5.Size = New System.Drawing.Size(43, 20)
        Me.StatusLabel5.Text = StringTable.LookupString(382275809)
        Me.StatusLabel5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StatusLabel6
        '
        Me.StatusLabel6.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.StatusLabel6.Name = StringTable.LookupString(382275818)
        Me.StatusLabel6.Size = New System.Drawing.Size(14, 20)
        Me.StatusLabel6.Text = StringTable.LookupString(382272132)
        '
        'ListView2
        '
        Me.ListView2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ListView2.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ListView2.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.GetColumnNameHeader, Me.GetColumnSourceHeader, Me.SetColumnPathHeader, Me.GetColumnSizeHeader, Me.GetColumnTypeHeader, Me.GetColumnDateHeader, Me.GetColumnStatusHeader})
        Me.ListView2.ContextMenuStrip = Me.GetListContextMenu
        Me.ListView2.ForeColor = System.Drawing.Color.Black
        Me.ListView2.FullRowSelect = True
        Me.ListView2.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ListView2.Location = New System.Drawing.Point(528, 0)
        Me.ListView2.Name = StringTable.LookupString(382275610)
        Me.ListView2.Size = New System.Drawing.Size(558, 102)
        Me.ListView2.SmallImageList = Me.GetIconImageList
        Me.ListView2.TabIndex = 34
        Me.ListView2.UseCompatibleStateImageBehavior = False
        Me.ListView2.View = System.Windows.Forms.View.Details
        '
        'GetColumnNameHeader
        '
        Me.GetColumnNameHeader.Text = StringTable.LookupString(382275646)
        '
        'GetColumnSourceHeader
        '
        Me.GetColumnSourceHeader.Text = StringTable.LookupString(382275650)
        Me.GetColumnSourceHeader.Width = 90
        '
        'SetColumnPathHeader
        '
        Me.SetColumnPathHeader.Text = StringTable.LookupString(382275666)
        Me.SetColumnPathHeader.Width = 70
        '
        'GetColumnSizeHeader
        '
        Me.GetColumnSizeHeader.Text = StringTable.LookupString(382275684)
        Me.GetColumnSizeHeader.Width = 90
        '
        'GetColumnTypeHeader
        '
        Me.GetColumnTypeHeader.Text = StringTable.LookupString(382275699)
        Me.GetColumnTypeHeader.Width = 80
        '
        'GetColumnDateHeader
        '
        Me.GetColumnDateHeader.Text = StringTable.LookupString(382275970)
        Me.GetColumnDateHeader.Width = 80
        '
        'GetColumnStatusHeader
        '
        Me.GetColumnStatusHeader.Text = StringTable.LookupString(382275999)
        '
        'GetListContextMenu
        '
        Me.GetListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.RefreshDrivesMenuItem})
        Me.GetListContextMenu.Name = StringTable.LookupString(382276013)
        Me.GetListContextMenu.Size = New System.Drawing.Size(165, 26)
        '
        'RefreshDrivesMenuItem
        '
        Me.RefreshDrivesMenuItem.Image = CType(resources.GetObject(StringTable.LookupString(382276037)), System.Drawing.Image)
        Me.RefreshDrivesMenuItem.Name = StringTable.LookupString(382276058)
        Me.RefreshDrivesMenuItem.Size = New System.Drawing.Size(164, 22)
        Me.RefreshDrivesMenuItem.Text = StringTable.LookupString(382274243)
        '
        'GetIconImageList
        '
        Me.GetIconImageList.ImageStream = CType(resources.GetObject(StringTable.LookupString(382276093)), System.Windows.Forms.ImageListStreamer)
        ' Blank placeholders when the stream (read under a hidden key) is absent: the code indexes icons 0-3.
        If Me.GetIconImageList.Images.Count = 0 Then Me.GetIconImageList.Images.AddStrip(New System.Drawing.Bitmap(16 * 4, 16))
        Me.GetIconImageList.TransparentColor = System.Drawing.Color.Transparent
        Me.GetIconImageList.Images.SetKeyName(0, StringTable.LookupString(382275856))
        Me.GetIconImageList.Images.SetKeyName(1, StringTable.LookupString(382275882))
        Me.GetIconImageList.Images.SetKeyName(2, StringTable.LookupString(382275906))
        Me.GetIconImageList.Images.SetKeyName(3, StringTable.LookupString(382275931))
        '
        'TextBox1
        '
        Me.TextBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TextBox1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TextBox1.ContextMenuStrip = Me.MessagesContextMenu
        Me.TextBox1.ForeColor = System.Drawing.Color.Black
        Me.TextBox1.Location = New System.Drawing.Point(0, 0)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = StringTable.LookupString(382275966)
        Me.TextBox1.ReadOnly = True
        Me.TextBox1.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.TextBox1.Size = New System.Drawing.Size(528, 102)
        Me.TextBox1.TabIndex = 35
        Me.TextBox1.WordWrap = False
        '
        'MessagesContextMenu
        '
        Me.MessagesContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ClearMessagesMenuItem})
        Me.MessagesContextMenu.Name = StringTable.LookupString(382276235)
        Me.MessagesContextMenu.Size = New System.Drawing.Size(108, 26)
        '
        'ClearMessagesMenuItem
        '
        Me.ClearMessagesMenuItem.Name = StringTable.LookupString(382276259)
        Me.ClearMessagesMenuItem.Size = New System.Drawing.Size(107, 22)
        Me.ClearMessagesMenuItem.Text = StringTable.LookupString(382273951)
        '
        'ElapsedTimer
        '
        Me.ElapsedTimer.Interval = 1000
        '
        'CountdownTimer
        '
        Me.CountdownTimer.Interval = 1000
        '
        'GetMainTabControl
        '
        Me.GetMainTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetMainTabControl.Controls.Add(Me.SetSettingsTabPage)
        Me.GetMainTabControl.Location = New System.Drawing.Point(2, 225)
        Me.GetMainTabControl.Name = StringTable.LookupString(382276288)
        Me.GetMainTabControl.SelectedIndex = 0
        Me.GetMainTabControl.Size = New System.Drawing.Size(1090, 128)
        Me.GetMainTabControl.TabIndex = 36
        '
        'SetSettingsTabPage
        '
        Me.SetSettingsTabPage.BackColor = System.Drawing.Color.Transparent
        Me.SetSettingsTabPage.Controls.Add(Me.TextBox1)
        Me.SetSettingsTabPage.Controls.Add(Me.ListView2)
        Me.SetSettingsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SetSettingsTabPage.Name = StringTable.LookupString(382276306)
        Me.SetSettingsTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SetSettingsTabPage.Size = New System.Drawing.Size(1082, 102)
        Me.SetSettingsTabPage.TabIndex = 1
        Me.SetSettingsTabPage.Text = StringTable.LookupString(382276323)
        '
        'ShutdownLabel
        '
        Me.ShutdownLabel.AutoSize = True
        Me.ShutdownLabel.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ShutdownLabel.Location = New System.Drawing.Point(742, 81)
        Me.ShutdownLabel.Name = StringTable.LookupString(382276109)
        Me.ShutdownLabel.Size = New System.Drawing.Size(349, 13)
        Me.ShutdownLabel.TabIndex = 37
        Me.ShutdownLabel.Text = StringTable.LookupString(382276140)
        Me.ShutdownLabel.Visible = False
        '
        'AutoStartLabel
        '
        Me.AutoStartLabel.AutoSize = True
        Me.AutoStartLabel.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoStartLabel.Location = New System.Drawing.Point(99, 81)
        Me.AutoStartLabel.Name = StringTable.LookupString(382276203)
        Me.AutoStartLabel.Size = New System.Drawing.Size(291, 13)
        Me.AutoStartLabel.TabIndex = 38
        Me.AutoStartLabel.Text = StringTable.LookupString(382276494)
        Me.AutoStartLabel.Visible = False
        '
        'GetWebsiteLinkLabel
        '
        Me.GetWebsiteLinkLabel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GetWebsiteLinkLabel.AutoSize = True
        Me.GetWebsiteLinkLabel.Font = New System.Drawing.Font(StringTable.LookupString(382276874), 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GetWebsiteLinkLabel.Location = New System.Drawing.Point(942, 47)
        Me.GetWebsiteLinkLabel.Name = StringTable.LookupString(382276550)
        Me.GetWebsiteLinkLabel.Size = New System.Drawing.Size(143, 13)
        Me.GetWebsiteLinkLabel.TabIndex = 39
        Me.GetWebsiteLinkLabel.TabStop = True
        Me.GetWebsiteLinkLabel.Text = StringTable.LookupString(382276570)
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(1092, 472)
        Me.Controls.Add(Me.GetWebsiteLinkLabel)
        Me.Controls.Add(Me.ShutdownLabel)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.MainMenu)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.AutoStartLabel)
        Me.Controls.Add(Me.GetMainTabControl)
        Me.Icon = CType(resources.GetObject(StringTable.LookupString(382276365)), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MainMenuStrip = Me.MainMenu
        Me.MinimumSize = New System.Drawing.Size(950, 450)
        Me.Name = StringTable.LookupString(382276380)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = StringTable.LookupString(382276384)
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ContextMenu1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GetContentPanel.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.GetListContextMenu.ResumeLayout(False)
        Me.MessagesContextMenu.ResumeLayout(False)
        Me.GetMainTabControl.ResumeLayout(False)
        Me.SetSettingsTabPage.ResumeLayout(False)
        Me.SetSettingsTabPage.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
