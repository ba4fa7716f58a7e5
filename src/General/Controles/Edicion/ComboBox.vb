' Once its form is initialized, a new selection, or leaving with nothing selected, enables the
' form's save button, tints the box and flags the form modified. With restrict_values on, focus
' cannot leave while the list has items and none is picked.
Imports System.Windows.Forms
Namespace General.Controles.Edicion
Public Class ComboBox : Inherits System.Windows.Forms.ComboBox
	Private _restrict_values As Boolean
	Protected Overrides Sub OnSelectedIndexChanged(ByVal e As System.EventArgs)
		MyBase.OnSelectedIndexChanged(e)
		Dim f As Form = TryCast(Me.FindForm, Form)

		If f IsNot Nothing AndAlso f.inicializado Then
			f.GuardarButton.Enabled = True
			Me.BackColor = Constantes.CColorCambio

			f.modificado = True
		End If
	End Sub
	Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
		MyBase.OnValidated(e)
		If IsNothing(Me.SelectedItem) Then
			Dim f As Form = Me.FindForm

			If f.inicializado Then
				f.GuardarButton.Enabled = True
				Me.BackColor = Constantes.CColorCambio

				f.modificado = True
			End If
		End If
	End Sub
	Protected Overrides Sub OnValidating(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnValidating(e)
		If CType(Me.FindForm, Form).inicializado Then
			If Me.restrict_values Then
				' Empty text clears any selection, so the check below treats it as unpicked.
				If String.IsNullOrEmpty(Me.Text) Then
					Me.SelectedIndex = -1
				End If
				If Me.SelectedIndex = -1 And Me.Items.Count > 0 Then
					e.Cancel = True
					' DoEvents lets pending messages run before the modal box, and the list then
					' drops open for a choice.
					Application.DoEvents()
					MessageBox.Show("Por favor seleccione un elemento de la lista", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
					Me.DroppedDown = True
				End If
				' An empty list offers nothing to pick, so the text is cleared instead.
				If Me.Items.Count = 0 Then
					Me.Text = String.Empty
				End If
			End If
		End If
	End Sub

	<System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always)> _
	Public Property restrict_values As Boolean
		Get
			Return _restrict_values
		End Get
		Set(ByVal Value As Boolean)
			_restrict_values = Value
		End Set
	End Property
End Class
End Namespace
