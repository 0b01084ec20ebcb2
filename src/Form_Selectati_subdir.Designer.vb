<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Selectati_subdir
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Selectati_subdir))
        Me.Sursa_subdir_ListBox = New System.Windows.Forms.ListBox()
        Me.Dest_Subdir_ListBox = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.adauga_sursa_subdir_Button = New System.Windows.Forms.Button()
        Me.sterge_toate_sursa_Button = New System.Windows.Forms.Button()
        Me.adauga_dest_subdir_Button = New System.Windows.Forms.Button()
        Me.Sterge_toate_dest_Button = New System.Windows.Forms.Button()
        Me.Salveaza_Button = New System.Windows.Forms.Button()
        Me.Revocare_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Sursa_subdir_ListBox
        '
        Me.Sursa_subdir_ListBox.FormattingEnabled = True
        Me.Sursa_subdir_ListBox.Location = New System.Drawing.Point(3, 29)
        Me.Sursa_subdir_ListBox.Name = "Sursa_subdir_ListBox"
        Me.Sursa_subdir_ListBox.Size = New System.Drawing.Size(417, 121)
        Me.Sursa_subdir_ListBox.TabIndex = 0
        '
        'Dest_Subdir_ListBox
        '
        Me.Dest_Subdir_ListBox.FormattingEnabled = True
        Me.Dest_Subdir_ListBox.Location = New System.Drawing.Point(3, 181)
        Me.Dest_Subdir_ListBox.Name = "Dest_Subdir_ListBox"
        Me.Dest_Subdir_ListBox.Size = New System.Drawing.Size(417, 121)
        Me.Dest_Subdir_ListBox.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Subdirectoare sursa suplimentare:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.Location = New System.Drawing.Point(12, 165)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(204, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Subdirectoare destinatie suplimentare:"
        '
        'adauga_sursa_subdir_Button
        '
        Me.adauga_sursa_subdir_Button.Location = New System.Drawing.Point(426, 59)
        Me.adauga_sursa_subdir_Button.Name = "adauga_sursa_subdir_Button"
        Me.adauga_sursa_subdir_Button.Size = New System.Drawing.Size(166, 23)
        Me.adauga_sursa_subdir_Button.TabIndex = 4
        Me.adauga_sursa_subdir_Button.Text = "Adaugaţi subdirectoare sursa"
        Me.adauga_sursa_subdir_Button.UseVisualStyleBackColor = True
        '
        'sterge_toate_sursa_Button
        '
        Me.sterge_toate_sursa_Button.Location = New System.Drawing.Point(426, 104)
        Me.sterge_toate_sursa_Button.Name = "sterge_toate_sursa_Button"
        Me.sterge_toate_sursa_Button.Size = New System.Drawing.Size(166, 23)
        Me.sterge_toate_sursa_Button.TabIndex = 5
        Me.sterge_toate_sursa_Button.Text = "Stergeţi toate subdirectoarele"
        Me.sterge_toate_sursa_Button.UseVisualStyleBackColor = True
        '
        'adauga_dest_subdir_Button
        '
        Me.adauga_dest_subdir_Button.Location = New System.Drawing.Point(426, 213)
        Me.adauga_dest_subdir_Button.Name = "adauga_dest_subdir_Button"
        Me.adauga_dest_subdir_Button.Size = New System.Drawing.Size(166, 23)
        Me.adauga_dest_subdir_Button.TabIndex = 6
        Me.adauga_dest_subdir_Button.Text = "Adaugaţi subdirectoare destinatie"
        Me.adauga_dest_subdir_Button.UseVisualStyleBackColor = True
        '
        'Sterge_toate_dest_Button
        '
        Me.Sterge_toate_dest_Button.Location = New System.Drawing.Point(426, 254)
        Me.Sterge_toate_dest_Button.Name = "Sterge_toate_dest_Button"
        Me.Sterge_toate_dest_Button.Size = New System.Drawing.Size(166, 23)
        Me.Sterge_toate_dest_Button.TabIndex = 7
        Me.Sterge_toate_dest_Button.Text = "Stergeţi toate subdirectoarele"
        Me.Sterge_toate_dest_Button.UseVisualStyleBackColor = True
        '
        'Salveaza_Button
        '
        Me.Salveaza_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Salveaza_Button.Location = New System.Drawing.Point(202, 315)
        Me.Salveaza_Button.Name = "Salveaza_Button"
        Me.Salveaza_Button.Size = New System.Drawing.Size(93, 31)
        Me.Salveaza_Button.TabIndex = 13
        Me.Salveaza_Button.Text = "OK"
        Me.Salveaza_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Salveaza_Button.UseVisualStyleBackColor = False
        '
        'Revocare_Button
        '
        Me.Revocare_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Revocare_Button.Location = New System.Drawing.Point(301, 315)
        Me.Revocare_Button.Name = "Revocare_Button"
        Me.Revocare_Button.Size = New System.Drawing.Size(93, 31)
        Me.Revocare_Button.TabIndex = 14
        Me.Revocare_Button.Text = "Revocare"
        Me.Revocare_Button.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.Revocare_Button.UseVisualStyleBackColor = False
        '
        'Form_Selectati_subdir
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(596, 353)
        Me.Controls.Add(Me.Revocare_Button)
        Me.Controls.Add(Me.Salveaza_Button)
        Me.Controls.Add(Me.Sterge_toate_dest_Button)
        Me.Controls.Add(Me.sterge_toate_sursa_Button)
        Me.Controls.Add(Me.adauga_dest_subdir_Button)
        Me.Controls.Add(Me.adauga_sursa_subdir_Button)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Dest_Subdir_ListBox)
        Me.Controls.Add(Me.Sursa_subdir_ListBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "Form_Selectati_subdir"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Selectati subdirectoarele:"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Sursa_subdir_ListBox As System.Windows.Forms.ListBox
    Friend WithEvents Dest_Subdir_ListBox As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents adauga_sursa_subdir_Button As System.Windows.Forms.Button
    Friend WithEvents sterge_toate_sursa_Button As System.Windows.Forms.Button
    Friend WithEvents adauga_dest_subdir_Button As System.Windows.Forms.Button
    Friend WithEvents Sterge_toate_dest_Button As System.Windows.Forms.Button
    Friend WithEvents Salveaza_Button As System.Windows.Forms.Button
    Friend WithEvents Revocare_Button As System.Windows.Forms.Button
End Class
