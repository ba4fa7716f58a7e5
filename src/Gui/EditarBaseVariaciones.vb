' Edits one variation base record (code, name and description) and manages which products belong
' to it through their base_variacion column. The text boxes write trimmed values into the held
' BaseVariacionProducto as the user types, and guardar inserts or updates it. Products are
' attached through a search child form whose seleccionado and seleccionados events run UPDATE
' statements. They are detached by setting base_variacion to NULL. After each change the grid is
' reloaded from Producto.listaVariaciones. A generator child form triggers the same reload through
' its Actualizado event, and closing this form asks Utilidades to close both child forms.
Namespace Gui
''' <summary>
''' Formulario para editar el base de las variaciones de los productos
''' </summary>
Public Class EditarBaseVariaciones
    Inherits FormEdicion

    ''' <summary>
    ''' The record being edited. The constructor creates it either as a new record with
    ''' Integer.MinValue as its id or loaded by the given id.
    ''' </summary>
    Private m As BaseVariacionProducto

    ''' <summary>
    ''' Declared WithEvents so the product search can report chosen products through the handlers at
    ''' the end of the class.
    ''' </summary>
    Private WithEvents f_productos As BusquedaProductosSimple
    Private WithEvents f_generar As GenerarVariacionesProducto

    ''' <summary>
    ''' Omitting id leaves Integer.MinValue, which marks a new record. In that case the add, remove
    ''' and generate buttons are not enabled here, because their actions need the id assigned by the
    ''' first save.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Llamada necesaria para el diseñador.
        InitializeComponent()

        Me.MaximizeBox = True
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable

        ' Decides whether guardar calls insert or update.
        Me.nuevo_registro = (id = Integer.MinValue)

        '// crea las columnas de la rejilla
        crearColumnas()

        If Me.nuevo_registro Then
            Me.m = New BaseVariacionProducto(Integer.MinValue)
        Else
            Me.m = New BaseVariacionProducto(id)
            Me.txtCodigo.Text = Me.m.codigo
            Me.txtNombre.Text = Me.m.nombre
            Me.txtDescripcion.Text = Me.m.descripcion
            ' Lists the products that already point at this base, looked up by the loaded id.
            cargarLista()
            btnAgregar.Enabled = True
            btnQuitar.Enabled = True
            btnGenerar.Enabled = True
        End If

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Icon = My.Resources.catalogo
        actualizarTitulo()
        ' Set last so the TextChanged events fired by filling the text boxes above do not write
        ' back into m or retitle the form while it loads.
        Me.inicializado = True
    End Sub

    Private Sub actualizarTitulo()
        Me.Text = String.Format("Código Base: {0} - {1}", Me.m.codigo, Me.m.nombre)
    End Sub

    ''' <summary>
    ''' Validation and data errors are shown to the user instead of being thrown. On a missing
    ''' required field, focus moves to the name box.
    ''' </summary>
    Protected Overrides Sub guardar()

        Try
            If Me.nuevo_registro Then
                Me.m.insert()
                ' After the first insert, later saves from the same form go through update.
                Me.nuevo_registro = False
            Else
                Me.m.update()
            End If

            ' Raised once with the saved id, then again with Nothing after reset.
            Me.OnActualizado(Me.m.id)
            Me.reset(Me.txtNombre)

            actualizarTitulo()

            Me.OnActualizado(Nothing)

            ' Enabled only after a successful save, since the product actions need a stored id.
            btnAgregar.Enabled = True
            btnQuitar.Enabled = True
            btnGenerar.Enabled = True
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNombre.Focus()
        Catch ex As Dal.Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The cells are read by name elsewhere ("id", "producto", "desactivado"), so these names must
    ''' stay in step with the columns of Producto.listaVariaciones.
    ''' </summary>
    Private Sub crearColumnas()
        With Me.dgvLineas
            .AutoGenerateColumns = False

            .Columns.AddRange(New Windows.Forms.DataGridViewColumn() _
                                  {
                                      New Windows.Forms.DataGridViewTextBoxColumn(),
                                      New Windows.Forms.DataGridViewTextBoxColumn(),
                                      New Windows.Forms.DataGridViewTextBoxColumn(),
                                      New Windows.Forms.DataGridViewCheckBoxColumn(),
                                      New Windows.Forms.DataGridViewTextBoxColumn()
                                  })

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ' With weights of 0.3 and 0.7, code and name share the fill width roughly 30/70.
            .Columns(1).FillWeight = 0.3

            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 0.7

            .Columns(3).DataPropertyName = "desactivado"
            .Columns(3).Name = "desactivado"
            .Columns(3).HeaderText = "Inactivo"

            .Columns(4).DataPropertyName = "producto"
            .Columns(4).Name = "producto"
            .Columns(4).Visible = False
        End With
    End Sub

    ''' <summary>
    ''' Rebinds the grid to fresh data and clears the selection, so no row stays selected after a
    ''' reload.
    ''' </summary>
    Private Sub cargarLista()
        Dim t As DataView = New DataView(Producto.listaVariaciones(Me.m.id))
        With Me.dgvLineas
            .DataSource = t
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Does nothing when no rows are selected or when the user answers No. Otherwise it collects
    ''' the "id" cell of each selected row.
    ''' </summary>
    Private Sub eliminarLineas()
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        If Windows.Forms.DialogResult.No = MessageBox.Show("¿Desea quitar los códigos seleccionados?",
                                                           My.Application.Info.Title,
                                                           MessageBoxButtons.YesNo,
                                                           MessageBoxIcon.Question) Then
            Exit Sub
        End If

        Dim lista As List(Of Integer) = New List(Of Integer)
        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            lista.Add(row.Cells.Item("id").Value)
        Next

        ' Only unlinks the products from this base by setting the column to NULL. No product rows
        ' are deleted.
        Dal.Pg.Query.non_query(String.Format("update productos set base_variacion = NULL where id in {0}",
                                             Utilidades.build_criterio("(", lista, ")")))

        cargarLista()
        OnActualizado(Nothing)
    End Sub

    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If Not Me.inicializado Then
            Exit Sub
        End If

        ' Trimmed before storing, and the title follows each keystroke.
        Me.m.codigo = Me.txtCodigo.Text.Trim

        actualizarTitulo()

    End Sub

    Private Sub txtNombre_TextChanged(sender As Object, e As EventArgs) Handles txtNombre.TextChanged
        If Not Me.inicializado Then
            Exit Sub
        End If

        Me.m.nombre = Me.txtNombre.Text.Trim

        actualizarTitulo()
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If Not Me.inicializado Then
            Exit Sub
        End If

        Me.m.descripcion = Me.txtDescripcion.Text.Trim
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnAgregar_Click(sender As Object, e As EventArgs) Handles btnAgregar.Click
        ' Reuses the open search window when Utilidades reports it can still be opened. Otherwise
        ' it builds a new one listing only active products, ordered by code.
        If Not Utilidades.se_puede_abrir(Me.f_productos) Then
            Me.f_productos = New BusquedaProductosSimple(Dal.Pg.Query.tabla("select id, codigo, nombre, categoria from productos where not desactivado order by codigo", "tabla"), True)
        End If

        Me.f_productos.Show()
        Me.f_productos.Focus()
    End Sub

    Private Sub btnQuitar_Click(sender As Object, e As EventArgs) Handles btnQuitar.Click
        eliminarLineas()
    End Sub

    Private Sub dgvLineas_CellDoubleClick(sender As Object, e As Windows.Forms.DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick

    End Sub

    ''' <summary>
    ''' Keys are handled only while rows are selected. Enter is swallowed so the grid does not move
    ''' to the next row, and Delete runs the same removal as the remove button.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(sender As Object, e As Windows.Forms.KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Enter
                e.SuppressKeyPress = True
            Case Keys.Delete
                e.SuppressKeyPress = True
                eliminarLineas()
        End Select
    End Sub

    Private Sub EditarBaseVariaciones_FormClosed(sender As Object, e As Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(Me.f_productos)
        Utilidades.cerrar_si_se_puede(Me.f_generar)
    End Sub

    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        ' Toggling activation needs at least one selected row.
        btnActivarDesactivar.Enabled = dgvLineas.SelectedRows.Count > 0
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        If Not Utilidades.se_puede_abrir(Me.f_generar) Then
            ' The generator works on this base's id, so the record must be saved first.
            Me.f_generar = New GenerarVariacionesProducto(Me.m.id)
        End If

        Me.f_generar.Show()
        Me.f_generar.Focus()
    End Sub

    Private Sub actualizaProducto(id As Object) Handles f_productos.seleccionado
        ' Nothing means the search closed without a choice.
        If IsNothing(id) Then
            Exit Sub
        End If

        ' Both values pass through Utilidades.fix before being placed in the SQL text.
        Dal.Pg.Query.non_query(String.Format("update productos set base_variacion={0} where id={1}",
                                            Utilidades.fix(Me.m.id, True, False),
                                            Utilidades.fix(id, True, False)))

        cargarLista()

        OnActualizado(Nothing)
    End Sub

    ''' <summary>
    ''' Same as actualizaProducto, but for a multiple selection, using one IN clause.
    ''' </summary>
    Private Sub actualizaProductos(ids As Generic.List(Of Integer)) Handles f_productos.seleccionados
        Dal.Pg.Query.non_query(String.Format("update productos set base_variacion={0} where id in {1}",
                                            Utilidades.fix(Me.m.id, True, False),
                                            Utilidades.build_criterio("(", ids, ")")))

        cargarLista()

        OnActualizado(Nothing)
    End Sub

    ''' <summary>
    ''' Flips each selected product on its own. For example, selecting one active and one inactive
    ''' product swaps their states. The grid cells are changed in place and not reloaded. A null
    ''' cell counts as False, so it shows as inactive after the toggle.
    ''' </summary>
    Private Sub btnActivarDesactivar_Click(sender As Object, e As EventArgs) Handles btnActivarDesactivar.Click
        Dim ids As List(Of Integer) = New List(Of Integer)

        For Each row As DataGridViewRow In dgvLineas.SelectedRows
            ' Uses the product column of the row, read as an integer.
            ids.Add(Utilidades.nz_integer(row.Cells("producto").Value))
            row.Cells("desactivado").Value = Not Utilidades.nz_boolean(row.Cells("desactivado").Value)
        Next

        Dal.Pg.Query.non_query(String.Format("update productos set desactivado=not desactivado where id in {0}",
                                             Utilidades.build_criterio("(", ids, ")")))
    End Sub

    ''' <summary>
    ''' Reloads the grid after the generator form reports changes.
    ''' </summary>
    Private Sub actualizarVariaciones() Handles f_generar.Actualizado
        Me.cargarLista()
    End Sub
End Class
End Namespace
