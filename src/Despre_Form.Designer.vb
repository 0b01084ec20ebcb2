<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Despre_Form
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
    Friend WithEvents VersionLabel As System.Windows.Forms.Label
    Friend WithEvents AppNameLabel As System.Windows.Forms.Label
    Friend WithEvents ProjectLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ReadmeTab As System.Windows.Forms.TabPage
    Friend WithEvents ReadmeTextBox As System.Windows.Forms.TextBox
    Friend WithEvents LicenseTab As System.Windows.Forms.TabPage
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents WebsiteLinkLabel As System.Windows.Forms.LinkLabel
    Friend WithEvents HeaderPanel As System.Windows.Forms.Panel
    Friend WithEvents LogoPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents LicenseRichTextBox As System.Windows.Forms.RichTextBox
    Friend WithEvents HistoryTab As System.Windows.Forms.TabPage
    Friend WithEvents HistoryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents AppIconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents DescriptionLabel As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Despre_Form))
        Me.VersionLabel = New System.Windows.Forms.Label
        Me.AppNameLabel = New System.Windows.Forms.Label
        Me.ProjectLinkLabel = New System.Windows.Forms.LinkLabel
        Me.MainTabControl = New System.Windows.Forms.TabControl
        Me.ReadmeTab = New System.Windows.Forms.TabPage
        Me.ReadmeTextBox = New System.Windows.Forms.TextBox
        Me.LicenseTab = New System.Windows.Forms.TabPage
        Me.LicenseRichTextBox = New System.Windows.Forms.RichTextBox
        Me.HistoryTab = New System.Windows.Forms.TabPage
        Me.HistoryTextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.WebsiteLinkLabel = New System.Windows.Forms.LinkLabel
        Me.HeaderPanel = New System.Windows.Forms.Panel
        Me.DescriptionLabel = New System.Windows.Forms.Label
        Me.AppIconPictureBox = New System.Windows.Forms.PictureBox
        Me.LogoPictureBox = New System.Windows.Forms.PictureBox
        Me.MainTabControl.SuspendLayout()
        Me.ReadmeTab.SuspendLayout()
        Me.LicenseTab.SuspendLayout()
        Me.HistoryTab.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        CType(Me.AppIconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'VersionLabel
        '
        Me.VersionLabel.AutoSize = True
        Me.VersionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.VersionLabel.ForeColor = System.Drawing.Color.Black
        Me.VersionLabel.Location = New System.Drawing.Point(57, 36)
        Me.VersionLabel.Name = "Versiune_Label"
        Me.VersionLabel.Size = New System.Drawing.Size(71, 14)
        Me.VersionLabel.TabIndex = 2
        Me.VersionLabel.Text = "Versiune 3.00"
        '
        'AppNameLabel
        '
        Me.AppNameLabel.AutoSize = True
        Me.AppNameLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AppNameLabel.ForeColor = System.Drawing.Color.Black
        Me.AppNameLabel.Location = New System.Drawing.Point(57, 3)
        Me.AppNameLabel.Name = "nume_aplicatie_Label"
        Me.AppNameLabel.Size = New System.Drawing.Size(95, 15)
        Me.AppNameLabel.TabIndex = 5
        Me.AppNameLabel.Text = "Zalrerel Backup 3.0.0.7"
        '
        'ProjectLinkLabel
        '
        Me.ProjectLinkLabel.AutoSize = True
        Me.ProjectLinkLabel.Location = New System.Drawing.Point(302, 36)
        Me.ProjectLinkLabel.Name = "LinkLabel1"
        Me.ProjectLinkLabel.Size = New System.Drawing.Size(66, 13)
        Me.ProjectLinkLabel.TabIndex = 7
        Me.ProjectLinkLabel.TabStop = True
        Me.ProjectLinkLabel.Text = "www.softwarehouse.example"
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.ReadmeTab)
        Me.MainTabControl.Controls.Add(Me.LicenseTab)
        Me.MainTabControl.Controls.Add(Me.HistoryTab)
        Me.MainTabControl.Location = New System.Drawing.Point(16, 76)
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(378, 384)
        Me.MainTabControl.TabIndex = 9
        '
        'ReadmeTab
        '
        Me.ReadmeTab.Controls.Add(Me.ReadmeTextBox)
        Me.ReadmeTab.Location = New System.Drawing.Point(4, 22)
        Me.ReadmeTab.Name = "TabPage1"
        Me.ReadmeTab.Padding = New System.Windows.Forms.Padding(3)
        Me.ReadmeTab.Size = New System.Drawing.Size(370, 358)
        Me.ReadmeTab.TabIndex = 0
        Me.ReadmeTab.Text = "Informaţii sistem"
        Me.ReadmeTab.UseVisualStyleBackColor = True
        '
        'ReadmeTextBox
        '
        Me.ReadmeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.ReadmeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ReadmeTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ReadmeTextBox.Location = New System.Drawing.Point(3, 3)
        Me.ReadmeTextBox.Multiline = True
        Me.ReadmeTextBox.Name = "TextBox1"
        Me.ReadmeTextBox.ReadOnly = True
        Me.ReadmeTextBox.Size = New System.Drawing.Size(364, 352)
        Me.ReadmeTextBox.TabIndex = 0
        Me.ReadmeTextBox.Text = resources.GetString("TextBox1.Text")
        '
        'LicenseTab
        '
        Me.LicenseTab.Controls.Add(Me.LicenseRichTextBox)
        Me.LicenseTab.Location = New System.Drawing.Point(4, 22)
        Me.LicenseTab.Name = "TabPage3"
        Me.LicenseTab.Size = New System.Drawing.Size(370, 358)
        Me.LicenseTab.TabIndex = 2
        Me.LicenseTab.Text = "EULA License"
        Me.LicenseTab.UseVisualStyleBackColor = True
        '
        'LicenseRichTextBox
        '
        Me.LicenseRichTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.LicenseRichTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LicenseRichTextBox.Location = New System.Drawing.Point(0, 0)
        Me.LicenseRichTextBox.Name = "licenta_RichTextBox"
        Me.LicenseRichTextBox.Size = New System.Drawing.Size(370, 358)
        Me.LicenseRichTextBox.TabIndex = 0
        Me.LicenseRichTextBox.Text = ""
        '
        'HistoryTab
        '
        Me.HistoryTab.Controls.Add(Me.HistoryTextBox)
        Me.HistoryTab.Location = New System.Drawing.Point(4, 22)
        Me.HistoryTab.Name = "TabPage4"
        Me.HistoryTab.Size = New System.Drawing.Size(370, 358)
        Me.HistoryTab.TabIndex = 3
        Me.HistoryTab.Text = "Cine suntem"
        Me.HistoryTab.UseVisualStyleBackColor = True
        '
        'HistoryTextBox
        '
        Me.HistoryTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.HistoryTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HistoryTextBox.Location = New System.Drawing.Point(0, 0)
        Me.HistoryTextBox.Multiline = True
        Me.HistoryTextBox.Name = "TextBox3"
        Me.HistoryTextBox.ReadOnly = True
        Me.HistoryTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.HistoryTextBox.Size = New System.Drawing.Size(370, 358)
        Me.HistoryTextBox.TabIndex = 1
        Me.HistoryTextBox.Text = resources.GetString("TextBox3.Text")
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(42, 515)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(321, 14)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Scrieţi-ne la: contact@softwarehouse.example                                     " & _
            "       www.softwarehouse.example"
        '
        'WebsiteLinkLabel
        '
        Me.WebsiteLinkLabel.AutoSize = True
        Me.WebsiteLinkLabel.Location = New System.Drawing.Point(135, 495)
        Me.WebsiteLinkLabel.Name = "LinkLabel2"
        Me.WebsiteLinkLabel.Size = New System.Drawing.Size(66, 13)
        Me.WebsiteLinkLabel.TabIndex = 1
        Me.WebsiteLinkLabel.TabStop = True
        Me.WebsiteLinkLabel.Text = "www.softwarehouse.example"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.HeaderPanel.Controls.Add(Me.DescriptionLabel)
        Me.HeaderPanel.Controls.Add(Me.AppIconPictureBox)
        Me.HeaderPanel.Controls.Add(Me.VersionLabel)
        Me.HeaderPanel.Controls.Add(Me.AppNameLabel)
        Me.HeaderPanel.Controls.Add(Me.ProjectLinkLabel)
        Me.HeaderPanel.Location = New System.Drawing.Point(16, 10)
        Me.HeaderPanel.Name = "Panel2"
        Me.HeaderPanel.Size = New System.Drawing.Size(378, 56)
        Me.HeaderPanel.TabIndex = 14
        '
        'DescriptionLabel
        '
        Me.DescriptionLabel.AutoSize = True
        Me.DescriptionLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DescriptionLabel.ForeColor = System.Drawing.Color.Black
        Me.DescriptionLabel.Location = New System.Drawing.Point(57, 19)
        Me.DescriptionLabel.Name = "Label1"
        Me.DescriptionLabel.Size = New System.Drawing.Size(164, 15)
        Me.DescriptionLabel.TabIndex = 16
        Me.DescriptionLabel.Text = "Administrarea copiilor de siguranţă"
        '
        'AppIconPictureBox
        '
        Me.AppIconPictureBox.Image = CType(resources.GetObject("PictureBox6.Image"), System.Drawing.Image)
        Me.AppIconPictureBox.Location = New System.Drawing.Point(4, 2)
        Me.AppIconPictureBox.Name = "PictureBox6"
        Me.AppIconPictureBox.Size = New System.Drawing.Size(50, 50)
        Me.AppIconPictureBox.TabIndex = 15
        Me.AppIconPictureBox.TabStop = False
        '
        'LogoPictureBox
        '
        Me.LogoPictureBox.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.LogoPictureBox.Location = New System.Drawing.Point(128, 466)
        Me.LogoPictureBox.Name = "PictureBox2"
        Me.LogoPictureBox.Size = New System.Drawing.Size(148, 44)
        Me.LogoPictureBox.TabIndex = 15
        Me.LogoPictureBox.TabStop = False
        '
        'Despre_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(404, 533)
        Me.Controls.Add(Me.WebsiteLinkLabel)
        Me.Controls.Add(Me.HeaderPanel)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.MainTabControl)
        Me.Controls.Add(Me.LogoPictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Despre_Form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Despre aplicaţie"
        Me.MainTabControl.ResumeLayout(False)
        Me.ReadmeTab.ResumeLayout(False)
        Me.ReadmeTab.PerformLayout()
        Me.LicenseTab.ResumeLayout(False)
        Me.HistoryTab.ResumeLayout(False)
        Me.HistoryTab.PerformLayout()
        Me.HeaderPanel.ResumeLayout(False)
        Me.HeaderPanel.PerformLayout()
        CType(Me.AppIconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LogoPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
