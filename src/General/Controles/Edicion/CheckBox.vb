' Once its form is initialized, each check change enables the form's save button, tints the box
' and flags the form modified.
Imports System.Windows.Forms
Namespace General.Controles.Edicion
Public Class CheckBox : Inherits System.Windows.Forms.CheckBox
	Protected Overrides Sub OnCheckedChanged(ByVal e As System.EventArgs)
		MyBase.OnCheckedChanged(e)
		Dim f As Form = Me.FindForm
		If f IsNot Nothing AndAlso f.inicializado Then
			f.GuardarButton.Enabled = True
			Me.BackColor = Constantes.CColorCambio
			f.modificado = True
		End If
	End Sub
End Class
End Namespace
