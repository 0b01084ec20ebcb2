<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Adaugare_Sursa_Info_Form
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Adaugare_Sursa_Info_Form))
        Me.descriere_Label = New System.Windows.Forms.Label()
        Me.clipoceste_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'descriere_Label
        '
        Me.descriere_Label.AutoSize = True
        Me.descriere_Label.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.descriere_Label.ForeColor = System.Drawing.Color.White
        Me.descriere_Label.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.descriere_Label.Location = New System.Drawing.Point(2, 9)
        Me.descriere_Label.Name = "descriere_Label"
        Me.descriere_Label.Size = New System.Drawing.Size(125, 16)
        Me.descriere_Label.TabIndex = 1
        Me.descriere_Label.Text = "Generare Backup ..."
        Me.descriere_Label.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'clipoceste_Timer
        '
        Me.clipoceste_Timer.Interval = 1000
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "44.ico")
        Me.ImageList1.Images.SetKeyName(1, "342.ico")
        '
        'Adaugare_Sursa_Info_Form
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.RoyalBlue
        Me.ClientSize = New System.Drawing.Size(318, 29)
        Me.Controls.Add(Me.descriere_Label)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Adaugare_Sursa_Info_Form"
        Me.Text = "Mutarper_info_Form"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents descriere_Label As System.Windows.Forms.Label
    Friend WithEvents clipoceste_Timer As System.Windows.Forms.Timer
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
End Class
