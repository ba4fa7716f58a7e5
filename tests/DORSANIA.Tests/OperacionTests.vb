Namespace Operacion

''' <summary>
''' Operations and purchases: the day's operations (Operacion), purchases, expenses, special
''' invoices, purchases in dollars, supplier notes, purchase orders, expense categories,
''' withholdings, journal entries and the imports. Each test makes its own rows through the
''' program's classes (plain INSERTs only for other areas' catalogues) in the database that .ci/db
''' loads, dated hoy, in a year each test opens.
''' </summary>
Public Class OperacionTests
    Inherits Prueba

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test opens the year of hoy (2026) before
    ''' it runs. All the rows below are dated in that year.
    ''' </summary>
    Public Sub New()
        abrirAño(hoy.Year)
    End Sub

#Region "Ayudas"
    ''' <summary>Lets the windows' background work and messages run until listo holds.</summary>
    Private Shared Sub esperar(listo As Func(Of Boolean))
        ' Waits up to 60 seconds from the call. Each pass first checks listo, then pumps the
        ' message queue so that background workers and UI-thread callbacks can finish, then sleeps
        ' 20 ms so the loop does not spin. If listo is already true, it returns at once without
        ' pumping. If the deadline passes, it throws TimeoutException instead of hanging the test
        ' run.
        Dim hasta = Date.Now.AddSeconds(60)
        Do Until listo()
            Application.DoEvents()
            Threading.Thread.Sleep(20)
            If Date.Now > hasta Then Throw New TimeoutException()
        Loop
    End Sub

    ''' <summary>
    ''' Every document and filter uses this fixed date, so results do not depend on the machine's
    ''' clock. It falls on 10 March, which matters for tests that compare against end-of-month or
    ''' closed-month dates.
    ''' </summary>
    Private Shared ReadOnly hoy As Date = New Date(2026, 3, 10)

    ''' <summary>
    ''' Finds or creates an account. If the code already exists, its id is returned and nombre is
    ''' ignored. Otherwise a row is inserted with nombre, or "Cuenta " plus the code. This makes
    ''' repeated calls agree: cuenta("1.1.5") after asociaciones gives the same id that was written
    ''' into asociaciones_generales, so assertions on entry lines find that account.
    ''' </summary>
    Private Shared Function cuenta(codigo As String, Optional nombre As String = Nothing) As Integer
        ' sql returns Nothing when the query yields no row, which is what the IsNot Nothing test
        ' relies on.
        Dim id = sql("SELECT id FROM cuentas_contables WHERE codigo = @p0", codigo)
        If id IsNot Nothing Then Return CInt(id)
        Return CInt(sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES (@p0, @p1) RETURNING id", codigo, If(nombre, "Cuenta " & codigo)))
    End Function

    ''' <summary>The general accounts the automatic entries use.</summary>
    Private Shared Sub asociaciones()
        ' Points row 1 of asociaciones_generales at five accounts: IVA por cobrar, Proveedores,
        ' Caja, Inventario and Exento. Any test that calls generar_lineas or opens an entry calls
        ' this first, so the generated lines land on accounts the assertions can look up by code.
        ' Only row 1 is updated; no row is inserted.
        sql("UPDATE asociaciones_generales SET iva_cobrar = @p0, cuentas_pagar = @p1, caja = @p2, inventario = @p3, exento = @p4 WHERE id = 1",
            cuenta("1.1.5", "IVA por cobrar"), cuenta("2.1.1", "Proveedores"), cuenta("1.1.1", "Caja"),
            cuenta("1.1.4", "Inventario"), cuenta("5.9.9", "Exento"))
    End Sub

    ''' <summary>
    ''' Each call makes a new product priced at 10, because the callers pass codes from unico.
    ''' </summary>
    Private Shared Function producto(codigo As String) As Integer
        Dim id = CInt(sql("INSERT INTO productos (codigo, nombre, precio) VALUES (@p0, @p1, 10) RETURNING id", codigo, "Producto " & codigo))
        ' Gives the product a base unit 'UNIDADES' with factor 1. Line editors and imports read
        ' units from conversiones_producto, and test 1923 adds a second unit next to this one.
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", id)
        Return id
    End Function

    ''' <summary>
    ''' Builds and inserts a purchase (es_compra True) or an expense (False). The defaults are
    ''' document type 4, NIT 1234567, due days 0, date hoy and amount 0. Callers override only what
    ''' their case needs, by name, such as nuevaCompra(es_compra:=False, monto:=112).
    ''' </summary>
    Private Shared Function nuevaCompra(Optional es_compra As Boolean = True, Optional tipo As Integer = 4,
                                        Optional nit As String = "1234567", Optional vence As Integer = 0,
                                        Optional fecha As Date = Nothing, Optional monto As Decimal = 0) As Compra
        ' An omitted Date argument arrives as Nothing, which for a Date is its default value, so
        ' the check swaps in hoy. A caller therefore cannot ask for Date.MinValue explicitly.
        If fecha = Nothing Then fecha = hoy
        Dim c As New Compra
        c.es_compra = es_compra
        c.tipo_documento = tipo
        c.serie = "A"
        ' A unique number per call keeps series A plus NIT from repeating. Test 841 shows that a
        ' repeat of these values is refused with LlaveDuplicadaException.
        c.numero = unico("N")
        c.nit = nit
        c.nombre = "PROVEEDOR " & nit
        c.fecha_emision = fecha
        c.fecha_contable = fecha
        c.fecha_operacion = fecha
        ' All helper documents belong to operador, the user that Operacion's list and the imports
        ' are expected to show.
        c.usuario = "operador"
        c.vence = vence
        c.libro_iva = 3
        c.iva = 0.12D
        ' Purchases get -1 and expenses 0 as their category. The special-invoice tests later
        ' replace it with a real Egreso id through update.
        c.egreso = If(es_compra, -1, 0)
        c.bodega = 1
        c.empresa = Sesion.empresa.id
        c.monto = monto
        c.insert()
        Return c
    End Function

    ''' <summary>A supplier credit note of the day, inserted, with one line of monto on compra.</summary>
    Private Shared Function notaDeProveedor(nit As String, compra As Compra, monto As Decimal) As NotaCompra
        ' The note's amount comes from its lines. Test 1137 reloads the note and finds 112, while
        ' the Excel import at 1537 leaves a note without lines at 0. The object returned here is
        ' the one built before the line existed, so callers reload it when they need monto.
        Dim n As New NotaCompra
        n.tipo_documento = TiposDocumento.NotaCreditoCompra
        n.numero = unico("NC")
        n.nit = nit
        n.nombre = "PROVEEDOR"
        n.emision = hoy
        n.fecha_contable = hoy
        n.iva = 0.12D
        n.insert()
        Dim l As New LineaNotaCompra
        ' The line ties the note to one purchase. That purchase's por_asociar drops by monto, for
        ' example 560 - 112 = 448 in test 1138.
        l.nota_compra = n.id
        l.compra = compra.id
        l.monto = monto
        l.insert()
        Return n
    End Function

    ''' <summary>
    ''' Adds one product line at bodega 1 with quantity and conversion quantity equal, as the
    ''' 'UNIDADES' unit of factor 1 implies. monto, monto_anterior and precio all get the same
    ''' amount. Saving the line moves stock, which test 831 checks in existencias_bodega.
    ''' </summary>
    Private Shared Sub linea(compra As Compra, idProducto As Integer, cantidad As Decimal, monto As Decimal)
        ' The line is built with Integer.MinValue. CoreFixTests show that this value is written as
        ' NULL in SQL.
        Dim l As New LineaCompra(Integer.MinValue)
        l.idRelacion = compra.id
        l.producto = idProducto
        l.bodega = 1
        l.cantidad = cantidad
        l.cantidad_conversion = cantidad
        l.monto = monto
        l.monto_anterior = monto
        l.precio = monto
        l.orden = 1
        l.insert()
    End Sub
#End Region

#Region "Operación"
    <Fact>
    Public Sub Operacion_lista_lo_operado_por_el_usuario_en_la_fecha_y_lo_filtra()
        ' mia keeps operador as its user; otra is moved to admin by SQL right after.
        Dim mia = nuevaCompra()
        Dim otra = nuevaCompra(es_compra:=False)
        ' With otra belonging to admin, the list for this date must show mia and leave otra out.
        sql("UPDATE compras SET usuario = 'admin' WHERE id = @p0", otra.id)

        Using f As New Gui.Operacion()
            f.Show()
            ' The date is set first and cargar_lista is then called directly, so the grid is
            ' filled before the assertions, without waiting for any event.
            ctl(Of DateTimePicker)(f, "dtFiltro").Value = hoy
            llamar(f, "cargar_lista")
            Dim filas = ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow)()
            Dim fila = filas.Single(Function(r) CInt(r.Cells("id").Value) = mia.id)
            ' These two cells are what the row's Del uses at 763 to find the class of the document
            ' to delete.
            Assert.Equal("Compra", CStr(fila.Cells("tipo").Value))
            Assert.Equal(4, CInt(fila.Cells("tipo_doc").Value))
            Assert.DoesNotContain(filas, Function(r) CInt(r.Cells("id").Value) = otra.id)

            ' Typing in the search box filters the rows already loaded, with no reload. The unique
            ' number leaves exactly one row, and a text that matches nothing leaves none.
            ctl(Of TextBox)(f, "txtBuscar").Text = mia.numero
            Assert.Equal(1, ctl(Of DataGridView)(f, "dgvLista").Rows.Count)
            ctl(Of TextBox)(f, "txtBuscar").Text = "no existe ese"
            Assert.Equal(0, ctl(Of DataGridView)(f, "dgvLista").Rows.Count)
        End Using

        ' What a row's Del does: the document that the row's tipo and tipo_doc name deletes itself.
        TipoDocumento.get_documento(mia.id, "Compra", 4).delete()
        ' sql gives Nothing when the row is gone, so this proves the delete reached compras.
        Assert.Null(sql("SELECT id FROM compras WHERE id = @p0", mia.id))
    End Sub

    <Fact>
    Public Sub Operacion_sella_la_seleccion_filtra_por_sello_y_quita_el_sello()
        ' sellada will carry the stamp and libre none. The filter checks below tell the two apart
        ' by these ids.
        Dim sellada = nuevaCompra()
        Dim libre = nuevaCompra(es_compra:=False)
        Dim sello As New Sello()
        ' A unique name keeps this stamp apart from those made by earlier runs. Only its id is
        ' used to find it in the lists.
        sello.nombre = unico("Revisado ")
        sello.categoria = "< general >"
        sello.insert()

        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of DateTimePicker)(f, "dtFiltro").Value = hoy
            llamar(f, "cargar_lista")
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            ' ids reads the grid again on every call, because the stamp filter reloads the rows in
            ' the background and esperar polls it.
            Dim ids = Function() grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells("id").Value)).ToList()
            ' Clears the selection before marking one row, so btnSellar and mostrarSellosSeleccion
            ' act on exactly that document.
            Dim seleccionar = Sub(id As Integer)
                                  grid.ClearSelection()
                                  grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CInt(r.Cells("id").Value) = id).Selected = True
                              End Sub
            ' Returns the position of this test's stamp in a list bound to DataRowView rows, or -1
            ' if it is missing, in which case SetSelected would throw.
            Dim indice = Function(lista As ListBox) lista.Items.Cast(Of DataRowView)().ToList().FindIndex(Function(r) CInt(r("id")) = sello.id)

            seleccionar(sellada.id)
            Dim sellar = ctl(Of ListBox)(f, "lstSellar")
            sellar.SetSelected(indice(sellar), True)
            ctl(Of Button)(f, "btnSellar").PerformClick()
            ' The stamp is stored with tipo_doc 4, the document type nuevaCompra gives purchases.
            Assert.Equal(1L, CLng(sql("SELECT count(*) FROM motor.sellos_documentos WHERE sello = @p0 AND documento = @p1 AND tipo_doc = 4", sello.id, sellada.id)))
            Dim sellos = ctl(Of ListBox)(f, "lstSellos")
            ' After stamping, lstSellos shows the stamps of the selected document; its only item
            ' must be the new stamp.
            Assert.Equal(sello.nombre, CStr(CType(sellos.Items(0), DataRowView)("nombre")))

            ' Checking the stamp keeps the documents that carry it; item 0 keeps those without any.
            Dim filtro = ctl(Of CheckedListBox)(f, "chklstFiltrarSellos")
            ' Checking the stamp triggers a reload in the background, so the test waits for libre
            ' to drop out before it looks for sellada.
            filtro.SetItemChecked(indice(filtro), True)
            esperar(Function() Not ids().Contains(libre.id))
            Assert.Contains(sellada.id, ids())
            ' Checking item 0 unchecks the stamp, as the count of 1 at 804 shows. The list then
            ' keeps only unstamped documents: sellada leaves and libre returns.
            filtro.SetItemChecked(0, True)
            esperar(Function() Not ids().Contains(sellada.id))
            Assert.Contains(libre.id, ids())
            Assert.Equal(1, filtro.CheckedIndices.Count)
            ' With nothing checked the filter is off, and the stamped purchase comes back.
            filtro.SetItemChecked(0, False)
            esperar(Function() ids().Contains(sellada.id))

            ' The reload has rebuilt the rows, so the purchase is selected again and its stamps
            ' are reloaded into lstSellos before one is removed.
            seleccionar(sellada.id)
            llamar(f, "mostrarSellosSeleccion")
            sellos.SetSelected(0, True)
            ctl(Of Button)(f, "btnQuitarSellos").PerformClick()
            ' Removing the selected stamp deletes its row for the document and empties lstSellos.
            Assert.Equal(0L, CLng(sql("SELECT count(*) FROM motor.sellos_documentos WHERE documento = @p0", sellada.id)))
            Assert.Equal(0, sellos.Items.Count)
        End Using
    End Sub
#End Region

#Region "Compras"
    <Fact>
    Public Sub Compra_suma_sus_lineas_mueve_existencias_y_genera_partida_cuadrada()
        ' The credit entry below is checked against 2.1.1 and 1.1.5, which asociaciones wires in.
        asociaciones()
        Dim p1 = producto(unico("C"))
        Dim p2 = producto(unico("C"))
        ' A due period of 30 days makes this a credit purchase. Comment 836 relies on this for the
        ' supplier side of the entry.
        Dim c = nuevaCompra(vence:=30)
        ' The first line is 10 units for 112.00 and the second 2 units for 22.40, so the purchase
        ' totals 134.40.
        linea(c, p1, 10, 112)
        linea(c, p2, 2, 22.4D)
        ' actualizarMonto sums the lines into monto; the header was inserted with amount 0.
        c.actualizarMonto()

        Assert.Equal(134.4D, c.monto)
        ' Both lines are products, so all 134.40 counts as goods (bienes).
        Assert.Equal(134.4D, c.bienes)
        ' Saving the line already moved stock, so p1 holds 10 units at the bodega before any entry
        ' exists.
        Assert.Equal(10D, CDec(sql("SELECT SUM(cantidad) FROM existencias_bodega WHERE producto = @p0", p1)))

        ' generar_lineas builds the accounting entry; debe and haber must both reach the purchase
        ' total.
        c.generar_lineas()
        Assert.Equal(134.4D, c.total_debe)
        Assert.Equal(134.4D, c.total_haber)
        ' A credit purchase is owed to the supplier; the IVA is 134.40 - 120.00.
        Assert.Equal(134.4D, CDec(sql("SELECT haber FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", c.id, cuenta("2.1.1"))))
        ' 134.40 at 12% holds 120.00 net, leaving 14.40 of IVA debited to the IVA por cobrar
        ' account.
        Assert.Equal(14.4D, CDec(sql("SELECT debe FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", c.id, cuenta("1.1.5"))))
    End Sub

    <Fact>
    Public Sub Compra_repetida_o_en_mes_cerrado_es_rechazada()
        ' The repeat copies the series, number, NIT and type 4 of an existing purchase. That
        ' combination is refused with LlaveDuplicadaException, the class Query gives SQLSTATE
        ' 23505.
        Dim c = nuevaCompra()
        Dim repetida As New Compra
        repetida.es_compra = True
        repetida.tipo_documento = 4
        repetida.serie = c.serie
        repetida.numero = c.numero
        repetida.nit = c.nit
        repetida.fecha_contable = hoy
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetida.insert())

        ' The same helper with a date in a closed month fails at insert with MesCerradoException,
        ' so no purchase is left behind.
        Assert.Throws(Of MesCerradoException)(Sub() nuevaCompra(fecha:=mesCerrado()))
    End Sub

    <Fact>
    Public Sub Compra_de_un_nit_conocido_toma_su_ultimo_libro_de_iva_y_lleva_iva()
        ' Besides hoy's year from the constructor, this test also opens the year of the machine's
        ' date.
        asociaciones()
        abrirAño(Date.Today.Year)
        ' The NIT's expense went to the services book; its later receipt carries no VAT (book 0).
        Dim nit = unico("L")
        ' The expense goes to book 4. The receipt dated one day later is set to book 0 with no
        ' IVA, so the NIT's most recent document has no usable book.
        Dim gasto = nuevaCompra(es_compra:=False, nit:=nit)
        sql("UPDATE compras SET libro_iva = 4 WHERE id = @p0", gasto.id)
        Dim recibo = nuevaCompra(es_compra:=False, tipo:=3, nit:=nit, fecha:=hoy.AddDays(1))
        sql("UPDATE compras SET libro_iva = 0, iva = 0 WHERE id = @p0", recibo.id)

        Dim id As Integer
        Using f As New Gui.EditarCompra()
            f.Show()
            ctl(Of TextBox)(f, "txtNit").Text = nit
            ' Leaving the NIT box runs this handler, which looks up the NIT's earlier documents
            ' and fills the book combo.
            llamar(f, "txtNit_Validating", f, New ComponentModel.CancelEventArgs())
            ' The receipt's book 0 is no book: the purchase is offered the expense's services book.
            Assert.Equal(4, CInt(ctl(Of ComboBox)(f, "cbbLibroIva").SelectedValue))
            ctl(Of TextBox)(f, "txtNumero").Text = unico("S")
            ' The amount is set, then the Validated handler is called by hand, as leaving the box
            ' would do, so the form takes the 112.
            ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtServicios").set_numero(112D)
            llamar(f, "txtServicios_Validated", f, EventArgs.Empty)
            ' conMensajes captures the dialogs the save may raise, so the test does not block on
            ' them.
            conMensajes(Sub() llamar(f, "btnGuardar_Click", f, EventArgs.Empty))
            ' The id is read from the form's private purchase, since the form keeps it only there.
            id = ctl(Of Compra)(f, "m_compra").id
            ' Closing may ask about unsaved changes; si:=False answers no.
            conMensajes(Sub() f.Close(), si:=False)
        End Using
        Dim c As New Compra(id)
        Assert.Equal(4, c.libro_iva)
        ' The purchase carries the session IVA rate even though the receipt it followed had IVA 0.
        Assert.Equal(Sesion.iva, c.iva)
        ' Its entry debits the IVA of the services.
        c.generar_lineas()
        ' 112 of services at 12% holds 100 net, so the entry debits 12 to IVA por cobrar.
        Assert.Equal(12D, CDec(sql("SELECT debe FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", id, cuenta("1.1.5"))))
    End Sub

    <Fact>
    Public Sub Compra_repetida_con_guardar_y_nuevo_se_queda_en_pantalla()
        ' An existing purchase gives the series, number and NIT that the form then repeats.
        Dim c = nuevaCompra()
        Using f As New Gui.EditarCompra()
            f.Show()
            ctl(Of TextBox)(f, "txtNit").Text = c.nit
            ctl(Of TextBox)(f, "txtNombre").Text = c.nombre
            ctl(Of TextBox)(f, "txtSerie").Text = c.serie
            ctl(Of TextBox)(f, "txtNumero").Text = c.numero
            ctl(Of TextBox)(f, "txtDescripcion").Text = "Repetida"
            ' Guardar y nuevo on a repeated number shows "El número ya existe" instead of clearing
            ' the form.
            Dim mensajes = conMensajes(Sub() llamar(f, "btnGuardarNuevo_Click", f, EventArgs.Empty))
            Assert.Contains(mensajes, Function(m) m.Contains("El número ya existe"))
            ' The refused document stays on screen to be corrected.
            Assert.Equal(c.numero, ctl(Of TextBox)(f, "txtNumero").Text)
            Assert.Equal("Repetida", ctl(Of TextBox)(f, "txtDescripcion").Text)
            conMensajes(Sub() f.Close(), si:=False)
        End Using
    End Sub

    <Fact>
    Public Sub Poliza_de_importacion_guardada_abre_con_los_libros_de_importacion()
        ' An import policy is set to book 5 by SQL. The editor must list the import books in the
        ' same order as LibroIva.importaciones, and select 5.
        Dim c = nuevaCompra(tipo:=TiposDocumento.PolizaImportacion)
        sql("UPDATE compras SET libro_iva = 5 WHERE id = @p0", c.id)
        Using f As New Gui.EditarCompra(c.id)
            f.Show()
            ' The same books a new import document is offered.
            Dim libros = ctl(Of ComboBox)(f, "cbbLibroIva")
            Assert.Equal(LibroIva.importaciones().Rows.Cast(Of DataRow).Select(Function(r) CInt(r("id"))),
                         Enumerable.Range(0, libros.Items.Count).Select(Function(i) CInt(CType(libros.Items(i), DataRowView)("id"))))
            ' This assertion holds only if 5 is among the import books, because the combo can only
            ' select a value it lists.
            Assert.Equal(5, CInt(libros.SelectedValue))
            conMensajes(Sub() f.Close(), si:=False)
        End Using
    End Sub

    <Fact>
    Public Sub Descuento_general_rebaja_las_lineas_y_cero_lo_deshace()
        Dim c = nuevaCompra()
        ' A single line of 200 makes the discount easy to follow: 10% leaves 180.
        linea(c, producto(unico("D")), 1, 200)
        ' aplicar_descuento rewrites the lines; actualizarMonto must then run, or monto keeps its
        ' earlier value.
        Compra.aplicar_descuento(c.id, 0.1D, 0)
        c.actualizarMonto()
        Assert.Equal(180D, c.monto)
        ' A rate of 0 brings the lines back to 200.
        Compra.aplicar_descuento(c.id, 0, 0)
        c.actualizarMonto()
        Assert.Equal(200D, c.monto)
    End Sub

    <Fact>
    Public Sub Gasto_asociado_a_compra_entra_en_el_costo_de_sus_lineas()
        Dim c = nuevaCompra()
        ' The purchase has one line of 4 units for 100. The expense, from NIT 555, is 112
        ' including IVA.
        linea(c, producto(unico("G")), 4, 100)
        Dim gasto = nuevaCompra(es_compra:=False, nit:="555", monto:=112)

        Using f As New Gui.EditarCompraGastosAsociados(New Compra(c.id))
            f.Show()
            ' gasto_seleccionado is the callback the expense picker fires; the form then proposes
            ' the expense's net amount.
            llamar(f, "gasto_seleccionado", CObj(gasto.id))
            ' The expense's net amount is what it can still add to purchases.
            Assert.Equal(100D, ctl(Of General.Controles.TextBoxDecimal)(f, "txtMonto").Numero)
            ' Only 60 of the 100 available is associated, which leaves 40 on the expense.
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtMonto").Numero = 60
            llamar(f, "agregar")
        End Using

        ' The purchase now carries 60 of associated expenses.
        Assert.Equal(60D, New Compra(c.id).total_gastos_asociados)
        Assert.Equal(40D, New Compra(gasto.id).saldo_por_asociar_con_compras)
        ' With one line, all 60 go to it, so its cost becomes 100 + 60 = 160.
        Dim l = Compra.lineas(c.id).Rows(0)
        Assert.Equal(60D, CDec(l("gastos")))
        Assert.Equal(160D, CDec(l("total")))
    End Sub

    <Fact>
    Public Sub Compra_facturada_en_una_orden_no_se_elimina()
        ' Linking an order to the purchase makes the purchase undeletable.
        Dim c = nuevaCompra()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        o.insert()
        o.compra = c.id
        o.update()

        ' The delete is refused with LlaveForaneaException, whose message names the order that
        ' holds the purchase.
        Dim ex = Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Compra(c.id).delete())
        Assert.Contains(o.numero, ex.Message)
    End Sub
#End Region

#Region "Gastos, facturas especiales y compras en dólares"
    <Fact>
    Public Sub Gasto_guardar_y_nuevo_guarda_tambien_el_segundo_sin_proveedor()
        ' A unique NIT that has no contact, so both documents are saved without a supplier.
        Dim nit = unico()
        Using f As New Gui.EditarGasto()
            f.Show()
            ' NIT and name are typed once; the second round expects Guardar y nuevo to keep them
            ' on screen.
            ctl(Of Control)(f, "txtNit").Text = nit
            ctl(Of Control)(f, "txtNombre").Text = "LIBRERIA " & nit
            For Each boton In {"btnGuardarNuevo", "btnGuardar"}
                ctl(Of Control)(f, "txtNumero").Text = unico("G")
                ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMonto").Numero = 50
                ' Validated is called by hand so the form takes the amount before the click.
                llamar(f, "txtMonto_Validated", f, EventArgs.Empty)
                ' Each round needs a new number; any message, such as a refused save, would fail
                ' the test.
                Assert.Empty(conMensajes(Sub() ctl(Of Button)(f, boton).PerformClick()))
            Next
        End Using
        ' Both saves must have reached compras with no supplier, the second one included.
        Assert.Equal(2L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0 AND proveedor IS NULL", nit)))
    End Sub

    <Fact>
    Public Sub Gasto_repartido_en_proyectos_no_se_borra_con_un_proyecto_cerrado()
        ' An expense of 500 whose project line takes 200, leaving 300 to assign.
        Dim g = nuevaCompra(es_compra:=False, monto:=500)
        Dim proyecto = CInt(sql("INSERT INTO proyectos (codigo, descripcion) VALUES (@p0, 'Obra') RETURNING id", unico("PR")))
        ' nueva_linea gives a project line for the expense; padre and proyecto tie it to the
        ' expense and the project.
        Dim l = g.nueva_linea()
        l.padre = g.id
        l.proyecto = proyecto
        l.monto = 200
        l.insert()
        Dim gasto As New Compra(g.id)
        ' The reloaded expense reports one project line and 500 - 200 = 300 still unassigned.
        Assert.Equal(1, gasto.cantidad_lineas_proyectos)
        Assert.Equal(300D, gasto.por_asignar_a_proyectos)

        ' Giving the project an end date makes it closed for this check. Deleting the expense,
        ' which would touch its project line, then throws ProyectoCerradoException.
        sql("UPDATE proyectos SET fecha_fin = '2026-03-31' WHERE id = @p0", proyecto)
        Assert.Throws(Of ProyectoCerradoException)(Sub() gasto.delete())
    End Sub

    <Fact>
    Public Sub Factura_especial_retiene_isr_e_iva_y_su_partida_cuadra()
        ' The new invoice's entry must find the accounts by code, so asociaciones runs first.
        asociaciones()
        ' The invoices are tied to this expense category, so the earlier one can lead the new one
        ' to its accounts.
        Dim egreso As New Egreso
        egreso.nombre = unico("Servicios ")
        egreso.insert()

        ' An earlier special invoice whose entry shows where the IVA and ISR withheld are credited.
        Dim anterior = nuevaCompra(es_compra:=False, tipo:=21, monto:=1120)
        anterior.isr = 0.05D
        anterior.egreso = egreso.id
        anterior.update()
        ' Each array is {account, debit, credit}. Debits total 1000 + 120 = 1120 and credits 120 +
        ' 50 + 950 = 1120, so the earlier entry balances.
        For Each l In {({cuenta("6.1.1", "Servicios"), 1000, 0}), ({cuenta("1.1.5"), 120, 0}),
                       ({cuenta("2.1.5", "IVA retenido"), 0, 120}), ({cuenta("2.1.6", "ISR retenido"), 0, 50}),
                       ({cuenta("1.1.1"), 0, 950})}
            ' Each line is created from a freshly loaded invoice, so new_linea sees the saved
            ' state.
            Dim lp = New Compra(anterior.id).new_linea()
            lp.padre = anterior.id
            lp.cuenta_contable = l(0)
            lp.debe = l(1)
            lp.haber = l(2)
            lp.insert()
        Next

        ' The new invoice is 2240 gross: 2000 net plus 240 of IVA at 12%.
        Dim f = nuevaCompra(es_compra:=False, tipo:=21, monto:=2240)
        f.isr = 0.05D
        f.egreso = egreso.id
        f.update()
        ' Reloaded so the computed values use the ISR rate and category just saved.
        f = New Compra(f.id)
        ' ISR is 5% of the net 2000, which is 100; the supplier is paid 2240 - 240 - 100 = 1900.
        Assert.Equal(100D, f.calcularISR())
        Assert.Equal(240D, f.total_iva())
        Assert.Equal(1900D, f.totalPago)

        ' The entry balances at 2240 and credits the 100 of ISR to 2.1.6, the account the earlier
        ' invoice used.
        f.generar_lineas()
        Assert.Equal(2240D, f.total_debe)
        Assert.Equal(2240D, f.total_haber)
        Assert.Equal(100D, CDec(sql("SELECT haber FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", f.id, cuenta("2.1.6"))))
    End Sub

    <Fact>
    Public Sub Factura_especial_impresa_no_se_modifica_ni_se_borra()
        ' The new special invoice starts as not printed, and is reloaded before being marked.
        Dim f As New Compra(nuevaCompra(es_compra:=False, tipo:=21, monto:=100).id)
        f.impresa = True
        ' Marked printed with update(False, True). Comment 1052 names update(False, False) as the
        ' checked save that the assertions below expect to refuse.
        f.update(False, True)
        ' Reloaded, so the printed flag comes from the database, as it would when the editor
        ' reopens it.
        Dim impresa As New Compra(f.id)
        impresa.concepto = "otro"
        ' EditarFacturaEspecial saves through the checked update.
        Assert.Throws(Of ImpresoException)(Sub() impresa.update(False, False))
        ' Deleting a printed special invoice is refused with the same exception.
        Assert.Throws(Of ImpresoException)(Sub() impresa.delete())
    End Sub

    <Fact>
    Public Sub Factura_especial_se_imprime_con_el_formato_de_su_serie()
        ' The series and supplier name are unique, so the assertions can find this invoice's row
        ' by serie alone.
        Dim serie = unico("FE")
        Dim nombre = unico("PROVEEDOR FE ")
        Using ed As New Gui.EditarFacturaEspecial()
            ed.Show()
            ctl(Of Control)(ed, "txtNit").Text = unico("NIT")
            ' Leaving the NIT box looks it up; an unknown one leaves the name to be typed.
            llamar(ed, "txtNit_Validating", ed, New ComponentModel.CancelEventArgs())
            ' The name is typed after the lookup, because validating an unknown NIT leaves the
            ' name box for the user.
            ctl(Of Control)(ed, "txtNombre").Text = nombre
            ctl(Of Control)(ed, "txtSerie").Text = serie
            ctl(Of Control)(ed, "txtNumero").Text = "1"
            ' What the amount box hands on once it is left.
            ctl(Of Compra)(ed, "m").monto = 1120
            ' guardar stores the invoice before either print attempt, which is why impresa can be
            ' read from compras.
            llamar(ed, "guardar")
            ' Without a series of special invoices of that name there is no layout, and nothing prints.
            Assert.Single(conMensajes(Sub() llamar(ed, "imprimir")))
            ' The failed print leaves the invoice unprinted.
            Assert.False(CBool(sql("SELECT impresa FROM compras WHERE serie = @p0", serie)))

            ' Mantenimiento > Series > Nueva Serie > Factura Especial; its layout is uploaded once saved.
            Using series As New Gui.Series()
                series.Show()
                ' The menu item opens a new EditarSerieVenta; Last() takes the one just opened.
                ctl(Of ToolStripMenuItem)(series, "FacturaEspecialToolStripMenuItem").PerformClick()
                Dim es = Application.OpenForms.OfType(Of Gui.EditarSerieVenta)().Last()
                ctl(Of Control)(es, "txtSerie").Text = serie
                llamar(es, "guardar")
                ' archivo, defined in the Importar region, writes the report layout to a unique
                ' temp file.
                Dim formato = archivo(".rst", "<Report>Factura especial</Report>")
                ' The layout is uploaded to the series just saved; conMensajes swallows the
                ' confirmation.
                conMensajes(Sub() llamar(es, "subirArchivo", formato, False))
                es.Close()
            End Using
            ' The series created through the menu is stored with the special-invoice document
            ' type, the link the print uses.
            Assert.Equal(CInt(TiposDocumento.FacturaEspecial), CInt(sql("SELECT tipo_documento FROM series WHERE serie = @p0", serie)))

            ' Printed from the same window the invoice was typed in, it is marked as printed.
            Assert.Empty(conMensajes(Sub() llamar(ed, "imprimir")))
            ' The preview window is the last one open; its document text must show the supplier
            ' and the amount to pay.
            Dim vista = Application.OpenForms.OfType(Of PerpetuumSoft.Reporting.View.PreviewForm)().Last()
            Assert.Contains(nombre, vista.ReportViewer.Document.ToString())
            ' The amount looked for is 950, which is what 1120 leaves under the split of test
            ' 1007: 1000 net, 120 of IVA and 50 of ISR at 5%.
            Assert.Contains("950", vista.ReportViewer.Document.ToString())
            vista.Close()
        End Using
        ' The print from the editor marked the invoice printed, which the checks in test 1045
        ' depend on.
        Assert.True(CBool(sql("SELECT impresa FROM compras WHERE serie = @p0", serie)))
    End Sub

    <Fact>
    Public Sub Compra_en_dolares_se_guarda_con_id_de_documento_y_lleva_partida()
        ' A purchase in dollars, saved through its own class.
        Dim c As New CompraDolares
        c.numero = unico("D")
        c.nombre = "SUPPLIER INC"
        c.fecha = hoy
        c.monto = 250
        c.usuario = "operador"
        c.insert()
        ' Reloading by id proves the insert returned the new id and stored the amount.
        Assert.Equal(250D, New CompraDolares(c.id).monto)
        ' The operaciones view lists it with tipo_doc 19 and this type name, which is how
        ' Operacion shows it.
        Assert.Equal("Compra en dólares", CStr(sql("SELECT tipo FROM operaciones WHERE id = @p0 AND tipo_doc = 19", c.id)))

        ' Entry lines hang off the purchase through padre.
        Dim l = c.new_linea()
        l.padre = c.id
        l.cuenta_contable = cuenta("1.1.4")
        l.debe = 1950
        l.insert()
        ' Reloaded, the purchase totals its entry's debits: 1950.
        Assert.Equal(1950D, New CompraDolares(c.id).total_debe)
    End Sub
#End Region

#Region "Notas de proveedor"
    <Fact>
    Public Sub Nota_de_credito_toma_el_monto_de_sus_compras_y_rebaja_lo_que_se_debe()
        ' The note's entry is checked against accounts by code, so the general accounts are set
        ' first.
        asociaciones()
        Dim nit = unico("NIT")
        ' The purchase of 560 that the note will reduce.
        Dim c = nuevaCompra(nit:=nit, monto:=560)
        ' The supplier's last expense entry tells where the net of the note goes.
        Dim g = nuevaCompra(es_compra:=False, nit:=nit, monto:=112)
        ' The expense's entry debits 100 to 6.1.2; the note must credit its net back to that
        ' account.
        Dim lp = g.new_linea()
        lp.padre = g.id
        lp.cuenta_contable = cuenta("6.1.2", "Compras varias")
        lp.debe = 100
        lp.insert()

        ' The note takes 112 against the purchase.
        Dim n = notaDeProveedor(nit, c, 112)

        ' Reloaded so monto reflects the note's line.
        n = New NotaCompra(n.id)
        Assert.Equal(112D, n.monto)
        ' The purchase still owes 560 - 112 = 448.
        Assert.Equal(448D, New Compra(c.id).por_asociar)

        n.generar_lineas()
        ' The note's entry balances at 112. Its net, 112 at 12% = 100, is credited to 6.1.2.
        Assert.Equal(112D, n.total_debe)
        Assert.Equal(112D, n.total_haber)
        Assert.Equal(100D, CDec(sql("SELECT haber FROM lineas_partidas_notas_compras WHERE padre = @p0 AND cuenta_contable = @p1", n.id, cuenta("6.1.2"))))

        Dim cerrada As New NotaCompra(n.id)
        ' Moving the note into a closed month is refused on update.
        cerrada.fecha_contable = mesCerrado()
        Assert.Throws(Of MesCerradoException)(Sub() cerrada.update())
    End Sub
#End Region

#Region "Órdenes de compra"
    <Fact>
    Public Sub Orden_de_compra_crea_su_compra_y_se_duplica()
        ' A contact with NIT 778899, which crearCompra must carry over to the purchase.
        Dim proveedor = CInt(sql("INSERT INTO contactos (nombres, nit, nombre_factura) VALUES ('Juan', '778899', 'JUAN SA') RETURNING id"))
        Dim p = producto(unico("O"))
        Dim o As New OrdenCompra
        ' siguiente_numero gives the next free order number.
        o.numero = OrdenCompra.siguiente_numero()
        o.proveedor = proveedor
        o.fecha_emision = hoy
        o.tasa = 1
        o.insert()
        Dim l As New LineaOrdenCompra
        l.idRelacion = o.id
        l.producto = p
        l.cantidad = 3
        ' One line of 3 units totalling 90.
        l.monto = 90
        l.insert()
        ' The order's amount is summed from its lines, as with purchases.
        o.actualizarMonto()
        Assert.Equal(90D, New OrdenCompra(o.id).monto)

        ' The purchase made from the order keeps the supplier's NIT, the 90 and the line's 3
        ' units.
        Dim c = o.crearCompra()
        Assert.Equal("778899", c.nit)
        Dim compra As New Compra(c.id)
        Assert.Equal(90D, compra.monto)
        Assert.Equal(3D, CDec(sql("SELECT cantidad FROM lineas_compras WHERE compra = @p0", c.id)))

        ' The duplicate gets a different number and keeps the 90.
        Dim copia = o.duplicar()
        Assert.NotEqual(o.numero, copia.numero)
        Assert.Equal(90D, New OrdenCompra(copia.id).monto)
    End Sub

    <Fact>
    Public Sub Orden_dolarizada_recalcula_sus_lineas_al_cambiar_la_tasa()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        ' A dollar order at 7.5: the line's 10 dollars are 75 in quetzales.
        o.es_dolarizada = True
        o.tasa = 7.5D
        o.insert()
        Dim l As New LineaOrdenCompra
        l.idRelacion = o.id
        l.producto = producto(unico("O"))
        l.cantidad = 1
        l.monto_dolares = 10
        l.monto = 75
        l.insert()
        ' Saving the new rate of 8 rewrites the line to 10 × 8 = 80.
        o.tasa = 8
        o.update()
        Assert.Equal(80D, CDec(sql("SELECT monto FROM lineas_ordenes_compra WHERE id = @p0", l.id)))
    End Sub

    <Fact>
    Public Sub Orden_nueva_conserva_su_total_al_crear_su_compra()
        ' A supplier with a unique NIT, so the purchase created later has one.
        Dim proveedor = CInt(sql("INSERT INTO contactos (nombres, nit, nombre_factura) VALUES ('Ana', @p0, 'ANA SA') RETURNING id", unico()))
        Dim p = producto(unico("O"))
        Using f As New Gui.EditarOrdenCompra()
            f.Show()
            ' proveedorSeleccionado is the callback of the supplier picker.
            llamar(f, "proveedorSeleccionado", CObj(proveedor))
            ' The first save of a new order opens its lines window, kept in f_lineas.
            llamar(f, "guardar")
            ' One line of 85.00 in the lines window that the first save opens.
            Dim lineas = ctl(Of Gui.EditarLineasOrdenCompra)(f, "f_lineas")
            ctl(Of ComboBox)(lineas, "cbbCodigo").SelectedValue = p
            ctl(Of General.Controles.TextBoxDecimal)(lineas, "txtSubtotal").Numero = 85
            ' The line of 85 is saved in that window before the purchase is created.
            ctl(Of Button)(lineas, "btnGuardar").PerformClick()
            ' Creating the purchase must not reset the order's total; both show 85.
            llamar(f, "btnCrear_Click", f, EventArgs.Empty)
            Assert.Equal(85D, New OrdenCompra(f.id).monto)
            Assert.Equal(85D, New Compra(New OrdenCompra(f.id).compra).monto)
        End Using
    End Sub

    <Fact>
    Public Sub Orden_enviada_sin_aprobar_es_rechazada()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        ' A send date on an order that was never approved.
        o.fecha_envio = hoy
        ' The insert is refused with a message that mentions approval.
        Dim ex = Assert.Throws(Of DORSANIA.Exception)(Sub() o.insert())
        Assert.Contains("aprobación", ex.Message)
    End Sub

    <Fact>
    Public Sub Orden_sin_proveedor_se_abre_y_pide_el_proveedor_para_crear_la_compra()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        o.tasa = 1
        ' The insert stores a supplier; the SQL below removes it, as for an order saved without
        ' one.
        o.insert()
        sql("UPDATE ordenes_compra SET proveedor = NULL WHERE id = @p0", o.id)
        ' The form is built without Show. The label is empty and the edit button disabled, because
        ' there is no supplier to show or edit.
        Using f As New Gui.EditarOrdenCompra(o.id)
            Assert.Equal("", ctl(Of Label)(f, "lblProveedor").Text)
            Assert.False(ctl(Of Button)(f, "btnEditar").Enabled)
            ' Crear gives one message that asks for the supplier and creates nothing; compra stays
            ' NULL.
            Dim avisos = conMensajes(Sub() llamar(f, "btnCrear_Click", f, EventArgs.Empty))
            Assert.Contains("proveedor", Assert.Single(avisos))
        End Using
        Assert.True(CBool(sql("SELECT compra IS NULL FROM ordenes_compra WHERE id = @p0", o.id)))
    End Sub

    <Fact>
    Public Sub Lineas_de_orden_desde_excel_ignoran_la_primera_fila_si_se_pide()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        o.tasa = 1
        o.insert()
        Dim codigo = unico("X")
        ' The code in the sheet must exist as a product for its row to become a line.
        producto(codigo)
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), "orden-" & codigo & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Lineas")
        ' Row 0 holds the titles and row 1 the data: the code, 4 units and 80.
        hoja.CreateRow(0).CreateCell(0).SetCellValue("codigo")
        hoja.GetRow(0).CreateCell(1).SetCellValue("cantidad")
        hoja.GetRow(0).CreateCell(2).SetCellValue("monto")
        hoja.CreateRow(1).CreateCell(0).SetCellValue(codigo)
        hoja.GetRow(1).CreateCell(1).SetCellValue(4)
        hoja.GetRow(1).CreateCell(2).SetCellValue(80)
        ' The workbook is written in Excel 97-2003 format, as the importer reads it.
        Using fs As New IO.FileStream(archivo, IO.FileMode.Create)
            libro.Write(fs)
        End Using
        Using f As New Gui.ImportarExcelLineasOrdenCompra(o)
            ' "Ignorar primera fila": the titles row is not read as a line.
            ctl(Of CheckBox)(f, "chkTitulos").Checked = True
            ctl(Of TextBox)(f, "txtArchivo").Text = archivo
            ' leerArchivo fills the column combos. Indexes 1, 2 and 3 pick the sheet's first three
            ' columns, in order.
            llamar(f, "leerArchivo")
            ctl(Of ComboBox)(f, "cbbOpcionCodigo").SelectedIndex = 1
            ctl(Of ComboBox)(f, "cbbOpcionCantidad").SelectedIndex = 2
            ctl(Of ComboBox)(f, "cbbOpcionSubtotal").SelectedIndex = 3
            ' A single message reporting success.
            Assert.Contains("éxito", Assert.Single(conMensajes(Sub() llamar(f, "btnImportar_Click", f, EventArgs.Empty))))
        End Using
        ' Only 4 units are present, so the titles row was not read as a line.
        Assert.Equal(4D, CDec(sql("SELECT SUM(cantidad) FROM lineas_ordenes_compra WHERE orden_compra = @p0", o.id)))
    End Sub
#End Region

#Region "Categorías de gasto"
    <Fact>
    Public Sub Categoria_de_gasto_se_crea_desde_su_editor_y_se_lista()
        ' A unique name, so the list check below finds this category only.
        Dim nombre = unico("PAPELERIA ")
        Using f As New Gui.EditarEgreso()
            f.Show()
            ctl(Of TextBox)(f, "txtNombre").Text = nombre
            llamar(f, "guardar")
        End Using
        Dim lista = Egreso.lista()
        Assert.Contains(lista.Rows.Cast(Of DataRow)(), Function(r) CStr(r("nombre")) = nombre)
        ' The list holds no rows with an id of zero or less, so every row is a real category.
        Assert.DoesNotContain(lista.Rows.Cast(Of DataRow)(), Function(r) CInt(r("id")) <= 0)
    End Sub
#End Region

#Region "Retenciones"
    <Fact>
    Public Sub Retencion_iva_emitida_suma_lo_retenido_en_sus_compras_y_no_se_borra_en_uso()
        Dim nit = unico("R")
        ' Two purchases of the same NIT, 1120 and 560, become the retention's candidates.
        Dim c1 = nuevaCompra(nit:=nit, monto:=1120)
        Dim c2 = nuevaCompra(nit:=nit, monto:=560)
        Dim r As New Retencion
        r.tipo_documento = TiposDocumento.RetencionIvaEmitida
        r.numero = unico("RI")
        r.nit = nit
        r.emision = hoy
        r.fecha_contable = hoy
        r.insert()
        ' Both purchases, with no retention yet, are offered for association.
        Assert.Equal(2, r.documentos_por_asociar().Rows.Count)

        ' The retention takes 18 from the first purchase and 9 from the second.
        For Each x In {(c1.id, 18D), (c2.id, 9D)}
            Dim c As New Compra(x.Item1)
            c.retencion = r.id
            c.retenido = x.Item2
            c.update()
        Next
        ' actualizarMonto needs an open connection, which the test supplies and then closes.
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            r.actualizarMonto(cn)
        End Using
        ' The retention's amount is the sum of what its purchases retain: 18 + 9 = 27.
        Assert.Equal(27D, New Retencion(r.id).monto)
        Assert.Equal(2, r.lineas().Rows.Count)

        ' A retention with associated purchases cannot be deleted; the base Dal.Exception is
        ' expected, with a message saying so.
        Dim ex = Assert.Throws(Of Dal.Exception)(Sub() Call New Retencion(r.id).delete())
        Assert.Contains("asociadas", ex.Message)
    End Sub

    <Fact>
    Public Sub Retencion_isr_de_no_residentes_se_enlaza_a_la_compra_en_dolares()
        Dim c As New CompraDolares
        c.numero = unico("D")
        c.nombre = "FOREIGN LLC"
        c.fecha = hoy
        c.monto = 1000
        ' The dollar purchase has no retention when first inserted.
        c.insert()
        Dim r As New Retencion
        ' A withholding for non-residents, tied to the dollar purchase below through
        ' retencion_isr.
        r.tipo_documento = Retencion.tipos_documento.isr_no_residente
        r.numero = unico("NR")
        r.emision = hoy
        r.fecha_contable = hoy
        r.monto = 250
        r.insert()
        c.retencion_isr = r.id
        ' The link is stored on the purchase; ref_compra_dolares finds it from the retention side.
        c.update()
        Assert.Equal(c.id, r.ref_compra_dolares().id)
        ' The view lists the retention under this type name.
        Assert.Equal("Retención ISR No Residentes", CStr(sql("SELECT tipo FROM operaciones WHERE id = @p0", r.id)))
    End Sub

    <Fact>
    Public Sub Retencion_isr_cambiada_de_factura_suelta_la_anterior()
        ' nuevaSerie and nuevaVenta give a series and two sales to move the retention between.
        Dim s = nuevaSerie("V")
        Dim v1 = nuevaVenta(s, "CLIENTE ISR", 1000)
        Dim v2 = nuevaVenta(s, "CLIENTE ISR", 2000)
        Dim r As New Retencion
        ' Type 16 is what EditarRetencionIsr edits in this test.
        r.tipo_documento = 16
        r.numero = unico("RS")
        r.emision = hoy
        r.fecha_contable = hoy
        r.monto = 50
        r.insert()
        v1.retencion_isr = r.id
        ' The retention starts out linked to the first sale.
        v1.update(True)
        Using f As New Gui.EditarRetencionIsr(r.id)
            ' The handlers run without Show: Quitar releases v1, then v2 is chosen and the
            ' retention saved.
            llamar(f, "btnQuitar_Click", f, EventArgs.Empty)
            llamar(f, "venta_seleccionada", v2.id)
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        ' v2 now holds the retention. v1's column is NULL, and sql returns DBNull for a NULL
        ' column, unlike Nothing for a missing row.
        Assert.Equal(r.id, CInt(sql("SELECT retencion_isr FROM ventas WHERE id = @p0", v2.id)))
        Assert.True(IsDBNull(sql("SELECT retencion_isr FROM ventas WHERE id = @p0", v1.id)))
    End Sub
#End Region

#Region "Pólizas"
    <Fact>
    Public Sub Poliza_manual_con_sus_lineas_se_duplica()
        Dim p As New Poliza
        p.numero = unico("P")
        p.emision = hoy
        p.fecha_contable = hoy
        p.concepto = "Ajuste de caja"
        p.insert()
        ' Two lines of 75, one debit and one credit, so the entry balances.
        For Each l In {({cuenta("1.1.1"), 75, 0}), ({cuenta("2.1.1"), 0, 75})}
            Dim lp = p.new_linea()
            lp.padre = p.id
            lp.cuenta_contable = l(0)
            lp.debe = l(1)
            lp.haber = l(2)
            lp.insert()
        Next
        ' duplicar returns a new entry with the lines copied.
        Dim copia = DirectCast(p.duplicar(), Poliza)
        Assert.NotEqual(p.id, copia.id)
        Assert.Equal(2, copia.cantidad_lineas)
        Assert.Equal(75D, copia.total_debe)
        ' The copy keeps both lines and the 75, with a zero balance.
        Assert.Equal(0D, copia.saldo)
    End Sub

    <Fact>
    Public Sub Poliza_guardada_aparece_en_la_lista_del_dia()
        Using f As New Gui.Operacion()
            f.Show()
            ' The list is filtered on the database server's date, not hoy. The new entry saved
            ' through the menu must appear there without cargar_lista being called.
            ctl(Of DateTimePicker)(f, "dtFiltro").Value = Dal.Pg.Servidor.fecha()
            ' Operar › Póliza.
            llamar(f, "nueva_poliza")
            Dim p = Application.OpenForms.OfType(Of Gui.EditarPoliza)().Single()
            ctl(Of Control)(p, "txtConcepto").Text = unico("Póliza ")
            llamar(p, "guardar")
            Assert.Contains(p.id, ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells("id").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub Poliza_nueva_muestra_los_totales_de_las_lineas_que_se_le_agregan()
        ' The Caja account from the shared helper; its id selects the account in the lines editor.
        Dim caja = cuenta("1.1.1")
        Using f As New Gui.EditarPoliza()
            f.Show()
            ctl(Of Control)(f, "txtConcepto").Text = unico("Póliza ")
            ' The entry must be saved before it can take lines.
            llamar(f, "guardar")
            ' Detalle > Agregar (F1) on the entry just saved, one line added there.
            llamar(f, "ver_lineas")
            ' ver_lineas opens the lines window, kept in f_lineas.
            Dim lineas = ctl(Of Gui.EditarLineasPoliza)(f, "f_lineas")
            ctl(Of ComboBox)(lineas, "cbbCodigo").SelectedValue = caja
            ctl(Of General.Controles.TextBoxDecimal)(lineas, "txtDebe").Numero = 150
            ctl(Of Button)(lineas, "btnGuardar").PerformClick()
            ' Saving one line of 150 refreshes the editor's count and its debit total, shown in
            ' the FMoneda format.
            Assert.Equal("1", ctl(Of Control)(f, "lblTotalLineas").Text)
            Assert.Equal(150D.ToString(Constantes.FMoneda), ctl(Of Control)(f, "lblDebe").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Partida_de_un_documento_se_genera_al_abrirla_si_no_tiene_lineas()
        asociaciones()
        ' A purchase with one line of 56 and no entry yet.
        Dim c = nuevaCompra()
        linea(c, producto(unico("P")), 1, 56)
        Dim compra As New Compra(c.id)
        ' Opening the lines editor on a document without lines generates its entry: three rows,
        ' which balance.
        Using f As New Gui.EditarLineasPoliza(compra)
            f.Show()
            Assert.Equal(3, ctl(Of DataGridView)(f, "dgvLineas").Rows.Count)
        End Using
        Assert.Equal(compra.total_debe, compra.total_haber)

        ' The Pólizas menu deletes a document's entry through the parent table "lineas".
        Dal.Pg.Query.non_query(String.Format("DELETE FROM lineas WHERE padre={0}", compra.id))
        Assert.Equal(0, compra.cantidad_lineas)
    End Sub
#End Region

#Region "Importar"
    ''' <summary>
    ''' Writes a unique temp file. UTF8Encoding(False) writes no byte-order mark, so the first
    ''' header is not prefixed with extra bytes.
    ''' </summary>
    Private Shared Function archivo(extension As String, lineas As String) As String
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), unico("dorsania-") & extension)
        IO.File.WriteAllText(ruta, lineas, New System.Text.UTF8Encoding(False))
        Return ruta
    End Function

    <Fact>
    Public Sub Perfil_de_documentos_sat_importa_los_gastos_del_archivo()
        Dim nit = unico("S")
        ' A header, three documents and a Total row. The first date is ISO with a time and the
        ' others are dd/MM/yyyy; the first name is quoted because it contains a comma, and the
        ' third document is Anulado.
        Dim ruta = archivo(".csv", "Fecha,Autorizacion,Tipo,Serie,Numero,NIT,Nombre,Moneda,Total,IVA,Estado" & vbLf &
                                   "2026-03-02T10:00:00,ABC-1,FACT,F1,101," & nit & ",""FERRETERIA, S.A."",GTQ,112.00,12.00,Vigente" & vbLf &
                                   "05/03/2026,ABC-2,FPEQ,F1,102," & nit & ",FERRETERIA,GTQ,50.00,0,Vigente" & vbLf &
                                   "06/03/2026,ABC-3,FACT,F1,103," & nit & ",FERRETERIA,GTQ,80.00,0,Anulado" & vbLf &
                                   "Total,,,,,,,,242.00,," & vbLf)
        ' The first of the SAT-document profiles the database provides is used.
        Dim perfil As New PerfilImportacion(CInt(PerfilImportacion.lista(PerfilImportacion.Destinos.DocumentosSAT).Rows(0)("id")))

        ' With the second argument True this is a trial: it reports 3 rows read, so the Total row
        ' is not counted, and states that nothing was saved.
        Dim prueba = perfil.importarArchivo(ruta, True)
        Assert.Contains("Filas leídas: 3", prueba)
        Assert.Contains("no se guardó", prueba)
        ' The trial left no purchases for the NIT.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0", nit)))

        ' The real run creates 2 expenses, leaving out the annulled document.
        Dim log = perfil.importarArchivo(ruta, False)
        Assert.Contains("1. Gastos de los documentos recibidos: 2 filas", log)
        Assert.Equal(112D, CDec(sql("SELECT monto FROM compras WHERE nit = @p0 AND numero = '101'", nit)))
        ' The quoted name keeps its comma.
        Assert.Equal("FERRETERIA, S.A.", CStr(sql("SELECT nombre FROM compras WHERE nit = @p0 AND numero = '101'", nit)))
        ' The FPEQ document goes to book 7.
        Assert.Equal(7, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '102'", nit)))
        ' A second run finds the documents already there.
        Assert.Contains(": 0 filas", perfil.importarArchivo(ruta, False))
    End Sub

    <Fact>
    Public Sub Perfil_con_un_paso_que_falla_no_importa_nada()
        ' A copy of the SAT profile gets an extra step that fails, so the stock profile is left as
        ' it is.
        Dim id = PerfilImportacion.duplicar(CInt(PerfilImportacion.lista(PerfilImportacion.Destinos.DocumentosSAT).Rows(0)("id")))
        Dim perfil As New PerfilImportacion(id)
        Dim paso As New AccionPerfilImportacion
        paso.perfil = id
        ' The broken step is appended after the last existing one.
        paso.orden = PerfilImportacion.orden_ultima_accion(id) + 1
        paso.descripcion = "Paso roto"
        paso.comando = "INSERT INTO tabla_que_no_existe SELECT 1"
        paso.insert()
        Dim nit = unico("F")
        ' One valid document after a header line.
        Dim ruta = archivo(".csv", "h" & vbLf & "2026-03-02,A,FACT,F,1," & nit & ",X,GTQ,10,0,Vigente" & vbLf)

        ' The failed step is reported in the log, and the document from the earlier step is not
        ' kept either.
        Dim log = perfil.importarArchivo(ruta, False)
        Assert.Contains("Error", log)
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0", nit)))
    End Sub

    <Fact>
    Public Sub Excel_de_agencia_virtual_crea_notas_gastos_y_omite_anulados()
        Dim nit = unico("AV")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Hoja1")
        ' Titles and four documents: an invoice, an FPEQ, a credit note (NCRE) and an invoice
        ' marked annulled ("Si").
        Dim filas = {
            {"Fecha", "Concepto", "Tipo", "Serie", "Numero", "NIT", "Nombre", "Moneda", "Monto", "Estado"},
            {"2026-03-04", "Compra de papel", "FACT", "A", "11", nit, "LIBRERIA", "GTQ", "224", "No"},
            {"2026-03-04", "Taxi", "FPEQ", "B", "12", nit, "TAXI", "GTQ", "40", "No"},
            {"2026-03-04", "Devolución", "NCRE", "C", "13", nit, "LIBRERIA", "GTQ", "56", "No"},
            {"2026-03-04", "Error", "FACT", "A", "14", nit, "LIBRERIA", "GTQ", "99", "Si"}}
        For i = 0 To filas.GetLength(0) - 1
            Dim r = hoja.CreateRow(i)
            ' Each pair maps a data column to a sheet column. The first seven keep their place,
            ' while currency, amount and state go to 13, 14 and 15.
            For Each c In {(0, 0), (1, 1), (2, 2), (3, 3), (4, 4), (5, 5), (6, 6), (7, 13), (8, 14), (9, 15)}
                r.CreateCell(c.Item2).SetCellValue(filas(i, c.Item1))
            Next
            ' The portal's export also has the tax columns up to 27 (petroleum, exempt...).
            For Each c In {16, 17, 18, 19, 20, 21, 22, 23, 24, 25, 26, 27}
                r.CreateCell(c).SetCellValue(If(i = 0, "T" & c, "0"))
            Next
        Next
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), unico("av-") & ".xls")
        Using fs = IO.File.Create(ruta)
            libro.Write(fs)
        End Using

        Using f As New Gui.ImportarExcelGastos()
            f.Show()
            ctl(Of TextBox)(f, "txtArchivo").Text = ruta
            ' With chkSegunEmision checked, the documents are dated by their emission date.
            ctl(Of CheckBox)(f, "chkSegunEmision").Checked = True
            llamar(f, "leerArchivo")
            ' crearDocs makes 3 documents from 4 data rows; the annulled one is left out.
            Dim docs = f.crearDocs()
            Assert.Equal(3, docs.Count)
            ' The form's own importer saves the documents.
            ctl(Of ImportarXls)(f, "m_importar").importar(docs, Nothing, False)
        End Using

        ' The FACT row becomes an expense of 224, and the FPEQ row goes to book 7.
        Assert.Equal(224D, CDec(sql("SELECT monto FROM compras WHERE nit = @p0 AND numero = '11'", nit)))
        Assert.Equal(7, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '12'", nit)))
        ' A credit note's amount is that of the purchases it is then linked to (EditarLineasNotaCompra).
        Assert.Equal(0D, CDec(sql("SELECT monto FROM notas_compras WHERE nit = @p0", nit)))
        ' NCRE becomes a supplier credit note; the annulled number 14 does not exist.
        Assert.Equal(CInt(TiposDocumento.NotaCreditoCompra), CInt(sql("SELECT tipo_documento FROM notas_compras WHERE nit = @p0", nit)))
        Assert.Null(sql("SELECT id FROM compras WHERE nit = @p0 AND numero = '14'", nit))
    End Sub

    <Fact>
    Public Sub Excel_de_facturas_especiales_crea_las_facturas_en_su_serie_y_libro_y_rechaza_bienes_y_servicios_juntos()
        Dim serie = unico("FE")
        ' A series of type 21, named after the document type, with 20 lines, where the invoices
        ' must be created.
        sql("INSERT INTO series (serie, nombre, tipo, tipo_documento, lineas) VALUES (@p0, @p1, (SELECT nombre FROM tipos_documento WHERE id = 21), 21, 20)", serie, serie)
        Dim nit = unico("FX")
        Dim titulos As Object() = {"Numero", "Fecha", "NIT", "Nombre", "Monto", "Bienes", "Servicios"}
        ' Dates go in as OADate numbers; libroXls writes them as numeric cells.
        Dim servicio As Object() = {"1", hoy.ToOADate(), nit, "JUAN", 560, 0, 560}
        Dim bienes As Object() = {"2", hoy.ToOADate(), nit, "MARIA", 1120, 1120, 0}
        ' Operacion > Importar > Excel de Facturas Especiales, the sheet's columns mapped in order.
        Dim importar = Function(ruta As String) As List(Of String)
                           Using f As New Gui.Operacion()
                               f.Show()
                               ctl(Of ToolStripMenuItem)(f, "ExcelDeFacturasEspecialesToolStripMenuItem").PerformClick()
                               Dim imp = Application.OpenForms.OfType(Of Gui.ImportarExcelFacturasEspeciales)().Last()
                               ' The series is chosen before the file is read and the columns are
                               ' mapped.
                               ctl(Of ComboBox)(imp, "cbbSerie").SelectedValue = serie
                               ctl(Of TextBox)(imp, "txtArchivo").Text = ruta
                               llamar(imp, "leerArchivo")
                               Dim i = 1
                               ' Combo indexes 1 to 7 map the sheet's columns in the order of
                               ' titulos.
                               For Each nombre In {"cbbOpcionNumero", "cbbOpcionEmision", "cbbOpcionNit", "cbbOpcionNombre",
                                                   "cbbOpcionMonto", "cbbOpcionLibroBienes", "cbbOpcionLibroServicios"}
                                   ctl(Of ComboBox)(imp, nombre).SelectedIndex = i
                                   i += 1
                               Next
                               Dim avisos = conMensajes(Sub() ctl(Of Button)(imp, "btnImportar").PerformClick())
                               imp.Close()
                               Return avisos
                           End Using
                       End Function

        ' A row with both goods and services stops the whole file.
        Assert.Single(importar(libroXls(titulos, servicio, bienes, New Object() {"3", hoy.ToOADate(), nit, "LUIS", 100, 50, 50})))
        ' The file with a row holding both goods and services gave one message, and none of its
        ' rows were imported.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0", nit)))

        ' Without that row, the import succeeds.
        Assert.Contains("Importado con éxito", Assert.Single(importar(libroXls(titulos, servicio, bienes))))
        Assert.Equal(560D, CDec(sql("SELECT monto FROM compras WHERE nit = @p0 AND numero = '1'", nit)))
        ' Services go to book 4, goods to book 3; each is a special invoice of the series chosen.
        Assert.Equal(4, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '1'", nit)))
        Assert.Equal(3, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '2'", nit)))
        ' Both invoices are type 21, in the chosen series, and belong to operador.
        Assert.Equal(2L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0 AND serie = @p1 AND tipo_documento = 21 AND usuario = 'operador'", nit, serie)))
    End Sub

    ''' <summary>A sale with one line, as EditarVenta saves it.</summary>
    Private Shared Function nuevaVenta(s As SerieVenta, nombre As String, monto As Decimal, Optional idProducto As Integer = Integer.MinValue) As Venta
        ' Builds one sale of the series, numbered by Venta.siguiente for hoy, with NIT CF, rate
        ' 7.8, book 1 and bodega 1, and inserts it.
        Dim v As New Venta()
        v.tipo_documento = TiposDocumento.FacturaVenta
        v.serie = s.serie
        v.serie_id = s.id
        v.numero = Venta.siguiente(hoy, v.tipo_documento, v.serie)
        v.fecha_emision = hoy
        v.fecha_contable = hoy
        v.nit = "CF"
        v.nombre = nombre
        v.tasa_dolares = 7.8D
        v.origen = 1
        v.libro_iva = 1
        v.bodega = 1
        v.empresa = Sesion.empresa.id
        v.insert()
        Dim l As New LineaVenta()
        l.idRelacion = v.id
        l.descripcion = "Artículo de " & nombre
        ' Integer.MinValue is the default that means no product; the line is then described only
        ' by text.
        If idProducto <> Integer.MinValue Then l.producto = idProducto
        l.cantidad = 1
        l.monto = monto
        l.descuento = 0
        ' The dollar amount is rounded to 5 places: 250 / 7.8 gives 32.05128.
        l.monto_dolares = Math.Round(monto / 7.8D, 5)
        l.descuento_dolares = 0
        l.insert()
        ' The sale is reloaded, so callers get the stored number and amounts.
        Return New Venta(v.id)
    End Function

    ''' <summary>An Excel 97-2003 book whose first sheet holds filas (text or numbers).</summary>
    Private Shared Function libroXls(ParamArray filas()() As Object) As String
        ' Each array becomes one row, starting at row 0; callers put titles first.
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Hoja1")
        For i = 0 To filas.Length - 1
            Dim r = hoja.CreateRow(i)
            For j = 0 To filas(i).Length - 1
                ' Strings become text cells and everything else numeric cells through CDbl, which
                ' is why dates are passed as OADate numbers.
                If TypeOf filas(i)(j) Is String Then
                    r.CreateCell(j).SetCellValue(CStr(filas(i)(j)))
                Else
                    r.CreateCell(j).SetCellValue(CDbl(filas(i)(j)))
                End If
            Next
        Next
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), unico("xls-") & ".xls")
        Using fs = IO.File.Create(ruta)
            libro.Write(fs)
        End Using
        Return ruta
    End Function

    ''' <summary>
    ''' Exports the sale to a new .q3 file as Búsqueda does with its selected rows; gives the file.
    ''' </summary>
    Private Shared Function exportarQ3(v As Venta) As String
        ' The .q3 file gets a unique name in the temp folder.
        Dim archivo = IO.Path.Combine(IO.Path.GetTempPath(), unico("ventas-") & ".q3")
        Using g As New Form()
            ' The grid has only the id and tipo_doc columns the exporter reads; AllowUserToAddRows
            ' False keeps the empty new row out.
            Dim grid As New DataGridView With {.Parent = g, .AllowUserToAddRows = False, .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
            grid.Columns.Add("id", "id")
            grid.Columns.Add("tipo_doc", "tipo_doc")
            grid.Rows.Add(v.id, CInt(TiposDocumento.FacturaVenta))
            ' The form is shown before the row is selected, so SelectedRows holds it when
            ' ExportarSqlite.ventas reads it.
            g.Show()
            grid.Rows(0).Selected = True
            Call New ExportarSqlite(archivo).ventas(grid.SelectedRows)
        End Using
        Return archivo
    End Function

    <Fact>
    Public Sub Archivo_q3_de_otra_instalacion_importa_las_ventas_que_no_estan()
        ' The import's background work reports to the window through this thread's messages.
        Threading.SynchronizationContext.SetSynchronizationContext(New WindowsFormsSynchronizationContext())
        ' A sale with a client, a product and 250, exported and then deleted here, so the file
        ' brings it back.
        Dim s = nuevaSerie("V")
        Dim nombre = unico("Cliente ")
        ' A unique name ties the client to this test.
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos, empresa, direccion) VALUES (@p0, 'Q3', 'Q3 S.A.', 'Zona 4') RETURNING id", nombre))
        Dim p = producto(unico("Q"))
        Dim v = nuevaVenta(s, nombre, 250, p)
        sql("UPDATE ventas SET cliente = @p0 WHERE id = @p1", cliente, v.id)
        ' The other installation's Búsqueda exports its selected sales to the file.
        Dim archivo = exportarQ3(v)

        Using f As New Gui.Operacion()
            f.Show()
            ' The Importar menu item opens ImportarVentas; Last() takes the new one.
            ctl(Of ToolStripMenuItem)(f, "ImportarToolStripMenuItem").PerformClick()
            Dim imp = Application.OpenForms.OfType(Of Gui.ImportarVentas)().Last()
            Dim comprobar = ctl(Of Button)(imp, "btnComprobar")
            Dim importar = ctl(Of Button)(imp, "btnImportar")
            ' What the file button leaves once the file is chosen.
            ctl(Of TextBox)(imp, "txtArchivo").Text = archivo

            ' While the sale is still here it is listed as existing, and Importar does nothing.
            comprobar.PerformClick()
            ' Comprobar works in the background and disables its button until done, so the test
            ' waits for it to be enabled again.
            esperar(Function() comprobar.Enabled)
            Assert.Equal("1", ctl(Of Control)(imp, "lblVentasExistentes").Text)
            ' The file's only sale already exists, so nothing is to be imported.
            Assert.Equal("0", ctl(Of Control)(imp, "lblVentasImportar").Text)
            importar.PerformClick()
            ' Importar with nothing to import leaves the button enabled, because no background run
            ' started.
            Assert.True(importar.Enabled)

            ' Lines are deleted before the sale, so the check finds the sale missing.
            sql("DELETE FROM lineas_ventas WHERE venta = @p0", v.id)
            sql("DELETE FROM ventas WHERE id = @p0", v.id)
            comprobar.PerformClick()
            esperar(Function() comprobar.Enabled)
            ' Now 1 sale is to import, and its client and product already exist.
            Assert.Equal("1", ctl(Of Control)(imp, "lblVentasImportar").Text)
            Assert.Equal("1", ctl(Of Control)(imp, "lblClientesExistentes").Text)
            Assert.Equal("1", ctl(Of Control)(imp, "lblProductosExistentes").Text)
            conMensajes(Sub()
                          importar.PerformClick()
                          ' The wait holds until the import finished and the sale exists in the
                          ' series.
                          esperar(Function() importar.Enabled AndAlso CLng(sql("SELECT count(*) FROM ventas WHERE serie = @p0", s.serie)) > 0)
                      End Sub)
            imp.Close()
        End Using

        Dim nueva = CInt(sql("SELECT id FROM ventas WHERE serie = @p0 AND numero = @p1", s.serie, v.numero))
        ' The imported sale is linked to the existing client, has the 250 line on the product and
        ' belongs to operador.
        Assert.Equal(cliente, CInt(sql("SELECT cliente FROM ventas WHERE id = @p0", nueva)))
        Assert.Equal(250D, CDec(sql("SELECT sum(monto) FROM lineas_ventas WHERE venta = @p0 AND producto = @p1", nueva, p)))
        Assert.Equal("operador", CStr(sql("SELECT usuario FROM ventas WHERE id = @p0", nueva)))
        IO.File.Delete(archivo)
    End Sub

    <Fact>
    Public Sub Archivo_q3_con_dos_productos_de_un_codigo_importa_sus_lineas_en_uno()
        Dim s = nuevaSerie("V")
        Dim v = nuevaVenta(s, unico("Cliente "), 250, producto(unico("Q")))
        ' The file is exported first and the sale deleted, so only the file holds it.
        Dim archivo = exportarQ3(v)
        sql("DELETE FROM lineas_ventas WHERE venta = @p0", v.id)
        sql("DELETE FROM ventas WHERE id = @p0", v.id)
        ' The other installation made its product twice under one code that is new here, and the
        ' sale has a line on each.
        Dim codigo = unico("Q")
        Using cn As New SQLite.SQLiteConnection("Data Source=" & archivo)
            cn.Open()
            ' Every product in the file gets the new code. Each product and line is then copied,
            ' with the copies shifted by 1000000 in id and product, so the sale has a line on each
            ' twin.
            Using cm As New SQLite.SQLiteCommand("UPDATE productos SET codigo = @codigo; " &
                                                 "INSERT INTO productos SELECT * FROM productos; UPDATE productos SET id = id + 1000000 WHERE rowid > (SELECT min(rowid) FROM productos); " &
                                                 "INSERT INTO lineas_ventas SELECT * FROM lineas_ventas; UPDATE lineas_ventas SET producto = producto + 1000000 WHERE rowid > (SELECT min(rowid) FROM lineas_ventas)", cn)
                Dim valor = cm.CreateParameter()
                valor.ParameterName = "@codigo"
                valor.Value = codigo
                cm.Parameters.Add(valor)
                cm.ExecuteNonQuery()
            End Using
        End Using

        ' The importer is driven directly with a BackgroundWorker that reports progress and allows
        ' cancellation.
        Dim importar As New ImportarSqlite()
        Dim trabajo As New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
        Using cn As New SQLite.SQLiteConnection("Data Source=" & archivo)
            cn.Open()
            ' Reading the file finds the two products under a code that is new here.
            importar.leer_archivo(cn, trabajo)
        End Using
        Assert.Equal(2, importar.productos_nuevos.Count)
        importar.archivo = archivo
        importar.bodegaOrigen = 1
        importar.vendedor = 1
        ' Import into bodega 1 with vendedor 1.
        importar.importar(trabajo)

        Dim nueva = CInt(sql("SELECT id FROM ventas WHERE serie = @p0 AND numero = @p1", s.serie, v.numero))
        Dim nuevo = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo))
        ' Both lines land on the single product created for the code.
        Assert.Equal(2L, CLng(sql("SELECT count(*) FROM lineas_ventas WHERE venta = @p0 AND producto = @p1", nueva, nuevo)))
        IO.File.Delete(archivo)
    End Sub

    ''' <summary>
    ''' Opens Excel de Ventas from Operacion's Importar menu on the book and maps its columns in order:
    ''' serie, número, emisión, nombre, NIT, monto, tipo, then bienes and servicios.
    ''' </summary>
    Private Shared Function importarVentasExcel(ruta As String) As Integer
        ' Returns the count of messages the import raised, which tells success from refusal.
        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of ToolStripMenuItem)(f, "ExcelToolStripMenuItem").PerformClick()
            Dim imp = Application.OpenForms.OfType(Of Gui.ImportarExcelVentas)().Last()
            ' The first row holds titles and is skipped.
            ctl(Of CheckBox)(imp, "chkTitulos").Checked = True
            ctl(Of TextBox)(imp, "txtArchivo").Text = ruta
            llamar(imp, "leerArchivo")
            Dim i = 1
            ' Indexes 1 to 9 map the sheet's columns in the order of the book's titles.
            For Each nombre In {"cbbOpcionSerie", "cbbOpcionNumero", "cbbOpcionEmision", "cbbOpcionNombre", "cbbOpcionNit",
                                "cbbOpcionMonto", "cbbOpcionTipo", "cbbOpcionLibroBienes", "cbbOpcionLibroServicios"}
                ctl(Of ComboBox)(imp, nombre).SelectedIndex = i
                i += 1
            Next
            ' The first currency is chosen.
            ctl(Of ComboBox)(imp, "cbbMoneda").SelectedIndex = 0
            Dim avisos = conMensajes(Sub() ctl(Of Button)(imp, "btnImportar").PerformClick()).Count
            imp.Close()
            Return avisos
        End Using
    End Function

    <Fact>
    Public Sub Excel_de_ventas_crea_las_ventas_y_el_cliente_nuevo()
        Dim s = nuevaSerie("V")
        Dim nit = unico("EV")
        ' A known contact with billing address Zona 10 and the NIT of the first row.
        Dim conocido = CInt(sql("INSERT INTO contactos (nombres, nit, nombre_factura, direccion_cobro) VALUES ('Rosa', @p0, 'ROSA', 'Zona 10') RETURNING id", nit & "R"))
        ' Row 101 is 112 with 100 in goods, and row 102 is 56 with 50 in services, for an unknown
        ' NIT.
        Dim ruta = libroXls({"Serie", "Numero", "Fecha", "Nombre", "NIT", "Monto", "Tipo", "Bienes", "Servicios"},
                            {s.serie, "101", hoy.ToOADate(), "ROSA", nit & "R", 112, 1, 100, 0},
                            {s.serie, "102", hoy.ToOADate(), "PEDRO NUEVO", nit & "P", 56, 1, 0, 50})
        importarVentasExcel(ruta)

        Assert.Equal(112D, CDec(sql("SELECT monto FROM ventas WHERE serie = @p0 AND numero = '101'", s.serie)))
        ' A known NIT takes that client and its billing address; the books follow the amounts given.
        Assert.Equal(conocido, CInt(sql("SELECT cliente FROM ventas WHERE serie = @p0 AND numero = '101'", s.serie)))
        Assert.Equal("Zona 10", CStr(sql("SELECT direccion FROM ventas WHERE serie = @p0 AND numero = '101'", s.serie)))
        ' Goods go to book 1 and services to book 2.
        Assert.Equal(1, CInt(sql("SELECT libro_iva FROM ventas WHERE serie = @p0 AND numero = '101'", s.serie)))
        Assert.Equal(2, CInt(sql("SELECT libro_iva FROM ventas WHERE serie = @p0 AND numero = '102'", s.serie)))
        ' An unknown NIT becomes a new client with the sale.
        Dim nuevo = CInt(sql("SELECT id FROM contactos WHERE nit = @p0", nit & "P"))
        Assert.Equal(nuevo, CInt(sql("SELECT cliente FROM ventas WHERE serie = @p0 AND numero = '102'", s.serie)))
    End Sub

    <Fact>
    Public Sub Excel_de_ventas_con_monto_en_bienes_y_servicios_no_importa_nada()
        Dim s = nuevaSerie("V")
        ' Row 202 has both goods and services; row 201 has neither.
        Dim ruta = libroXls({"Serie", "Numero", "Fecha", "Nombre", "NIT", "Monto", "Tipo", "Bienes", "Servicios"},
                            {s.serie, "201", hoy.ToOADate(), "ANA", "CF", 10, 1, 0, 0},
                            {s.serie, "202", hoy.ToOADate(), "LUIS", "CF", 20, 1, 10, 10})
        ' One message, and the valid row 201 is not imported either.
        Assert.Equal(1, importarVentasExcel(ruta))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE serie = @p0", s.serie)))
    End Sub

    <Fact>
    Public Sub Excel_de_ventas_con_un_monto_ilegible_no_importa_nada()
        Dim s = nuevaSerie("V")
        Dim ruta = libroXls({"Serie", "Numero", "Fecha", "Nombre", "NIT", "Monto", "Tipo", "Bienes", "Servicios"},
                            {s.serie, "301", hoy.ToOADate(), "ANA", "CF", 10, 1, 10, 0},
                            {s.serie, "302", hoy.ToOADate(), "LUIS", "CF", "diez", 1, 10, 0})
        ' One message names the row; the sheet's other sale is not imported without it.
        Assert.Equal(1, importarVentasExcel(ruta))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE serie = @p0", s.serie)))
    End Sub

    <Fact>
    Public Sub Excel_de_detalle_agrega_lineas_a_las_ventas_y_rechaza_un_codigo_que_no_existe()
        Dim s = nuevaSerie("V")
        Dim v = nuevaVenta(s, unico("Detalle "), 100)
        Dim codigo = unico("DV")
        Dim p = producto(codigo)
        ' The product is marked as not carrying inventory.
        sql("UPDATE productos SET lleva_inventario = false WHERE id = @p0", p)
        ' Runs the detail import from the Operacion menu and returns the count of messages.
        Dim importar = Function(filas()() As Object) As Integer
                           Using f As New Gui.Operacion()
                               f.Show()
                               ctl(Of ToolStripMenuItem)(f, "ExcelDeDetalleDeVentasToolStripMenuItem").PerformClick()
                               Dim imp = Application.OpenForms.OfType(Of Gui.ImportarExcelDetalleVentas)().Last()
                               ctl(Of TextBox)(imp, "txtArchivo").Text = libroXls(filas)
                               llamar(imp, "leerArchivo")
                               ' Indexes 1 to 5 map serie, número, código, cantidad and precio.
                               ctl(Of ComboBox)(imp, "cbbOpcionSerie").SelectedIndex = 1
                               ctl(Of ComboBox)(imp, "cbbOpcionNumero").SelectedIndex = 2
                               ctl(Of ComboBox)(imp, "cbbOpcionCodigo").SelectedIndex = 3
                               ctl(Of ComboBox)(imp, "cbbOpcionCantidad").SelectedIndex = 4
                               ctl(Of ComboBox)(imp, "cbbOpcionPrecio").SelectedIndex = 5
                               Dim avisos = conMensajes(Sub() ctl(Of Button)(imp, "btnImportar").PerformClick()).Count
                               imp.Close()
                               Return avisos
                           End Using
                       End Function
        Dim titulos As Object() = {"Serie", "Numero", "Codigo", "Cantidad", "Precio"}

        importar({titulos, New Object() {s.serie, v.numero, codigo, 3, 15}, New Object() {s.serie, v.numero, "NO-EXISTE", 1, 5}})
        ' An unknown code stops the whole file, so the sale keeps only its original line.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM lineas_ventas WHERE venta = @p0", v.id)))

        importar({titulos, New Object() {s.serie, v.numero, codigo, 3, 15}})
        ' The line takes quantity 3, and its stored amount is the Precio column's 15.
        Assert.Equal(3D, CDec(sql("SELECT cantidad FROM lineas_ventas WHERE venta = @p0 AND producto = @p1", v.id, p)))
        Assert.Equal(15D, CDec(sql("SELECT monto FROM lineas_ventas WHERE venta = @p0 AND producto = @p1", v.id, p)))
    End Sub

    <Fact>
    Public Sub Hojas_de_la_aplicacion_en_linea_se_importan_si_no_hay_errores()
        Dim empresa = unico("EMP")
        Dim nit = unico("H")
        ' A company for the sheets, and a contact whose NIT names the employee.
        Dim idEmpresa = CInt(sql("INSERT INTO hojas.empresas (nombre) VALUES (@p0) RETURNING id", empresa))
        Dim contacto = CInt(sql("INSERT INTO contactos (nombres, nit) VALUES ('Luis', @p0) RETURNING id", nit))
        Dim ordinaria = producto(unico("HO"))
        Dim doble = producto(unico("HD"))
        ' The contact's ordinary and double rates are two products.
        sql("INSERT INTO encargados_servicios (contacto, ordinarias, dobles) VALUES (@p0, @p1, @p2)", contacto, ordinaria, doble)
        Dim codigo = unico("PRY")
        sql("INSERT INTO proyectos (codigo) VALUES (@p0)", codigo)
        ' 2 March from 8 to 12 (4 hours, existing project); 3 March from 8 to 10 with a project
        ' that does not exist.
        sql("INSERT INTO hojas.registros (empresa, fecha, hora_inicio, hora_fin, empleado, proyecto) VALUES (@p0, '2026-03-02', '08:00', '12:00', @p1, @p2)", idEmpresa, nit, codigo)
        sql("INSERT INTO hojas.registros (empresa, fecha, hora_inicio, hora_fin, empleado, proyecto) VALUES (@p0, '2026-03-03', '08:00', '10:00', @p1, 'NO-EXISTE')", idEmpresa, nit)

        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of ToolStripMenuItem)(f, "ImportarHojasDeTrabajoToolStripMenuItem").PerformClick()
            Dim imp = Application.OpenForms.OfType(Of ImportarHojas)().Last()
            ' The company, the March range and a holiday on 3 March named Feriado are set up
            ' before importing.
            ctl(Of ComboBox)(imp, "comboEmpresa").SelectedItem = empresa
            ctl(Of General.Controles.TextBoxFecha)(imp, "txtDesde").Fecha = New Date(2026, 3, 1)
            ctl(Of General.Controles.TextBoxFecha)(imp, "txtHasta").Fecha = New Date(2026, 3, 31)
            ctl(Of DataGridView)(imp, "dgvLista").Rows.Add(New Date(2026, 3, 3), "Feriado")
            Dim importar = ctl(Of Button)(imp, "btnImportar")

            ' A record whose project does not exist stops the import and is listed.
            importar.PerformClick()
            Dim errores = Application.OpenForms.OfType(Of ImportarHojasErrores)().Last()
            Assert.Equal(1, ctl(Of DataGridView)(errores, "dgvErrores").Rows.Cast(Of DataGridViewRow)().Count(Function(r) Not r.IsNewRow))
            errores.Close()
            ' No record was linked to a sheet.
            Assert.Equal(0L, CLng(sql("SELECT count(*) FROM hojas.registros WHERE empresa = @p0 AND hoja_trabajo IS NOT NULL", idEmpresa)))

            sql("UPDATE hojas.registros SET proyecto = @p0 WHERE empresa = @p1", codigo, idEmpresa)
            ' With the project fixed, the import succeeds with one message.
            Assert.Single(conMensajes(Sub() importar.PerformClick()))
            imp.Close()
            ' The day's operations now list the sheets made.
            Dim hojas = ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Cells("tipo").Value.ToString() = "Hoja de Trabajo").Select(Function(r) CInt(r.Cells("id").Value)).ToList()
            Assert.Contains(CInt(sql("SELECT hoja_trabajo FROM hojas.registros WHERE empresa = @p0 AND fecha = '2026-03-02'", idEmpresa)), hojas)
        End Using
        ' The 2 March sheet has 4 hours, from 8 to 12.
        Assert.Equal(4D, CDec(sql("SELECT h.horas FROM hojas_trabajo h JOIN hojas.registros r ON r.hoja_trabajo = h.id WHERE r.empresa = @p0 AND r.fecha = '2026-03-02'", idEmpresa)))
        ' On a holiday of the list the double rate applies, and the holiday's name goes to the notes.
        Assert.Equal(doble, CInt(sql("SELECT h.servicio FROM hojas_trabajo h JOIN hojas.registros r ON r.hoja_trabajo = h.id WHERE r.empresa = @p0 AND r.fecha = '2026-03-03'", idEmpresa)))
        Assert.Equal("Feriado", CStr(sql("SELECT h.notas FROM hojas_trabajo h JOIN hojas.registros r ON r.hoja_trabajo = h.id WHERE r.empresa = @p0 AND r.fecha = '2026-03-03'", idEmpresa)))
    End Sub
#End Region

#Region "Editores de líneas, categorías de servicios y retenciones emitidas"
    <Fact>
    Public Sub Linea_de_compra_editada_guarda_su_total_con_la_cantidad_de_la_linea()
        Dim c = nuevaCompra()
        ' A line of 3 units totalling 30.
        linea(c, producto(unico("E")), 3, 30)
        Using f As New Gui.EditarLineasCompra(New Compra(c.id))
            f.Show()
            ' The quantity box holds 1; the line holds 3 for a total of 30.
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.Rows(0).Selected = True
            ' Double-clicking the row loads it into the edit boxes, where the price shows as 30 /
            ' 3 = 10.
            llamar(f, "dgvLineas_CellDoubleClick", grid, New DataGridViewCellEventArgs(0, 0))
            Assert.Equal(10D, ctl(Of General.Controles.TextBoxDecimal)(f, "txtPrecio").Numero)
            ' Pressing Guardar takes the focus off the quantity box first.
            llamar(f, "txtCantidad_Validated", f, EventArgs.Empty)
            conMensajes(Sub() llamar(f, "btnAgregar_Click", f, EventArgs.Empty))
        End Using
        ' After saving, the line still totals 30.
        Assert.Equal(30D, CDec(sql("SELECT monto FROM lineas_compras WHERE compra = @p0", c.id)))
    End Sub

    <Fact>
    Public Sub Linea_de_compra_con_cantidad_cero_deja_el_precio_al_cambiar_el_subtotal()
        Dim c = nuevaCompra()
        producto(unico("Z"))
        Using f As New Gui.EditarLineasCompra(New Compra(c.id))
            f.Show()
            Dim precio = ctl(Of General.Controles.TextBoxDecimal)(f, "txtPrecio")
            ' Price 12.5 with quantity 0.
            precio.Numero = 12.5D
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtCantidad").Numero = 0
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtSubtotal").Numero = 50
            ' A new subtotal with no quantity leaves the price at 12.5 instead of dividing by
            ' zero.
            llamar(f, "txtSubtotal_Validated", f, EventArgs.Empty)
            Assert.Equal(12.5D, precio.Numero)
        End Using
    End Sub

    <Fact>
    Public Sub Linea_de_compra_editada_guarda_la_unidad_en_que_se_compro()
        Dim c = nuevaCompra()
        Dim p = producto(unico("U"))
        ' A CAJA unit of 12; the line's 2 cases count as 24 base units.
        Dim caja = CInt(sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'CAJA', 12) RETURNING id", p))
        linea(c, p, 2, 240)
        sql("UPDATE lineas_compras SET unidades_conversion = @p0, cantidad_conversion = 24 WHERE compra = @p1", caja, c.id)
        Using f As New Gui.EditarLineasCompra(New Compra(c.id))
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.Rows(0).Selected = True
            llamar(f, "dgvLineas_CellDoubleClick", grid, New DataGridViewCellEventArgs(0, 0))
            ' Saving the line without changing anything keeps the case unit and the 24.
            conMensajes(Sub() llamar(f, "btnAgregar_Click", f, EventArgs.Empty))
        End Using
        Assert.Equal(caja, CInt(sql("SELECT unidades_conversion FROM lineas_compras WHERE compra = @p0", c.id)))
        Assert.Equal(24D, CDec(sql("SELECT cantidad_conversion FROM lineas_compras WHERE compra = @p0", c.id)))
    End Sub

    <Fact>
    Public Sub Linea_de_compra_editada_se_guarda_aunque_se_seleccione_otra_fila()
        Dim c = nuevaCompra()
        ' Two lines, of 30 and 50.
        linea(c, producto(unico("F")), 3, 30)
        linea(c, producto(unico("F")), 5, 50)
        Using f As New Gui.EditarLineasCompra(New Compra(c.id))
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            Dim editada = CInt(grid.Rows(0).Cells("id").Value)
            grid.Rows(0).Selected = True
            llamar(f, "dgvLineas_CellDoubleClick", grid, New DataGridViewCellEventArgs(0, 0))
            ' The first line's subtotal is changed to 45 before another row is selected.
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtSubtotal").Numero = 45
            ' The user clicks the other row before pressing Guardar.
            grid.ClearSelection()
            grid.Rows(1).Selected = True
            conMensajes(Sub() llamar(f, "btnAgregar_Click", f, EventArgs.Empty))
            Assert.Equal(45D, CDec(sql("SELECT monto FROM lineas_compras WHERE id = @p0", editada)))
            ' The edited line gets 45 and the other keeps 50.
            Assert.Equal(50D, CDec(sql("SELECT monto FROM lineas_compras WHERE compra = @p0 AND id <> @p1", c.id, editada)))
        End Using
    End Sub

    <Fact>
    Public Sub Linea_de_nota_de_proveedor_editada_deja_a_la_nota_el_monto_nuevo()
        Dim nit = unico("NE")
        Dim c = nuevaCompra(nit:=nit, monto:=560)
        ' A note of 112 on the purchase of 560.
        Dim n = notaDeProveedor(nit, c, 112)

        Dim nota As New NotaCompra(n.id)
        ' The editor is given the note object, which the assertion at 1979 reads.
        Using f As New Gui.EditarLineasNotaCompra(nota, True)
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.Rows(0).Selected = True
            ' editar_linea loads the selected line; the payment is then changed to 200.
            llamar(f, "editar_linea")
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtPago").Numero = 200
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        ' Both the database and the shared note object hold 200.
        Assert.Equal(200D, CDec(sql("SELECT monto FROM notas_compras WHERE id = @p0", n.id)))
        ' The note the editor shares with its window, which saves it, holds the same amount.
        Assert.Equal(200D, nota.monto)
    End Sub

    <Fact>
    Public Sub Linea_de_nota_de_proveedor_pasada_a_otra_compra_no_supera_su_saldo()
        Dim nit = unico("NS")
        Dim c = nuevaCompra(nit:=nit, monto:=560)
        ' A second purchase of 100 from the same NIT.
        Dim otra = nuevaCompra(nit:=nit, monto:=100)
        Dim n = notaDeProveedor(nit, c, 112)

        Using f As New Gui.EditarLineasNotaCompra(New NotaCompra(n.id), True)
            f.Show()
            Dim grid = ctl(Of DataGridView)(f, "dgvLineas")
            grid.Rows(0).Selected = True
            llamar(f, "editar_linea")
            ' The line moves to the other purchase, whose balance is 100.
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = otra.id
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtPago").Numero = 150
            ' Moving the line to it with 150 is refused with a message about the invoice's
            ' balance.
            Dim mensajes = conMensajes(Sub() llamar(f, "guardar"))
            Assert.Contains(mensajes, Function(m) m.Contains("mayor al saldo de la factura"))
        End Using
        ' The line stays on the first purchase with 112.
        Assert.Equal(c.id, CInt(sql("SELECT compra FROM lineas_notas_compras WHERE nota_compra = @p0", n.id)))
        Assert.Equal(112D, CDec(sql("SELECT monto FROM lineas_notas_compras WHERE nota_compra = @p0", n.id)))
    End Sub

    <Fact>
    Public Sub Categoria_de_servicio_agregada_queda_seleccionada_en_la_lista()
        ' A service product to be added as a category.
        Dim servicio = CInt(sql("INSERT INTO productos (codigo, nombre, precio, lleva_inventario) VALUES (@p0, @p1, 10, false) RETURNING id", unico("S"), unico("Servicio ")))
        ' Another category comes first in the list.
        sql("INSERT INTO categorias_servicios (servicio, orden) VALUES (@p0, 0)",
            CInt(sql("INSERT INTO productos (codigo, nombre, precio, lleva_inventario) VALUES (@p0, @p1, 10, false) RETURNING id", unico("S"), unico("Servicio "))))
        Using f As New Gui.CategoriasServicios()
            f.Show()
            ' producto_seleccionado is the picker callback; it adds the category and reloads the
            ' list.
            llamar(f, "producto_seleccionado", CObj(servicio))
            Dim nueva = CInt(sql("SELECT id FROM categorias_servicios WHERE servicio = @p0", servicio))
            Dim filas = ctl(Of DataGridView)(f, "dgvLista").SelectedRows.Cast(Of DataGridViewRow)().Select(Function(r) CInt(r.Cells(0).Value)).ToList()
            ' Only the new category is selected, even though another one comes first in the list.
            Assert.Equal({nueva}, filas)
        End Using
    End Sub

    <Fact>
    Public Sub Operacion_abre_la_retencion_isr_emitida_en_su_editor()
        Dim c = nuevaCompra()
        Dim r As New Retencion
        ' An emitted ISR retention, dated hoy and belonging to operador, so it shows in the day's
        ' list.
        r.tipo_documento = TiposDocumento.RetencionIsrEmitida
        r.numero = unico("RE")
        r.emision = hoy
        r.fecha_contable = hoy
        r.usuario = "operador"
        r.fecha_operacion = hoy
        r.monto = 50
        r.insert()
        Dim compra As New Compra(c.id)
        compra.retencion_isr = r.id
        ' The purchase is linked to the retention.
        compra.update()

        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of DateTimePicker)(f, "dtFiltro").Value = hoy
            llamar(f, "cargar_lista")
            Dim grid = ctl(Of DataGridView)(f, "dgvLista")
            grid.ClearSelection()
            ' The row is matched by both id and tipo_doc, because ids of different document types
            ' can repeat.
            grid.Rows.Cast(Of DataGridViewRow)().Single(Function(x) CInt(x.Cells("id").Value) = r.id AndAlso CInt(x.Cells("tipo_doc").Value) = TiposDocumento.RetencionIsrEmitida).Selected = True
            llamar(f, "editar")
            ' Exactly one of the two retention editors must be open, and it must be the one for
            ' emitted retentions.
            Dim abierta = Application.OpenForms.OfType(Of Gui.FormEdicion)().Single(Function(x) TypeOf x Is Gui.EditarRetencionIsrEmitida OrElse TypeOf x Is Gui.EditarRetencionIsr)
            Assert.IsType(Of Gui.EditarRetencionIsrEmitida)(abierta)
        End Using
    End Sub
#End Region

End Class

End Namespace
