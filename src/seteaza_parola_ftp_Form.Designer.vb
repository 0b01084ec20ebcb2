Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class seteaza_parola_ftp_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(seteaza_parola_ftp_Form))
        Me.Revocare_button = New System.Windows.Forms.Button()
        Me.Acceptare_Button = New System.Windows.Forms.Button()
        Me.Afiseaza_parola_CheckBox = New System.Windows.Forms.CheckBox()
        Me.reintroduceti_parola_ftp_Label = New System.Windows.Forms.Label()
        Me.parola_ftp_Label = New System.Windows.Forms.Label()
        Me.parola_ftp_TextBox = New System.Windows.Forms.TextBox()
        Me.reintroduceti_parola_ftp_TextBox = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Revocare_button
        '
        Me.Revocare_button.BackColor = System.Drawing.SystemColors.Control
        Me.Revocare_button.Location = New System.Drawing.Point(149, 128)
        Me.Revocare_button.Name = "Revocare_button"
        Me.Revocare_button.Size = New System.Drawing.Size(75, 23)
        Me.Revocare_button.TabIndex = 36
        Me.Revocare_button.Text = "Revocare"
        Me.Revocare_button.UseVisualStyleBackColor = False
        '
        'Acceptare_Button
        '
        Me.Acceptare_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Acceptare_Button.Location = New System.Drawing.Point(68, 128)
        Me.Acceptare_Button.Name = "Acceptare_Button"
        Me.Acceptare_Button.Size = New System.Drawing.Size(75, 23)
        Me.Acceptare_Button.TabIndex = 35
        Me.Acceptare_Button.Text = "Acceptare"
        Me.Acceptare_Button.UseVisualStyleBackColor = False
        '
        'Afiseaza_parola_CheckBox
        '
        Me.Afiseaza_parola_CheckBox.AutoSize = True
        Me.Afiseaza_parola_CheckBox.Location = New System.Drawing.Point(8, 99)
        Me.Afiseaza_parola_CheckBox.Name = "Afiseaza_parola_CheckBox"
        Me.Afiseaza_parola_CheckBox.Size = New System.Drawing.Size(66, 17)
        Me.Afiseaza_parola_CheckBox.TabIndex = 37
        Me.Afiseaza_parola_CheckBox.Text = "Vizibil"
        Me.Afiseaza_parola_CheckBox.UseVisualStyleBackColor = True
        '
        'reintroduceti_parola_ftp_Label
        '
        Me.reintroduceti_parola_ftp_Label.AutoSize = True
        Me.reintroduceti_parola_ftp_Label.Location = New System.Drawing.Point(6, 52)
        Me.reintroduceti_parola_ftp_Label.Name = "reintroduceti_parola_ftp_Label"
        Me.reintroduceti_parola_ftp_Label.Size = New System.Drawing.Size(111, 13)
        Me.reintroduceti_parola_ftp_Label.TabIndex = 39
        Me.reintroduceti_parola_ftp_Label.Text = "Reintroduceti parola"
        '
        'parola_ftp_Label
        '
        Me.parola_ftp_Label.AutoSize = True
        Me.parola_ftp_Label.Location = New System.Drawing.Point(6, 8)
        Me.parola_ftp_Label.Name = "parola_ftp_Label"
        Me.parola_ftp_Label.Size = New System.Drawing.Size(98, 13)
        Me.parola_ftp_Label.TabIndex = 38
        Me.parola_ftp_Label.Text = "Introduceti parola"
        '
        'parola_ftp_TextBox
        '
        Me.parola_ftp_TextBox.Location = New System.Drawing.Point(8, 24)
        Me.parola_ftp_TextBox.Name = "parola_ftp_TextBox"
        Me.parola_ftp_TextBox.Size = New System.Drawing.Size(272, 20)
        Me.parola_ftp_TextBox.TabIndex = 33
        Me.parola_ftp_TextBox.UseSystemPasswordChar = True
        '
        'reintroduceti_parola_ftp_TextBox
        '
        Me.reintroduceti_parola_ftp_TextBox.Location = New System.Drawing.Point(8, 68)
        Me.reintroduceti_parola_ftp_TextBox.Name = "reintroduceti_parola_ftp_TextBox"
        Me.reintroduceti_parola_ftp_TextBox.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.reintroduceti_parola_ftp_TextBox.Size = New System.Drawing.Size(272, 20)
        Me.reintroduceti_parola_ftp_TextBox.TabIndex = 34
        Me.reintroduceti_parola_ftp_TextBox.UseSystemPasswordChar = True
        '
        'seteaza_parola_ftp_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(290, 158)
        Me.Controls.Add(Me.Revocare_button)
        Me.Controls.Add(Me.Acceptare_Button)
        Me.Controls.Add(Me.Afiseaza_parola_CheckBox)
        Me.Controls.Add(Me.reintroduceti_parola_ftp_Label)
        Me.Controls.Add(Me.parola_ftp_Label)
        Me.Controls.Add(Me.parola_ftp_TextBox)
        Me.Controls.Add(Me.reintroduceti_parola_ftp_TextBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "seteaza_parola_ftp_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Parola setata pentru serverul FTP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Revocare_button As System.Windows.Forms.Button
    Friend WithEvents Acceptare_Button As System.Windows.Forms.Button
    Friend WithEvents Afiseaza_parola_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents reintroduceti_parola_ftp_Label As System.Windows.Forms.Label
    Friend WithEvents parola_ftp_Label As System.Windows.Forms.Label
    Friend WithEvents parola_ftp_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents reintroduceti_parola_ftp_TextBox As System.Windows.Forms.TextBox
End Class
