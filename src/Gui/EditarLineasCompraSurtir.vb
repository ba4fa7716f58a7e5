' Edits the lines of one purchase whose quantities are split across the available warehouses, and
' prints product labels for selected lines. The constructor builds the grid columns, binds the
' product combos, loads the stored lines, and creates one quantity box per warehouse. Database
' rows that share an orden are merged into one Linea that holds a quantity per warehouse. Edits
' stay in memory: added lines are flagged esNueva, removed stored lines go to lineasPorEliminar,
' and discounted lines go to lineasPorActualizar. guardarLineas writes the deletes, inserts and
' updates in one transaction and then reloads the lines. A closed accounting month blocks adding,
' deleting, discounting and importing.
Imports System.ComponentModel
Imports Npgsql
Imports PerpetuumSoft.Reporting.Components
Imports DORSANIA.Dal

Namespace Gui
''' <summary>
''' Holds the list of lines in a BindingSource and tracks pending deletes and updates, so nothing
''' reaches the database until guardarLineas runs.
''' </summary>
Public Class EditarLineasCompraSurtir
    ''' <summary>
    ''' Stays False while the constructor binds the combos, so their SelectedIndexChanged handlers
    ''' don't query product details before the form is ready.
    ''' </summary>
    Private inicializado As Boolean
    Private id_producto_nuevo As Integer

    ''' <summary>
    ''' Modal discount picker; its Seleccion event is handled by aplicarDescuento.
    ''' </summary>
    Private WithEvents f_descuento As SeleccionarDescuento

    ''' <summary>
    ''' Import window; when it raises Actualizado, the lines are reloaded from the database.
    ''' </summary>
    Private WithEvents f_importar As ImportarExcelLineas
    ''' <summary>
    ''' Raised from FormClosed so the caller can refresh the parent purchase.
    ''' </summary>
    Public Event Cerrado()
    ''' <summary>
    ''' Raised after a save and after an import, so listeners can reread the purchase.
    ''' </summary>
    Public Event Actualizado()

    ''' <summary>
    ''' One box per available warehouse, in the order of bodegasDisponibles; each box's Name is the
    ''' warehouse id as text, and agregarLinea parses it back into the key of Linea.cantidades.
    ''' </summary>
    Private cantidades As List(Of General.Controles.TextBoxDecimal)

    Private m_compra As Compra
    ''' <summary>
    ''' Filled by cargarLineas, which must run before the constructor builds the warehouse boxes
    ''' from it; it is reloaded on every reload of the lines.
    ''' </summary>
    Private bodegasDisponibles As List(Of Bodega)

    ''' <summary>
    ''' One Linea per orden, kept in ascending orden because agregarLinea derives the next orden
    ''' from the last entry.
    ''' </summary>
    Private lineas As BindingSource
    ''' <summary>
    ''' Only lines that already exist in the database are queued here; a new line that is removed is
    ''' simply dropped, since it was never saved.
    ''' </summary>
    Private lineasPorEliminar As List(Of Linea)
    ''' <summary>
    ''' Filled only by aplicarDescuento and emptied after guardarLineas writes the updates.
    ''' </summary>
    Private lineasPorActualizar As List(Of Linea)
    ''' <summary>
    ''' Computed once in the constructor and used to block editing; btnGuardar_Click checks the
    ''' month again at save time.
    ''' </summary>
    Private mesCerrado As Boolean
    Private parametros As ParametroGeneral

    Private id_compra As Integer

    ''' <summary>
    ''' The order of steps matters: columns before binding, combos and lines before the warehouse
    ''' boxes, and inicializado before any handler may query product details.
    ''' </summary>
    Public Sub New(ByRef compra As Compra)

        ' La llamada a Me.InitializeComponent es exigida por el Diseñador.
        InitializeComponent()

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.Text = $"Detalle {compra.tipo_egreso} {compra.numero_completo}"

        Me.Size = New Size(860, 595)

        'La compra
        m_compra = compra

        ' txtCantidad is hidden further down; it is kept at 1 so its Validated handler has a value
        ' to work with.
        txtCantidad.numero = 1

        lineasPorEliminar = New List(Of Linea)
        lineasPorActualizar = New List(Of Linea)
        ' Typing the source as Linea lets the grid bind its columns before any line exists.
        lineas = New BindingSource With {
            .DataSource = GetType(Linea)
        }
        crearColumnas()

        'Cargar datos a los combos
        cargar_cbbs()


        ' Besides loading the lines, this sets bodegasDisponibles, which the warehouse loop below
        ' needs.
        cargarLineas()

        'Bloquear si mes cerrado
        mesCerrado = Not MesAbierto.permitido(m_compra.fecha_contable)


        ' Agregando a datagrid

        dgvLineas.DataSource = lineas

        'Formatos
        txtPrecio.Formato = Constantes.FMoneda
        txtSubtotal.Formato = Constantes.FMoneda

        ' Save stays disabled until a line is added, deleted or discounted.
        btnGuardar.Enabled = False

        parametros = Sesion.parametros


        '****************************

        inicializado = True

        '****************************

        'Dimensionar los controles de bodegas a cantidad requerida

        flpBodegas.Visible = True
        ' Quantities are typed per warehouse, so the single quantity box is hidden and a running
        ' total label is shown instead.
        txtCantidad.Visible = False
        labelTotalCantidad.Visible = True

        cantidades = New List(Of General.Controles.TextBoxDecimal)
        ' The constructor expects at least one available warehouse, because the last box created
        ' here receives the Leave handler at the end.
        For Each bod In bodegasDisponibles


            Dim lbl As New Label With {
                .Text = bod.nombre,
                .AutoSize = True
            }


            ' The box takes txtCantidad's decimals and format, so per-warehouse entry looks like
            ' the hidden single box; Minimo 0 keeps warehouse quantities from going negative.
            Dim t As New General.Controles.TextBoxDecimal With {
                .Name = bod.id.ToString,
                .decimales = txtCantidad.decimales,
                .Formato = txtCantidad.Formato,
                .Minimo = 0
            }

            ' Leaving a box with a valid value refreshes the total label and recomputes the
            ' subtotal at the current price.
            AddHandler t.Validated, AddressOf actualizarTotalCantidad
            t.numero = 0

            flpBodegas.Controls.Add(lbl)
            flpBodegas.Controls.Add(t)
            cantidades.Add(t)

        Next bod

        labelTotalCantidad.Text = "0"

        ' The combos were bound while inicializado was False, so their change handlers didn't run;
        ' this loads the price, units and stock for the first listed product.
        If cbbCodigo.Items.Count > 0 Then
            actualizarDetalleProducto(CInt(cbbCodigo.SelectedValue))
        End If
        cbbCodigo.Focus()
        cbbCodigo.SelectAll()

        ' Tabbing out of the last warehouse box jumps to Add, so a line can be entered by keyboard
        ' alone.
        AddHandler cantidades(cantidades.Count - 1).Leave, AddressOf seleccionarAgregar

        Me.Icon = My.Resources.Resources.compras
    End Sub
    ''' <summary>
    ''' Creates nine unbound-by-default text columns tied to Linea properties through
    ''' DataPropertyName. The column Names cantidad, codigo, nombre and precio_venta are read by the
    ''' label printing code, so renaming them breaks printing.
    ''' </summary>
    Private Sub crearColumnas()
        With dgvLineas

            .AutoGenerateColumns = False

            .Columns.AddRange(New DataGridViewColumn() {New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn(), New DataGridViewTextBoxColumn()})

            With .Columns(0)
                ' Shows the line's total quantity over all warehouses; the per-warehouse split
                ' appears in flpDetalleBodegas when a single row is selected.
                .DataPropertyName = "cantidadTotal"
                .HeaderText = "Cantidad"
                .Name = "cantidad"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .Width = 60
            End With

            With .Columns(1)
                .DataPropertyName = "unidades"
                .HeaderText = "Unidades"
                .Name = "unidades"
                .Width = 150
            End With

            With .Columns(2)
                .DataPropertyName = "codigo"
                .HeaderText = "Código"
                .Name = "codigo"
                .Width = 120
            End With

            With .Columns(3)
                .DataPropertyName = "nombre"
                .HeaderText = "Nombre"
                .Name = "nombre"
                .AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            End With

            With .Columns(4)
                .DataPropertyName = "precio"
                .HeaderText = "Precio"
                .Name = "precio"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FMoneda
                .Width = 90
            End With

            With .Columns(5)
                .DataPropertyName = "subtotal"
                .HeaderText = "Subtotal"
                .Name = "subtotal"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FMoneda
                .Width = 90
            End With

            With .Columns(6)
                .DataPropertyName = "gastos"
                .HeaderText = "Gastos"
                .Name = "gastos"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FMoneda
                .Width = 90
            End With

            With .Columns(7)
                .DataPropertyName = "total"
                .HeaderText = "Total"
                .Name = "total"
                .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Format = Constantes.FMoneda
                .Width = 90
            End With

            ' Hidden column that carries the list price, so the label printers can read it from
            ' the selected grid rows.
            With .Columns(8)
                .DataPropertyName = "precio_venta"
                .Name = "precio_venta"
                .Visible = False

            End With


        End With
    End Sub

    ''' <summary>
    ''' Both combos are bound to the same DataTable. In the form's BindingContext they share one
    ''' list position, so picking a code also moves the name combo, and the other way round.
    ''' </summary>
    Private Sub cargar_cbbs()
        ' The list depends on the purchase's idReferenciaContacto; products missing from it are
        ' rejected by the Validating handlers.
        Dim productos = Producto.listaCompras(m_compra.idReferenciaContacto)

        With cbbCodigo
            'Lista Codigos
            .DisplayMember = "codigo"
            .ValueMember = "id"
            .DataSource = productos
            ' An upper bound of Rows.Count - 1 gives an empty array when there are no products, so
            ' AddRange then adds nothing.
            Dim codigos(productos.Rows.Count - 1) As String
            For i As Integer = 0 To productos.Rows.Count - 1
                codigos(i) = productos.Rows(i)("codigo").ToString
            Next
            .AutoCompleteCustomSource.AddRange(codigos)
        End With


        With cbbNombre
            'Lista Nombres
            .DisplayMember = "nombre"
            .ValueMember = "id"
            .DataSource = productos
            Dim nombres(productos.Rows.Count - 1) As String
            For i As Integer = 0 To productos.Rows.Count - 1
                nombres(i) = productos.Rows(i)("nombre").ToString
            Next
            .AutoCompleteCustomSource.AddRange(nombres)
        End With
    End Sub
    ''' <summary>
    ''' Rebuilds lineas from Compra.lineas, which returns one row per orden and warehouse. Rows are
    ''' grouped by walking them in sequence, so rows of the same orden must come together and in
    ''' ascending orden. For example, rows (orden 1, warehouse 2), (orden 1, warehouse 3), (orden 2,
    ''' warehouse 2) become two lines, and the first has two quantities.
    ''' </summary>
    Private Sub cargarLineas()
        bodegasDisponibles = Bodega.listaDisponibles

        Dim tabla = Compra.lineas(m_compra.id)
        ' With no stored rows the method returns before lineas.Clear, so the current list is kept
        ' as it is.
        If tabla.Rows.Count = 0 Then Return

        Dim linea_actual As Linea = Nothing
        lineas.Clear()

        For Each row As DataRow In tabla.Rows
            If IsNothing(linea_actual) Then
                ' The first row starts the first line; esNueva False marks it as already stored,
                ' so guardarLineas won't insert it again.
                linea_actual = New Linea(bodegasDisponibles, nz_integer(row("orden")))
                linea_actual.esNueva = False
                linea_actual.idProducto = nz_integer(row("id_producto"))
                linea_actual.Codigo = nz_string(row("codigo"))
                linea_actual.Nombre = nz_string(row("nombre"))
                linea_actual.idUnidades = nz_integer(row("id_unidades"))
                linea_actual.Unidades = nz_string(row("unidades"))
                linea_actual.montoAnterior = nz_decimal(row("monto_anterior"))
                linea_actual.Subtotal = nz_decimal(row("subtotal"))
                linea_actual.Gastos = nz_decimal(row("gastos"))
                linea_actual.Total = nz_decimal(row("total"))
                linea_actual.precio_venta = nz_decimal(row("precio_venta"))
                linea_actual.precio_venta_dolares = nz_decimal(row("precio_venta_dolares"))
                linea_actual.cantidades(nz_integer(row("bodega"))) = New Linea.Cantidad(nz_decimal(row("cantidad")), nz_decimal(row("cantidad_conversion")))
            Else
                ' A higher orden closes the pending line and starts another; any other row only
                ' adds its warehouse quantity to the pending line.
                If nz_integer(row("orden")) > linea_actual.Orden Then
                    lineas.Add(linea_actual)
                    linea_actual = New Linea(bodegasDisponibles, nz_integer(row("orden")))
                    linea_actual.esNueva = False
                    linea_actual.idProducto = nz_integer(row("id_producto"))
                    linea_actual.Codigo = nz_string(row("codigo"))
                    linea_actual.Nombre = nz_string(row("nombre"))
                    linea_actual.idUnidades = nz_integer(row("id_unidades"))
                    linea_actual.Unidades = nz_string(row("unidades"))
                    linea_actual.montoAnterior = nz_decimal(row("monto_anterior"))
                    linea_actual.Subtotal = nz_decimal(row("subtotal"))
                    linea_actual.Gastos = nz_decimal(row("gastos"))
                    linea_actual.Total = nz_decimal(row("total"))
                    linea_actual.precio_venta = nz_decimal(row("precio_venta"))
                    linea_actual.precio_venta_dolares = nz_decimal(row("precio_venta_dolares"))
                    linea_actual.cantidades(nz_integer(row("bodega"))) = New Linea.Cantidad(nz_decimal(row("cantidad")), nz_decimal(row("cantidad_conversion")))
                Else
                    linea_actual.cantidades(nz_integer(row("bodega"))) = New Linea.Cantidad(nz_decimal(row("cantidad")), nz_decimal(row("cantidad_conversion")))
                End If
            End If
        Next row
        ' The loop adds a line only when the next one begins, so the last line is added here.
        lineas.Add(linea_actual)
    End Sub

    ''' <summary>
    ''' Both modes sum all warehouse boxes rather than txtCantidad. With a fixed price, 3 + 2 units
    ''' at 10 give a subtotal of 50. With a fixed subtotal, 50 over 5 units gives a price of 10.
    ''' </summary>
    Private Sub calcularSubtotal(mantener_fijo_precio As Boolean)
        If mantener_fijo_precio Then
            'se mantiene el precio y varía el subtotal
            Dim cantidad_linea As Decimal = 0
            For Each f As General.Controles.TextBoxDecimal In cantidades
                cantidad_linea += f.Numero()
            Next f
            txtSubtotal.numero = cantidad_linea * txtPrecio.Numero
        Else
            'Se mantiene el subtotal y varía el precio
            Dim cantidad_linea As Decimal = 0
            For Each f As General.Controles.TextBoxDecimal In cantidades
                cantidad_linea += f.Numero()
            Next f
            ' With no quantity entered, the price is left as it was instead of dividing by zero.
            If cantidad_linea > 0 Then
                txtPrecio.numero = txtSubtotal.Numero / cantidad_linea
            End If
        End If
    End Sub

    ''' <summary>
    ''' Fills units, price, subtotal and the info labels for a product. The price is the last
    ''' purchase price returned by ultimoPrecioCompraSinActual for the first unit conversion, this
    ''' purchase id and its emission date. The subtotal is then recomputed from the warehouse
    ''' quantities.
    ''' </summary>
    Private Sub actualizarDetalleProducto(ByVal id_producto As Integer)

        Dim prod As New Producto(id_producto)

        With cbbUnidades
            .DataSource = Producto.conversiones_cbb(id_producto)
            ' The first conversion is selected so that SelectedValue below is set for the price
            ' lookup.
            .SelectedIndex = 0
        End With

        txtPrecio.numero = Producto.ultimoPrecioCompraSinActual(id_producto, CType(cbbUnidades.SelectedValue, ConversionProducto).id, m_compra.id, m_compra.fecha_emision)
        calcularSubtotal(True)

        lblPrecio.moneda = prod.precio

        ' The fetched purchase price is shown as the last cost, next to the product's own price in
        ' lblPrecio.
        lblUltimoCosto.moneda = txtPrecio.Numero
        lblCodigo.Text() = prod.codigo()
        lblNombre.Text() = prod.nombre()

        lblExistencia.decimales() = 2
        lblExistencia.numero() = prod.disponibleActual(-1)
    End Sub

    ''' <summary>
    ''' Builds a new line from the entry controls and appends it to the grid without touching the
    ''' database.
    ''' </summary>
    Private Sub agregarLinea()
        ' Moving to the last entry makes Current the highest orden, so the new line gets that
        ' value plus one: after orden 4 comes 5, and an empty list starts at 1.
        lineas.MoveLast()
        Dim orden As Integer = 1
        If lineas.Count > 0 Then
            orden = CType(lineas.Current, Linea).Orden + 1
        End If

        Dim l As Linea = New Linea(bodegasDisponibles, orden)

        With l
            ' Columns 1 and 2 of the product row hold the code and the name, as cargar_cbbs binds
            ' them; the indexes depend on the column order returned by Producto.listaCompras.
            .Codigo = CType(cbbCodigo.SelectedItem, DataRowView)(1).ToString
            .Nombre = CType(cbbNombre.SelectedItem, DataRowView)(2).ToString
            .Subtotal = txtSubtotal.numero
            ' montoAnterior keeps the undiscounted subtotal, which aplicarDescuento restores
            ' before applying a new discount.
            .montoAnterior = txtSubtotal.numero
            .Gastos = 0
            .Total = .Subtotal

            .idProducto = CType(cbbCodigo.SelectedValue, Integer)
            Dim cnv = CType(cbbUnidades.SelectedItem, ConversionProducto)
            .idUnidades = cnv.id
            .Unidades = cnv.nombre

            For Each t As General.Controles.TextBoxDecimal In cantidades
                ' Every warehouse gets an entry, zeros included. cantidadLinea holds the amount
                ' converted by the chosen unit conversion, and cantidadConversion holds the number
                ' as typed.
                .cantidades(CType(t.Name, Integer)) = New Linea.Cantidad(cnv.unidades_convertidas(t.Numero), t.Numero)
            Next

            ' The list prices are stored on the line so that labels can print them.
            .precio_venta = Producto.precio_lista(.idProducto)
            .precio_venta_dolares = Producto.precio_lista_dolares(.idProducto)


            .Observaciones = txtObservaciones.Text

            .esNueva = True
        End With

        lineas.Add(l)

        'Declarar la necesidad de guardar
        btnGuardar.Enabled = True

        dgvLineas.ClearSelection()
        ' Selects the last displayed row so the added line is highlighted.
        dgvLineas.Rows(dgvLineas.Rows.GetLastRow(DataGridViewElementStates.Displayed)).Selected = True
        limpiar()
    End Sub

    ''' <summary>
    ''' Resets only the notes and warehouse quantities; product, units and price stay, so a similar
    ''' line can be entered quickly.
    ''' </summary>
    Private Sub limpiar()
        ' Borrar campos
        txtObservaciones.Clear()
        For Each t As General.Controles.TextBoxDecimal In cantidades
            t.numero = 0
        Next
        'Focear para nueva linea
        cbbCodigo.Focus()

    End Sub

    ''' <summary>
    ''' Removes the selected grid rows from lineas and queues the stored ones for deletion on save.
    ''' </summary>
    Private Sub eliminarLineas()
        ' The test is against No, so any other answer proceeds with the delete.
        If DialogResult.No <> MessageBox.Show(
                                              String.Format(My.Resources.Resources.DeseaEliminarVarios, "las líneas seleccionadas"),
                                              Application.ProductName,
                                              MessageBoxButtons.YesNo,
                                              MessageBoxIcon.Question) Then
            'Hay que remover campos a eliminar.

            'En la tabla temporal
            For Each row As DataGridViewRow In dgvLineas.SelectedRows
                ' Grid row indexes match positions in lineas because the grid is bound directly to
                ' it.
                Dim lin = CType(lineas(row.Index), Linea)
                'agregar su valor a la lista de eliminación SQL
                If Not lin.esNueva Then
                    lineasPorEliminar.Add(lin)
                End If
                'al grid se remueven todas las cantidades de la misma por el orden que es la pk
                lineas.RemoveAt(row.Index)
            Next row

            'Declarar la necesidad de guardar
            btnGuardar.Enabled = True
        End If

    End Sub


    ''' <summary>
    ''' Writes all pending changes inside one transaction, in three steps: deletes, then inserts,
    ''' then updates. If anything throws before Commit, the transaction is not committed and none of
    ''' the steps persist. Deletes run first, so a new line that took the orden of a removed last
    ''' line doesn't meet the old rows.
    ''' </summary>
    Private Sub guardarLineas()
        Using conn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            conn.Open()
            Dim trans As NpgsqlTransaction = conn.BeginTransaction()
            Using cmd As New NpgsqlCommand

                cmd.Transaction = trans
                cmd.Connection = conn

                '1 Eliminar filas marcadas para eliminar
                Dim eliminadas As New HashSet(Of Tuple(Of Integer, Integer))
                ' The HashSet keeps each (purchase, orden) pair once, since Tuple compares by
                ' value.
                For Each lin In lineasPorEliminar
                    Dim row = New Tuple(Of Integer, Integer)(m_compra.id, lin.Orden)
                    If Not eliminadas.Contains(row) Then
                        eliminadas.Add(row)
                    End If
                Next lin

                For Each del In eliminadas
                    ' Removing by purchase and orden deletes the line's rows for every warehouse
                    ' at once.
                    cmd.CommandText = "DELETE FROM lineas_compras WHERE compra=@compra AND orden=@orden;"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@compra", del.Item1)
                    cmd.Parameters.AddWithValue("@orden", del.Item2)
                    cmd.ExecuteNonQuery()
                Next del

                lineasPorEliminar.Clear()


            End Using

            Using cmd As New NpgsqlCommand
                cmd.Transaction = trans
                cmd.Connection = conn

                '2 Insertar nuevas filas, uno por bodega diferente de cantidad 0
                '2.1 Crear lineas en orden
                For Each lin As Linea In lineas

                    ' Only lines never stored are inserted; stored lines change only through the
                    ' delete and update steps.
                    If lin.esNueva Then
                        ' precio receives the line's subtotal, so the stored price is the line
                        ' amount, not a unit price.
                        Dim ls_c = New LineaCompra(Integer.MinValue) With {
                            .producto = lin.idProducto,
                            .idRelacion = m_compra.id,
                            .precio = lin.Subtotal,
                            .monto_anterior = lin.montoAnterior,
                            .orden = lin.Orden,
                            .observaciones = lin.Observaciones,
                            .unidades_conversion = lin.idUnidades,
                            .porcentaje_descontado = lin.porcentajeDescontado
                        }

                        'insertar cada cantidad que sea diferente de 0
                        For Each cnt As KeyValuePair(Of Integer, Linea.Cantidad) In lin.cantidades
                            ' Warehouses with a zero converted quantity get no row, so a line
                            ' whose quantities are all zero writes nothing.
                            If cnt.Value.cantidadLinea = 0 Then
                                Continue For
                            Else
                                ' The same LineaCompra is reused, and only the warehouse and
                                ' quantities change, so each insert carries the same line-level
                                ' values.
                                ls_c.bodega = cnt.Key
                                ls_c.cantidad = cnt.Value.cantidadLinea
                                ls_c.cantidad_conversion = cnt.Value.cantidadConversion

                                cmd.CommandText = ls_c.insertCommand
                                cmd.ExecuteNonQuery()
                            End If
                        Next cnt

                        'Declarar a la linea temporal que ya no es nueva
                        lin.esNueva = False
                    End If
                Next lin
            End Using

            Using cmd As New NpgsqlCommand

                cmd.Transaction = trans
                cmd.Connection = conn

                '3 Actualizar totales editados
                '3.1 Determinar filas editadas
                Dim actualizadas As New HashSet(Of Tuple(Of Decimal, Decimal, Decimal, Decimal, Integer, Integer))
                ' Deduplicates on all six values; one UPDATE then rewrites the amounts and
                ' discount for every warehouse row of that orden.
                For Each lin In lineasPorActualizar
                    Dim row = New Tuple(Of Decimal, Decimal, Decimal, Decimal, Integer, Integer)(lin.Subtotal, lin.montoAnterior, lin.porcentajeDescontado, lin.montoDescontado, m_compra.id, lin.Orden)
                    If Not actualizadas.Contains(row) Then
                        actualizadas.Add(row)
                    End If
                Next lin

                '3.2 Actualizar las filas editadas
                For Each update As Tuple(Of Decimal, Decimal, Decimal, Decimal, Integer, Integer) In actualizadas
                    cmd.CommandText = "UPDATE lineas_compras SET precio=@precio, monto_anterior=@monto_anterior, porcentaje_descontado=@porcentaje_descontado, monto_descontado=@monto_descontado WHERE compra=@compra AND orden=@orden"
                    cmd.Parameters.Clear()
                    cmd.Parameters.AddWithValue("@precio", update.Item1)
                    cmd.Parameters.AddWithValue("@monto_anterior", update.Item2)
                    cmd.Parameters.AddWithValue("@porcentaje_descontado", update.Item3)
                    cmd.Parameters.AddWithValue("@monto_descontado", update.Item4)
                    cmd.Parameters.AddWithValue("@compra", update.Item5)
                    cmd.Parameters.AddWithValue("@orden", update.Item6)
                    cmd.ExecuteNonQuery()
                Next update

                lineasPorActualizar.Clear()

            End Using

            trans.Commit()
        End Using

        ' After the commit, listeners are told and the lines are reread, so the grid shows what
        ' was stored.
        RaiseEvent Actualizado()
        cargarLineas()
    End Sub

    ''' <summary>
    ''' Runs when any warehouse box is validated; it shows the summed quantity in general format and
    ''' recomputes the subtotal at the current price.
    ''' </summary>
    Private Sub actualizarTotalCantidad(ByVal sender As Object, ByVal e As EventArgs)

        Dim total As Decimal = 0
        For Each f As General.Controles.TextBoxDecimal In cantidades
            total += f.Numero
        Next

        labelTotalCantidad.Text = total.ToString("g")

        calcularSubtotal(True)

    End Sub

    ''' <summary>
    ''' Attached only to the last warehouse box, to move focus to Add.
    ''' </summary>
    Private Sub seleccionarAgregar(ByVal sender As Object, ByVal e As EventArgs)
        btnAgregar.Focus()
    End Sub

    ''' <summary>
    ''' Rejects a code that isn't in the list. It warns if the code exists in the catalog but isn't
    ''' offered here, otherwise it may offer to create the product. e.Cancel stays True on every
    ''' path inside the branch, so focus remains on the combo.
    ''' </summary>
    Private Sub cbbCodigo_Validating(sender As Object, e As CancelEventArgs) Handles cbbCodigo.Validating
        If String.IsNullOrEmpty(cbbCodigo.Text) Then
            cbbCodigo.SelectedIndex = -1
        End If
        If cbbCodigo.SelectedIndex <= -1 Then
            e.Cancel = True

            Try
                ' An IdNoEncontradoException means the code isn't in the catalog at all; it is
                ' swallowed so the flow falls through to the create offer.
                Dim idProducto = Producto.buscar_por_codigo(cbbCodigo.Text)
                If idProducto > 0 Then
                    MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada." & vbNewLine & "Por favor seleccione un producto de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    cbbCodigo.SelectedIndex = 0
                    cbbCodigo.DroppedDown = True
                    Return
                End If
            Catch ex As IdNoEncontradoException
            End Try

            ' Creating products is offered only when es_sucursal is False; otherwise only the list
            ' warning below is shown.
            If Not parametros.es_sucursal() Then
                If DialogResult.Yes = MessageBox.Show($"No se encontró el código '{cbbCodigo.Text}', desea crear un nuevo producto?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then
                    Dim d As Integer = Integer.MinValue

                    ' libro_default_en_compras picks which product editor opens; both open with
                    ' the typed code filled in.
                    If parametros.libro_default_en_compras Then
                        Dim f As New EditarProductoLibro(Integer.MinValue)
                        f.txtCodigo.Text = cbbCodigo.Text
                        f.SelectNextControl(f.txtCodigo, True, True, False, True)
                        d = CInt(f.ShowDialog(Me))

                    Else
                        Dim f As New EditarProducto(Integer.MinValue)
                        f.txtCodigo.Text = cbbCodigo.Text
                        f.SelectNextControl(f.txtCodigo, True, True, False, True)
                        d = CInt(f.ShowDialog(Me))
                    End If

                    ' The dialog result, converted to an integer, is used as the new product id.
                    ' The combos are rebound so the new product can be selected.
                    If d > 0 Then
                        Cursor = Cursors.WaitCursor
                        cargar_cbbs()
                        cbbCodigo.SelectedValue = d
                        txtCantidad.Focus()
                        Cursor = Cursors.Default
                        Return
                    End If
                End If
            End If

            MessageBox.Show("Por favor seleccione un elemento de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If cbbCodigo.Items.Count = 0 Then Return

            cbbCodigo.SelectedIndex = 0
            cbbCodigo.DroppedDown = True
        End If
    End Sub
    ''' <summary>
    ''' Same flow as the code combo, keyed on the name. A created product is still selected through
    ''' cbbCodigo, which moves this combo as well through the shared list position.
    ''' </summary>
    Private Sub cbbNombre_Validating(sender As Object, e As CancelEventArgs) Handles cbbNombre.Validating
        'Nulify selected index if text is empty
        If String.IsNullOrEmpty(cbbNombre.Text) Then
            cbbNombre.SelectedIndex = -1
        End If

        If cbbNombre.SelectedIndex <= -1 Then
            e.Cancel = True

            Try
                Dim idProducto = Producto.buscar_por_nombre(cbbNombre.Text)
                If idProducto > 0 Then
                    MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada." & vbNewLine & "Por favor seleccione un producto de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    cbbNombre.SelectedIndex = 0
                    cbbNombre.DroppedDown = True
                    Return
                End If
            Catch ex As IdNoEncontradoException
            End Try
            If Not parametros.es_sucursal() Then
                If DialogResult.Yes = MessageBox.Show($"No se encontró el nombre '{cbbNombre.Text}', desea crear un nuevo producto?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Warning) Then

                    Dim d As Integer = Integer.MinValue
                    If parametros.libro_default_en_compras Then
                        Dim f As New EditarProductoLibro(Integer.MinValue)
                        f.txtNombre.Text = cbbNombre.Text
                        ' The book editor gets focus on its code box, while the plain editor below
                        ' starts on the name.
                        f.txtCodigo.Focus()
                        d = CInt(f.ShowDialog(Me))

                    Else
                        Dim f As New EditarProducto(Integer.MinValue)
                        f.txtNombre.Text = cbbNombre.Text
                        f.txtNombre.Focus()
                        d = CInt(f.ShowDialog(Me))
                    End If


                    If d > 0 Then
                        Cursor = Cursors.WaitCursor
                        cargar_cbbs()
                        cbbCodigo.SelectedValue = d
                        txtCantidad.Focus()
                        Cursor = Cursors.Default
                        Return
                    End If
                End If
            End If

            MessageBox.Show("Por favor seleccione un elemento de la lista.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            If cbbNombre.Items.Count = 0 Then Return

            cbbNombre.SelectedIndex = 0
            cbbNombre.DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' Both combos share one position, so a change made from either one reaches
    ''' actualizarDetalleProducto.
    ''' </summary>
    Private Sub cbbCodigo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbCodigo.SelectedIndexChanged
        If inicializado Then
            actualizarDetalleProducto(CType(cbbCodigo.SelectedValue, Integer))
        End If
    End Sub
    Private Sub cbbNombre_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbNombre.SelectedIndexChanged
        If inicializado Then
            actualizarDetalleProducto(CType(cbbNombre.SelectedValue, Integer))
        End If
    End Sub
    ''' <summary>
    ''' A different unit conversion has its own last purchase price, so the price is fetched again
    ''' and the subtotal follows it.
    ''' </summary>
    Private Sub cbbUnidades_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cbbUnidades.SelectedIndexChanged
        If inicializado Then
            txtPrecio.numero = Producto.ultimoPrecioCompraSinActual(CType(cbbCodigo.SelectedValue, Integer), CType(cbbUnidades.SelectedValue, ConversionProducto).id, m_compra.id, m_compra.fecha_emision)
            calcularSubtotal(True)
        End If
    End Sub

    ''' <summary>
    ''' agregarLinea already calls limpiar, so the second call only resets the same fields again.
    ''' </summary>
    Private Sub btnAgregar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAgregar.Click
        If mesCerrado Then
            MessageBox.Show("No se pueden agregar líneas porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        agregarLinea()
        limpiar()
    End Sub

    ''' <summary>
    ''' Rechecks the month at save time instead of relying on mesCerrado, so a month closed while
    ''' the form was open is still caught.
    ''' </summary>
    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        'Validar Mes Abierto
        If Not MesAbierto.permitido(m_compra.fecha_contable) Then
            MessageBox.Show("No se pueden hacer cambios porque el mes está cerrado.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End If

        Cursor = Cursors.WaitCursor
        Me.guardarLineas()
        RaiseEvent Actualizado()
        btnGuardar.Enabled = False
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The hidden single-quantity box falls back to 1 when emptied.
    ''' </summary>
    Private Sub txtCantidad_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtCantidad.Validated
        If txtCantidad.TextLength = 0 Then txtCantidad.numero = 1
        calcularSubtotal(True)
    End Sub

    Private Sub txtPrecio_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtPrecio.Validated
        calcularSubtotal(True)
    End Sub


    ''' <summary>
    ''' Editing the subtotal directly derives the unit price from it instead.
    ''' </summary>
    Private Sub txtSubtotal_Validated(ByVal sender As Object, ByVal e As EventArgs) Handles txtSubtotal.Validated
        calcularSubtotal(False)
    End Sub

    Private Sub EditarLineasCompraSurtir_FormClosed(ByVal sender As Object, ByVal e As FormClosedEventArgs) Handles Me.FormClosed
        'Actualizar la compra padre
        RaiseEvent Cerrado()
    End Sub

    ''' <summary>
    ''' Delete is suppressed and routed through eliminarLineas, so stored lines are queued for the
    ''' database delete rather than just dropped from the grid.
    ''' </summary>
    Private Sub dgvLineas_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles dgvLineas.KeyDown
        If dgvLineas.SelectedRows.Count = 0 Then
            Return
        End If

        Select Case e.KeyCode
            Case Keys.Delete
                If mesCerrado Then
                    MessageBox.Show("No se pueden eliminar líneas porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return
                End If
                e.SuppressKeyPress = True
                eliminarLineas()
        End Select
    End Sub

    ''' <summary>
    ''' Form-wide shortcuts: F3 opens product search, F7 the company picker (only when there is more
    ''' than one company), Escape moves focus between the grid and the top panel, and Alt+C closes
    ''' the form.
    ''' </summary>
    Protected Overrides Sub Form_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If Not e.Handled Then
            If e.KeyCode = Keys.F3 Then
                ' Reuses the open search window when possible; its seleccionado event selects the
                ' product in seleccion_producto.
                If Not se_puede_abrir(f_busqueda) Then
                    f_busqueda = New BusquedaProductos(True, False, False, 0)
                End If
                f_busqueda.Show()
                f_busqueda.Focus()
                e.Handled = True
                e.SuppressKeyPress = True
            ElseIf e.KeyCode = Keys.F7 Then
                If Not Empresa.unica Then
                    If Not se_puede_abrir(f_empresa) Then
                        f_empresa = New EmpresaActual
                    End If
                    f_empresa.Show()
                    f_empresa.Focus()
                    e.Handled = True
                    e.SuppressKeyPress = True
                End If
            ElseIf e.KeyCode = Keys.Escape Then
                If dgvLineas.Focused Then
                    txtCantidad.Focus()
                    txtCantidad.SelectAll()
                Else
                    For Each ctl As Control In pnlTop.Controls
                        If ctl.Focused Then
                            dgvLineas.Focus()
                            Exit For
                        End If
                    Next
                End If
                e.Handled = True
            ElseIf e.KeyCode = Keys.C AndAlso e.Alt Then
                Me.Close()
            End If

            ' Enter is tested outside the chain above, so it always tries to add a line;
            ' btnAgregar_Click still enforces the closed-month rule.
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                Me.btnAgregar.PerformClick()
                Return
            End If
        End If
    End Sub

    Private Sub dgvLineas_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvLineas.CellDoubleClick
    End Sub

    ''' <summary>
    ''' Closes the import window, if open, before closing; FormClosing may then offer to save.
    ''' </summary>
    Private Sub btnCerrar_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCerrar.Click
        cerrar_si_se_puede(f_importar)
        Close()
    End Sub

    ''' <summary>
    ''' The general discount applies to every line; the chosen values arrive through
    ''' aplicarDescuento.
    ''' </summary>
    Private Sub btnDescuentos_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnDescuentos.Click
        If mesCerrado Then
            MessageBox.Show("No se pueden hacer cambios porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If Not se_puede_abrir(f_descuento) Then
            f_descuento = New SeleccionarDescuento("Aplicar descuento general ...", SeleccionarDescuento.mostrar.Porcentaje)
        End If
        f_descuento.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' The import window is modeless and reused while open; it works on m_compra directly and
    ''' reports back through actualizarImportado.
    ''' </summary>
    Private Sub btnImportar_Click(ByVal sender As Object, ByVal e As EventArgs)
        If mesCerrado Then
            MessageBox.Show("No se pueden hacer cambios porque el mes está cerrado. Puede abrirlo en Operación->Mantenimiento->Meses Abiertos", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return
        End If
        If Not se_puede_abrir(f_importar) Then
            f_importar = New ImportarExcelLineas(m_compra)
        End If
        f_importar.Show()
    End Sub

    ''' <summary>
    ''' Asks only when there are unsaved changes and the month is open. Answering No closes without
    ''' saving, and the pending lists are discarded with the form.
    ''' </summary>
    Private Sub EditarLineasCompraSurtir_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If Me.btnGuardar.Enabled AndAlso Not mesCerrado Then
            If DialogResult.Yes = MessageBox.Show("¿Desea guardar sus cambios antes de cerrar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) Then
                Cursor = Cursors.WaitCursor
                Me.guardarLineas()
                RaiseEvent Actualizado()
                Cursor = Cursors.Default
            End If
        End If

    End Sub

    ''' <summary>
    ''' Lists the per-warehouse split of the current line, but only when exactly one row is
    ''' selected. Each entry shows the quantity as typed (cantidadConversion) under the warehouse
    ''' name.
    ''' </summary>
    Private Sub dgvLineas_SelectionChanged(sender As Object, e As EventArgs) Handles dgvLineas.SelectionChanged
        flpDetalleBodegas.Controls.Clear()

        If dgvLineas.SelectedRows.Count <= 1 AndAlso dgvLineas.SelectedRows.Count <> 0 Then
            Dim l = CType(lineas.Current, Linea)
            If Not IsNothing(l) Then
                Dim nombre As String = ""
                For Each cantidad In l.cantidades
                    For Each b In bodegasDisponibles
                        If b.id = cantidad.Key Then
                            nombre = b.nombre
                            Exit For
                        End If
                    Next b
                    Dim lbl As New Label With {
                        .Text = nombre & ": " & cantidad.Value.cantidadConversion.ToString("g"),
                        .AutoSize = True
                    }
                    flpDetalleBodegas.Controls.Add(lbl)
                Next cantidad
            End If
        End If
    End Sub

    ''' <summary>
    ''' Prints one label per unit of each selected line as a continuous series.
    ''' </summary>
    Private Sub btnEtiquetas_Click(sender As System.Object, e As System.EventArgs) Handles btnEtiquetas.Click
        imprimir_en_serie()
    End Sub

    Private Sub btnEtiquetasHoja_Click(sender As Object, e As EventArgs) Handles btnEtiquetasHoja.Click
        imprimir_en_hoja()
    End Sub
    ''' <summary>
    ''' Products without inventory tracking are refused here, just as the Validating handlers refuse
    ''' them. Setting SelectedValue fires the combo's change handler, which loads the product
    ''' details.
    ''' </summary>
    Private Sub seleccion_producto(id As Object) Handles f_busqueda.seleccionado
        Dim prod = New Producto(CType(id, Integer))
        If Not prod.lleva_inventario Then
            MessageBox.Show("El producto seleccionado existe en el catálogo pero tiene la opción 'llevar inventario' desactivada.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Return
        End If
        cbbCodigo.SelectedValue = id
    End Sub

    ''' <summary>
    ''' Reloading replaces the grid list with the stored lines whenever the purchase has rows, so
    ''' lines added here but not saved leave the grid.
    ''' </summary>
    Private Sub actualizarImportado() Handles f_importar.Actualizado
        cargarLineas()
        RaiseEvent Actualizado()
    End Sub

    ''' <summary>
    ''' Applies a general discount to all lines. Each line first gets back its undiscounted amount
    ''' from montoAnterior, so repeated discounts don't stack. With a non-negative percentage, the
    ''' subtotal is rounded to two decimals with banker's rounding: 12.345 becomes 12.34 and 12.355
    ''' becomes 12.36. With a negative percentage and an amount of zero or less, the method returns
    ''' before refreshing the grid or enabling Save.
    ''' </summary>
    Private Sub aplicarDescuento(porcentaje As Decimal, monto As Decimal) Handles f_descuento.Seleccion
        lineasPorActualizar.Clear()
        For Each lin As Linea In lineas
            lin.Subtotal = lin.montoAnterior
            lin.porcentajeDescontado = porcentaje
            lin.montoDescontado = monto
            If porcentaje >= 0 Then
                lin.Subtotal = Math.Round(calcularDescuento(lin.Subtotal, porcentaje), 2, MidpointRounding.ToEven)
            Else
                If monto <= 0 Then
                    Return
                End If
            End If
            lineasPorActualizar.Add(lin)
        Next lin
        ' Values were changed on the objects directly, so the grid is told to reread them.
        lineas.ResetBindings(False)
        btnGuardar.Enabled = True
    End Sub

    ''' <summary>
    ''' Dialog that picks the starting label position on the sheet; its actualizado event sets
    ''' etiqueta_inicial.
    ''' </summary>
    Private WithEvents f_etiquetas As General.Controles.ImprimirEtiquetas
    ''' <summary>
    ''' Total labels to print, passed to the sheet report as the total parameter.
    ''' </summary>
    Private cantidad_etiquetas As Integer = 1
    Private etiqueta_inicial As Integer = 1

    ''' <summary>
    ''' Prints labels on sheets of 30, starting at the position chosen in the dialog. The label
    ''' count is the sum of the quantity column of the selected rows, each converted to Integer.
    ''' </summary>
    Private Sub imprimir_en_hoja()
        f_etiquetas = New General.Controles.ImprimirEtiquetas With {.Icon = My.Resources.catalogo}
        If DialogResult.OK = f_etiquetas.ShowDialog Then
            cantidad_etiquetas = 0
            For Each f As DataGridViewRow In dgvLineas.SelectedRows
                cantidad_etiquetas += CType(f.Cells("cantidad").Value, Integer)
            Next
            'Creando tabla para imprimir
            Dim tabla As New DataTable
            tabla.Columns.Add("codigo", Type.GetType("System.String"))
            tabla.Columns.Add("nombre", Type.GetType("System.String"))
            tabla.Columns.Add("precio", Type.GetType("System.Decimal"))

            'Calculando cuantas hojas se necesitan
            Dim hojas As Integer = 1
            ' restantes equals etiqueta_inicial + cantidad_etiquetas - 31, the labels that spill
            ' past the first sheet. Starting at 25 with 70 labels gives 64, then 34, then 4, then
            ' 0, which is 4 sheets and matches positions 25 to 94.
            Dim restantes = -1 * (30 - (etiqueta_inicial + cantidad_etiquetas) + 1)
            If restantes > 0 Then
                Do
                    hojas += 1
                    If restantes <= 30 Then
                        restantes = 0
                    Else
                        restantes -= 30
                    End If
                Loop While restantes > 0
            End If

            'Imprimiendo
            For i As Integer = 1 To hojas
                ' Each label goes into the table once, whatever the number of sheets.
                If i > 1 Then Exit For
                'Agregandolas filas a la tabla a imprimir
                For Each f As DataGridViewRow In dgvLineas.SelectedRows
                    ' The quantity cell holds the line's total over all warehouses, so labels are
                    ' counted across all warehouses.
                    Dim c As Integer = CType(f.Cells("cantidad").Value, Integer)

                    'Por cada unidad de un producto, se incluye una vez a la tabla de valores a imprimir
                    For j As Integer = 1 To c
                        tabla.Rows.Add(CType(f.Cells("codigo").Value, String),
                                       CType(f.Cells("nombre").Value, String),
                                       CType(f.Cells("precio_venta").Value, Decimal))
                    Next
                Next
            Next


            Try
                ' Prepare renders the report; when rendering ends, the RenderCompleted handler
                ' opens the preview. Any failure is shown to the user instead of being raised.
                Formato.preparar(ReportManager1, ImpresionEtiquetasCatalogo, tabla, "etiquetas_catalogo")
                ImpresionEtiquetasCatalogo.Prepare()
            Catch ex As Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Cursor = Cursors.Default
            End Try
            Cursor = Cursors.Default
        End If
    End Sub

    Private WithEvents ImpresionEtiquetasCatalogo As New InlineReportSlot

    Private Sub ImpresionEtiquetasCatalogo_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEtiquetasCatalogo.RenderCompleted
        ' The preview is modeless and owned by this form.
        Dim frmPreview As System.Windows.Forms.Form = New PreviewReport(Me.ImpresionEtiquetasCatalogo)
        frmPreview.Icon = My.Resources.reportes
        frmPreview.Show(Me)
    End Sub

    Private Sub EtiquetasCatalogo_GetReportParameter(sender As Object, e As GetReportParameterEventArgs) Handles ImpresionEtiquetasCatalogo.GetReportParameter
        ' The report receives the starting position and the total, so it can skip used positions
        ' on the first sheet.
        e.Parameters("inicial").Value = etiqueta_inicial
        e.Parameters("total").Value = cantidad_etiquetas
    End Sub

    Private Sub EtiquetaSeleccionada(Indice As Integer) Handles f_etiquetas.actualizado
        etiqueta_inicial = Indice
    End Sub

    ''' <summary>
    ''' Requires at least one selected line, then builds one row per unit with code, name and list
    ''' price, and hands the table to the serial label report.
    ''' </summary>
    Private Sub imprimir_en_serie()
        If dgvLineas.SelectedRows.Count = 0 Then
            MessageBox.Show("Por favor seleccione las líneas de las que desea imprimir etiquetas.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If

        Cursor = Cursors.WaitCursor

        'Creando tabla para imprimir
        Dim tabla As New DataTable
        tabla.Columns.Add("codigo", Type.GetType("System.String"))
        tabla.Columns.Add("nombre", Type.GetType("System.String"))
        tabla.Columns.Add("precio", Type.GetType("System.Decimal"))

        'Agregandolas filas a la tabla a imprimir
        For Each f As DataGridViewRow In dgvLineas.SelectedRows
            ' The quantity cell is converted to Integer, so it sets how many copies of the label
            ' are printed.
            Dim c As Integer = CType(f.Cells("cantidad").Value, Integer)

            'Por cada unidad de un producto, se incluye una vez a la tabla de valores a imprimir
            For i As Integer = 1 To c
                tabla.Rows.Add(CType(f.Cells("codigo").Value, String),
                               CType(f.Cells("nombre").Value, String),
                               CType(f.Cells("precio_venta").Value, Decimal))
            Next
        Next
        Try
            ' Uses the etiquetas_serie template; its preview opens from
            ' ImpresionEtiquetasSerie_RenderCompleted.
            Formato.preparar(ReportManager1, ImpresionEtiquetasSerie, tabla, "etiquetas_serie")
            ImpresionEtiquetasSerie.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Cursor = Cursors.Default
        End Try

        Cursor = Cursors.Default
    End Sub

    Private WithEvents ImpresionEtiquetasSerie As New InlineReportSlot

    Private Sub ImpresionEtiquetasSerie_RenderCompleted(sender As Object, e As EventArgs) Handles ImpresionEtiquetasSerie.RenderCompleted
        Dim frmPreview As System.Windows.Forms.Form = New PreviewReport(Me.ImpresionEtiquetasSerie)
        frmPreview.Icon = My.Resources.reportes
        frmPreview.Show(Me)
    End Sub

    ''' <summary>
    ''' Brings the form to the front once it is first shown.
    ''' </summary>
    Private Sub EditarLineasCompraSurtir_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        Me.Activate()
    End Sub
End Class
End Namespace
