' Asks the user for a whole number, using the given prompt and title. OK sets DialogResult to OK,
' raises respuesta with txtInput.Numero and closes the form. Cancel sets DialogResult to Cancel
' and closes without raising respuesta.
Namespace General.Controles
Public Class InputBoxNumero
    Public Event respuesta(resultado As Integer)

    Public Sub New(pregunta As String, titulo As String)
        InitializeComponent()
        lblPregunta.Text = pregunta
        Me.Text = titulo
    End Sub

    Private Sub OK_Button_Click(sender As System.Object, e As System.EventArgs) Handles btnAceptar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        RaiseEvent respuesta(txtInput.Numero)
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(sender As System.Object, e As System.EventArgs) Handles btnCancelar.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
