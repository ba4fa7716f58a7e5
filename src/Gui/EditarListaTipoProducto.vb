Namespace Gui
''' <summary>
''' Edits a list of options for product type fields (motor.productos_tipos_listas): its name and
''' description, and its options through EditarOpcionListaTipoProducto once the list is saved.
''' </summary>
Partial Public Class EditarListaTipoProducto

    ''' <summary>
    ''' The list being edited. The text box handlers write its name and description, and guardar
    ''' stores it.
    ''' </summary>
    Private m As ListaTipoProducto
    ''' <summary>
    ''' Declared WithEvents so that opcion_actualizada reloads the grid when the option editor
    ''' raises Actualizado.
    ''' </summary>
    Private WithEvents f_opcion As EditarOpcionListaTipoProducto

    Public Sub New(ByVal id As Integer)
        InitializeComponent()

        Me.id = id
        ' An id of Integer.MinValue marks a list not yet stored, which the first save inserts.
        nuevo_registro = (id = Integer.MinValue)
        m = New ListaTipoProducto(id)
        txtNombre.Text = m.nombre
        txtDescripcion.Text = m.descripcion
        crearColumnas()
        cargarOpciones()
        Me.Text = titulo()
        Me.Icon = My.Resources.catalogo
        ' This is set last so that filling the text boxes above, which raises TextChanged, neither
        ' writes back into m nor changes the caption.
        inicializado = True
    End Sub

    Private Function titulo() As String
        If nuevo_registro Then Return "< nueva lista >: " & m.nombre
        Return "Lista " & m.nombre
    End Function

    Private Sub crearColumnas()
        With dgvOpciones
            .AutoGenerateColumns = False
            .Columns.AddRange(New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn())
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).HeaderText = "Opción"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).DataPropertyName = "fragmento_codigo"
            .Columns(2).HeaderText = "Código"
            .Columns(3).DataPropertyName = "fragmento_nombre"
            .Columns(3).HeaderText = "Nombre"
        End With
    End Sub

    Private Sub cargarOpciones()
        ' Options hang from a saved list only.
        btnNuevaOpcion.Enabled = Not nuevo_registro
        ' A new list has no id for options to refer to, so its grid stays empty.
        If nuevo_registro Then
            dgvOpciones.DataSource = Nothing
        Else
            dgvOpciones.DataSource = m.opciones()
        End If
    End Sub

    Protected Overrides Sub guardar()
        ' Only a null or empty name is rejected. The name is read from m, which
        ' txtNombre_TextChanged keeps current.
        If String.IsNullOrEmpty(m.nombre) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Nombre"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
            Exit Sub
        End If
        Try
            If nuevo_registro Then
                m.insert()
                ' The new id is copied to the form and the flag is cleared. Later saves then
                ' update, and cargarOpciones enables adding options.
                Me.id = m.id
                nuevo_registro = False
            Else
                m.update()
            End If
            Modificado = False
            Me.Text = titulo()
            cargarOpciones()
            OnActualizado(m.id)
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub editarOpcion(ByVal nueva As Boolean)
        If nueva Then
            ' A new option receives the list itself. An existing one is opened by its id from the
            ' hidden column.
            f_opcion = New EditarOpcionListaTipoProducto(m)
        Else
            If dgvOpciones.SelectedRows.Count = 0 Then Exit Sub
            f_opcion = New EditarOpcionListaTipoProducto(CInt(dgvOpciones.SelectedRows(0).Cells("id").Value))
        End If
        ' The editor is shown modally, so this form waits while the editor may raise Actualizado
        ' and refresh the grid.
        f_opcion.ShowDialog()
    End Sub

    Private Sub eliminarOpciones()
        If dgvOpciones.SelectedRows.Count = 0 Then Exit Sub
        If DialogResult.No = MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las opciones seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then Exit Sub
        For Each fila As DataGridViewRow In dgvOpciones.SelectedRows
            Try
                ' Each delete has its own Try, so a failure is reported and the other selected
                ' options are still processed before the grid reloads.
                Call New OpcionListaTipoProducto(CInt(fila.Cells("id").Value)).delete()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End Try
        Next
        cargarOpciones()
    End Sub

    ''' <summary>
    ''' The id is not used. The whole grid is reloaded.
    ''' </summary>
    Private Sub opcion_actualizada(ByVal id As Object) Handles f_opcion.Actualizado
        cargarOpciones()
    End Sub

    Private Sub txtNombre_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtNombre.TextChanged
        If inicializado Then
            m.nombre = txtNombre.Text
            ' The caption follows the name as it is typed.
            Me.Text = titulo()
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.descripcion = txtDescripcion.Text
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnNuevaOpcion_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNuevaOpcion.Click
        editarOpcion(True)
    End Sub

    Private Sub dgvOpciones_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvOpciones.CellDoubleClick
        ' Header clicks give a negative row index and are ignored.
        If e.RowIndex >= 0 Then editarOpcion(False)
    End Sub

    Private Sub dgvOpciones_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvOpciones.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Suppressing Enter stops the grid from moving to the next row before the option
                ' opens.
                e.SuppressKeyPress = True
                editarOpcion(False)
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminarOpciones()
        End Select
    End Sub
End Class
End Namespace
