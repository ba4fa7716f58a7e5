' Marks the owning Edicion.Form as modified on each text change: if the form is found, the box is
' editable and the form is initialized, it enables both save buttons, paints the box with the
' change colour and sets modificado.
Namespace General.Controles.Edicion
Public Class TextBox

    Inherits System.Windows.Forms.TextBox

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        MyBase.OnTextChanged(e)
        Dim f As Edicion.Form
        f = TryCast(Me.FindForm, Edicion.Form)
        If IsNothing(f) Then Exit Sub
        If Me.ReadOnly Then Exit Sub
        If Not f.inicializado Then Exit Sub
        If Not IsNothing(f.GuardarButton) Then f.GuardarButton.Enabled = True
        If Not IsNothing(f.GuardarNuevoButton) Then f.GuardarNuevoButton.Enabled = True
        Me.BackColor = Constantes.CColorCambio
        f.modificado = True
    End Sub

End Class
End Namespace
