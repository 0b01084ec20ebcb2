<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mapeaza_unitate_Form
    Inherits System.Windows.Forms.Form

    'GroupBox mapare: 105
    'GroupBox setari: 106
    'GroupBox unitati mapate: 107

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(mapeaza_unitate_Form))
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.HelpPanel = New System.Windows.Forms.Panel()
        Me.HelpTextBox = New System.Windows.Forms.TextBox()
        Me.IconPictureBox = New System.Windows.Forms.PictureBox()
        Me.RevokeButton = New System.Windows.Forms.Button()
        Me.MapButton = New System.Windows.Forms.Button()
        Me.MapGroupBox = New System.Windows.Forms.GroupBox()
        Me.PersistentCheckBox = New System.Windows.Forms.CheckBox()
        Me.ThirdLabel = New System.Windows.Forms.Label()
        Me.BrowseButton = New System.Windows.Forms.Button()
        Me.DirectoryTextBox = New System.Windows.Forms.TextBox()
        Me.SecondLabel = New System.Windows.Forms.Label()
        Me.UnitComboBox = New System.Windows.Forms.ComboBox()
        Me.FirstLabel = New System.Windows.Forms.Label()
        Me.AdditionalSettingsGroupBox = New System.Windows.Forms.GroupBox()
        Me.ShowPasswordCheckBox = New System.Windows.Forms.CheckBox()
        Me.FifthLabel = New System.Windows.Forms.Label()
        Me.FourthLabel = New System.Windows.Forms.Label()
        Me.PasswordTextBox = New System.Windows.Forms.TextBox()
        Me.UserTextBox = New System.Windows.Forms.TextBox()
        Me.ForceMappingCheckBox = New System.Windows.Forms.CheckBox()
        Me.ListGroupBox = New System.Windows.Forms.GroupBox()
        Me.UnitListView = New System.Windows.Forms.ListView()
        Me.NumberColumn = New System.Windows.Forms.ColumnHeader()
        Me.DriveColumn = New System.Windows.Forms.ColumnHeader()
        Me.StatusColumn = New System.Windows.Forms.ColumnHeader()
        Me.ListContextMenu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.DeleteMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AddToListButton = New System.Windows.Forms.Button()
        Me.GroupBox5.SuspendLayout()
        Me.HelpPanel.SuspendLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MapGroupBox.SuspendLayout()
        Me.AdditionalSettingsGroupBox.SuspendLayout()
        Me.ListGroupBox.SuspendLayout()
        Me.ListContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.HighlightText
        Me.GroupBox5.Controls.Add(Me.HelpPanel)
        Me.GroupBox5.Controls.Add(Me.IconPictureBox)
        Me.GroupBox5.Location = New System.Drawing.Point(0, 387)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(402, 101)
        Me.GroupBox5.TabIndex = 104
        Me.GroupBox5.TabStop = False
        '
        'HelpPanel
        '
        Me.HelpPanel.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.HelpPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.HelpPanel.Controls.Add(Me.HelpTextBox)
        Me.HelpPanel.Location = New System.Drawing.Point(48, 12)
        Me.HelpPanel.Name = "Panel3"
        Me.HelpPanel.Size = New System.Drawing.Size(333, 81)
        Me.HelpPanel.TabIndex = 39
        '
        'HelpTextBox
        '
        Me.HelpTextBox.BackColor = System.Drawing.Color.RoyalBlue
        Me.HelpTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.HelpTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HelpTextBox.Font = New System.Drawing.Font("Arial Unicode MS", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.HelpTextBox.ForeColor = System.Drawing.Color.White
        Me.HelpTextBox.Location = New System.Drawing.Point(0, 0)
        Me.HelpTextBox.Multiline = True
        Me.HelpTextBox.Name = "help_TextBox"
        Me.HelpTextBox.Size = New System.Drawing.Size(331, 79)
        Me.HelpTextBox.TabIndex = 100
        Me.HelpTextBox.TabStop = False
        '
        'IconPictureBox
        '
        Me.IconPictureBox.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.IconPictureBox.Location = New System.Drawing.Point(6, 36)
        Me.IconPictureBox.Name = "PictureBox1"
        Me.IconPictureBox.Size = New System.Drawing.Size(35, 35)
        Me.IconPictureBox.TabIndex = 38
        Me.IconPictureBox.TabStop = False
        '
        'RevokeButton
        '
        Me.RevokeButton.BackColor = System.Drawing.SystemColors.Control
        Me.RevokeButton.Location = New System.Drawing.Point(254, 494)
        Me.RevokeButton.Name = "Revocare_Button"
        Me.RevokeButton.Size = New System.Drawing.Size(93, 31)
        Me.RevokeButton.TabIndex = 103
        Me.RevokeButton.Text = "Renunta"
        Me.RevokeButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.RevokeButton.UseVisualStyleBackColor = False
        '
        'MapButton
        '
        Me.MapButton.BackColor = System.Drawing.SystemColors.Control
        Me.MapButton.Location = New System.Drawing.Point(155, 494)
        Me.MapButton.Name = "Mapeaza_Button"
        Me.MapButton.Size = New System.Drawing.Size(93, 31)
        Me.MapButton.TabIndex = 102
        Me.MapButton.Text = "Mapeaza"
        Me.MapButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.MapButton.UseVisualStyleBackColor = False
        '
        'MapGroupBox
        '
        Me.MapGroupBox.Controls.Add(Me.PersistentCheckBox)
        Me.MapGroupBox.Controls.Add(Me.ThirdLabel)
        Me.MapGroupBox.Controls.Add(Me.BrowseButton)
        Me.MapGroupBox.Controls.Add(Me.DirectoryTextBox)
        Me.MapGroupBox.Controls.Add(Me.SecondLabel)
        Me.MapGroupBox.Controls.Add(Me.UnitComboBox)
        Me.MapGroupBox.Controls.Add(Me.FirstLabel)
        Me.MapGroupBox.Location = New System.Drawing.Point(6, 5)
        Me.MapGroupBox.Name = "Mapeaza_GroupBox"
        Me.MapGroupBox.Size = New System.Drawing.Size(384, 145)
        Me.MapGroupBox.TabIndex = 105
        Me.MapGroupBox.TabStop = False
        Me.MapGroupBox.Text = "Mapeaza"
        '
        'PersistentCheckBox
        '
        Me.PersistentCheckBox.AutoSize = True
        Me.PersistentCheckBox.Checked = True
        Me.PersistentCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.PersistentCheckBox.Location = New System.Drawing.Point(14, 123)
        Me.PersistentCheckBox.Name = "Persistent_CheckBox"
        Me.PersistentCheckBox.Size = New System.Drawing.Size(88, 17)
        Me.PersistentCheckBox.TabIndex = 6
        Me.PersistentCheckBox.Text = "Persistentă"
        Me.PersistentCheckBox.UseVisualStyleBackColor = True
        '
        'ThirdLabel
        '
        Me.ThirdLabel.AutoSize = True
        Me.ThirdLabel.Location = New System.Drawing.Point(11, 75)
        Me.ThirdLabel.Name = "Label3"
        Me.ThirdLabel.Size = New System.Drawing.Size(186, 13)
        Me.ThirdLabel.TabIndex = 5
        Me.ThirdLabel.Text = "Director la care face referinta unitatea:"
        '
        'BrowseButton
        '
        Me.BrowseButton.BackColor = System.Drawing.SystemColors.Control
        Me.BrowseButton.Location = New System.Drawing.Point(130, 95)
        Me.BrowseButton.Name = "Rasfoieste_Button"
        Me.BrowseButton.Size = New System.Drawing.Size(75, 23)
        Me.BrowseButton.TabIndex = 4
        Me.BrowseButton.Text = "Răsfoiește"
        Me.BrowseButton.UseVisualStyleBackColor = False
        '
        'DirectoryTextBox
        '
        Me.DirectoryTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DirectoryTextBox.Location = New System.Drawing.Point(68, 48)
        Me.DirectoryTextBox.Name = "Director_TextBox"
        Me.DirectoryTextBox.Size = New System.Drawing.Size(303, 20)
        Me.DirectoryTextBox.TabIndex = 3
        '
        'SecondLabel
        '
        Me.SecondLabel.AutoSize = True
        Me.SecondLabel.Location = New System.Drawing.Point(11, 51)
        Me.SecondLabel.Name = "Label2"
        Me.SecondLabel.Size = New System.Drawing.Size(53, 13)
        Me.SecondLabel.TabIndex = 2
        Me.SecondLabel.Text = "Directorul:"
        '
        'UnitComboBox
        '
        Me.UnitComboBox.FormattingEnabled = True
        Me.UnitComboBox.Location = New System.Drawing.Point(68, 19)
        Me.UnitComboBox.Name = "Unitate_ComboBox"
        Me.UnitComboBox.Size = New System.Drawing.Size(303, 21)
        Me.UnitComboBox.TabIndex = 1
        '
        'FirstLabel
        '
        Me.FirstLabel.AutoSize = True
        Me.FirstLabel.Location = New System.Drawing.Point(11, 22)
        Me.FirstLabel.Name = "Label1"
        Me.FirstLabel.Size = New System.Drawing.Size(50, 13)
        Me.FirstLabel.TabIndex = 0
        Me.FirstLabel.Text = "Unitatea:"
        '
        'AdditionalSettingsGroupBox
        '
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.ShowPasswordCheckBox)
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.FifthLabel)
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.FourthLabel)
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.PasswordTextBox)
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.UserTextBox)
        Me.AdditionalSettingsGroupBox.Controls.Add(Me.ForceMappingCheckBox)
        Me.AdditionalSettingsGroupBox.Location = New System.Drawing.Point(6, 159)
        Me.AdditionalSettingsGroupBox.Name = "Setari_aditionale_GroupBox"
        Me.AdditionalSettingsGroupBox.Size = New System.Drawing.Size(384, 123)
        Me.AdditionalSettingsGroupBox.TabIndex = 106
        Me.AdditionalSettingsGroupBox.TabStop = False
        Me.AdditionalSettingsGroupBox.Text = "Setări adiţionale"
        '
        'ShowPasswordCheckBox
        '
        Me.ShowPasswordCheckBox.AutoSize = True
        Me.ShowPasswordCheckBox.Location = New System.Drawing.Point(14, 101)
        Me.ShowPasswordCheckBox.Name = "Afiseaza_CheckBox"
        Me.ShowPasswordCheckBox.Size = New System.Drawing.Size(66, 17)
        Me.ShowPasswordCheckBox.TabIndex = 5
        Me.ShowPasswordCheckBox.Text = "Afiseaza"
        Me.ShowPasswordCheckBox.UseVisualStyleBackColor = True
        '
        'FifthLabel
        '
        Me.FifthLabel.AutoSize = True
        Me.FifthLabel.Location = New System.Drawing.Point(8, 78)
        Me.FifthLabel.Name = "Label5"
        Me.FifthLabel.Size = New System.Drawing.Size(66, 13)
        Me.FifthLabel.TabIndex = 4
        Me.FifthLabel.Text = "Parola resursa:"
        '
        'FourthLabel
        '
        Me.FourthLabel.AutoSize = True
        Me.FourthLabel.Location = New System.Drawing.Point(4, 49)
        Me.FourthLabel.Name = "Label4"
        Me.FourthLabel.Size = New System.Drawing.Size(70, 13)
        Me.FourthLabel.TabIndex = 3
        Me.FourthLabel.Text = "Utilizator resursa:"
        '
        'PasswordTextBox
        '
        Me.PasswordTextBox.Location = New System.Drawing.Point(79, 75)
        Me.PasswordTextBox.Name = "parola_TextBox"
        Me.PasswordTextBox.Size = New System.Drawing.Size(292, 20)
        Me.PasswordTextBox.TabIndex = 2
        Me.PasswordTextBox.UseSystemPasswordChar = True
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(79, 47)
        Me.UserTextBox.Name = "utilizator_TextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(292, 20)
        Me.UserTextBox.TabIndex = 1
        '
        'ForceMappingCheckBox
        '
        Me.ForceMappingCheckBox.AutoSize = True
        Me.ForceMappingCheckBox.Checked = True
        Me.ForceMappingCheckBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ForceMappingCheckBox.Location = New System.Drawing.Point(14, 19)
        Me.ForceMappingCheckBox.Name = "forteaza_mapare_CheckBox"
        Me.ForceMappingCheckBox.Size = New System.Drawing.Size(236, 17)
        Me.ForceMappingCheckBox.TabIndex = 0
        Me.ForceMappingCheckBox.Text = "Forțează maparea (întrerupe compromisele)"
        Me.ForceMappingCheckBox.UseVisualStyleBackColor = True
        '
        'ListGroupBox
        '
        Me.ListGroupBox.Controls.Add(Me.UnitListView)
        Me.ListGroupBox.Location = New System.Drawing.Point(6, 290)
        Me.ListGroupBox.Name = "GroupBox1"
        Me.ListGroupBox.Size = New System.Drawing.Size(384, 95)
        Me.ListGroupBox.TabIndex = 107
        Me.ListGroupBox.TabStop = False
        Me.ListGroupBox.Text = "Unitati mapate"
        '
        'UnitListView
        '
        Me.UnitListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.NumberColumn, Me.DriveColumn, Me.StatusColumn})
        Me.UnitListView.ContextMenuStrip = Me.ListContextMenu
        Me.UnitListView.FullRowSelect = True
        Me.UnitListView.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
        Me.UnitListView.HideSelection = False
        Me.UnitListView.Location = New System.Drawing.Point(8, 18)
        Me.UnitListView.Name = "lista_unitati_ListView"
        Me.UnitListView.Size = New System.Drawing.Size(370, 71)
        Me.UnitListView.TabIndex = 0
        Me.UnitListView.TabStop = False
        Me.UnitListView.UseCompatibleStateImageBehavior = False
        Me.UnitListView.View = System.Windows.Forms.View.Details
        '
        'NumberColumn
        '
        Me.NumberColumn.Text = "Litera"
        Me.NumberColumn.Width = 50
        '
        'DriveColumn
        '
        Me.DriveColumn.Text = "Unitatea"
        Me.DriveColumn.Width = 230
        '
        'StatusColumn
        '
        Me.StatusColumn.Text = "Persistentă"
        Me.StatusColumn.Width = 68
        '
        'ListContextMenu
        '
        Me.ListContextMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DeleteMenuItem})
        Me.ListContextMenu.Name = "lista_unitati_listview_ContextMenuStrip"
        Me.ListContextMenu.Size = New System.Drawing.Size(153, 48)
        '
        'DeleteMenuItem
        '
        Me.DeleteMenuItem.Image = CType(resources.GetObject("Sterge_ToolStripMenuItem1.Image"), System.Drawing.Image)
        Me.DeleteMenuItem.Name = "Sterge_ToolStripMenuItem1"
        Me.DeleteMenuItem.Size = New System.Drawing.Size(152, 22)
        Me.DeleteMenuItem.Text = "Sterge"
        '
        'AddToListButton
        '
        Me.AddToListButton.BackColor = System.Drawing.SystemColors.Control
        Me.AddToListButton.Location = New System.Drawing.Point(56, 494)
        Me.AddToListButton.Name = "Adauga_in_lista_unitati_Button"
        Me.AddToListButton.Size = New System.Drawing.Size(93, 31)
        Me.AddToListButton.TabIndex = 108
        Me.AddToListButton.Text = "Adauga"
        Me.AddToListButton.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.AddToListButton.UseVisualStyleBackColor = False
        '
        'mapeaza_unitate_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(402, 531)
        Me.Controls.Add(Me.AddToListButton)
        Me.Controls.Add(Me.ListGroupBox)
        Me.Controls.Add(Me.AdditionalSettingsGroupBox)
        Me.Controls.Add(Me.MapGroupBox)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.RevokeButton)
        Me.Controls.Add(Me.MapButton)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "mapeaza_unitate_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Mapează unitate"
        Me.GroupBox5.ResumeLayout(False)
        Me.HelpPanel.ResumeLayout(False)
        Me.HelpPanel.PerformLayout()
        CType(Me.IconPictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MapGroupBox.ResumeLayout(False)
        Me.MapGroupBox.PerformLayout()
        Me.AdditionalSettingsGroupBox.ResumeLayout(False)
        Me.AdditionalSettingsGroupBox.PerformLayout()
        Me.ListGroupBox.ResumeLayout(False)
        Me.ListContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents HelpPanel As System.Windows.Forms.Panel
    Friend WithEvents HelpTextBox As System.Windows.Forms.TextBox
    Friend WithEvents IconPictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents RevokeButton As System.Windows.Forms.Button
    Friend WithEvents MapButton As System.Windows.Forms.Button
    Friend WithEvents MapGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents PersistentCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ThirdLabel As System.Windows.Forms.Label
    Friend WithEvents BrowseButton As System.Windows.Forms.Button
    Friend WithEvents DirectoryTextBox As System.Windows.Forms.TextBox
    Friend WithEvents SecondLabel As System.Windows.Forms.Label
    Friend WithEvents UnitComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents FirstLabel As System.Windows.Forms.Label
    Friend WithEvents AdditionalSettingsGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents FifthLabel As System.Windows.Forms.Label
    Friend WithEvents FourthLabel As System.Windows.Forms.Label
    Friend WithEvents PasswordTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents ForceMappingCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ShowPasswordCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ListGroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents UnitListView As System.Windows.Forms.ListView
    Friend WithEvents NumberColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents DriveColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents StatusColumn As System.Windows.Forms.ColumnHeader
    Friend WithEvents ListContextMenu As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents DeleteMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AddToListButton As System.Windows.Forms.Button
End Class
