' Shows a sale's observations in a dialog that is read-only, with accept disabled, when not
' editable. The caller gets the edited text only through the Actualizado event, raised on accept.
' Cancel closes without raising it.
Namespace Gui
Public Class EditarObservacionesVenta
    Public Event Actualizado(observaciones As String)
    Public Sub New(actual As String, editable As Boolean)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        txtObservaciones.Text = actual
        txtObservaciones.ReadOnly = Not editable
        btnAceptar.Enabled = editable
        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.caja
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        RaiseEvent Actualizado(txtObservaciones.Text)
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
        Me.Close()
    End Sub

    Private Sub txtObservaciones_Enter(sender As Object, e As EventArgs) Handles txtObservaciones.Enter
        ' Puts the caret at the end without a selection, so typing adds to the text.
        txtObservaciones.SelectionLength = 0
        txtObservaciones.SelectionStart = txtObservaciones.TextLength
    End Sub
End Class
End Namespace
