''' <summary>
''' A form for changing the password: the accept button stays disabled until the new password is
''' non-empty and matches its confirmation, rechecked on every change in either box, and accepting
''' applies the new text through a user object and then closes the form.
''' </summary>
Public Class CambiarPassword

    Private Sub comprobar()
        If txtNueva.Text = String.Empty Then
            btnAceptar.Enabled = False
        ElseIf txtNueva.Text <> txtConfirma.Text Then
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
    End Sub

    Private Sub txtNueva_TextChanged(sender As Object, e As EventArgs) Handles txtNueva.TextChanged
        comprobar()
    End Sub

    Private Sub txtConfirma_TextChanged(sender As Object, e As EventArgs) Handles txtConfirma.TextChanged
        comprobar()
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim user As DORSANIA.Usuarios.Usuario

        user = New DORSANIA.Usuarios.Usuario(Dal.Pg.ConnString.usuario)
        user.cambiar_password(txtNueva.Text)
        Me.Close()
    End Sub
End Class
