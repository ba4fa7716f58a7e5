' Lets the user choose a source and a destination Bodega from the same list and passes both ids
' through the Seleccion event. Accept is refused while both are equal.
Imports DORSANIA.Compras

Namespace Gui
Public Class SeleccionarOrigenDestino

	Public Sub New()

		' This call is required by the designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		Me.Text = "Seleccione bodegas de origen y destino"
		Me.Icon = My.Resources.compras

		Me.comboOrigen.DataSource = Bodega.listaPorId
		Me.comboOrigen.ValueMember = "id"
		Me.comboOrigen.DisplayMember = "nombre"
		Me.comboOrigen.SelectedIndex = 0

		Me.comboDestino.DataSource = Bodega.listaPorId
		Me.comboDestino.ValueMember = "id"
		Me.comboDestino.DisplayMember = "nombre"
		' Preselecting index 1 requires at least two entries and makes the starting pair differ.
		Me.comboDestino.SelectedIndex = 1
	End Sub

	Public Event Seleccion(origen As Integer, destino As Integer)

	Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
		' Compares the bound id values, not the display names.
		If CInt(comboOrigen.SelectedValue) = CInt(comboDestino.SelectedValue) Then
			MessageBox.Show("Origen y destino deben ser distintas bodegas.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			Return
		End If
		' Handlers run before the form closes.
		RaiseEvent Seleccion(CInt(comboOrigen.SelectedValue), CInt(comboDestino.SelectedValue))
		Me.Close()
	End Sub

	Private Sub btnCancelar_Click(sender As Object, e As EventArgs) Handles btnCancelar.Click
		Me.Close()
	End Sub

End Class
End Namespace
