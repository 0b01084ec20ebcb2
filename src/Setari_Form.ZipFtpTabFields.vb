Partial Class Setari_Form
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets methods subscribe through Handles clauses; assigning another control to
    ''' these fields moves those subscriptions to it.
    ''' </summary>
    Friend WithEvents arhivareTabPage As TabPage
    Friend WithEvents ftpTabPage As TabPage
    Friend WithEvents accesFisierArhivareComboBox As ComboBox
    Friend WithEvents paroleazaArhivaRadioButton As RadioButton

End Class
