' Lets the user change a password: edits to either box re-run the check that enables accept, and
' accepting picks the admin or current-user routine, closing the form only on success.
Namespace Gui
Public Class CambiarPassword

    ''' <summary>
    ''' Empty is tested first, so two blank boxes, though equal, keep accept disabled.
    ''' </summary>
    Private Sub comprobar()
        If txtNueva.Text = String.Empty Then
            btnAceptar.Enabled = False
        ElseIf txtNueva.Text <> txtConfirma.Text Then
            btnAceptar.Enabled = False
        Else
            btnAceptar.Enabled = True
        End If
    End Sub

    Private Sub txtNueva_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNueva.TextChanged
        comprobar()
    End Sub

    Private Sub txtConfirma_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirma.TextChanged
        comprobar()
    End Sub

    Private Sub btnAceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAceptar.Click
        Try
            ' Only the connection user "admin" takes the shared admin routine.
            If Dal.Pg.ConnString.usuario = "admin" Then
                Usuario.cambiar_password_admin(txtNueva.Text)
            Else
                Usuario.actual().cambiar_password(txtNueva.Text)
            End If
            Me.Close()
        Catch ex As Dal.SinPrivilegiosException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

End Class
End Namespace
