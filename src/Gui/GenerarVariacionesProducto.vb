' Lets the user choose a product type for a base product, lists the candidate variations that a
' database function returns, and inserts the checked ones as new products. The constructor fills
' the combos and the grid, then sets inicializado so that later combo changes reload the list. A
' DataView bound to the grid holds the rows. filtrar narrows that view by text and by checked
' state, and actualizarTotales recounts it. btnGenerar_Click builds one SQL command from the
' checked rows of the underlying table and raises Actualizado when it succeeds.
Namespace Gui
Public Class GenerarVariacionesProducto
    ''' <summary>
    ''' Id of the base product. It is passed to the database function and stored as base_variacion
    ''' on every product generated.
    ''' </summary>
    Private id As Integer = 0

    Public Sub New(ByVal id As Integer)
        InitializeComponent()

        Me.id = id

        Me.Text = "Generar variaciones de producto"
        Me.Icon = My.Resources.catalogo

        Me.txtPrecio.Formato = Constantes.FMoneda
        Me.txtPrecio.Minimo = 0
        Me.txtPrecio.numero = 0
        Me.crearColumnas()
        Me.cargarCbb()
        Me.cargarLista()
        Me.actualizarTotales()
        ' Every loaded row starts with generar FALSE, so there is nothing to generate until the
        ' user checks a row.
        Me.btnGenerar.Enabled = False

        ' This is set last. Assigning the combo DataSource in cargarCbb raises
        ' SelectedIndexChanged, and the handler must not reload the list before the form is built.
        Me.inicializado = True
    End Sub

    Private inicializado As Boolean = False
    ''' <summary>
    ''' This is true while filtrar sets chkTodas from code, so chkTodas_CheckedChanged does not
    ''' rewrite the check of every visible row.
    ''' </summary>
    Private filtrando As Boolean = False

    Private Sub cargarCbb()
        With cbbTipo
            .DataSource = Producto.listaTipos()
            .DisplayMember = "nombre"
            .ValueMember = "id"
            ' A value of 0 means no type is chosen. cargarLista then unbinds the grid instead of
            ' querying.
            .SelectedValue = 0
        End With

        With cbbCategoria
            .DataSource = Categoria.listaSeleccion()
            .DisplayMember = "id"
            .ValueMember = "id"
            .SelectedValue = "< no asignada >"
        End With
    End Sub

    ' Crea las columnas del DataGridView
    Private Sub crearColumnas()
        With Me.dgvLineas
            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {
                          New DataGridViewCheckBoxColumn,
                          New DataGridViewTextBoxColumn,
                          New DataGridViewTextBoxColumn,
                          New DataGridViewTextBoxColumn
                          })

            ' Generar
            .Columns(0).DataPropertyName = "generar"
            .Columns(0).Name = "generar"
            .Columns(0).HeaderText = "Generar"

            ' Código
            .Columns(1).HeaderText = "Código"
            .Columns(1).DataPropertyName = "codigo"
            .Columns(1).Name = "codigo"
            .Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(1).FillWeight = 0.3

            ' Nombre
            .Columns(2).HeaderText = "Nombre"
            .Columns(2).DataPropertyName = "nombre"
            .Columns(2).Name = "nombre"
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .Columns(2).FillWeight = 0.7

            ' Campos adicionales
            .Columns(3).DataPropertyName = "campo_opcion"
            .Columns(3).Name = "campo_opcion"
            .Columns(3).Visible = False
        End With
    End Sub

    Private Sub cargarLista()
        If (Utilidades.nz_integer(cbbTipo.SelectedValue) = 0) Then
            dgvLineas.DataSource = Nothing
        Else
            ' The database function gets the base product id and the type id. Each row comes back
            ' unchecked, and campo_opcion is later read as a two-column integer array of
            ' field/option pairs.
            Dim dv As New DataView(Dal.Pg.Query.tabla($"select codigo, nombre, FALSE as generar, campo_opcion from motor.generar_variaciones_productos({Utilidades.fix(Me.id, True, False)}, {Utilidades.fix(Utilidades.nz_integer(cbbTipo.SelectedValue), True, False)})", "tabla"))
            dgvLineas.DataSource = dv
            dgvLineas.ClearSelection()
        End If
    End Sub

    ' Actualiza los contadores de la parte inferior
    Private Sub actualizarTotales()
        If (Not IsNothing(dgvLineas.DataSource)) Then
            Dim dv As DataView = dgvLineas.DataSource

            ' dv.Count counts only the rows that pass the current RowFilter, not the whole table.
            labelTotal.Text = "Total: " & dv.Count.ToString

            Dim seleccionados As Integer = 0
            For Each dr As DataGridViewRow In dgvLineas.Rows
                ' Only rows shown in the grid are counted, so checked rows hidden by the filter
                ' neither raise this count nor enable the button.
                If (dr.Cells("generar").Value) Then
                    seleccionados += 1
                End If
            Next

            labelSeleccionados.Text = "Seleccionados: " & seleccionados.ToString
            btnGenerar.Enabled = (seleccionados > 0)
        End If
    End Sub

    ' amrca los filtros en el DataGridView y actualiza los contadores
    Private Sub filtrar()
        Dim dv As DataView = dgvLineas.DataSource
        If (IsNothing(dv)) Then
            Exit Sub
        End If
        Dim str As String = ""

        If (Not String.IsNullOrEmpty(txtFiltrar.Text)) Then
            ' Brackets make LIKE wildcards and brackets match literally, and single quotes are
            ' doubled. For example, "50%" becomes "50[%]" and "O'Neil" becomes "O''Neil".
            Dim texto As String = Regex.Replace(txtFiltrar.Text, "[\[\]\*%]", "[$0]").Replace("'", "''")
            str = "((codigo like '*" & texto & "*') OR (nombre like '*" & texto & "*'))"
        End If

        If (chkSeleccionado.Checked) Then
            If (str <> "") Then
                str += " AND "
            End If
            ' Combined with the text filter, this shows only checked rows whose code or name
            ' matches.
            str += "generar=TRUE"
        End If

        dv.RowFilter = str

        filtrando = True

        ' With no visible rows the loop never runs, so chkTodas ends up checked.
        Dim todas As Boolean = True
        For Each dr As DataGridViewRow In dgvLineas.Rows
            If (Not dr.Cells("generar").Value) Then
                todas = False
                Exit For
            End If
        Next
        chkTodas.Checked = todas

        filtrando = False

        Me.actualizarTotales()
    End Sub

    Public Event Actualizado()

    Private Sub cbbTipo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipo.SelectedIndexChanged
        If (inicializado) Then
            cargarLista()
            actualizarTotales()
        End If
    End Sub

    Private Sub btnGenerar_Click(sender As Object, e As EventArgs) Handles btnGenerar.Click
        Try
            Dim sql As String = "INSERT INTO productos (base_variacion, tipo, categoria, precio, codigo, nombre, lleva_inventario, minimo, maximo, es_compuesto) VALUES"
            Dim obj As String = "({0}, {1}, {2}, {3}, {4}, {5}, TRUE, 0, 0, FALSE)"
            Dim lst As New List(Of String)
            ' This walks the whole table, not the filtered view, so checked rows hidden by the
            ' filter are inserted as well.
            For Each dr As DataRow In CType(dgvLineas.DataSource, DataView).Table.Rows
                If (Utilidades.nz_boolean(dr("generar"))) Then
                    lst.Add(String.Format(obj,
                                          id,
                                          Utilidades.nz_integer(cbbTipo.SelectedValue),
                                          Utilidades.fix(Utilidades.nz_string(cbbCategoria.SelectedValue), True, False),
                                          Utilidades.fix(txtPrecio.Numero, True, False),
                                          Utilidades.fix(Utilidades.nz_string(dr("codigo")), True, False),
                                          Utilidades.fix(Utilidades.nz_string(dr("nombre")), True, False)
                                          ))
                End If
            Next
            ' The CTE inserts all chosen products in one statement. It then adds a 'UNIDADES'
            ' conversion with quantity 1 for each id that RETURNING yields.
            Dim nuevos As String = $"WITH nuevos AS ({sql} {String.Join(", ", lst)} RETURNING id) INSERT INTO conversiones_producto(producto, nombre, cantidad) SELECT id, 'UNIDADES', 1 FROM nuevos"

            ' The product is found by codigo, so these inserts only work after the products insert
            ' that comes before them in the same command. Each code must match exactly one product
            ' for the subquery to give a single id.
            sql = "INSERT INTO productos_campos_adicionales (producto, campo, opcion) VALUES ((SELECT id FROM productos WHERE codigo={0}), {1}, {2})"
            lst = New List(Of String)
            For Each dr As DataRow In CType(dgvLineas.DataSource, DataView).Table.Rows
                If (Utilidades.nz_boolean(dr("generar"))) Then
                    Dim camp_opc(,) As Integer = dr("campo_opcion")
                    Dim i As Integer = 0
                    ' Row i of the array is one pair: column 0 is the field and column 1 is the
                    ' option. An array with no rows adds no statement for that product.
                    Do While i <= camp_opc.GetUpperBound(0)
                        lst.Add(String.Format(sql, Utilidades.fix(Utilidades.nz_string(dr("codigo")), True, False),
                                                        Utilidades.fix(Utilidades.nz_integer(camp_opc(i, 0)), True, False),
                                                        Utilidades.fix(Utilidades.nz_integer(camp_opc(i, 1)), True, False)))
                        i += 1
                    Loop
                End If
            Next
            ' Both batches go in one command, which runs as one transaction: if the extra fields
            ' fail, no product is left without them.
            Dal.Pg.Query.non_query(nuevos & ";" & String.Join(";", lst))

            ' This is raised only after the command returns without error. On an exception the
            ' catch shows the message and listeners are not notified.
            RaiseEvent Actualizado()

            ' The count is taken over the whole table again, so the message includes checked rows
            ' that the filter hides.
            Dim seleccionados As Integer = 0
            For Each dr As DataRow In CType(dgvLineas.DataSource, DataView).Table.Rows
                If (Utilidades.nz_boolean(dr("generar"))) Then
                    seleccionados += 1
                End If
            Next


            MessageBox.Show($"{seleccionados} códigos generados.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            MessageBox.Show("Error al generar los códigos: " & vbNewLine & ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnCerrar_Click(sender As Object, e As EventArgs) Handles btnCerrar.Click
        Me.Close()
    End Sub

    Private Sub chkTodas_CheckedChanged(sender As Object, e As EventArgs) Handles chkTodas.CheckedChanged
        If (Not filtrando) Then
            ' Rows are gathered before any is changed. With chkSeleccionado on, unchecking generar
            ' removes rows from the grid, which would otherwise change the collection being
            ' walked. Only rows currently visible are affected.
            Dim filas As New List(Of DataRow)
            For Each dr As DataGridViewRow In dgvLineas.Rows
                Dim dv As DataRowView = dr.DataBoundItem
                filas.Add(dv.Row)
            Next
            For Each fila As DataRow In filas
                fila("generar") = chkTodas.Checked
            Next
            ' This ends any pending cell edit so the grid shows the new values before the totals
            ' are recounted.
            dgvLineas.EndEdit()
            actualizarTotales()
        End If
    End Sub

    Private Sub txtFiltrar_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrar.TextChanged
        filtrar()
    End Sub

    Private Sub dgvLineas_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles dgvLineas.CurrentCellDirtyStateChanged
        If (dgvLineas.IsCurrentCellDirty AndAlso TypeOf dgvLineas.CurrentCell Is DataGridViewCheckBoxCell) Then
            ' This commits a checkbox edit at once so CellValueChanged fires on the click. Without
            ' it, the value would only commit when the cell loses focus, and totals and the button
            ' would lag.
            dgvLineas.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub dgvLineas_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles dgvLineas.CellValueChanged
        ' Only changes to the generar column affect the counters, so edits to other columns skip
        ' the recount.
        If (e.ColumnIndex = dgvLineas.Columns("generar").Index) Then
            actualizarTotales()
        End If
    End Sub

    Private Sub chkSeleccionado_CheckedChanged(sender As Object, e As EventArgs) Handles chkSeleccionado.CheckedChanged
        ' Turning this on or off adds or removes the generar=TRUE condition, combined with any
        ' text filter.
        filtrar()
    End Sub
End Class
End Namespace
