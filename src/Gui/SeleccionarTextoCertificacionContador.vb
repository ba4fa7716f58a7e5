Namespace Gui
Public Class SeleccionarTextoCertificacionContador

    Sub New(ByVal header_text As String)

        ' Llamada necesaria para el Diseñador de Windows Forms.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = header_text
        Me.Icon = My.Resources.q3
        ' Preselecting index 0 keeps SelectedItem from being Nothing when Aceptar is pressed.
        Me.comboSeleccion.SelectedIndex = 0
    End Sub

    Public Event Seleccion(ByVal seleccion As String)

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        RaiseEvent Seleccion(Me.comboSeleccion.SelectedItem.ToString)
        Me.Close()
    End Sub

    Private Sub btnCancelar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelar.Click
        ' Cancelling still raises Seleccion, with "< ninguno >", so listeners always receive a
        ' value.
        RaiseEvent Seleccion(Me.comboSeleccion.Items(0).ToString)
        Me.Close()
    End Sub
End Class
End Namespace
