<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class info_sistem_form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(info_sistem_form))
        Me.ReportTextBox = New System.Windows.Forms.TextBox()
        Me.ProgressBar = New System.Windows.Forms.ProgressBar()
        Me.MainTabControl = New System.Windows.Forms.TabControl()
        Me.ReportTabPage = New System.Windows.Forms.TabPage()
        Me.SummaryTabPage = New System.Windows.Forms.TabPage()
        Me.SummaryTextBox = New System.Windows.Forms.TextBox()
        Me.DetailsTabPage = New System.Windows.Forms.TabPage()
        Me.DetailsTextBox = New System.Windows.Forms.TextBox()
        Me.ProgramsTabPage = New System.Windows.Forms.TabPage()
        Me.DependentCheckBox = New System.Windows.Forms.CheckBox()
        Me.MasterCheckBox = New System.Windows.Forms.CheckBox()
        Me.ProgramsListView = New System.Windows.Forms.ListView()
        Me.NameColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.SizeColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ExtraColumnHeader = New System.Windows.Forms.ColumnHeader()
        Me.ShowProgramsButton = New System.Windows.Forms.Button()
        Me.CaptionLabel = New System.Windows.Forms.Label()
        Me.CountLabel = New System.Windows.Forms.Label()
        Me.ExportButton = New System.Windows.Forms.Button()
        Me.RescanButton = New System.Windows.Forms.Button()
        Me.MainTabControl.SuspendLayout()
        Me.ReportTabPage.SuspendLayout()
        Me.SummaryTabPage.SuspendLayout()
        Me.DetailsTabPage.SuspendLayout()
        Me.ProgramsTabPage.SuspendLayout()
        Me.SuspendLayout()
        '
        'ReportTextBox
        '
        Me.ReportTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.ReportTextBox.Location = New System.Drawing.Point(3, 3)
        Me.ReportTextBox.Multiline = True
        Me.ReportTextBox.Name = "TextBox1"
        Me.ReportTextBox.ReadOnly = True
        Me.ReportTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.ReportTextBox.Size = New System.Drawing.Size(411, 456)
        Me.ReportTextBox.TabIndex = 1
        Me.ReportTextBox.Text = "Se obtin informatii..."
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(5, 418)
        Me.ProgressBar.Name = "ProgressBar1"
        Me.ProgressBar.Size = New System.Drawing.Size(92, 19)
        Me.ProgressBar.Step = 70
        Me.ProgressBar.TabIndex = 3
        '
        'MainTabControl
        '
        Me.MainTabControl.Controls.Add(Me.ReportTabPage)
        Me.MainTabControl.Controls.Add(Me.SummaryTabPage)
        Me.MainTabControl.Controls.Add(Me.DetailsTabPage)
        Me.MainTabControl.Controls.Add(Me.ProgramsTabPage)
        Me.MainTabControl.Location = New System.Drawing.Point(3, 2)
        Me.MainTabControl.Name = "TabControl1"
        Me.MainTabControl.SelectedIndex = 0
        Me.MainTabControl.Size = New System.Drawing.Size(425, 491)
        Me.MainTabControl.TabIndex = 8
        '
        'ReportTabPage
        '
        Me.ReportTabPage.Controls.Add(Me.ReportTextBox)
        Me.ReportTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ReportTabPage.Name = "TabPage1"
        Me.ReportTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.ReportTabPage.Size = New System.Drawing.Size(417, 465)
        Me.ReportTabPage.TabIndex = 0
        Me.ReportTabPage.Text = "Sistem"
        Me.ReportTabPage.UseVisualStyleBackColor = True
        '
        'SummaryTabPage
        '
        Me.SummaryTabPage.Controls.Add(Me.SummaryTextBox)
        Me.SummaryTabPage.Location = New System.Drawing.Point(4, 22)
        Me.SummaryTabPage.Name = "TabPage2"
        Me.SummaryTabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.SummaryTabPage.Size = New System.Drawing.Size(417, 465)
        Me.SummaryTabPage.TabIndex = 1
        Me.SummaryTabPage.Text = "Tip Diske"
        Me.SummaryTabPage.UseVisualStyleBackColor = True
        '
        'SummaryTextBox
        '
        Me.SummaryTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.SummaryTextBox.Location = New System.Drawing.Point(3, 4)
        Me.SummaryTextBox.Multiline = True
        Me.SummaryTextBox.Name = "TextBox2"
        Me.SummaryTextBox.ReadOnly = True
        Me.SummaryTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.SummaryTextBox.Size = New System.Drawing.Size(411, 456)
        Me.SummaryTextBox.TabIndex = 2
        Me.SummaryTextBox.Text = "Se obtin informatii..."
        '
        'DetailsTabPage
        '
        Me.DetailsTabPage.Controls.Add(Me.DetailsTextBox)
        Me.DetailsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.DetailsTabPage.Name = "TabPage3"
        Me.DetailsTabPage.Size = New System.Drawing.Size(417, 465)
        Me.DetailsTabPage.TabIndex = 2
        Me.DetailsTabPage.Text = "Network"
        Me.DetailsTabPage.UseVisualStyleBackColor = True
        '
        'DetailsTextBox
        '
        Me.DetailsTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DetailsTextBox.Location = New System.Drawing.Point(3, 4)
        Me.DetailsTextBox.Multiline = True
        Me.DetailsTextBox.Name = "TextBox3"
        Me.DetailsTextBox.ReadOnly = True
        Me.DetailsTextBox.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.DetailsTextBox.Size = New System.Drawing.Size(411, 456)
        Me.DetailsTextBox.TabIndex = 2
        Me.DetailsTextBox.Text = "Se obtin informatii..."
        '
        'ProgramsTabPage
        '
        Me.ProgramsTabPage.Controls.Add(Me.DependentCheckBox)
        Me.ProgramsTabPage.Controls.Add(Me.MasterCheckBox)
        Me.ProgramsTabPage.Controls.Add(Me.ProgramsListView)
        Me.ProgramsTabPage.Controls.Add(Me.ShowProgramsButton)
        Me.ProgramsTabPage.Controls.Add(Me.CaptionLabel)
        Me.ProgramsTabPage.Controls.Add(Me.CountLabel)
        Me.ProgramsTabPage.Controls.Add(Me.ProgressBar)
        Me.ProgramsTabPage.Location = New System.Drawing.Point(4, 22)
        Me.ProgramsTabPage.Name = "TabPage4"
        Me.ProgramsTabPage.Size = New System.Drawing.Size(417, 465)
        Me.ProgramsTabPage.TabIndex = 3
        Me.ProgramsTabPage.Text = "Program"
        Me.ProgramsTabPage.UseVisualStyleBackColor = True
        '
        'DependentCheckBox
        '
        Me.DependentCheckBox.AutoSize = True
        Me.DependentCheckBox.Location = New System.Drawing.Point(149, 419)
        Me.DependentCheckBox.Name = "CheckBox2"
        Me.DependentCheckBox.Size = New System.Drawing.Size(113, 17)
        Me.DependentCheckBox.TabIndex = 8
        Me.DependentCheckBox.Text = "Extented programs"
        Me.DependentCheckBox.UseVisualStyleBackColor = True
        '
        'MasterCheckBox
        '
        Me.MasterCheckBox.AutoSize = True
        Me.MasterCheckBox.Location = New System.Drawing.Point(149, 442)
        Me.MasterCheckBox.Name = "CheckBox1"
        Me.MasterCheckBox.Size = New System.Drawing.Size(118, 17)
        Me.MasterCheckBox.TabIndex = 7
        Me.MasterCheckBox.Text = "Hide system updates"
        Me.MasterCheckBox.UseVisualStyleBackColor = True
        '
        'ProgramsListView
        '
        Me.ProgramsListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NameColumnHeader, Me.SizeColumnHeader, Me.ExtraColumnHeader})
        Me.ProgramsListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.ProgramsListView.Location = New System.Drawing.Point(3, 3)
        Me.ProgramsListView.Name = "ListView1"
        Me.ProgramsListView.Size = New System.Drawing.Size(410, 406)
        Me.ProgramsListView.TabIndex = 6
        Me.ProgramsListView.UseCompatibleStateImageBehavior = False
        Me.ProgramsListView.View = System.Windows.Forms.View.Details
        '
        'NameColumnHeader
        '
        Me.NameColumnHeader.Text = "Name"
        Me.NameColumnHeader.Width = 267
        '
        'SizeColumnHeader
        '
        Me.SizeColumnHeader.Text = "Version"
        Me.SizeColumnHeader.Width = 79
        '
        'ExtraColumnHeader
        '
        Me.ExtraColumnHeader.Text = "Date"
        '
        'ShowProgramsButton
        '
        Me.ShowProgramsButton.Location = New System.Drawing.Point(342, 436)
        Me.ShowProgramsButton.Name = "Afiseaza_programe_Button"
        Me.ShowProgramsButton.Size = New System.Drawing.Size(75, 23)
        Me.ShowProgramsButton.TabIndex = 5
        Me.ShowProgramsButton.Text = "Show"
        Me.ShowProgramsButton.UseVisualStyleBackColor = True
        '
        'CaptionLabel
        '
        Me.CaptionLabel.AutoSize = True
        Me.CaptionLabel.Location = New System.Drawing.Point(5, 446)
        Me.CaptionLabel.Name = "Label2"
        Me.CaptionLabel.Size = New System.Drawing.Size(95, 13)
        Me.CaptionLabel.TabIndex = 9
        Me.CaptionLabel.Text = "Numarul de linii: "
        '
        'CountLabel
        '
        Me.CountLabel.AutoSize = True
        Me.CountLabel.Location = New System.Drawing.Point(106, 446)
        Me.CountLabel.Name = "Label1"
        Me.CountLabel.Size = New System.Drawing.Size(13, 13)
        Me.CountLabel.TabIndex = 4
        Me.CountLabel.Text = "0"
        '
        'ExportButton
        '
        Me.ExportButton.Location = New System.Drawing.Point(3, 499)
        Me.ExportButton.Name = "Export_Button"
        Me.ExportButton.Size = New System.Drawing.Size(88, 31)
        Me.ExportButton.TabIndex = 9
        Me.ExportButton.Text = "Export"
        Me.ExportButton.UseVisualStyleBackColor = True
        '
        'RescanButton
        '
        Me.RescanButton.Image = CType(resources.GetObject("reimprospateaza_Button.Image"), System.Drawing.Image)
        Me.RescanButton.Location = New System.Drawing.Point(308, 499)
        Me.RescanButton.Name = "reimprospateaza_Button"
        Me.RescanButton.Size = New System.Drawing.Size(120, 31)
        Me.RescanButton.TabIndex = 10
        Me.RescanButton.Text = "Reimprospateaza"
        Me.RescanButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RescanButton.UseVisualStyleBackColor = True
        '
        'info_sistem_form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(432, 533)
        Me.Controls.Add(Me.RescanButton)
        Me.Controls.Add(Me.ExportButton)
        Me.Controls.Add(Me.MainTabControl)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "info_sistem_form"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Info Sistem"
        Me.MainTabControl.ResumeLayout(False)
        Me.ReportTabPage.ResumeLayout(False)
        Me.ReportTabPage.PerformLayout()
        Me.SummaryTabPage.ResumeLayout(False)
        Me.SummaryTabPage.PerformLayout()
        Me.DetailsTabPage.ResumeLayout(False)
        Me.DetailsTabPage.PerformLayout()
        Me.ProgramsTabPage.ResumeLayout(False)
        Me.ProgramsTabPage.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ReportTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents MainTabControl As System.Windows.Forms.TabControl
    Friend WithEvents ReportTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SummaryTabPage As System.Windows.Forms.TabPage
    Friend WithEvents SummaryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents DetailsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents DetailsTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ProgramsTabPage As System.Windows.Forms.TabPage
    Friend WithEvents ExportButton As System.Windows.Forms.Button
    Friend WithEvents CountLabel As System.Windows.Forms.Label
    Friend WithEvents RescanButton As System.Windows.Forms.Button
    Friend WithEvents ShowProgramsButton As System.Windows.Forms.Button
    Friend WithEvents ProgramsListView As System.Windows.Forms.ListView
    Friend WithEvents NameColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents SizeColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents DependentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents MasterCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ExtraColumnHeader As System.Windows.Forms.ColumnHeader
    Friend WithEvents CaptionLabel As System.Windows.Forms.Label
End Class
