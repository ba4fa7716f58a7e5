' Edits one quantity-discount record and the products linked to it. The constructor either loads
' an existing DescuentoCantidad or builds an empty one from the controls' defaults. After that,
' each field edit is copied into the record, and guardar inserts or updates it. Linked products
' are listed in a filterable grid: they are added from a product search window (single or multiple
' selection), removed as link rows, or opened in product editors tracked as child forms. A second
' grid shows a projection for the first listed product, computed by a database function from a
' price and a quantity range.
Imports DORSANIA.General.Controles

Namespace Gui
Public Class EditarDescuentoCantidad : Inherits FormEdicion
    Implements IFormPadre

    ''' <summary>
    ''' The record being edited. Event handlers write into it and guardar persists it.
    ''' </summary>
    Private m As DescuentoCantidad
    ''' <summary>
    ''' Chooses insert or update in guardar. It stays True until the first save succeeds.
    ''' </summary>
    Private nuevoRegistro As Boolean

    Private Event FormCerrado() Implements IFormPadre.FormCerrado
    ''' <summary>
    ''' Tracks the open product editors. Its Actualizar event drives productoEditado.
    ''' </summary>
    Private WithEvents hijos As New Hijos(Me)
    ''' <summary>
    ''' Declared WithEvents so its seleccionado and seleccionados events add links through
    ''' actualizaProducto and actualizaProductos.
    ''' </summary>
    Private WithEvents f_productos As BusquedaProductosSimple

    ''' <summary>
    ''' Any id of zero or less, including the default, opens a new record. crearColumnas must run
    ''' before cargarProductos, because later code reads cells by column name. inicializado is set
    ''' only at the end, so handlers fired by the control assignments below neither write into the
    ''' record nor flag modificado.
    ''' </summary>
    Sub New(Optional id As Integer = Integer.MinValue)
        InitializeComponent()
        crearColumnas()
        Me.id = id
        nuevoRegistro = id <= 0
        txtMonto.Numero = 10
        txtPorcentaje.Decimales = 0
        txtPorcentaje.Valor = 0
        txtMonto.Formato = Constantes.FMoneda

        ' The amount must be zero or more, and "por cada" and "incluye" at least 1.
        txtMonto.Numero = 0
        txtMonto.Minimo = 0
        txtPorCada.Numero = 1
        txtPorCada.Minimo = 1
        txtIncluye.Numero = 1
        txtIncluye.Minimo = 1

        txtCalcularDesde.Formato = "###,###,##0;-###,###,##0"
        txtCalcularHasta.Formato = "###,###,##0;-###,###,##0"
        txtPrecioCalcular.Formato = Constantes.FMoneda
        ' Default projection: quantities 1 to 20 at price 100. When editing, the price is replaced
        ' below by the first product's price.
        txtCalcularDesde.Numero = 1
        txtCalcularHasta.Numero = 20
        txtPrecioCalcular.Numero = 100

        If Not nuevoRegistro Then
            '   Editar
            m = New DescuentoCantidad(id)
            txtPorCada.Numero = m.por_cada
            txtIncluye.Numero = m.incluye
            ' A positive amount selects amount mode; anything else opens in percentage mode. The
            ' radio is set before the amount because rbPorcentaje's handler zeroes txtMonto
            ' whenever it fires.
            If m.monto_descuento > 0 Then
                rbMonto.Checked = True
                txtMonto.Numero = m.monto_descuento
            Else
                rbPorcentaje.Checked = True
                txtPorcentaje.Valor = m.porcentaje_descuento
            End If
            txtInicio.Fecha = m.fecha_inicio
            txtFin.Fecha = m.fecha_fin
            txtDescripcion.Text = m.descripcion
            ' Must come before the price lookup, which reads row 0 of the product grid.
            cargarProductos()
            If dgvProductos.Rows.Count > 0 Then _
                txtPrecioCalcular.Numero = New Producto(nz_integer(dgvProductos.Rows(0).Cells("producto").Value)).precio
            ' Links are written with the record's id, so product selection starts enabled only for
            ' a record loaded from the database.
            btnSeleccionarProductos.Enabled = True
        Else
            '   Crear
            m = New DescuentoCantidad(Integer.MinValue)
            ' Copies the control defaults into the new record, so an immediate save stores them
            ' even if no Validated event has fired.
            m.por_cada = txtPorCada.Numero
            m.incluye = txtIncluye.Numero
            m.monto_descuento = txtMonto.Numero
            m.porcentaje_descuento = txtPorcentaje.Valor
            btnSeleccionarProductos.Enabled = False
        End If
        ' With no products listed, this just clears the projection grid.
        cargarCalcular()

        Size = New Size(965, 615)
        inicializado = True
        Text = m(Me.id <= 0)
        Icon = My.Resources.clientes
    End Sub

#Region "Funciones generales"

    ''' <summary>
    ''' After a successful insert, nuevoRegistro flips so later saves update. A duplicate key raises
    ''' before that flip, so the next attempt inserts again.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            If nuevoRegistro Then m.insert() Else m.update()
            nuevoRegistro = False
            OnActualizado(m.id)
            reset(btnSeleccionarProductos)
            cargarCalcular()
        Catch ex As Dal.LlaveDuplicadaException
            MessageBox.Show("Ya existe este descuento.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End Try
    End Sub

#End Region

#Region "Productos"

    ''' <summary>
    ''' The hidden "id" column holds the link row and is used for deletion. The hidden "producto"
    ''' column holds the product id and is read by editing, projection, price lookup and
    ''' reselection.
    ''' </summary>
    Private Sub crearColumnas()
        With dgvProductos
            .AutoGenerateColumns = False
            .Columns.Clear()
            .Columns.AddRange(
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn
            )

            .Columns(0).DataPropertyName = "id"
            .Columns(0).Name = "id"
            .Columns(0).Visible = False

            .Columns(1).DataPropertyName = "producto"
            .Columns(1).Name = "producto"
            .Columns(1).Visible = False

            .Columns(2).HeaderText = "Categoría"
            .Columns(2).DataPropertyName = "categoria"
            .Columns(2).Name = "categoria"
            .Columns(2).Width = 120

            .Columns(3).HeaderText = "Código"
            .Columns(3).DataPropertyName = "codigo"
            .Columns(3).Name = "codigo"
            .Columns(3).Width = 120

            .Columns(4).HeaderText = "Nombre"
            .Columns(4).DataPropertyName = "nombre"
            .Columns(4).Name = "nombre"
            .Columns(4).MinimumWidth = 140
            .Columns(4).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With

        With dgvCalculo
            .AutoGenerateColumns = False
            .Columns.Clear()
            .Columns.AddRange(
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn,
                New DataGridViewTextBoxColumn, New DataGridViewTextBoxColumn
            )

            .Columns(0).HeaderText = "Cantidad"
            .Columns(0).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).DataPropertyName = "cantidad"
            .Columns(0).Name = "cantidad"
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Integers with thousands separators, e.g. 1234 shows as 1,234.
            .Columns(0).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(0).Width = 100

            .Columns(1).HeaderText = "Con Descuento"
            .Columns(1).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DataPropertyName = "con_descuento"
            .Columns(1).Name = "con_descuento"
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(1).DefaultCellStyle.Format = "###,###,##0;-###,###,##0"
            .Columns(1).Width = 100

            .Columns(2).HeaderText = "Unitario"
            .Columns(2).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(2).DataPropertyName = "unitario"
            ' The name differs from the data property, so lookups by name must use
            ' "descuento_unitario", not "unitario".
            .Columns(2).Name = "descuento_unitario"
            .Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            ' Two decimals, with negatives in parentheses: -3.5 shows as (3.50) and zero as 0.00.
            .Columns(2).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(2).Width = 100

            .Columns(3).HeaderText = "Total"
            .Columns(3).HeaderCell.Style.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DataPropertyName = "total"
            .Columns(3).Name = "descuento_total"
            .Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(3).DefaultCellStyle.Format = "#,##0.00;(#,##0.00);0.00"
            .Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    ''' <summary>
    ''' Projects the discount for the product in the grid's first displayed row, not the selected
    ''' one. The product, price, from-quantity, to-quantity and the current database date are passed
    ''' to motor.descuentos_proyeccion_producto, and its result table is bound to dgvCalculo.
    ''' </summary>
    Private Sub cargarCalcular()
        If dgvProductos.Rows.Count = 0 Then
            dgvCalculo.DataSource = Nothing
            Exit Sub
        End If
        Dim producto As Integer = dgvProductos.Rows(0).Cells("producto").Value
        Dim dv As New DataView(
            Dal.Pg.Query.tabla(
                String.Format("select * from motor.descuentos_proyeccion_producto({0}, {1}, {2}, {3}, now()::date)",
                    fix(producto, True, False), fix(txtPrecioCalcular.Numero, True, False),
                    fix(txtCalcularDesde.Numero, True, False), fix(txtCalcularHasta.Numero, True, False)),
                "tabla"
            )
        )
        With dgvCalculo
            ' Clearing the source first forces the grid to rebind to the new view.
            .DataSource = Nothing
            .DataSource = dv
            .ClearSelection()
        End With
    End Sub

    ''' <summary>
    ''' Rebinds the grid to a fresh DataView of the record's products. A new view has no RowFilter,
    ''' so every linked product shows until the filter text changes again. The label then shows the
    ''' row count.
    ''' </summary>
    Private Sub cargarProductos()
        Dim dv As New DataView(m.listaProductos)
        With dgvProductos
            .DataSource = Nothing
            .DataSource = dv
            .ClearSelection()
        End With

        If dgvProductos.RowCount = 1 Then
            labelProductos.Text = "1 Productos"
        Else
            labelProductos.Text = String.Format("{0} Productos", dgvProductos.RowCount)
        End If
    End Sub

    ''' <summary>
    ''' Opens one product editor per selected row. An editor already open for that product id is
    ''' reused; otherwise a new one is created and registered with hijos, so its saves come back
    ''' through productoEditado.
    ''' </summary>
    Private Sub editarProductos()
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub

        For Each fila As DataGridViewRow In dgvProductos.SelectedRows
            Dim id As Integer = fila.Cells("producto").Value
            Dim f As FormEdicion = hijos.referencia(id)
            If se_puede_abrir(f) Then
                f.Show()
            Else
                f = New Producto(id).formEdicion
                hijos.registrar(f)
                f.Show()
            End If
            f.Focus()
        Next
    End Sub

    ''' <summary>
    ''' Deletes only the link rows, found by the hidden "id" cell, and leaves the products
    ''' themselves untouched, then reloads the list.
    ''' </summary>
    Private Sub eliminarProductos()
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub
        Dim res As DialogResult = MessageBox.Show(
            String.Format(My.Resources.DeseaEliminarVarios, "los productos seleccionados"),
            My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question
        )
        ' With YesNo buttons, only No cancels the deletion.
        If res = Windows.Forms.DialogResult.No Then Exit Sub
        For Each fila As DataGridViewRow In dgvProductos.SelectedRows
            Dim producto As New DescuentoCantidadProducto(fila.Cells("id").Value)
            producto.delete()
        Next
        cargarProductos()
    End Sub

    ''' <summary>
    ''' Every word typed must appear in the category, the code or the name. For "tor 12" the filter
    ''' becomes ((categoria like '*tor*') OR …) AND ((… '*12*' …)).
    ''' </summary>
    Private Sub txtFiltrarProductos_TextChanged(sender As Object, e As EventArgs) Handles txtFiltrarProductos.TextChanged
        Dim dv As DataView = dgvProductos.DataSource
        If dv Is Nothing Then Exit Sub
        Dim texto As String = txtFiltrarProductos.Text.Trim
        ' Only collapses pairs of spaces. The Trim check in the loop skips the empty pieces left
        ' by longer runs.
        texto = texto.Replace("  ", " ")
        If String.IsNullOrEmpty(texto) Then
            dv.RowFilter = ""
        Else
            Dim filter As String = ""
            For Each s As String In texto.Split(" "c)
                If s.Trim <> "" Then
                    ' Bracketing [, ], * and % makes them literal in a DataView LIKE, and doubling
                    ' quotes keeps the string literal closed.
                    filter &= String.Format("((categoria like '*{0}*') OR (codigo like '*{0}*') OR (nombre like '*{0}*')) AND ", Regex.Replace(s.Trim, "[\[\]\*%]", "[$0]").Replace("'", "''"))
                End If
            Next
            ' Drops the "AND " left after the last word.
            dv.RowFilter = filter.Remove(filter.Length - 4)
        End If
    End Sub

#End Region

#Region "Manejadores de eventos"

    Private Sub btnGuardar_Click(sender As System.Object, e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As System.Object, e As System.EventArgs)
        If inicializado Then m.descripcion = txtDescripcion.Text.Trim
    End Sub

    Private Sub btnSeleccionarProductos_Click(sender As System.Object, e As System.EventArgs) Handles btnSeleccionarProductos.Click
        ' Reuses an open search window; otherwise it creates one over the product list.
        If Not se_puede_abrir(f_productos) Then f_productos = New BusquedaProductosSimple(Producto.lista(False), True)
        f_productos.Show()
        f_productos.Focus()
    End Sub

    ''' <summary>
    ''' Closing the editor also closes its search window and raises FormCerrado for the parent form.
    ''' </summary>
    Private Sub EditarDescuentoCantidad_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        cerrar_si_se_puede(f_productos)
        RaiseEvent FormCerrado()
    End Sub

#End Region

#Region "Manejadores de eventos"

    ''' <summary>
    ''' Switching modes zeroes the inactive value and enables txtMonto only in amount mode. After
    ''' load, both values are written into the record, so at most one of amount and percentage stays
    ''' nonzero.
    ''' </summary>
    Private Sub rbPorcentaje_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbPorcentaje.CheckedChanged
        txtMonto.Numero = 0
        txtMonto.Enabled = Not rbPorcentaje.Checked
        If txtMonto.Enabled Then
            txtMonto.Focus()
            txtMonto.SelectAll()
            txtPorcentaje.Valor = 0
        Else
            txtPorcentaje.Focus()
            txtPorcentaje.SelectAll()
            txtMonto.Numero = 0
        End If
        If inicializado Then
            m.monto_descuento = txtMonto.Numero
            m.porcentaje_descuento = txtPorcentaje.Valor
            modificado = True
        End If
    End Sub

    ''' <summary>
    ''' Only toggles txtPorcentaje and marks the form modified. The values reach the record through
    ''' rbPorcentaje's handler or the Validated handlers.
    ''' </summary>
    Private Sub rbMonto_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles rbMonto.CheckedChanged
        txtPorcentaje.Enabled = Not rbMonto.Checked
        If txtMonto.Enabled Then
            txtMonto.Focus()
            txtMonto.SelectAll()
            txtPorcentaje.Valor = 0
        Else
            txtPorcentaje.Focus()
            txtPorcentaje.SelectAll()
            txtMonto.Numero = 0
        End If
        If inicializado Then modificado = True
    End Sub

    Private Sub txtDescripcion_TextChanged_1(sender As System.Object, e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.descripcion = txtDescripcion.Text.Trim
    End Sub

    ''' <summary>
    ''' Each Validated handler copies its control into the record, but only after loading finishes.
    ''' </summary>
    Private Sub txtPorCada_Validated(sender As System.Object, e As System.EventArgs) Handles txtPorCada.Validated
        If inicializado Then m.por_cada = txtPorCada.Numero
    End Sub

    Private Sub txtIncluye_Validated(sender As System.Object, e As System.EventArgs) Handles txtIncluye.Validated
        If inicializado Then m.incluye = txtIncluye.Numero
    End Sub

    Private Sub txtPorcentaje_Validated(sender As System.Object, e As System.EventArgs) Handles txtPorcentaje.Validated
        If inicializado Then m.porcentaje_descuento = txtPorcentaje.Valor
    End Sub

    Private Sub txtMonto_Validated(sender As System.Object, e As System.EventArgs) Handles txtMonto.Validated
        If inicializado Then m.monto_descuento = txtMonto.Numero
    End Sub

    Private Sub txtInicio_Validated(sender As System.Object, e As System.EventArgs) Handles txtInicio.Validated
        If inicializado Then m.fecha_inicio = txtInicio.Fecha
    End Sub

    Private Sub txtFin_Validated(sender As System.Object, e As System.EventArgs) Handles txtFin.Validated
        If inicializado Then m.fecha_fin = txtFin.Fecha
    End Sub

    Private Sub dgvProductos_CellDoubleClick(sender As System.Object, e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProductos.CellDoubleClick
        editarProductos()
    End Sub

    Private Sub dgvProductos_SelectionChanged(sender As Object, e As EventArgs) Handles dgvProductos.SelectionChanged
        If dgvProductos.SelectedRows.Count = 0 Then Exit Sub
        If Not inicializado Then Exit Sub
        ' Takes the price from the first displayed row, whatever row is selected. The projection
        ' itself is refreshed only when txtPrecioCalcular is validated.
        txtPrecioCalcular.Numero = New Producto(nz_integer(dgvProductos.Rows(0).Cells("producto").Value)).precio
    End Sub

    Private Sub dgvProductos_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvProductos.KeyDown
        If e.KeyCode = Keys.Enter Then
            editarProductos()
        End If
        If e.KeyCode = Keys.Delete Then
            eliminarProductos()
        End If
    End Sub

    ''' <summary>
    ''' A single handler for price, from and to. Validating any of them recomputes the projection.
    ''' </summary>
    Private Sub txtCalcularDesde_Validated(sender As Object, e As EventArgs) Handles txtPrecioCalcular.Validated, txtCalcularDesde.Validated, txtCalcularHasta.Validated
        cargarCalcular()
    End Sub

#End Region

#Region "Métodos del hijo"

    ''' <summary>
    ''' After a product editor saves, the list is reloaded and that product is selected and scrolled
    ''' into view. The ids are compared as strings because the id arrives as Object.
    ''' </summary>
    Private Sub productoEditado(id As Object) Handles hijos.Actualizar
        cargarProductos()
        For Each fila As DataGridViewRow In dgvProductos.Rows
            If fila.Cells("producto").Value.ToString = id.ToString Then
                fila.Selected = True
                dgvProductos.FirstDisplayedScrollingRowIndex = fila.Index
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Links one product. A duplicate-key error means it is already linked and is ignored; the list
    ''' is reloaded either way.
    ''' </summary>
    Private Sub actualizaProducto(id As Object) Handles f_productos.seleccionado
        Dim producto As New DescuentoCantidadProducto(Integer.MinValue)
        producto.producto = nz_integer(id)
        producto.descuento = m.id
        Try
            producto.insert()
        Catch ex As Dal.LlaveDuplicadaException
        End Try
        cargarProductos()
    End Sub

    ''' <summary>
    ''' Builds one multi-row insert. For ids {5, 7} and record id 3 it yields "values (3, 5),(3, 7)
    ''' on conflict do nothing", so products already linked are skipped. Any error is shown in a
    ''' message box.
    ''' </summary>
    Private Sub actualizaProductos(ids As List(Of Integer)) Handles f_productos.seleccionados
        Dim sql As String = "insert into motor.descuentos_cantidad_productos (descuento, producto) values "
        For Each id As Integer In ids
            sql &= String.Format("({0}, {1}),", m.id, id)
        Next
        sql = sql.TrimEnd(","c) & " on conflict do nothing"

        Try
            ' Using disposes the connection even when the command throws.
            Using n As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
            n.Open()
            Dim c As New Npgsql.NpgsqlCommand(sql, n)
            c.ExecuteNonQuery()
            n.Close()
            End Using
            cargarProductos()
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

#End Region

End Class
End Namespace
