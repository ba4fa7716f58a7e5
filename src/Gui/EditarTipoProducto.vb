' Edits one product type: its name and the ordered list of fields attached to it, shown in a grid.
' The constructor chooses between creating and editing from the id and loads the grid. It unlocks
' the field buttons only for a stored type, and guardar does the same after the first save. Fields
' are edited in a modal EditarCampoTipoProducto, whose Actualizado event reloads the grid. Moving
' and deleting fields write straight to the database and then refresh the grid.
Namespace Gui
Public Class EditarTipoProducto
    Dim m As TipoProducto

    ''' <summary>
    ''' Integer.MinValue marks a new type, and any other id loads an existing one. For a new type
    ''' the add and reorder buttons stay disabled until guardar enables them after the first save.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        nuevo_registro = (id = Integer.MinValue)
        crearColumnas()
        If nuevo_registro Then
            m = New TipoProducto(Integer.MinValue)
        Else
            m = New TipoProducto(id)
            txtNombre.Text = m.nombre
            cargarLista()
            btnSubir.Enabled = True
            btnBajar.Enabled = True
            btnAgregar.Enabled = True
        End If
        Me.Icon = My.Resources.catalogo
        Me.Text = "Tipo de Producto: " & m.nombre
        ' This is set last so that the TextChanged fired by filling txtNombre above neither writes
        ' back into the type nor retitles the form.
        inicializado = True
    End Sub

    Protected Overrides Sub guardar()
        Try
            ' On CampoRequeridoException or Dal.Exception none of the later steps run, so the
            ' title and the buttons stay as they were.
            If nuevo_registro Then
                m.insert()
            Else
                m.update()
            End If
            OnActualizado(m.id)
            Me.reset(txtNombre)
            Me.Text = "Tipo de Producto: " & m.nombre
            btnSubir.Enabled = True
            btnBajar.Enabled = True
            btnAgregar.Enabled = True
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNombre.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub crearColumnas()
        With Me.dgvLineas
            ' With generation off, only these four columns exist; id and orden are hidden, but the
            ' handlers read their cells by Name.
            .AutoGenerateColumns = False
            '==========================================================================
            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn})
            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False
            '--------------------------------------------------------------------------
            .Columns(1).HeaderText = "Nombre"
            .Columns(1).DataPropertyName = "nombre"
            .Columns(1).Name = "nombre"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' Weights 0.7 and 0.3 split the fill width 70/30 between Nombre and Opciones.
            .Columns(1).FillWeight = 0.7

            .Columns(2).HeaderText = "Opciones"
            .Columns(2).DataPropertyName = "nombre_opciones"
            .Columns(2).Name = "opciones"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 0.3
            '--------------------------------------------------------------------------
            .Columns(3).DataPropertyName = "orden"
            .Columns(3).Name = "orden"
            .Columns(3).Visible = False
            '==========================================================================
        End With
    End Sub
    Private Sub cargarLista()
        ' Rebinding replaces every row and clears the selection, so callers that need a row
        ' selected must find it again by id.
        Dim dv As New DataView(Producto.listaCamposTipo(m.id))
        With dgvLineas
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub
    Private Sub eliminarLineas()
        ' Each field is deleted in the database before its row is removed. On the first failure
        ' the loop stops, and earlier deletions are kept.
        For Each r As DataGridViewRow In dgvLineas.SelectedRows
            Dim cm As New CampoTipoProducto(r.Cells("id").Value)
            Try
                cm.delete()
                dgvLineas.Rows.Remove(r)
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
        Next
        dgvLineas.ClearSelection()
    End Sub
    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Not inicializado Then Exit Sub
        m.nombre = txtNombre.Text
        Me.Text = "Tipo de Producto: " & m.nombre
    End Sub


    Private WithEvents f_editar As EditarCampoTipoProducto
    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        cerrar_si_se_puede(f_editar)
        ' A new field receives the type object itself, while the grid handlers open an existing
        ' field by its id.
        f_editar = New EditarCampoTipoProducto(m)
        f_editar.ShowDialog()

    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        cerrar_si_se_puede(f_editar)
        f_editar = New EditarCampoTipoProducto(nz_integer(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
        f_editar.ShowDialog()
    End Sub

    Private Sub dgvLineas_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
                ' A new editor is built only when se_puede_abrir returns False; otherwise the
                ' existing f_editar is shown again.
                If Not se_puede_abrir(f_editar) Then f_editar = New EditarCampoTipoProducto(nz_integer(dgvLineas.SelectedRows.Item(0).Cells("id").Value))
                f_editar.ShowDialog()
            Case Keys.Delete
                e.SuppressKeyPress = True
                ' Any answer but No, which here means Yes, deletes the selected lines.
                If DialogResult.No <> MessageBox.Show(String.Format(My.Resources.DeseaEliminarVarios, "las líneas seleccionadas"), Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then eliminarLineas()
        End Select
    End Sub
    Private Sub btnSubir_Click(sender As Object, e As EventArgs) Handles btnSubir.Click
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim orden = nz_integer(dgvLineas.SelectedRows.Item(0).Cells("orden").Value)
        Dim id = nz_integer(dgvLineas.SelectedRows.Item(0).Cells("id").Value)
        Dim tipo = m.id
        If orden = 1 Then Exit Sub

        ' The swap runs in two steps, neighbour first: for orden 3, the field at 2 becomes 3, then
        ' the selected field goes from 3 to 2. In the reverse order, two rows would sit at 2 and
        ' this query would move both.
        Dal.Pg.Query.non_query(String.Format("update motor.productos_tipos_campos set orden={0} where tipo={1} and orden = {0}-1", fix(orden, True, False), fix(tipo, True, False)))
        Dal.Pg.Query.non_query(String.Format("update motor.productos_tipos_campos set orden = orden-1 where id={0}", fix(id, True, False)))
        cargarLista()
        ' The reload cleared the selection, so the moved field is found by id and selected again,
        ' ready for another click.
        For Each r As DataGridViewRow In dgvLineas.Rows
            If nz_integer(r.Cells("id").Value) = id Then
                r.Selected = True
                Exit For
            End If
        Next
    End Sub

    Private Sub btnBajar_Click(sender As Object, e As EventArgs) Handles btnBajar.Click
        If dgvLineas.SelectedRows.Count = 0 Then Exit Sub
        Dim orden = nz_integer(dgvLineas.SelectedRows.Item(0).Cells("orden").Value)
        Dim id = nz_integer(dgvLineas.SelectedRows.Item(0).Cells("id").Value)
        Dim tipo = m.id
        ' Moving down is blocked by grid position (the last row), not by the orden value.
        If dgvLineas.SelectedRows.Item(0).Index = dgvLineas.RowCount - 1 Then Exit Sub

        ' This mirrors the upward swap: for orden 2, the field at 3 becomes 2, then the selected
        ' field becomes 3.
        Dal.Pg.Query.non_query(String.Format("update motor.productos_tipos_campos set orden={0} where tipo={1} and orden = {0}+1", fix(orden, True, False), fix(tipo, True, False)))
        Dal.Pg.Query.non_query(String.Format("update motor.productos_tipos_campos set orden = orden+1 where id={0}", fix(id, True, False)))
        cargarLista()
        For Each r As DataGridViewRow In dgvLineas.Rows
            If nz_integer(r.Cells("id").Value) = id Then
                r.Selected = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Any save in the field editor reloads the whole list; the id argument is not used.
    ''' </summary>
    Private Sub campoActualizado(id As Object) Handles f_editar.Actualizado
        cargarLista()
    End Sub
End Class
End Namespace
