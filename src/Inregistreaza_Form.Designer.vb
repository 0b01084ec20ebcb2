<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Inregistreaza_Form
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Inregistreaza_Form))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.nume_TextBox = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.inregistreaza_Button = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.licenta_TextBox = New System.Windows.Forms.TextBox
        Me.cod_unic_calculator_TextBox = New System.Windows.Forms.TextBox
        Me.Label = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(3, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(34, 36)
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(40, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Alegeti o licenta valida si introduceti-o pentru inregistrarea produsului:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(35, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Nume:"
        '
        'nume_TextBox
        '
        Me.nume_TextBox.Location = New System.Drawing.Point(3, 78)
        Me.nume_TextBox.Name = "nume_TextBox"
        Me.nume_TextBox.Size = New System.Drawing.Size(500, 20)
        Me.nume_TextBox.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(0, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(134, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Licenta pentru registratie:"
        '
        'inregistreaza_Button
        '
        Me.inregistreaza_Button.Location = New System.Drawing.Point(192, 166)
        Me.inregistreaza_Button.Name = "inregistreaza_Button"
        Me.inregistreaza_Button.Size = New System.Drawing.Size(130, 23)
        Me.inregistreaza_Button.TabIndex = 6
        Me.inregistreaza_Button.Text = "Inregistreaza  ProductBackup"
        Me.inregistreaza_Button.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(2, 199)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 13)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Codul de inregistrare"
        '
        'licenta_TextBox
        '
        Me.licenta_TextBox.Location = New System.Drawing.Point(3, 127)
        Me.licenta_TextBox.Name = "licenta_TextBox"
        Me.licenta_TextBox.Size = New System.Drawing.Size(500, 20)
        Me.licenta_TextBox.TabIndex = 5
        '
        'cod_unic_calculator_TextBox
        '
        Me.cod_unic_calculator_TextBox.Location = New System.Drawing.Point(3, 215)
        Me.cod_unic_calculator_TextBox.Name = "cod_unic_calculator_TextBox"
        Me.cod_unic_calculator_TextBox.ReadOnly = True
        Me.cod_unic_calculator_TextBox.Size = New System.Drawing.Size(500, 20)
        Me.cod_unic_calculator_TextBox.TabIndex = 8
        '
        'Label
        '
        Me.Label.AutoSize = True
        Me.Label.Location = New System.Drawing.Point(40, 28)
        Me.Label.Name = "Label"
        Me.Label.Size = New System.Drawing.Size(131, 13)
        Me.Label.TabIndex = 9
        Me.Label.Text = "(dupa achizitionarea produsului)"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(411, 8)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(86, 13)
        Me.LinkLabel1.TabIndex = 10
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "vendor-site.example"
        '
        'Inregistreaza_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(515, 241)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.Label)
        Me.Controls.Add(Me.cod_unic_calculator_TextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.inregistreaza_Button)
        Me.Controls.Add(Me.licenta_TextBox)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.nume_TextBox)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Inregistreaza_Form"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "ProductBackup - Inregistrare de produs"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents nume_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents inregistreaza_Button As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents licenta_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents cod_unic_calculator_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
End Class
