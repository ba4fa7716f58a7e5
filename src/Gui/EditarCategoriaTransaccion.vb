Namespace Gui
Public Class EditarCategoriaTransaccion
    Private m As Transaccion.Categorias

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada requerida por el diseñador.
        InitializeComponent()

        ' The type list is bound for both cases, and SelectedIndex 0 needs it to hold at least one
        ' entry.
        With cbbTipo
            .DataSource = Transaccion.lista_tipos_categorias()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .SelectedIndex = 0
        End With

        Me.nuevo_registro = (id = Integer.MinValue)
        Me.id = id

        If Me.nuevo_registro Then
            m = New Transaccion.Categorias(Integer.MinValue)
            Me.Text = "< nueva categoría de transacción >"
            cbbTipo.Visible = True
        Else
            m = New Transaccion.Categorias(id)
            cbbTipo.Visible = False
            labelTipo.Visible = False
            With labelNombre
                ' Moves the name label and text box up 20 pixels to fill the space left by the
                ' hidden type row.
                .Top -= 20
            End With
            With txtCategoria
                .Top -= 20
            End With
            txtCategoria.Text = m.nombre
            Me.Text = $"Categoría de {m.tipo}: {m.nombre}"
        End If

        Icon = My.Resources.catalogo
        inicializado = True

        btnGuardar.Enabled = Permiso.permitido(Tarea.Tareas.EditarCategoriasTransacciones)

        txtCategoria.Focus()
    End Sub

    Protected Overrides Sub guardar()
        If Not Permiso.permitido(Tarea.Tareas.EditarCategoriasTransacciones) Then
            MessageBox.Show("No tiene permiso para editar categorías de transacciones.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Try
            ' A never-saved category takes its type from the combo, while an existing one keeps
            ' its own type because the combo is hidden.
            If m.id = Integer.MinValue Then
                m.guardar(txtCategoria.Text.Trim, nz_string(cbbTipo.SelectedValue))
            Else
                m.guardar(txtCategoria.Text.Trim, m.tipo)
            End If
            Me.OnActualizado(m.id)
            Me.cerrar()
        Catch err As CampoRequeridoException
            MessageBox.Show("Por favor ingrese el nombre de la categoría.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.txtCategoria.Focus()
        Catch err As Dal.Exception
            MessageBox.Show(err.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub TxtCategoria_TextChanged(sender As Object, e As EventArgs) Handles txtCategoria.TextChanged
        If inicializado Then
            m.nombre = txtCategoria.Text
            Me.Text = $"Categoría de {m.tipo}: {m.nombre}"
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
End Class

End Namespace
