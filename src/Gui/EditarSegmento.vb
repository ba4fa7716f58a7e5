' Edits one Segmento whose key is the text in txtSegmento. The constructor loads the record, or
' starts a blank one for an empty id. The TextChanged handler keeps m.id and the title in step
' with the box. guardar inserts or updates, reports the saved id through OnActualizado, then
' resets the form for another new entry.
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarSegmento
    Inherits FormEdicion

    Private m As Segmento
    Private f_listas As EditarListaPreciosCategorias

    Public Sub New(Optional id As String = "")
        Call Me.InitializeComponent()
        Me.nuevo_registro = id = ""
        Call New Permiso(Int32.MinValue).cargarPermitidos(0)
        If Me.nuevo_registro Then
            Me.m = New Segmento("")
        Else
            Me.m = New Segmento(id)
            Me.txtSegmento.Text = Me.m.id
        End If
        Me.Icon = My.Resources.catalogo

        Me.Text = Me.m.et(Me.nuevo_registro)
        ' This is set last so that the TextChanged raised by filling txtSegmento above does not
        ' write back into m.
        Me.inicializado = True
    End Sub


#Region "Metodos"

    Protected Overrides Sub guardar()
        Try
            If Me.nuevo_registro Then
                Me.m.insert()
            Else
                Me.m.update()
            End If
            Me.OnActualizado(Me.m.id)
            Me.txtSegmento.Clear()
            Me.reset(Me.txtSegmento)
            ' Even after updating an existing record, the form switches to new-record mode, so the
            ' next save inserts.
            Me.nuevo_registro = True
            Me.Text = Me.m.et(Me.nuevo_registro)
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' On a missing required field, the form state is left untouched, so the user can
            ' correct the key and save again.
            Me.txtSegmento.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub txtSegmento_TextChanged(sender As Object, e As EventArgs) Handles txtSegmento.TextChanged
        If Me.inicializado Then
            Me.m.id = Me.txtSegmento.Text
            Me.Text = Me.m.et(Me.nuevo_registro)
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    Private Sub EditarSegmento_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(Me.f_listas)
    End Sub

#End Region

End Class
End Namespace
