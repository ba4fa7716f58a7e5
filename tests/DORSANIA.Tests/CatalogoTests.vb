Namespace Catalogo

''' <summary>
''' Catalog and inventory: products and their editors, history, categories, price lists, quantity
''' discounts and limits, supplier codes, export and import, images and labels, the product search,
''' warehouses and the inventory documents with the stock they move. Each test makes its own rows
''' with the program's classes (or plain INSERTs for the documents of other areas).
''' </summary>
Public Class CatalogoTests
    Inherits Prueba

    ''' <summary>
    ''' xUnit builds a new instance for every test, so this runs before each one. It inserts all
    ''' twelve months of the server's current year into meses_abiertos. ON CONFLICT DO NOTHING turns
    ''' the repeats on later runs into no-ops instead of key errors.
    ''' </summary>
    Public Sub New()
        sql("INSERT INTO meses_abiertos (annio, mes) SELECT @p0, m FROM generate_series(1, 12) m ON CONFLICT DO NOTHING", Hoy.Year)
    End Sub

#Region "Ayudas"
    Private Shared ReadOnly Property Hoy As Date
        Get
            ' The date comes from the database server, not the local clock, and every read queries
            ' it again. All document dates in these tests are offsets from this value, as is the
            ' year opened in the constructor.
            Return Dal.Pg.Servidor.fecha()
        End Get
    End Property

    Private Shared Function nuevoProducto(codigo As String, Optional precio As Decimal = 100, Optional categoria As String = Categoria.NO_ASIGNADA) As Producto
        ' The name is built from the code, and the price defaults to 100 with category
        ' Categoria.NO_ASIGNADA. After insert the object carries its new id, which callers read as
        ' p.id.
        Dim p As New Producto()
        p.codigo = codigo
        p.nombre = "Producto " & codigo
        p.precio = precio
        p.categoria = categoria
        p.insert()
        Return p
    End Function

    Private Shared Function nuevaBodega(nombre As String) As Integer
        ' Callers add a random Guid fragment to the name, so each test works in its own warehouse.
        ' The returned id is often reused as the suffix of product codes.
        Dim b As New Bodega()
        b.nombre = nombre
        b.insert()
        Return b.id
    End Function

    ''' <summary>An adjustment of one line: a positive reason (id 2) adds, a negative one (1) takes.</summary>
    Private Shared Function nuevoAjuste(idBodega As Integer, idProducto As Integer, cantidad As Decimal, Optional motivo As Integer = MotivoAjuste.POSITIVO, Optional fecha As Date = Nothing) As Ajuste
        Dim a As New Ajuste()
        ' Ajuste.siguiente supplies the next document number, so several adjustments in one test
        ' don't collide on numero.
        a.numero = Ajuste.siguiente()
        ' An omitted optional Date arrives as Nothing (Date.MinValue), so comparing with Nothing
        ' detects the default and falls back to the server's date.
        a.fecha = If(fecha = Nothing, Hoy, fecha)
        ' The operation date is set equal to the emission date, so stock and cost queries at that
        ' date see the movement.
        a.fecha_operacion = a.fecha
        a.bodega = idBodega
        a.motivo = motivo
        a.usuario = "operador"
        a.insert()
        ' The header must be inserted first because the line refers to a.id. The quantity stays
        ' positive, and the adjustment's motivo decides whether it adds or takes.
        Dim l As New LineaAjuste()
        l.ajuste = a.id
        l.producto = idProducto
        l.cantidad = cantidad
        l.insert()
        Return a
    End Function

    Private Shared Function existencia(idProducto As Integer, idBodega As Integer) As Decimal
        ' Stock of one product in one warehouse at the server's date, read through
        ' Producto.disponibleBodega.
        Return Producto.disponibleBodega(idProducto, Hoy, idBodega)
    End Function

    ''' <summary>An inventory purchase of one line; monto is the line total with VAT.</summary>
    Private Shared Function compra(idBodega As Integer, idProducto As Integer, cantidad As Decimal, monto As Decimal, fecha As Date) As Integer
        ' The document number is count(*) + 1 of the existing purchases, cast to text, and VAT is
        ' fixed at 0.12. Example: monto 1120 is 1000 without VAT, 100 per unit over 10 units;
        ' monto 672 over 5 units is 120 per unit.
        Dim id = CInt(sql("INSERT INTO compras (es_compra, serie, numero, nombre, fecha_emision, bodega, iva, monto) " &
                          "VALUES (true, 'C', (SELECT count(*) + 1 FROM compras)::text, 'Proveedor Uno', @p0, @p1, 0.12, @p2) RETURNING id", fecha, idBodega, monto))
        ' The same monto goes onto the single line, so the header total and the line total agree.
        sql("INSERT INTO lineas_compras (compra, producto, cantidad, monto) VALUES (@p0, @p1, @p2, @p3)", id, idProducto, cantidad, monto)
        Return id
    End Function

    ''' <summary>A sale of one line at a unit price.</summary>
    Private Shared Function venta(idBodega As Integer, idProducto As Integer, cantidad As Decimal, precio As Decimal, fecha As Date, Optional nombre As String = "Cliente Uno") As Integer
        ' The number is count(*) + 1 of the existing sales as text, and the sale is tied to price
        ' list 1 and to the given warehouse.
        Dim id = CInt(sql("INSERT INTO ventas (serie, numero, nombre, fecha_emision, bodega, lista_precios) " &
                          "VALUES ('A', (SELECT count(*) + 1 FROM ventas)::text, @p0, @p1, @p2, 1) RETURNING id", nombre, fecha, idBodega))
        ' The line's monto column receives the precio argument. Later price-history checks read
        ' these values, e.g. 150 from the four-unit sale and 180 from the one-unit sale.
        sql("INSERT INTO lineas_ventas (venta, producto, cantidad, monto) VALUES (@p0, @p1, @p2, @p3)", id, idProducto, cantidad, precio)
        Return id
    End Function

    Private Shared Function nuevaCategoria(prefijo As String) As Categoria
        ' The category's id is its name: the prefix, a space and six hex characters. Tests recover
        ' that suffix with Substring of the prefix length plus one, e.g. "CAT
        ' xxxxxx".Substring(4).
        Dim c As New Categoria("")
        c.id = prefijo & " " & Guid.NewGuid.ToString("N").Substring(0, 6)
        c.insert()
        Return c
    End Function

    ''' <summary>Selects the rows of a grid whose column has one of the values.</summary>
    Private Shared Sub seleccionar(dgv As DataGridView, columna As String, ParamArray valores() As Object)
        ' The selection is cleared first, so only matching rows end up selected. Both sides go
        ' through CStr, so an Integer id matches a cell in a column that mixes numbers and text.
        dgv.ClearSelection()
        For Each r As DataGridViewRow In dgv.Rows
            If valores.Any(Function(v) Object.Equals(CStr(r.Cells(columna).Value), CStr(v))) Then r.Selected = True
        Next
    End Sub

    Private Shared Sub parametro(columna As String, valor As Object)
        ' A column name can't be a query parameter, so it is concatenated into the statement, and
        ' the UPDATE sets that value in every row of parametros. Sesion.recargarParametros
        ' follows, so code reading Sesion.parametros afterwards works from the reloaded values.
        sql("UPDATE parametros SET " & columna & " = @p0", valor)
        Sesion.recargarParametros()
    End Sub

    Private Shared Function imagen(ruta As String, color As System.Drawing.Color) As String
        ' A 40 by 30 bitmap filled with one color and saved as JPEG. The Graphics object is
        ' disposed before Save. The path is returned so a caller can use it inline.
        Using b As New System.Drawing.Bitmap(40, 30)
            Using g = System.Drawing.Graphics.FromImage(b)
                g.Clear(color)
            End Using
            b.Save(ruta, System.Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        Return ruta
    End Function
#End Region


#Region "Catálogo"
    <Fact>
    Public Sub Catalogo_EditarProducto_crea_el_producto_con_su_conversion_y_se_lista()
        ' Integer.MinValue is passed as the id for a new record, as with every editor opened this
        ' way in this file.
        Dim f As New Gui.EditarProducto(Integer.MinValue)
        ' The new-product form proposes a code itself; the test keeps it to find the saved row
        ' afterwards.
        Dim codigo = ctl(Of TextBox)(f, "txtCodigo").Text
        ctl(Of TextBox)(f, "txtNombre").Text = "Tornillo de acero"
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtPrecio").numero = 112
        ' Setting numero from code moves no focus, so the Validated handler is invoked directly,
        ' as the form would see it after the user leaves the box.
        llamar(f, "txtPrecio_Validated", f, EventArgs.Empty)
        llamar(f, "guardar")
        Dim id = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo))
        Assert.Equal("Tornillo de acero", sql("SELECT nombre FROM productos WHERE id = @p0", id))
        Assert.Equal(112D, CDec(sql("SELECT precio FROM productos WHERE id = @p0", id)))
        ' Saving a new product also creates its default conversion, named UNIDADES, and a row in
        ' relaciones_insumos where the product is both padre and hijo.
        Assert.Equal("UNIDADES", sql("SELECT nombre FROM conversiones_producto WHERE producto = @p0", id))
        Assert.Equal(1L, sql("SELECT count(*) FROM relaciones_insumos WHERE padre = @p0 AND hijo = @p0", id))
        ' Producto.lista returns a DataTable, so the new row is found with Select on its id. It
        ' starts with zero stock and not flagged as a book.
        Dim fila = Producto.lista().Select("id = " & id)(0)
        Assert.Equal(0D, CDec(fila("existencia")))
        Assert.False(CBool(fila("es_libro")))
    End Sub

    <Fact>
    Public Sub Catalogo_EditarProducto_exige_nombre_y_maximo_no_menor_al_minimo()
        Dim f As New Gui.EditarProducto(Integer.MinValue)
        ' A random upper-case suffix keeps the code unique across runs, so the count queries below
        ' see only this test's rows.
        Dim codigo = "EXIGE-" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        ctl(Of TextBox)(f, "txtCodigo").Text = codigo
        ' Without a name the form warns and saves nothing.
        Assert.Single(conMensajes(Sub() llamar(f, "guardar")))
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE codigo = @p0", codigo))
        ' A maximum below the minimum is refused too; fixed, the product is saved.
        ctl(Of TextBox)(f, "txtNombre").Text = "Caja"
        ' Only the minimum is set here, so the maximum stays below it and the second save is
        ' refused with a single message.
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMinimo").numero = 10
        llamar(f, "txtMinimo_Validated", f, EventArgs.Empty)
        Assert.Single(conMensajes(Sub() llamar(f, "guardar")))
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE codigo = @p0", codigo))
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMaximo").numero = 20
        llamar(f, "txtMaximo_Validated", f, EventArgs.Empty)
        ' The messages are not checked here; the test only requires that the row now exists with
        ' maximum 20.
        conMensajes(Sub() llamar(f, "guardar"))
        Assert.Equal(20D, CDec(sql("SELECT maximo FROM productos WHERE codigo = @p0", codigo)))
    End Sub

    <Fact>
    Public Sub Catalogo_editores_de_libro_y_consignacion_guardan_lo_suyo()
        ' The book editor stores the author in productos_libros keyed by the product id, and the
        ' product then reads back with es_libro true.
        Dim fl As New Gui.EditarProductoLibro(Integer.MinValue)
        Dim codigoLibro = "LIB-" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        ctl(Of TextBox)(fl, "txtCodigo").Text = codigoLibro
        ctl(Of TextBox)(fl, "txtNombre").Text = "Cien años de soledad"
        ctl(Of TextBox)(fl, "txtAutor").Text = "García Márquez"
        conMensajes(Sub() llamar(fl, "guardar"))
        Dim idLibro = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigoLibro))
        Assert.Equal("García Márquez", sql("SELECT autor FROM productos_libros WHERE producto = @p0", idLibro))
        Assert.True(New Producto(idLibro).es_libro)

        ' The consignment editor sets es_consignacion on the products row.
        Dim fc As New Gui.EditarProductoConsignacion(Integer.MinValue)
        Dim codigoConsignacion = "CON-" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        ctl(Of TextBox)(fc, "txtCodigo").Text = codigoConsignacion
        ctl(Of TextBox)(fc, "txtNombre").Text = "Revista en consignación"
        conMensajes(Sub() llamar(fc, "guardar"))
        Assert.True(CBool(sql("SELECT es_consignacion FROM productos WHERE codigo = @p0", codigoConsignacion)))

        ' The combined editor sets both: es_consignacion on the row and es_libro on the product.
        Dim flc As New Gui.EditarProductoLibroConsignacion(Integer.MinValue)
        Dim codigoLc = "LBC-" & Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        ctl(Of TextBox)(flc, "txtCodigo").Text = codigoLc
        ctl(Of TextBox)(flc, "txtNombre").Text = "Libro en consignación"
        conMensajes(Sub() llamar(flc, "guardar"))
        Dim idLc = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigoLc))
        Assert.True(CBool(sql("SELECT es_consignacion FROM productos WHERE id = @p0", idLc)))
        Assert.True(New Producto(idLc).es_libro)
    End Sub

    <Fact>
    Public Sub Catalogo_filtra_por_texto_categoria_estado_e_inactivos()
        Dim c As New Categoria("")
        c.id = "FERRETERIA " & Guid.NewGuid.ToString("N").Substring(0, 6)
        c.insert()
        ' "FERRETERIA " has 11 characters, so Substring(11) yields the random suffix shared by all
        ' three codes.
        Dim p1 = nuevoProducto("F-" & c.id.Substring(11), 10, c.id)
        Dim servicio = nuevoProducto("S-" & c.id.Substring(11), 10, c.id)
        ' A product that keeps no inventory is what the Servicios state selects below.
        servicio.lleva_inventario = False
        servicio.update()
        Dim inactivo = nuevoProducto("I-" & c.id.Substring(11), 10, c.id)
        inactivo.desactivado = True
        inactivo.update()

        Dim f As New Gui.Catalogo()
        Dim dv = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
        ' Choosing the category leaves 2 rows out of the 3 products in it; the deactivated one is
        ' not in the default list.
        ctl(Of ComboBox)(f, "cbbCategoria").SelectedValue = c.id
        Assert.Equal(2, dv.Count)
        ' The Servicios state narrows those two to the product with lleva_inventario False.
        ctl(Of ComboBox)(f, "cbbFiltro").SelectedValue = CInt(Producto.EstadosExistencias.Servicios)
        Assert.Equal(1, dv.Count)
        Assert.Equal(servicio.id, CInt(dv(0)("id")))
        ctl(Of ComboBox)(f, "cbbFiltro").SelectedValue = CInt(Producto.EstadosExistencias.Todos)
        ctl(Of TextBox)(f, "txtBuscar").Text = p1.codigo
        ' The DataView's RowFilter is the assertion message, so a failure shows the filter the
        ' form built from the search text.
        Assert.True(1 = dv.Count, dv.RowFilter)
        ' Ticking inactivos rebinds the grid to a new DataView, so the view is read again. Every
        ' row it then holds has desactivado true.
        ctl(Of CheckBox)(f, "chkInactivos").Checked = True
        dv = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
        Assert.All(dv.Cast(Of DataRowView), Sub(r) Assert.True(CBool(r("desactivado"))))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_un_producto_con_movimientos_no_se_elimina()
        Dim b = nuevaBodega("Bodega eliminar " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("DEL-" & b)
        ' The adjustment line now refers to the product.
        nuevoAjuste(b, p.id, 5)
        ' Deleting a product that has movements raises Dal.LlaveForaneaException instead of
        ' removing anything.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Producto(p.id).delete())
        Dim libre = nuevoProducto("DEL2-" & b)
        ' A product with no movements is deleted, and its default conversion goes with it.
        Call New Producto(libre.id).delete()
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE id = @p0", libre.id))
        Assert.Equal(0L, sql("SELECT count(*) FROM conversiones_producto WHERE producto = @p0", libre.id))
    End Sub

    <Fact>
    Public Sub Catalogo_conversiones_precios_por_lista_y_campos_adicionales()
        Dim c As New Categoria("")
        ' "CAMPOS " has 7 characters, which is why the product code uses Substring(7).
        c.id = "CAMPOS " & Guid.NewGuid.ToString("N").Substring(0, 6)
        c.insert()
        Dim campo As New CampoAdicionalCategoria()
        campo.categoria = c.id
        campo.nombre = "Color"
        campo.insert()
        Dim p = nuevoProducto("CV-" & c.id.Substring(7), 50, c.id)

        Dim docena As New ConversionProducto()
        docena.producto = p.id
        docena.nombre = "DOCENA"
        docena.cantidad = 12
        docena.insert()
        ' Two conversions: the default UNIDADES created when the product was saved, plus DOCENA.
        Assert.Equal(2, Producto.conversiones(p.id).Rows.Count)

        Dim valor As New CampoAdicionalProducto()
        valor.producto = p.id
        valor.campo = campo.id
        valor.valor = "Rojo"
        valor.insert()
        ' listaCamposAdicionales pairs the category's field name with the product's stored value.
        Dim campos = p.listaCamposAdicionales()
        Assert.Equal("Color", campos.Rows(0)("nombre"))
        Assert.Equal("Rojo", campos.Rows(0)("valor"))

        Dim lista As New ListaPrecios()
        lista.nombre = "MAYORISTA " & p.id
        ' A 10% list without rounding: a base price of 50 becomes 50 × 0.9 = 45.
        lista.porcentaje = 0.1D
        lista.redondear = 0
        lista.insert()
        Assert.Equal(45D, Producto.precio_actual(p.id, lista.id))
        ' A product exception with a fixed price of 40 then takes precedence over the list's 45.
        Dim excepcion As New ListaPreciosProducto()
        excepcion.lista_precios = lista.id
        excepcion.producto = p.id
        excepcion.precio = 40
        excepcion.precio_dolares = 5
        excepcion.porcentaje = Decimal.MinValue
        excepcion.redondeo = -1
        excepcion.insert()
        Assert.Equal(40D, Producto.precio_actual(p.id, lista.id))
        Assert.Equal(1, ListaPreciosProducto.lineas(p.id).Rows.Count)
        ' Editing the line loads its rounding id into the combo, not the rounding's name.
        sql("UPDATE listas_precios_productos SET redondeo = 3 WHERE id = @p0", excepcion.id)
        Using fp As New Gui.EditarPreciosProductos(p)
            ' Show creates the form and its bound grid, so the grid has a row to select before
            ' editar_linea runs.
            fp.Show()
            ctl(Of DataGridView)(fp, "dgvLineas").Rows(0).Selected = True
            llamar(fp, "editar_linea")
            Assert.Equal(3, CInt(ctl(Of ComboBox)(fp, "cbbRedondeo").SelectedValue))
        End Using
    End Sub

    ''' <summary>
    ''' GenerarVariacionesProducto: when the extra fields of one ticked variation can't be written
    ''' (its field and option pairs are missing), no variation is left as a product, so generating
    ''' again does not meet half-made ones.
    ''' </summary>
    <Fact>
    Public Sub Catalogo_variaciones_se_generan_con_sus_campos_o_ninguna()
        Dim sufijo = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper()
        ' One option list, Tallas, with two options, each carrying a code fragment ('-S', '-L').
        Dim listaOpciones = CInt(sql("INSERT INTO motor.productos_tipos_listas (nombre) VALUES ('Tallas') RETURNING id"))
        sql("INSERT INTO motor.productos_tipos_listas_opciones (lista, nombre, fragmento_codigo) VALUES (@p0, 'Chica', '-S'), (@p0, 'Grande', '-L')", listaOpciones)
        Dim tipo = CInt(sql("INSERT INTO motor.productos_tipos (nombre) VALUES (@p0) RETURNING id", "Ropa " & sufijo))
        ' The type has a single field, Talla, whose values come from that list, so the grid below
        ' gets one row per option: 2.
        sql("INSERT INTO motor.productos_tipos_campos (tipo, nombre, opciones, orden) VALUES (@p0, 'Talla', @p1, 1)", tipo, listaOpciones)
        Dim base = CInt(sql("INSERT INTO motor.productos_base_variaciones (codigo, nombre) VALUES (@p0, 'Camisa') RETURNING id", "CAM" & sufijo))
        Using f As New Gui.GenerarVariacionesProducto(base)
            f.Show()
            ctl(Of ComboBox)(f, "cbbTipo").SelectedValue = tipo
            Dim filas = CType(ctl(Of DataGridView)(f, "dgvLineas").DataSource, DataView).Table.Rows
            Assert.Equal(2, filas.Count)
            ' Ticking chkTodas marks both rows for generation.
            ctl(Of CheckBox)(f, "chkTodas").Checked = True
            ' Clearing campo_opcion on the second row leaves that variation with no field and
            ' option pair to write.
            filas(1)("campo_opcion") = DBNull.Value
            ' Record.Exception swallows whatever the click throws, so the test judges the result
            ' only by the database.
            Record.Exception(Sub() conMensajes(Sub() ctl(Of Button)(f, "btnGenerar").PerformClick()))
        End Using
        ' Zero products for this base: the first variation, whose own data was complete, was not
        ' kept either.
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE base_variacion = @p0", base))
    End Sub
#End Region


#Region "Historial y análisis"
    ''' <summary>
    ''' Purchases of 10 at 100 and 5 at 120 (without VAT), a sale of 4 and a negative adjustment of
    ''' 1 in one warehouse.
    ''' </summary>
    Private Function movimientos(ByRef idBodega As Integer) As Producto
        ' Stock in this warehouse runs 10 (day -3) → 6 (sale, day -2) → 5 (adjustment, day -1) →
        ' 10 (purchase, today). ByRef hands the warehouse id back to the caller.
        idBodega = nuevaBodega("Bodega historial " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("H-" & idBodega)
        compra(idBodega, p.id, 10, 1120, Hoy.AddDays(-3))
        venta(idBodega, p.id, 4, 150, Hoy.AddDays(-2))
        nuevoAjuste(idBodega, p.id, 1, MotivoAjuste.NEGATIVO, Hoy.AddDays(-1))
        ' 672 with VAT over 5 units is 120 per unit; the first purchase, 1120 over 10, is 100 per
        ' unit.
        compra(idBodega, p.id, 5, 672, Hoy)
        Return p
    End Function

    <Fact>
    Public Sub Catalogo_HistorialProducto_muestra_ingresos_egresos_y_saldos()
        Dim b As Integer
        Dim p = movimientos(b)
        ' The form reads its date range from Sesion; from day -2 the day -3 purchase falls before
        ' the range and becomes the opening balance.
        Sesion.rango_del = Hoy.AddDays(-2)
        Sesion.rango_al = Hoy
        Dim f As New Gui.HistorialProducto(p.id)
        ' Within the range: one entry (today's purchase of 5) and two exits (the sale of 4 and the
        ' adjustment of 1).
        Assert.Equal(1, ctl(Of DataGridView)(f, "dgvIngresos").Rows.Count)
        Assert.Equal(2, ctl(Of DataGridView)(f, "dgvEgresos").Rows.Count)
        Assert.Equal("10", ctl(Of Label)(f, "lblInicial").Text)
        Assert.Equal("5", ctl(Of Label)(f, "lblIngresos").Text)
        Assert.Equal("5", ctl(Of Label)(f, "lblEgresos").Text)
        ' Closing balance = 10 opening + 5 in − 5 out = 10.
        Assert.Equal("10", ctl(Of Label)(f, "lblSaldo").Text)
        ' The printout starts with the opening balance.
        Dim impresion = Producto.imprimirHistorial(p.id, Hoy.AddDays(-2), Hoy, b)
        Assert.Equal("Inicial", impresion.Rows(0)(1))
        Assert.Equal(10D, CDec(impresion.Rows(0)(3)))
        ' Four printout rows: the opening balance followed by the three movements in the range.
        Assert.Equal(4, impresion.Rows.Count)
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_costo_promedio_sigue_las_compras_y_no_las_salidas()
        Dim b As Integer
        Dim p = movimientos(b)
        ' Stock today is 10 − 4 − 1 + 5 = 10.
        Assert.Equal(10D, Producto.disponible(p.id, Hoy))
        ' (5 * 100 + 5 * 120) / 10 once the sale and the adjustment took 5 at 100.
        Assert.Equal(110D, Producto.costo(p.id, Hoy))
        ' On day -1 only the first purchase exists, so the cost is 100.
        Assert.Equal(100D, Producto.costo(p.id, Hoy.AddDays(-1)))
        ' Value on day -1 is 5 units left × 100 = 500.
        Assert.Equal(500D, Producto.valorInicial(p.id, Hoy.AddDays(-1)))
        Dim integracion = Producto.integracion_costo(p.id, Hoy.AddDays(-5), Hoy)
        ' The rows come in date order: purchase, sale, adjustment, purchase.
        Assert.Equal(New String() {"Compra", "Venta", "Ajuste", "Compra"}, integracion.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("tipo"))).ToArray())
        Sesion.rango_del = Hoy.AddDays(-5)
        Sesion.rango_al = Hoy
        Dim f As New Gui.IntegracionCostoProducto(p.id)
        Assert.Equal(4, ctl(Of DataGridView)(f, "dgvLista").Rows.Count)
        f.Close()
        ' costo_actual gives the same 110 as Producto.costo at the server's date.
        Assert.Equal(110D, New Producto(p.id).costo_actual)
    End Sub

    <Fact>
    Public Sub Catalogo_resumen_por_bodega_e_historial_de_precios()
        Dim b As Integer
        Dim p = movimientos(b)
        ' A second warehouse receives 10 units, matching the 10 already in the first.
        Dim otra = nuevaBodega("Bodega resumen " & Guid.NewGuid.ToString("N").Substring(0, 6))
        nuevoAjuste(otra, p.id, 10)
        Dim resumen = Producto.resumenPorBodega(p.id, Hoy.AddDays(-10), Hoy)
        Dim fila = resumen.Select("id_bodega = " & otra)(0)
        Assert.Equal(10D, CDec(fila("existencia")))
        ' Proportion is this warehouse's share of all stock: 10 of 20 = 0.5.
        Assert.Equal(0.5D, CDec(fila("proporcion")))
        Sesion.rango_del = Hoy.AddDays(-10)
        Sesion.rango_al = Hoy
        Dim f As New Gui.ResumenProducto(p.id)
        ' Across both warehouses the summary's balance is 10 + 10 = 20.
        Assert.Equal(20D, CDec(ctl(Of Label)(f, "lblSaldo").Text))
        f.Close()

        ' A dearer one-unit sale to a different client today, so highest and lowest sale prices
        ' differ.
        venta(b, p.id, 1, 180, Hoy, "Cliente Dos")
        ' Highest sale price 180 with its contact; the lowest is the 150 of the earlier sale.
        Assert.Equal(180D, Producto.precio_maximo_venta(p.id, Hoy.AddDays(-10), Hoy))
        Assert.Equal("Cliente Dos", Producto.contacto_precio_maximo_venta(p.id, Hoy.AddDays(-10), Hoy))
        Assert.Equal(150D, Producto.precio_minimo_venta(p.id, Hoy.AddDays(-10), Hoy))
        ' Highest purchase price is the per-unit 120 without VAT, not the 672 line total.
        Assert.Equal(120D, Producto.precio_maximo_compra(p.id, Hoy.AddDays(-10), Hoy))
        Dim h As New Gui.HistorialPreciosProducto(p.id)
        Assert.Equal(2, ctl(Of DataGridView)(h, "dgvLista").Rows.Count)
        ' Ctrl+P previews the rows shown, and the preview's Export reads that same source.
        llamar(h, "Imprimir_KeyDown", h, New KeyEventArgs(Keys.Control Or Keys.P))
        ' The report's "Datos" source is the very object bound to the grid; Assert.Same checks
        ' identity, not equal contents.
        Assert.Same(ctl(Of DataGridView)(h, "dgvLista").DataSource, ctl(Of Object)(h, "ReportManager1").DataSources("Datos"))
        ' The key press also opened a PreviewReport among the open forms.
        Assert.Contains(Application.OpenForms.Cast(Of Form)(), Function(x) TypeOf x Is PreviewReport)
        h.Close()
    End Sub
#End Region


#Region "Selección, categorías y listas de precios"
    <Fact>
    Public Sub Catalogo_categoriza_y_cambia_el_precio_de_la_seleccion()
        Dim c = nuevaCategoria("SELECCION")
        ' "SELECCION " has 10 characters, so Substring(10) gives the suffix; both products start
        ' in the default category at 100.
        Dim p1 = nuevoProducto("SEL1-" & c.id.Substring(10), 100)
        Dim p2 = nuevoProducto("SEL2-" & c.id.Substring(10), 100)
        Dim f As New Gui.Catalogo()
        Dim dgv = ctl(Of DataGridView)(f, "dgvLista")
        seleccionar(dgv, "id", p1.id, p2.id)
        ' categorizar receives a list holding the chosen category and applies it to every selected
        ' row.
        conMensajes(Sub() llamar(f, "categorizar", New List(Of String) From {c.id}))
        Assert.Equal(c.id, New Producto(p1.id).categoria)
        Assert.Equal(c.id, New Producto(p2.id).categoria)

        ' The grid is fetched again before the second selection, since the form may have rebound
        ' it after categorizing.
        dgv = ctl(Of DataGridView)(f, "dgvLista")
        seleccionar(dgv, "id", p1.id)
        ' Only p1 is selected, so only its price changes; p2 keeps 100.
        conMensajes(Sub() llamar(f, "cambiarPrecio", 80D))
        Dim tasa = Sesion.parametros.tasa_dolares
        Assert.Equal(80D, New Producto(p1.id).precio)
        ' The dollar price is derived from the new price with the session's rate at 2 decimals
        ' through Moneda.aDolares.
        Assert.Equal(Moneda.aDolares(80D, tasa, 2), New Producto(p1.id).precio_dolares)
        Assert.Equal(100D, New Producto(p2.id).precio)
        f.Close()
    End Sub

    ''' <summary>
    ''' Sellos: moving the selected stamp to another category keeps the chosen category and search
    ''' text filtering the list, and tells the other windows.
    ''' </summary>
    <Fact>
    Public Sub Catalogo_Sellos_categorizar_deja_la_lista_filtrada_y_avisa()
        ' Helpers that create a stamp category and a stamp with random suffixes and return their
        ' ids.
        Dim categoria = Function(id As String)
                            Dim c As New CategoriaSello()
                            c.id = id & " " & Guid.NewGuid.ToString("N").Substring(0, 6)
                            c.insert()
                            Return c.id
                        End Function
        Dim sello = Function(nombre As String, cat As String)
                        Dim s As New Sello()
                        s.nombre = nombre & " " & cat
                        s.categoria = cat
                        s.insert()
                        Return s.id
                    End Function
        Dim origen = categoria("ORIGEN"), destino = categoria("DESTINO")
        Dim movido = sello("Revisar", origen), otro = sello("Revisado", origen)
        ' A third stamp in the origin whose name doesn't contain "Revis", so the search text hides
        ' it throughout.
        sello("Aparte", origen)
        Using f As New Gui.Sellos()
            f.Show()
            Dim avisos = 0
            AddHandler f.Actualizado, Sub() avisos += 1
            ctl(Of ListBox)(f, "lstCategorias").SelectedValue = origen
            ' With the origin chosen and the search text set, the list shows the two "Revis…"
            ' stamps.
            ctl(Of TextBox)(f, "txtBuscar").Text = "Revis"
            Dim lista = ctl(Of ListBox)(f, "lstSellos")
            ' ClearSelected first, so setting SelectedValue leaves only the moved stamp selected.
            lista.ClearSelected()
            lista.SelectedValue = movido
            conMensajes(Sub() llamar(f, "categorizar", New List(Of String) From {destino}))
            Assert.Equal(destino, CStr(sql("SELECT categoria FROM motor.sellos WHERE id = @p0", movido)))
            ' After the move the list is still filtered by origin and text, so only the other
            ' "Revis…" stamp is left.
            Assert.Equal({otro}, lista.Items.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToArray())
            ' The Actualizado event fired exactly once for the move.
            Assert.Equal(1, avisos)
        End Using
    End Sub

    <Fact>
    Public Sub Catalogo_cambiar_precio_sin_permiso_pide_un_supervisor_con_la_tarea()
        ' The dialog checks whether the given user and password hold the ModificarPrecios task.
        Dim s As New Gui.SeleccionarUsuarioPermiso("Autorizar", Tarea.Tareas.ModificarPrecios)
        Assert.True(s.autorizar("operador", "operador"))
        ' admin signs in but holds no task, and a wrong password is refused.
        Assert.False(s.autorizar("admin", "admin"))
        ' A wrong password raises Dal.LoginException instead of returning False.
        Assert.Throws(Of Dal.LoginException)(Function() s.autorizar("operador", "otra"))
    End Sub

    <Fact>
    Public Sub Catalogo_categorias_se_renombran_con_sus_productos_y_no_se_borran_en_uso()
        Dim c = nuevaCategoria("CAT")
        ' "CAT " has 4 characters; the product is placed in the new category so the category is in
        ' use.
        Dim p = nuevoProducto("CAT-" & c.id.Substring(4), 10, c.id)
        Assert.Contains(Categoria.lista().Rows.Cast(Of DataRow), Function(r) CStr(r("id")) = c.id)
        Dim e As New Gui.EditarCategoria(False, c.id)
        ctl(Of TextBox)(e, "txtCategoria").Text = c.id & " NUEVA"
        conMensajes(Sub() llamar(e, "guardar"))
        ' Renaming the category also renames it on its products.
        Assert.Equal(c.id & " NUEVA", New Producto(p.id).categoria)
        ' The old name no longer resolves to a category.
        Assert.Null(Categoria.por_nombre(c.id))
        ' The renamed category still has a product, so deleting it raises
        ' Dal.LlaveForaneaException.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Categoria(c.id & " NUEVA").delete())
        ' A category needs a name.
        Dim vacia As New Categoria("")
        Assert.Throws(Of CampoRequeridoException)(Sub() vacia.insert())
    End Sub

    <Fact>
    Public Sub Catalogo_campos_adicionales_de_categoria_se_ordenan()
        Dim c = nuevaCategoria("ORDEN")
        ' Fields are inserted in this order, and the list returns them in that same order.
        For Each nombre In {"Talla", "Color", "Material"}
            Dim campo As New CampoAdicionalCategoria()
            campo.categoria = c.id
            campo.nombre = nombre
            campo.insert()
        Next
        Dim nombres = Function() c.listaCamposAdicionales().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))).ToArray()
        Assert.Equal(New String() {"Talla", "Color", "Material"}, nombres())
        Dim idMaterial = CInt(c.listaCamposAdicionales().Rows(2)("id"))
        ' Moving Material (third) up swaps it with Color: Talla, Material, Color.
        c.subirOrdenCampoAdicional(idMaterial)
        Assert.Equal(New String() {"Talla", "Material", "Color"}, nombres())
        ' Moving the first field (Talla) down swaps it with Material: Material, Talla, Color.
        c.bajarOrdenCampoAdicional(CInt(c.listaCamposAdicionales().Rows(0)("id")))
        Assert.Equal(New String() {"Material", "Talla", "Color"}, nombres())
        ' The first one can't go up.
        c.subirOrdenCampoAdicional(idMaterial)
        Assert.Equal(New String() {"Material", "Talla", "Color"}, nombres())
        ' At least one category now has extra fields.
        Assert.True(Categoria.existenCamposAdicionales())
    End Sub

    <Fact>
    Public Sub Catalogo_grupos_de_categorias_se_crean_y_agrupan_la_seleccion()
        ' Category groups are switched on in parametros before the group editor and the Categorias
        ' form are used.
        parametro("usar_grupos_categorias", True)
        Dim c = nuevaCategoria("AGRUPAR")
        ' "AGRUPAR " has 8 characters, so the group name reuses the category's random suffix.
        Dim grupo = "GRUPO " & c.id.Substring(8)
        Dim g As New Gui.EditarCategoriaGrupo()
        ctl(Of TextBox)(g, "txtCategoria").Text = grupo
        conMensajes(Sub() llamar(g, "guardar"))
        g.Close()
        Dim f As New Gui.Categorias()
        f.Show()
        ' The new group appears in the lstGrupos source of the Categorias form.
        Assert.Contains(CType(ctl(Of ListBox)(f, "lstGrupos").DataSource, DataTable).Rows.Cast(Of DataRow), Function(r) CStr(r("id")) = grupo)
        ' "Agrupar" moves the selected categories into the group picked.
        Dim lista = ctl(Of ListBox)(f, "lstCategorias")
        lista.ClearSelected()
        ' ClearSelected then SelectedValue leaves only this category selected for agrupar.
        lista.SelectedValue = c.id
        conMensajes(Sub() llamar(f, "agrupar", New List(Of String) From {grupo}))
        Assert.Equal(grupo, New Categoria(c.id).grupo)
        ' A group that still holds categories is not deleted.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New CategoriaGrupo(grupo).delete())
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_redondeo_por_lista_y_excepciones_de_categoria()
        Dim c = nuevaCategoria("REDONDEO")
        ' "REDONDEO " has 9 characters; the product is in the category that gets its own exception
        ' below.
        Dim p = nuevoProducto("RED-" & c.id.Substring(9), 99.99D, c.id)
        Dim lista As New ListaPrecios()
        lista.nombre = "LISTA " & c.id
        lista.porcentaje = 0.1D
        lista.redondear = 5
        lista.insert()
        ' 99.99 less 10% is 89.991, rounded to a whole unit.
        Assert.Equal(90D, Producto.precio_actual(p.id, lista.id))
        Dim excepcion As New ListaPreciosCategoria()
        excepcion.lista_precios = lista.id
        excepcion.categoria = c.id
        excepcion.porcentaje = 0.2D
        excepcion.redondeo = 2
        excepcion.insert()
        ' 99.99 less 20% is 79.992, rounded to 0.10.
        Assert.Equal(80D, Producto.precio_actual(p.id, lista.id))
        ' The category line shows its rounding by label, "A 0.10", not by the id 2 that was
        ' stored.
        Assert.Equal("A 0.10", ListaPreciosCategoria.lineas(c.id).Rows(0)("redondeo"))
        Dim precios = Producto.listaPrecios(p.id, lista.id)
        ' The card price stays the product's 99.99; the discount is 99.99 − 80 = 19.99.
        Assert.Equal(99.99D, precios.precioFicha)
        Assert.Equal(19.99D, precios.descuento)
        ' A deactivated product has no row in the list: its prices there are zero.
        sql("UPDATE productos SET desactivado = true WHERE id = @p0", p.id)
        precios = Producto.listaPrecios(p.id, lista.id)
        Assert.Equal(0D, precios.precioActual)
        Assert.Equal(0D, precios.precioFicha)
    End Sub

    <Fact>
    Public Sub Catalogo_ListasPreciosAdmin_aplica_porcentaje_y_precio_y_quita_excepciones()
        Dim c = nuevaCategoria("ADMIN")
        ' "ADMIN " has 6 characters; the product's base price is 200.
        Dim p = nuevoProducto("ADM-" & c.id.Substring(6), 200, c.id)
        Dim f As New Gui.ListasPreciosAdmin()
        f.Show()
        ' The list being edited is the one active in the combo when the form opens.
        Dim lista = CInt(ctl(Of ComboBox)(f, "cbbListaActiva").SelectedValue)
        Dim dgv = ctl(Of DataGridView)(f, "dgvLista")
        ' id_item holds product ids and category ids alike, so the same helper selects either kind
        ' of row.
        seleccionar(dgv, "id_item", p.id)
        ' A 25% percentage on a product priced 200 gives 150.
        llamar(f, "aplicar", 0.25D, Gui.SeleccionarDescuento.mostrar.Porcentaje)
        Assert.Equal(150D, Producto.precio_actual(p.id, lista))
        seleccionar(dgv, "id_item", p.id)
        ' An amount sets a fixed price of 175 for the product in this list.
        llamar(f, "aplicar", 175D, Gui.SeleccionarDescuento.mostrar.Monto)
        Assert.Equal(175D, Producto.precio_actual(p.id, lista))
        seleccionar(dgv, "id_item", c.id)
        ' Applied to the category row, 50% is stored as the category's exception in
        ' listas_precios_categorias.
        llamar(f, "aplicar", 0.5D, Gui.SeleccionarDescuento.mostrar.Porcentaje)
        Assert.Equal(0.5D, CDec(sql("SELECT porcentaje FROM listas_precios_categorias WHERE categoria = @p0 AND lista_precios = @p1", c.id, lista)))
        ' The product's own exception wins over its category's; removing it leaves the category's.
        Assert.Equal(175D, Producto.precio_actual(p.id, lista))
        ' A rounding picked for the selection is stored; cancelling the choice leaves it.
        Dim redondeo = Function() CInt(sql("SELECT redondeo FROM listas_precios_productos WHERE producto = @p0 AND lista_precios = @p1", p.id, lista))
        seleccionar(dgv, "id_item", p.id)
        llamar(f, "CambiarredondeoToolStripMenuItem_Click", f, EventArgs.Empty)
        ' The rounding dialog is reached as the form's f_redondeo field; choosing id 2 and
        ' accepting stores 2 on the product's exception.
        ctl(Of ComboBox)(ctl(Of Form)(f, "f_redondeo"), "comboSeleccion").SelectedValue = 2
        ctl(Of Button)(ctl(Of Form)(f, "f_redondeo"), "btnAceptar").PerformClick()
        Assert.Equal(2, redondeo())
        seleccionar(dgv, "id_item", p.id)
        llamar(f, "CambiarredondeoToolStripMenuItem_Click", f, EventArgs.Empty)
        ' Cancelling leaves the stored rounding at 2.
        ctl(Of Button)(ctl(Of Form)(f, "f_redondeo"), "btnCancelar").PerformClick()
        Assert.Equal(2, redondeo())
        seleccionar(dgv, "id_item", p.id)
        conMensajes(Sub() llamar(f, "QuitarListaToolStripMenuItem_Click", f, EventArgs.Empty))
        ' Without the product's exception the category's 50% applies: 200 × 0.5 = 100.
        Assert.Equal(100D, Producto.precio_actual(p.id, lista))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_EditarListaPrecios_crea_la_lista()
        Dim f As New Gui.EditarListaPrecios(Integer.MinValue)
        Dim nombre = "LISTA NUEVA " & Guid.NewGuid.ToString("N").Substring(0, 6)
        ctl(Of TextBox)(f, "txtNombre").Text = nombre
        conMensajes(Sub() llamar(f, "guardar"))
        Assert.Equal(1L, sql("SELECT count(*) FROM listas_precios WHERE nombre = @p0", nombre))
        ' Once this list is saved, ListaPrecios.hay_varias reports true.
        Assert.True(ListaPrecios.hay_varias())
    End Sub
#End Region

#Region "Descuentos por cantidad, límites y códigos de proveedores"
    <Fact>
    Public Sub Catalogo_descuento_por_cantidad_proyecta_el_precio()
        Dim p = nuevoProducto("DC-" & Guid.NewGuid.ToString("N").Substring(0, 6), 10)
        Dim d As New DescuentoCantidad()
        ' For every 2 units, 1 more is included at 100% off (porcentaje_descuento 1 with no
        ' amount).
        d.descripcion = "Lleve 3 pague 2 " & p.codigo
        d.por_cada = 2
        d.incluye = 1
        d.porcentaje_descuento = 1
        d.monto_descuento = 0
        ' Valid from yesterday to 30 days ahead, so it is in the VIGENTES list.
        d.fecha_inicio = Hoy.AddDays(-1)
        d.fecha_fin = Hoy.AddDays(30)
        d.insert()
        Dim dp As New DescuentoCantidadProducto()
        dp.descuento = d.id
        dp.producto = p.id
        dp.insert()
        Assert.Contains(DescuentoCantidad.listaDescuentos(DescuentoCantidad.VIGENTES).Rows.Cast(Of DataRow), Function(r) CInt(r("id")) = d.id)
        Dim f As New Gui.EditarDescuentoCantidad(d.id)
        ctl(Of General.Controles.TextBoxDecimal)(f, "txtPrecioCalcular").Numero = 10
        ' cargarCalcular fills the projection grid for the unit price typed, 10.
        llamar(f, "cargarCalcular")
        Dim calculo = CType(ctl(Of DataGridView)(f, "dgvCalculo").DataSource, DataView)
        Dim tres = calculo.Cast(Of DataRowView).First(Function(r) CDec(r("cantidad")) = 3)
        ' Three units: 1 free, so 2 × 10 = 20.
        Assert.Equal(1D, CDec(tres("con_descuento")))
        Assert.Equal(20D, CDec(tres("total")))
        Dim seis = calculo.Cast(Of DataRowView).First(Function(r) CDec(r("cantidad")) = 6)
        ' Six units: 2 free, so 4 × 10 = 40.
        Assert.Equal(40D, CDec(seis("total")))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_EditarDescuentoCantidad_guarda_una_vez_y_despues_actualiza()
        Dim nombre = "Descuento " & Guid.NewGuid.ToString("N").Substring(0, 6)
        Dim f As New Gui.EditarDescuentoCantidad()
        ctl(Of TextBox)(f, "txtDescripcion").Text = nombre
        ' The first save inserts the discount; the second, after changing the text, must update
        ' that same row.
        llamar(f, "guardar")
        ctl(Of TextBox)(f, "txtDescripcion").Text = nombre & " editado"
        llamar(f, "guardar")
        ' LIKE on the original name also matches the edited text, so a count of 1 proves no second
        ' row was inserted.
        Assert.Equal(1L, sql("SELECT count(*) FROM motor.descuentos_cantidad WHERE descripcion LIKE @p0", nombre & "%"))
        Assert.Equal(nombre & " editado", sql("SELECT descripcion FROM motor.descuentos_cantidad WHERE descripcion LIKE @p0", nombre & "%"))
        ' An amount discount switched to percentage keeps no amount.
        ctl(Of RadioButton)(f, "rbMonto").Checked = True
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMonto").Numero = 5
        ' The Validated handler is called directly with no sender, so the amount 5 is taken before
        ' saving.
        llamar(f, "txtMonto_Validated", Nothing, EventArgs.Empty)
        llamar(f, "guardar")
        Assert.Equal(5D, CDec(sql("SELECT monto_descuento FROM motor.descuentos_cantidad WHERE descripcion LIKE @p0", nombre & "%")))
        ' Switching to percentage and saving writes monto_descuento as 0.
        ctl(Of RadioButton)(f, "rbPorcentaje").Checked = True
        llamar(f, "guardar")
        Assert.Equal(0D, CDec(sql("SELECT monto_descuento FROM motor.descuentos_cantidad WHERE descripcion LIKE @p0", nombre & "%")))
        f.Close()
    End Sub

    ''' <summary>On the discounts screen a date action with no row selected changes nothing, and a deleted discount leaves the list.</summary>
    <Fact>
    Public Sub Catalogo_DescuentosAdmin_fechas_sin_seleccion_y_eliminar()
        Dim d As New DescuentoCantidad()
        d.descripcion = "Admin " & Guid.NewGuid.ToString("N").Substring(0, 6)
        d.por_cada = 2
        d.incluye = 1
        d.porcentaje_descuento = 1
        d.monto_descuento = 0
        d.fecha_inicio = Hoy.AddDays(-1)
        d.fecha_fin = Hoy.AddDays(30)
        d.insert()
        Dim f As New Gui.DescuentosAdmin()
        f.Show()
        Dim dgv = ctl(Of DataGridView)(f, "dgvLista")
        ' No row is selected when the date action runs.
        dgv.ClearSelection()
        llamar(f, "QuitarFechasToolStripMenuItem_Click", Nothing, EventArgs.Empty)
        ' The end date keeps its original day; .Date drops the time, since the stored value is a
        ' date.
        Assert.Equal(Hoy.AddDays(30).Date, CDate(sql("SELECT fecha_fin FROM motor.descuentos_cantidad WHERE id = @p0", d.id)))
        ' The search text narrows the grid to this discount before it is selected and deleted.
        ctl(Of TextBox)(f, "txtBuscar").Text = d.descripcion
        seleccionar(dgv, "id", d.id)
        conMensajes(Sub() llamar(f, "eliminar"))
        ' After deletion the row is gone from the grid's bound DataView.
        Assert.DoesNotContain(CType(dgv.DataSource, DataView).Cast(Of DataRowView), Function(r) CInt(r("id")) = d.id)
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_limites_de_descuento_por_producto_categoria_y_catalogo()
        Dim c = nuevaCategoria("LIMITE")
        ' "LIMITE " has 7 characters.
        Dim p = nuevoProducto("LIM-" & c.id.Substring(7), 10, c.id)
        ' The filter quotes the id because the id column holds product ids and category names
        ' alike. The lambda calls lista again each time, so every check reads fresh rows.
        Dim fila = Function() LimitesDescuentoProductos.lista().Select("tipo = 'Producto' AND id = '" & p.id & "'")(0)
        ' With no exception of its own, the product falls under the catalogue-wide limit.
        Assert.Equal("Catálogo", fila()("excepcion"))
        Dim f As New Gui.LimitesDescuentosProductos()
        f.Show()
        Dim dgv = ctl(Of DataGridView)(f, "dgvLista")
        seleccionar(dgv, "id", c.id)
        llamar(f, "aplicar", 0.15D, Gui.SeleccionarDescuento.mostrar.Porcentaje)
        ' A 15% limit on the category becomes the product's source, with porcentaje 0.15.
        Assert.Equal("Categoría", fila()("excepcion"))
        Assert.Equal(0.15D, CDec(fila()("porcentaje")))
        seleccionar(dgv, "id", p.id)
        llamar(f, "aplicar", 5D, Gui.SeleccionarDescuento.mostrar.Monto)
        ' An amount limit of 5 on the product itself now takes over from the category's.
        Assert.Equal("Producto", fila()("excepcion"))
        Assert.Equal(5D, CDec(fila()("monto")))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_codigos_de_proveedores_se_buscan_y_no_se_repiten()
        ' A plain contact row serves as the supplier; its id also makes the product and supplier
        ' codes unique.
        Dim proveedor = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES ('Proveedor', 'Códigos') RETURNING id"))
        Dim p = nuevoProducto("PRV-" & proveedor)
        Dim cp As New CodigoProveedor()
        cp.proveedor = proveedor
        cp.producto = p.id
        cp.codigo = "ABC-" & proveedor
        cp.insert()
        Assert.Equal(1, CodigoProveedor.lista(proveedor).Rows.Count)
        Dim fila = Producto.listaCompras(proveedor).Select("id = " & p.id)(0)
        ' listaCompras shows the supplier's code for the product in codigos_proveedores.
        Assert.Equal("ABC-" & proveedor, fila("codigos_proveedores"))
        Dim otro As New CodigoProveedor()
        otro.proveedor = proveedor
        otro.producto = p.id
        otro.codigo = "ABC-" & proveedor
        ' The same supplier, product and code a second time raises Dal.LlaveDuplicadaException.
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() otro.insert())
    End Sub
#End Region


#Region "Exportar, importar y sincronizar"
    <Fact>
    Public Sub Catalogo_exporta_las_existencias_de_una_bodega_a_texto()
        Dim b = nuevaBodega("Bodega exportar " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("EXP-" & b)
        nuevoAjuste(b, p.id, 7)
        ' Stock per product is exported for a list of warehouse ids, here just the one.
        Dim tabla = Producto.exportar_existencias(New List(Of Integer) From {b})
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "existencias-" & b & ".q3")
        ' The table is written as text with ";" between fields.
        Call New ExportarTexto(archivo, tabla, False, ";").exportar()
        Dim lineas = IO.File.ReadAllLines(archivo)
        ' A line starts with the product's code and ends with the 7 units adjusted in.
        Assert.Contains(lineas, Function(l) l.StartsWith(p.codigo & ";") AndAlso l.EndsWith(";7"))
    End Sub

    <Fact>
    Public Sub Catalogo_ImportarExcelProductos_crea_categorias_y_productos_sin_repetir_codigos()
        Dim sufijo = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "productos-" & sufijo & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Productos")
        ' A titles row, two products, then a third row repeating the first product's code with
        ' different data.
        Dim filas = {New Object() {"categoria", "codigo", "nombre", "precio"},
                     New Object() {"Pinturas " & sufijo, "IMP1-" & sufijo, "Pintura roja", 45.5},
                     New Object() {"Pinturas " & sufijo, "IMP2-" & sufijo, "Pintura azul", 50},
                     New Object() {"Pinturas " & sufijo, "IMP1-" & sufijo, "Repetido", 1}}
        For i = 0 To filas.Length - 1
            Dim r = hoja.CreateRow(i)
            For j = 0 To 3
                ' Strings go in as text cells and numbers as numeric cells, so the price column
                ' reads as numbers.
                If TypeOf filas(i)(j) Is String Then r.CreateCell(j).SetCellValue(CStr(filas(i)(j))) Else r.CreateCell(j).SetCellValue(CDbl(filas(i)(j)))
            Next
        Next
        Using fs As New IO.FileStream(archivo, IO.FileMode.Create)
            libro.Write(fs)
        End Using

        Dim f As New Gui.ImportarExcelProductos()
        ' "Ignorar primera fila": the titles row is not imported.
        ctl(Of CheckBox)(f, "chkTitulos").Checked = True
        ctl(Of TextBox)(f, "txtArchivo").Text = archivo
        conMensajes(Sub() llamar(f, "leerArchivo"))
        ' Indexes 1 to 4 map the sheet's four columns in order to category, code, name and price.
        ctl(Of ComboBox)(f, "cbbOpcionCategoria").SelectedIndex = 1
        ctl(Of ComboBox)(f, "cbbOpcionCodigo").SelectedIndex = 2
        ctl(Of ComboBox)(f, "cbbOpcionNombre").SelectedIndex = 3
        ctl(Of ComboBox)(f, "cbbOpcionPrecio").SelectedIndex = 4
        conMensajes(Sub() llamar(f, "btnImportar_Click", f, EventArgs.Empty))
        ' Category names are stored in upper case, and the titles row produced no "CATEGORIA"
        ' category.
        Assert.NotNull(Categoria.por_nombre("PINTURAS " & sufijo))
        Assert.Null(Categoria.por_nombre("CATEGORIA"))
        Dim p1 = Producto.por_codigo("IMP1-" & sufijo)
        ' The first row for a repeated code wins: IMP1 keeps "Pintura roja" at 45.5, not the later
        ' "Repetido" at 1.
        Assert.Equal("Pintura roja", p1.nombre)
        Assert.Equal(45.5D, p1.precio)
        Assert.Equal("PINTURAS " & sufijo, p1.categoria)
        ' Integer division of the default units by themselves is 1 for any non-zero value and
        ' throws DivideByZeroException on zero, so this only passes when the imported product has
        ' non-zero default units.
        Assert.Equal(1, p1.unidadesDefault() \ p1.unidadesDefault())
        Assert.NotNull(Producto.por_codigo("IMP2-" & sufijo))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_ImportarExcelProductos_con_inventario_da_el_costo_escrito_a_los_productos()
        Dim sufijo = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "productos-" & sufijo & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim r = libro.CreateSheet("Productos").CreateRow(0)
        r.CreateCell(0).SetCellValue("COS-" & sufijo)
        r.CreateCell(1).SetCellValue("Brocha")
        ' A single data row with no titles, so chkTitulos stays unchecked.
        r.CreateCell(2).SetCellValue(20)
        Using fs As New IO.FileStream(archivo, IO.FileMode.Create)
            libro.Write(fs)
        End Using

        Dim f As New Gui.ImportarExcelProductos()
        ctl(Of TextBox)(f, "txtArchivo").Text = archivo
        conMensajes(Sub() llamar(f, "leerArchivo"))
        ' Indexes 1 to 3 map columns 0 to 2: code, name, price.
        ctl(Of ComboBox)(f, "cbbOpcionCodigo").SelectedIndex = 1
        ctl(Of ComboBox)(f, "cbbOpcionNombre").SelectedIndex = 2
        ctl(Of ComboBox)(f, "cbbOpcionPrecio").SelectedIndex = 3
        ' With no cost column, the cost typed beside it is every product's cost.
        ctl(Of CheckBox)(f, "chkLlevaInventario").Checked = True
        Dim costo = ctl(Of General.Controles.TextBoxDecimal)(f, "txtCosto")
        ' Ticking chkLlevaInventario enables the cost box.
        Assert.True(costo.Enabled)
        costo.numero = 12.5D
        conMensajes(Sub() llamar(f, "btnImportar_Click", f, EventArgs.Empty))
        Dim p = Producto.por_codigo("COS-" & sufijo)
        Assert.True(p.lleva_inventario)
        ' The typed 12.5 lands in costo_servicio of the imported product.
        Assert.Equal(12.5D, p.costo_servicio)
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_exporta_para_sincronizar_y_sincroniza_desde_el_archivo()
        Dim sufijo = Guid.NewGuid.ToString("N").Substring(0, 6).ToUpper
        Dim c = nuevaCategoria("SYNC")
        ' An apostrophe in the code and name reaches the file and the branch as one apostrophe.
        Dim p = nuevoProducto("SYNC-" & sufijo & " 1/2'", 33, c.id)
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "catalogo-" & sufijo & ".q3")
        ' In .NET, ReportProgress throws on a BackgroundWorker unless WorkerReportsProgress is
        ' True, so it is set here.
        Dim bw As New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True}
        ' The catalogue is exported to a file for the price list ListaPrecios.NoAsignada.
        Call New ExportarSqlite(archivo).catalogo(ListaPrecios.NoAsignada, bw)
        Assert.True(IO.File.Exists(archivo))
        ' At the branch the product changed; synchronizing brings back the central one.
        sql("UPDATE productos SET nombre = 'cambiado', precio = 1 WHERE id = @p0", p.id)
        ' The product's supplier codes are also removed locally before reading the file back.
        sql("DELETE FROM productos_codigos_proveedores WHERE producto = @p0", p.id)
        ' Importing from the file restores the name and the price 33 exported above.
        ImportarSqlite.catalogo(archivo, bw)
        Dim leido As New Producto(p.id)
        Assert.Equal(p.nombre, leido.nombre)
        Assert.Equal(33D, leido.precio)
    End Sub
#End Region

#Region "Imágenes y etiquetas"
    <Fact>
    Public Sub Catalogo_imagenes_se_agregan_renumeran_y_llevan_texto()
        Dim carpeta = IO.Path.Combine(IO.Path.GetTempPath(), "imagenes-" & Guid.NewGuid.ToString("N").Substring(0, 6))
        IO.Directory.CreateDirectory(carpeta)
        ' Images for documents are stored in this temporary folder for this test.
        parametro("carpeta_imagenes_documentos", carpeta)
        Dim p = nuevoProducto("IMG-" & IO.Path.GetFileName(carpeta))
        For i = 1 To 3
            ' Three white JPEGs named productos-{id}-1 to 3, the pattern the image editor lists.
            imagen(IO.Path.Combine(carpeta, String.Format("productos-{0}-{1}.jpg", p.id, i)), System.Drawing.Color.White)
        Next
        ' A file that is not a picture is listed too, without its thumbnail.
        IO.File.WriteAllText(IO.Path.Combine(carpeta, String.Format("productos-{0}-1.jpg", p.id)), "no es una imagen")
        Dim f As New Gui.EditarImagenes(p)
        f.Show()
        Dim lista = ctl(Of ListView)(f, "lstImagenes")
        ' All three files are listed, including the one that is not a picture.
        Assert.Equal(3, lista.Items.Count)
        lista.Items(0).Selected = True
        ' The first item is selected and deleted.
        conMensajes(Sub() llamar(f, "btnEliminar_Click", f, EventArgs.Empty))
        Assert.Equal(2, lista.Items.Count)
        ' The rest are numbered 1 and 2 again.
        Assert.True(IO.File.Exists(IO.Path.Combine(carpeta, String.Format("productos-{0}-2.jpg", p.id))))
        Assert.False(IO.File.Exists(IO.Path.Combine(carpeta, String.Format("productos-{0}-3.jpg", p.id))))
        f.Close()

        ' Text goes on the images; the originals are kept and "Quitar texto" puts them back.
        Dim texto As New Gui.AgregarTextoImagen(New List(Of Producto) From {New Producto(p.id)})
        ' aplicar returns 2, one for each image left after the deletion.
        Assert.Equal(2, texto.aplicar())
        Dim primera = IO.Path.Combine(carpeta, String.Format("productos-{0}-1.jpg", p.id))
        Dim original = IO.Path.Combine(carpeta, "originales", IO.Path.GetFileName(primera))
        Assert.True(IO.File.Exists(original))
        ' The copy in "originales" differs from the image that now carries text.
        Assert.NotEqual(IO.File.ReadAllBytes(original), IO.File.ReadAllBytes(primera))
        Dim cat As New Gui.Catalogo()
        seleccionar(ctl(Of DataGridView)(cat, "dgvLista"), "id", p.id)
        conMensajes(Sub() llamar(cat, "QuitarTextoDeSelecciónToolStripMenuItem_Click", cat, EventArgs.Empty))
        ' After "Quitar texto" from the catalogue, the image's bytes match the kept original
        ' again.
        Assert.Equal(IO.File.ReadAllBytes(original), IO.File.ReadAllBytes(primera))
        ' The "Con imágenes" state lists it, and only it.
        Dim filtro = ctl(Of ComboBox)(cat, "cbbFiltro")
        Dim grilla = ctl(Of DataGridView)(cat, "dgvLista")
        filtro.SelectedValue = CInt(Producto.EstadosExistencias.ConImagenes)
        Dim fila = grilla.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id").Value) = p.id)
        Assert.True(fila.Visible)
        ' Exactly one visible row, and the status label's count agrees.
        Assert.Equal(1, grilla.Rows.GetRowCount(DataGridViewElementStates.Visible))
        Assert.Equal("1", ctl(Of ToolStripStatusLabel)(cat, "ToolStripCuenta").Text)
        ' With no image left, nothing is listed, and "Sin imágenes" lists every product again.
        For Each archivo In IO.Directory.GetFiles(carpeta)
            ' Only files directly in the folder are deleted, which removes every product image the
            ' editor lists.
            IO.File.Delete(archivo)
        Next
        filtro.SelectedValue = CInt(Producto.EstadosExistencias.Todos)
        filtro.SelectedValue = CInt(Producto.EstadosExistencias.ConImagenes)
        Assert.Equal(0, grilla.Rows.GetRowCount(DataGridViewElementStates.Visible))
        Assert.Equal("0", ctl(Of ToolStripStatusLabel)(cat, "ToolStripCuenta").Text)
        filtro.SelectedValue = CInt(Producto.EstadosExistencias.SinImagenes)
        ' Under SinImagenes the product is visible again.
        Assert.True(grilla.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id").Value) = p.id).Visible)
        cat.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_etiquetas_en_serie_se_previsualizan_con_el_producto()
        Dim p = nuevoProducto("ETQ-" & Guid.NewGuid.ToString("N").Substring(0, 6), 25)
        Dim cat As New Gui.Catalogo()
        seleccionar(ctl(Of DataGridView)(cat, "dgvLista"), "id", p.id)
        ' conDialogos answers the InputBoxNumero that imprimir_en_serie opens: 3 copies, then
        ' Aceptar.
        conDialogos(Of General.Controles.InputBoxNumero)(Sub() llamar(cat, "imprimir_en_serie"),
                    Sub(d)
                        ctl(Of General.Controles.TextBoxInteger)(d, "txtInput").Numero = 3
                        ctl(Of Button)(d, "btnAceptar").PerformClick()
                    End Sub)
        Dim datos = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(cat, "ReportManager1").DataSources("Datos"), DataTable)
        ' The label data holds one row per copy: 3 rows, each with the product's code.
        Assert.Equal(3, datos.Rows.Count)
        Assert.Equal(p.codigo, datos.Rows(0)("codigo"))
        ' The preview is the last PreviewReport opened and is closed so it doesn't linger into
        ' other tests.
        Dim vista = Application.OpenForms.OfType(Of PreviewReport).LastOrDefault()
        Assert.NotNull(vista)
        vista.Close()
        cat.Close()
    End Sub
#End Region

#Region "Búsqueda de productos (F3)"
    <Fact>
    Public Sub Catalogo_BusquedaProductos_muestra_existencias_por_bodega_y_entrega_el_elegido()
        Dim b1 = nuevaBodega("Bodega busqueda A " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim b2 = nuevaBodega("Bodega busqueda B " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("BUS-" & b1)
        nuevoAjuste(b1, p.id, 4)
        nuevoAjuste(b2, p.id, 6)
        ' The sale of 1 in the first warehouse leaves 4 − 1 = 3 there; the second keeps its 6.
        venta(b1, p.id, 1, 100, Hoy)
        ' The search lists one row per product and warehouse, so this product has 2 rows.
        Dim f As New Gui.BusquedaProductos(True)
        Dim filas = CType(ctl(Of DataGridView)(f, "dgvProductos").DataSource, DataView).Cast(Of DataRowView).Where(Function(r) CInt(r("id")) = p.id).ToList()
        Assert.Equal(2, filas.Count)
        Assert.Equal(3D, CDec(filas.First(Function(r) CInt(r("id_bodega")) = b1)("existencia")))
        Assert.Equal(6D, CDec(filas.First(Function(r) CInt(r("id_bodega")) = b2)("existencia")))
        Dim elegido As Object = Nothing
        ' The handler captures the id that the seleccionado event passes.
        AddHandler f.seleccionado, Sub(id) elegido = id
        Dim dgv = ctl(Of DataGridView)(f, "dgvProductos")
        ' Any cell of the product's row can be current; column 2 is used here.
        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id").Value) = p.id).Cells(2)
        ' Enter on the grid raises seleccionado with the current row's product id.
        llamar(f, "dgvProductos_KeyDown", dgv, New KeyEventArgs(Keys.Enter))
        Assert.Equal(p.id, CInt(elegido))
        f.Close()
    End Sub
#End Region

#Region "Bodegas, motivos y documentos de inventario"
    <Fact>
    Public Sub Catalogo_EditarBodega_crea_la_bodega_que_no_se_borra_con_movimientos()
        Dim f As New Gui.EditarBodega()
        Dim nombre = "Bodega nueva " & Guid.NewGuid.ToString("N").Substring(0, 6)
        ctl(Of TextBox)(f, "txtNombre").Text = nombre
        conMensajes(Sub() llamar(f, "guardar"))
        Dim id = CInt(sql("SELECT id FROM bodegas WHERE nombre = @p0", nombre))
        Assert.Contains(Bodega.lista().Rows.Cast(Of DataRow), Function(r) CInt(r("id")) = id)
        ' listaBusqueda puts a first row with id -1 carrying the given label, ahead of the real
        ' warehouses.
        Assert.Equal(-1, CInt(Bodega.listaBusqueda("< todas >").Rows(0)("id")))
        nuevoAjuste(id, nuevoProducto("BOD-" & id).id, 1)
        ' A warehouse with movements raises Dal.LlaveForaneaException on delete.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Bodega(id).delete())
        ' Without a name nothing is saved.
        Dim vacia As New Gui.EditarBodega()
        ' An unnamed warehouse yields exactly one message from guardar.
        Assert.Single(conMensajes(Sub() llamar(vacia, "guardar")))
    End Sub

    <Fact>
    Public Sub Catalogo_ajuste_con_lineas_mueve_la_existencia_segun_el_motivo()
        Dim b = nuevaBodega("Bodega ajuste " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("AJ-" & b)
        Dim motivo As New MotivoAjuste()
        motivo.nombre = "MERMA " & b
        ' A motive with saldo -1 takes stock; afecta_costo is False.
        motivo.saldo = -1
        motivo.afecta_costo = False
        motivo.insert()
        Dim f As New Gui.EditarAjuste()
        ctl(Of ComboBox)(f, "cbbBodega").SelectedValue = b
        ' The header is saved with the positive motive, and its id is then read back as the
        ' warehouse's highest adjustment id.
        ctl(Of ComboBox)(f, "cbbMotivo").SelectedValue = MotivoAjuste.POSITIVO
        conMensajes(Sub() llamar(f, "guardar"))
        Dim idAjuste = CInt(sql("SELECT max(id) FROM ajustes WHERE bodega = @p0", b))
        Dim lf As New Gui.EditarLineasAjuste(New Ajuste(idAjuste))
        ctl(Of ComboBox)(lf, "cbbCodigo").SelectedValue = p.id
        ctl(Of General.Controles.TextBoxDecimal)(lf, "txtCantidad").Numero = 8
        ' One line of 8 under the positive motive gives 8 in stock.
        conMensajes(Sub() llamar(lf, "btnGuardar_Click", lf, EventArgs.Empty))
        Assert.Equal(8D, existencia(p.id, b))
        nuevoAjuste(b, p.id, 3, motivo.id)
        ' 3 taken under the new motive: 8 − 3 = 5.
        Assert.Equal(5D, existencia(p.id, b))
        ' An adjustment dated in a closed month is refused.
        Dim cerrado As New Ajuste()
        cerrado.numero = "X" & b
        ' mesCerrado supplies a date in a closed month, so insert raises MesCerradoException
        ' before anything is stored.
        cerrado.fecha = mesCerrado()
        cerrado.bodega = b
        cerrado.motivo = motivo.id
        Assert.Throws(Of MesCerradoException)(Sub() cerrado.insert())
        lf.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_conteo_genera_los_ajustes_positivo_y_negativo()
        Dim b = nuevaBodega("Bodega conteo " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim sobra = nuevoProducto("CS-" & b)
        Dim falta = nuevoProducto("CF-" & b)
        Dim igual = nuevoProducto("CI-" & b)
        ' Stock is set a day earlier, so today's count compares against 2, 10 and 4.
        nuevoAjuste(b, sobra.id, 2, fecha:=Hoy.AddDays(-1))
        nuevoAjuste(b, falta.id, 10, fecha:=Hoy.AddDays(-1))
        nuevoAjuste(b, igual.id, 4, fecha:=Hoy.AddDays(-1))
        Dim c As New Conteo()
        c.numero = Conteo.siguiente()
        c.bodega = b
        c.fecha_emision = Hoy
        c.fecha_operacion = Hoy
        c.usuario = "operador"
        c.insert()
        ' Counted today: 5, 7 and 4, giving differences +3, −3 and 0.
        For Each par In {Tuple.Create(sobra.id, 5D), Tuple.Create(falta.id, 7D), Tuple.Create(igual.id, 4D)}
            Dim l As New LineaConteo()
            l.idRelacion = c.id
            l.producto = par.Item1
            l.cantidad = par.Item2
            l.insert()
        Next
        Dim lineas = Conteo.lineas(c.id, b, Hoy)
        Assert.Equal(-3D, CDec(lineas.Select("id_producto = " & falta.id)(0)("diferencia")))
        ' The totals split the differences into Positivo (+3) and Negativo (−3).
        Dim totales = New Conteo(c.id).totalesExistenciasDiferenciasCosto(True)
        Assert.Equal(3D, totales("Positivo").diferencia)
        Assert.Equal(-3D, totales("Negativo").diferencia)
        Dim f As New Gui.EditarConteo(c.id)
        ' generarAjustes brings each product's stock to what was counted.
        conMensajes(Sub() llamar(f, "generarAjustes"))
        Assert.Equal(5D, existencia(sobra.id, b))
        Assert.Equal(7D, existencia(falta.id, b))
        Assert.Equal(4D, existencia(igual.id, b))
        ' Two adjustments are created, one positive and one negative; the product with no
        ' difference adds none.
        Assert.Equal(2L, sql("SELECT count(*) FROM ajustes WHERE bodega = @p0 AND descripcion LIKE 'AJUSTE POR DIFERENCIAS%'", b))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_movimiento_entre_bodegas_revisa_la_existencia_del_origen()
        ' Stock is required in the origin, so a transfer larger than its stock is refused.
        parametro("requerir_existencias_al_vender", True)
        Dim origen = nuevaBodega("Bodega origen " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim destino = nuevaBodega("Bodega destino " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("MOV-" & origen)
        nuevoAjuste(origen, p.id, 5)
        Dim m As New MovimientoBodega()
        m.bodega_origen = origen
        m.bodega_destino = destino
        m.usuario = "operador"
        m.insert()
        Dim lf As New Gui.EditarLineasMovimientoBodega(m)
        ctl(Of ComboBox)(lf, "cbbCodigo").SelectedValue = p.id
        ctl(Of General.Controles.TextBoxDecimal)(lf, "txtCantidad").Numero = 8
        ' 8 requested against 5 in the origin gives one message and saves no line.
        Assert.Single(conMensajes(Sub() llamar(lf, "btnGuardar_Click", lf, EventArgs.Empty)))
        Assert.Equal(0, m.total_lineas())
        ctl(Of General.Controles.TextBoxDecimal)(lf, "txtCantidad").Numero = 3
        conMensajes(Sub() llamar(lf, "btnGuardar_Click", lf, EventArgs.Empty))
        ' 3 moved: the origin drops 5 → 2 and the destination rises to 3.
        Assert.Equal(2D, existencia(p.id, origen))
        Assert.Equal(3D, existencia(p.id, destino))
        lf.Close()

        ' The lines can come from a sheet; "Ignorar primera fila" skips its titles row.
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "movimiento-" & origen & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Lineas")
        hoja.CreateRow(0).CreateCell(0).SetCellValue("codigo")
        hoja.GetRow(0).CreateCell(1).SetCellValue("cantidad")
        hoja.CreateRow(1).CreateCell(0).SetCellValue(p.codigo)
        ' The sheet moves 2 more units of the same product on the same transfer.
        hoja.GetRow(1).CreateCell(1).SetCellValue(2)
        Using fs As New IO.FileStream(archivo, IO.FileMode.Create)
            libro.Write(fs)
        End Using
        Dim fx As New Gui.ImportarExcelLineasMovimientoBodega(m)
        ctl(Of CheckBox)(fx, "chkTitulos").Checked = True
        ctl(Of TextBox)(fx, "txtArchivo").Text = archivo
        ' leerArchivo loads the sheet; indexes 1 and 2 then map its code and quantity columns.
        llamar(fx, "leerArchivo")
        ctl(Of ComboBox)(fx, "cbbOpcionCodigo").SelectedIndex = 1
        ctl(Of ComboBox)(fx, "cbbOpcionCantidad").SelectedIndex = 2
        conMensajes(Sub() llamar(fx, "btnImportar_Click", fx, EventArgs.Empty))
        Assert.Equal(0D, existencia(p.id, origen))
        ' After the import the origin has 2 − 2 = 0 and the destination 3 + 2 = 5.
        Assert.Equal(5D, existencia(p.id, destino))
        fx.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_movimiento_impreso_se_previsualiza_y_ya_no_admite_lineas()
        Dim origen = nuevaBodega("Bodega imprimir " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim destino = nuevaBodega("Bodega recibe " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("IMPR-" & origen)
        nuevoAjuste(origen, p.id, 4)
        Dim m As New MovimientoBodega()
        m.bodega_origen = origen
        m.bodega_destino = destino
        m.usuario = "operador"
        m.insert()
        Dim l As New LineaMovimientoBodega()
        l.idRelacion = m.id
        l.producto = p.id
        l.cantidad = 3
        l.insert()
        Dim f As New Gui.EditarMovimientoBodega(m.id)
        ' ver_reporte fills the report data, marks the transfer as printed and opens the preview.
        llamar(f, "ver_reporte")
        ' The preview shows the line and what is left in the origin; printing marks the transfer.
        Dim datos = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(f, "ReportManager1").DataSources("Datos"), DataTable)
        Assert.Equal(p.codigo, datos.Rows(0)("codigo"))
        ' existencia_origen is what the origin would keep after the line: 4 − 3 = 1.
        Assert.Equal(1D, CDec(datos.Rows(0)("existencia_origen")))
        Assert.True(CBool(sql("SELECT impreso FROM movimientos_bodega WHERE id = @p0", m.id)))
        Dim vista = Application.OpenForms.OfType(Of PreviewReport).LastOrDefault()
        Assert.NotNull(vista)
        vista.Close()
        ' A printed transfer takes no more lines.
        Dim otra As New LineaMovimientoBodega()
        otra.idRelacion = m.id
        otra.producto = p.id
        otra.cantidad = 1
        ' Once impreso is set, a further line raises ImpresoException.
        Assert.Throws(Of ImpresoException)(Sub() otra.insert())
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_salida_de_bodega_a_un_contacto_y_a_una_venta()
        Dim b = nuevaBodega("Bodega salida " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("SAL-" & b)
        nuevoAjuste(b, p.id, 10)
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES ('Cliente', 'Salida') RETURNING id"))
        Dim s As New SalidaBodega()
        s.numero = SalidaBodega.siguiente()
        s.fecha_emision = Hoy
        s.bodega = b
        s.contacto = cliente
        ' An exit to a contact marked not charged reads back as TipoCobro.NoCobrada.
        s.cobrada = False
        s.usuario = "operador"
        s.insert()
        Dim l As New LineaSalidaBodega()
        l.salida_bodega = s.id
        l.producto = p.id
        l.cantidad = 2
        l.insert()
        Assert.Equal(SalidaBodega.TipoCobro.NoCobrada, New SalidaBodega(s.id).tipo_cobro)
        ' The exit takes 2 of the 10 adjusted in.
        Assert.Equal(8D, existencia(p.id, b))

        ' Tied to a sale, the exit is filled from the sale's lines and issues what the sale moved.
        Dim idVenta = venta(b, p.id, 3, 100, Hoy)
        Dim sv As New SalidaBodega()
        sv.numero = SalidaBodega.siguiente()
        sv.fecha_emision = Hoy
        sv.bodega = b
        sv.venta = idVenta
        sv.usuario = "operador"
        ' insertar_y_llenar_lineas saves the header and copies the sale's lines: 3 units of the
        ' product.
        sv.insertar_y_llenar_lineas()
        Assert.Equal(3D, SalidaBodega.cantidad(p.id, sv.id))
        Assert.Equal(SalidaBodega.TipoCobro.Cobrada, New SalidaBodega(sv.id).tipo_cobro)
        ' After the sale and its exit, stock is 8 − 3 = 5. The 3 units were taken once, not twice.
        Assert.Equal(5D, existencia(p.id, b))
        ' Nothing is left to issue for that sale.
        Assert.Equal(0D, New Producto(p.id).disponibles_salida(idVenta))
    End Sub

    <Fact>
    Public Sub Catalogo_EditarSalidaBodega_nueva_exige_el_contacto_de_su_tipo()
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES ('Cliente', 'Editor salida') RETURNING id"))
        Dim f As New Gui.EditarSalidaBodega()
        ' The new exit form proposes a number; the test uses it to look for the saved row.
        Dim numero = ctl(Of TextBox)(f, "txtNumero").Text
        ' With no contact chosen, saving gives at least one message and stores nothing with that
        ' number.
        Dim mensajes = conMensajes(Sub() llamar(f, "guardar"))
        Assert.NotEmpty(mensajes)
        Assert.Equal(0L, sql("SELECT count(*) FROM salidas_bodega WHERE numero = @p0", numero))
        ' cliente_seleccionado receives the contact id; the following save stores it on the exit.
        llamar(f, "cliente_seleccionado", cliente)
        conMensajes(Sub() llamar(f, "guardar"))
        Assert.Equal(cliente, CInt(sql("SELECT contacto FROM salidas_bodega WHERE numero = @p0", numero)))
        f.Close()
    End Sub
#End Region

End Class
End Namespace
