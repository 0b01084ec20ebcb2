''' <summary>
''' Shows the descriere text near the top of the screen and makes it blink by flipping the label's
''' visibility on each timer tick.
''' </summary>
Public Class Adaugare_Sursa_Info_Form
    Public descriere As String
    Public var_control As Boolean = True
    Public este_director As Boolean = False

    Private Sub Adaugare_Sursa_Info_Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim workingRect As Rectangle = Screen.GetWorkingArea(Me)
        Me.StartPosition = FormStartPosition.Manual
        ' X comes from the working area's height, e.g. 1040 / 1.32 = 787.9, which CInt rounds to
        ' 788; Y is 0.
        Me.Location = New System.Drawing.Point(CInt(workingRect.Height / 1.32), 0)

        descriere_Label.Text = descriere

        clipoceste_Timer.Start()


    End Sub

    Private Sub clipoceste_Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clipoceste_Timer.Tick
        ' Because var_control starts True, the first tick shows the label and each later tick
        ' flips it.
        If var_control = True Then
            descriere_Label.Visible = True
            var_control = False
        Else
            descriere_Label.Visible = False
            var_control = True
        End If
    End Sub
End Class
