''' <summary>
''' Fills its text box with Form1's inter value when loaded.
''' </summary>
Public Class Cod_calculator_Form
    Private Sub Cod_calculator_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read only at load; later changes to inter aren't shown.
        cod_unic_calculator_TextBox.Text = My.Forms.Form1.inter
    End Sub

End Class
