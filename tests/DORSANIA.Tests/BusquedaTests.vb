Namespace Busqueda

''' <summary>
''' Search and reports: the document search (Gui.Busqueda) and what it does with the rows it
''' finds, the report catalog (Reporte, Gui.Reportes) and the pickers other screens open. Each
''' test makes its own documents, with the program's classes or plain INSERTs for the documents of
''' other areas, on a day of its own.
''' </summary>
Public Class BusquedaTests
    Inherits Prueba

    ''' <summary>
    ''' One generator for the whole class, shared by diaLibre and nuevaCompra; tests run one at a
    ''' time, so its calls never overlap.
    ''' </summary>
    Private Shared ReadOnly azar As New Random()

#Region "Ayudas"
    Private Shared Function abiertas(Of T As Form)() As List(Of T)
        ' ToList takes a snapshot, so a test can close the returned forms while going through them
        ' without changing the collection it walks.
        Return Application.OpenForms.OfType(Of T)().ToList()
    End Function

    ''' <summary>A day of last year (an open month) that no other search of these tests uses.</summary>
    Private Shared Function diaLibre() As Date
        ' Tries random days until one has no row in documentos_busqueda, so a search by date in
        ' one test never picks up another test's documents on that day.
        Do
            ' Next(0, 360) gives 0 to 359 days after January 1 of last year: at most December 26,
            ' or December 25 in a leap year. A test can therefore add a day and still stay inside
            ' last year.
            Dim d = New Date(Date.Today.Year - 1, 1, 1).AddDays(azar.Next(0, 360))
            ' Only the exact day is checked. A test that also uses the next day takes that day as
            ' it finds it.
            If CLng(sql("SELECT count(*) FROM documentos_busqueda WHERE fecha = @p0", d)) = 0 Then Return d
        Loop
    End Function

    ''' <summary>A sale with one line, as EditarVenta saves it.</summary>
    Private Shared Function nuevaVenta(fecha As Date, s As SerieVenta, nombre As String, monto As Decimal, Optional nit As String = "CF") As Venta
        ' Fills the same fields the sale editor fills before insert, so the search, reports and
        ' certifier see a complete invoice header.
        Dim v As New Venta()
        v.tipo_documento = TiposDocumento.FacturaVenta
        v.serie = s.serie
        v.serie_id = s.id
        ' The number is asked for after the date and series are known, because Venta.siguiente
        ' takes both, together with the document type.
        v.numero = Venta.siguiente(fecha, v.tipo_documento, v.serie)
        v.fecha_emision = fecha
        v.fecha_contable = fecha
        v.nit = nit
        v.nombre = nombre
        v.direccion = "CIUDAD"
        v.tasa_dolares = 7.8D
        v.origen = 1
        v.libro_iva = 1
        ' The sale belongs to the session's company, which conectar set up; reports that filter by
        ' company then include it.
        v.empresa = Sesion.empresa.id
        v.insert()
        Dim l As New LineaVenta()
        l.idRelacion = v.id
        l.descripcion = "Artículo de " & nombre
        l.cantidad = 1
        l.monto = monto
        l.descuento = 0
        ' The dollar amount follows the fixed rate of 7.8 at five decimals: 1500 / 7.8 =
        ' 192.307692…, stored as 192.30769.
        l.monto_dolares = Math.Round(monto / 7.8D, 5)
        l.descuento_dolares = 0
        l.insert()
        ' Returns a fresh Venta read by id rather than v, so the caller sees the values as the
        ' database holds them after both inserts.
        Return New Venta(v.id)
    End Function

    ''' <summary>A purchase (es_compra) or an expense, as EditarCompra and EditarGasto save them.</summary>
    Private Shared Function nuevaCompra(fecha As Date, nombre As String, monto As Decimal, Optional esCompra As Boolean = True) As Integer
        ' A plain INSERT with type 4. es_compra alone decides whether the row is a purchase or an
        ' expense, and the random number is only for display. The new id comes back through
        ' RETURNING.
        Return CInt(sql("INSERT INTO compras (tipo_documento, es_compra, serie, numero, nit, nombre, fecha_emision, fecha_contable, monto, usuario) " &
                        "VALUES (4, @p0, 'C', @p1, '4455667', @p2, @p3, @p3, @p4, 'operador') RETURNING id",
                        esCompra, CStr(azar.Next(1000, 999999)), nombre, fecha, monto))
    End Function

    ''' <summary>The search screen, searched for texto.</summary>
    Private Shared Function buscar(texto As String) As Gui.Busqueda
        ' Shown before use, because the screen's handlers and the grid's rows need a created
        ' window.
        Dim f As New Gui.Busqueda()
        f.Show()
        ' Typing alone does not search; the click does. After PerformClick returns, the grid
        ' already holds the rows the following asserts read.
        ctl(Of TextBox)(f, "txtBuscar").Text = texto
        ctl(Of Button)(f, "btnBuscar").PerformClick()
        Return f
    End Function

    Private Shared Function filas(f As Gui.Busqueda) As List(Of DataGridViewRow)
        ' The rows as the grid shows them, after any filter the screen applies, in display order.
        Return ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow).ToList()
    End Function

    ''' <summary>Selects the rows of these documents, as clicking them does: the first becomes the current row.</summary>
    Private Shared Sub seleccionar(f As Gui.Busqueda, ParamArray ids() As Integer)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' First throws when no row has ids(0), so a document missing from the results fails here,
        ' before any selection is made.
        Dim primera = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells("id").Value) = ids(0))
        ' Setting the current cell changes the grid's selection. That is why the selection is
        ' cleared afterwards, leaving exactly the listed rows selected and ids(0) as the current
        ' row.
        grid.CurrentCell = primera.Cells("tipo")
        grid.ClearSelection()
        For Each r As DataGridViewRow In grid.Rows
            If ids.Contains(CInt(r.Cells("id").Value)) Then r.Selected = True
        Next
    End Sub

    ''' <summary>A cheque of an account of its own that pays the purchase.</summary>
    Private Shared Function pagar(compra As Integer, fecha As Date, monto As Decimal) As Integer
        ' Each payment gets a bank and account of its own with unique names, so two calls in one
        ' test never share an account or a cheque number.
        Dim banco = sql("INSERT INTO bancos (nombre, abreviatura) VALUES (@p0, 'BQ') RETURNING id", unico("BQ"))
        Dim cuenta = sql("INSERT INTO cuentas_bancarias (banco, numero) VALUES (@p0, @p1) RETURNING id", banco, unico("BQ"))
        Dim t = CInt(sql("INSERT INTO transacciones (cuenta_bancaria, tipo_documento, numero, nombre, fecha_emision, fecha_contable, monto) " &
                         "VALUES (@p0, 5, @p1, 'Pago', @p2, @p2, @p3) RETURNING id", cuenta, unico("BQ"), fecha, monto))
        ' This link row is what ties the cheque to the purchase; without it the cheque exists but
        ' does not pay anything.
        sql("INSERT INTO transacciones_compras (transaccion, compra, monto) VALUES (@p0, @p1, @p2)", t, compra, monto)
        Return t
    End Function
#End Region

#Region "Búsqueda"
    <Fact>
    Public Sub Busqueda_busca_por_texto_fechas_y_tipo_con_totales()
        ' Both documents carry the same unique name, so the text search finds exactly these two
        ' and no others.
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre & " Cliente", 1500)
        ' The expense is dated the day after the sale, which the date filter below uses to tell
        ' them apart.
        Dim g = nuevaCompra(dia.AddDays(1), nombre & " Proveedor", 250.5D, esCompra:=False)

        Dim f = buscar(nombre)
        ' The later-dated expense comes before the sale in the expected order.
        Assert.Equal({g, v.id}, filas(f).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        Assert.Equal({"Gasto", "Factura"}, filas(f).Select(Function(r) CStr(r.Cells("tipo").Value)).ToArray())
        ' The total is 1500 + 250.50 = 1,750.50 over 2 documents, in the format the status label
        ' uses.
        Assert.Equal("2 documentos 1,750.50", ctl(Of ToolStripStatusLabel)(f, "labelTotales").Text)

        ' The type filter applies to the rows already found, and the totals follow it.
        ctl(Of ComboBox)(f, "cbbDocumento").SelectedItem = "Factura"
        Assert.Equal({v.id}, filas(f).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        Assert.Equal("1 documento 1,500.00", ctl(Of ToolStripStatusLabel)(f, "labelTotales").Text)

        ' A date alone is taken as that day.
        ctl(Of ComboBox)(f, "cbbDocumento").SelectedItem = "< todos >"
        ' Only "from" is set, and with it the search returns only the expense, dated dia + 1,
        ' leaving out the sale of dia.
        ctl(Of General.Controles.TextBoxFecha)(f, "txtFechaDel").Fecha = dia.AddDays(1)
        ctl(Of Button)(f, "btnBuscar").PerformClick()
        Assert.Equal({g}, filas(f).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())

        ' Selecting rows totals them in the status bar; Limpiar empties the screen.
        seleccionar(f, g)
        ' The selection label counts and sums the selected rows only: one row of 250.50.
        Assert.Equal("1 seleccionada 250.50", ctl(Of ToolStripStatusLabel)(f, "labelSeleccion").Text)
        ctl(Of Button)(f, "btnLimpiar").PerformClick()
        Assert.Empty(filas(f))
        ' Limpiar leaves the totals label empty, not "0 documentos".
        Assert.Equal("", ctl(Of ToolStripStatusLabel)(f, "labelTotales").Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub busqueda_lista_bancos_y_sueldos_solo_con_sus_permisos()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim banco = sql("INSERT INTO bancos (nombre, abreviatura) VALUES (@p0, 'BQ') RETURNING id", nombre)
        Dim cuenta = sql("INSERT INTO cuentas_bancarias (banco, numero) VALUES (@p0, @p1) RETURNING id", banco, nombre)
        ' The cheque is given the unique name so the search text finds it; its number is a fixed
        ' '1' in an account of its own.
        sql("INSERT INTO transacciones (cuenta_bancaria, tipo_documento, numero, nombre, fecha_emision, fecha_contable, monto) VALUES (@p2, 5, '1', @p0, @p1, @p1, 10)", nombre, dia, cuenta)
        ' Payroll generation leaves the slip's name empty: the slip goes by its employee's name.
        Dim empleado = sql("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Empleado') RETURNING id", nombre)
        ' No name is inserted for the slip, so the name the search matches comes from the employee
        ' contact.
        sql("INSERT INTO boletas_sueldos (tipo_documento, numero, empleado, fecha_emision, fecha_contable, monto) VALUES (24, @p2, @p0, @p1, @p1, 20)", empleado, dia, unico())
        ' VB formats the Booleans as True and False, which PostgreSQL reads as boolean literals.
        ' nombre is a prefix and digits from unico, so quoting it inline holds. The result is
        ' sorted so the asserts do not depend on row order.
        Dim tipos = Function(bancos As Boolean, boletas As Boolean) Dal.Pg.Query.tabla(String.Format("SELECT tipo FROM busqueda({0}, {1}, '{2}', NULL, NULL, NULL)", bancos, boletas, nombre)).
                                                                          Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))).OrderBy(Function(x) x).ToArray()
        ' With both flags off neither kind is returned. The bank flag adds the cheque, and both
        ' flags add the slip as well.
        Assert.Empty(tipos(False, False))
        Assert.Equal({"Cheque"}, tipos(True, False))
        Assert.Equal({"Boleta de Pago de Sueldo", "Cheque"}, tipos(True, True))
        ' The kinds the screen filters by are the names the search gives.
        Assert.Equal("< todos >", Sesion.nombresDocumentos(0))
        Assert.Contains("Cheque", Sesion.nombresDocumentos)
        Assert.Contains("Boleta de Pago de Sueldo", Sesion.nombresDocumentos)
    End Sub

    <Fact>
    Public Sub Busqueda_abre_el_documento_en_su_editor_una_vez()
        Dim nombre = unico("BQ")
        ' A fresh series per test keeps the invoice number from depending on other tests' sales in
        ' the same series.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("B"), nombre, 100)
        Dim f = buscar(nombre)
        seleccionar(f, v.id)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' Column 1, row 0 is the only row, which is the sale. The second call on the same cell
        ' must not open a second editor.
        llamar(f, "dgvLista_CellDoubleClick", grid, New DataGridViewCellEventArgs(1, 0))
        llamar(f, "dgvLista_CellDoubleClick", grid, New DataGridViewCellEventArgs(1, 0))
        ' The header row opens nothing, and a second double click brings the same editor forward.
        llamar(f, "dgvLista_CellDoubleClick", grid, New DataGridViewCellEventArgs(1, -1))
        ' Only editors of this sale are counted, so editors left by other screens do not affect
        ' the count.
        Dim editores = abiertas(Of Gui.EditarVentaOperacion)().Where(Function(e) e.id = v.id).ToList()
        Assert.Single(editores)
        ' Closing the editor may ask something; conMensajes answers, so the test does not block on
        ' a modal box.
        conMensajes(Sub() editores(0).Close())
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_abre_compra_y_gasto_cada_uno_en_su_editor()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        ' Purchase and expense share the name prefix so one search lists both.
        Dim compra = nuevaCompra(dia, nombre & " Compra", 10)
        Dim gasto = nuevaCompra(dia, nombre & " Gasto", 20, esCompra:=False)
        Dim f = buscar(nombre)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' Both are purchase invoices (tipo_doc 4); the kind's name tells the editor.
        seleccionar(f, compra)
        ' The row index is taken from the current row that seleccionar set, not assumed to be 0,
        ' because the two rows' order is not fixed here.
        conMensajes(Sub() llamar(f, "dgvLista_CellDoubleClick", grid, New DataGridViewCellEventArgs(1, grid.CurrentRow.Index)))
        seleccionar(f, gasto)
        conMensajes(Sub() llamar(f, "dgvLista_CellDoubleClick", grid, New DataGridViewCellEventArgs(1, grid.CurrentRow.Index)))
        Assert.Single(abiertas(Of Gui.EditarCompra)().Where(Function(x) x.id = compra))
        Assert.Single(abiertas(Of Gui.EditarGasto)().Where(Function(x) x.id = gasto))
        ' These editors belong to the search screen and close with it.
        conMensajes(Sub() f.Close())
        ' Both kinds of editor are gone once their owner closes.
        Assert.Empty(abiertas(Of Gui.EditarCompra)())
        Assert.Empty(abiertas(Of Gui.EditarGasto)())
    End Sub

    <Fact>
    Public Sub Busqueda_elimina_uno_o_varios_documentos()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        ' Three expenses of 10, 20 and 30 share the name, so the totals after each deletion can be
        ' checked.
        Dim g1 = nuevaCompra(dia, nombre & " Uno", 10, esCompra:=False)
        Dim g2 = nuevaCompra(dia, nombre & " Dos", 20, esCompra:=False)
        Dim g3 = nuevaCompra(dia, nombre & " Tres", 30, esCompra:=False)
        Dim f = buscar(nombre)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")

        seleccionar(f, g1)
        ' Exactly one message box appears, the question before deleting; the row is gone from the
        ' table and from the grid.
        Assert.Single(conMensajes(Sub() llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Delete))))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE id = @p0", g1)))
        Assert.Equal(2, filas(f).Count)
        ' After the 10 is deleted, 20 + 30 = 50.00 over 2 documents remain.
        Assert.Equal("2 documentos 50.00", ctl(Of ToolStripStatusLabel)(f, "labelTotales").Text)

        ' Two selected rows are deleted with a single Delete key press.
        seleccionar(f, g2, g3)
        conMensajes(Sub() llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Delete)))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE id IN (@p0, @p1)", g2, g3)))
        Assert.Empty(filas(f))
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_no_elimina_sin_permiso_ni_al_responder_que_no()
        Dim nombre = unico("BQ")
        Dim g = nuevaCompra(diaLibre(), nombre, 10, esCompra:=False)
        Dim f = buscar(nombre)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        seleccionar(f, g)
        ' With No as the answer the expense stays in the table.
        conMensajes(Sub() llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Delete)), si:=False)
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM compras WHERE id = @p0", g)))

        ' An expense needs the expenses task, not the purchases one.
        sql("DELETE FROM permisos WHERE tarea = @p0 AND usuario = (SELECT id FROM usuarios WHERE usuario = 'operador')", CInt(Tarea.Tareas.Gastos))
        Try
            ' The session caches permissions, so it is reloaded for the change to count.
            Sesion.recargarPermisos()
            ' Only the refusal is shown; nothing is asked.
            Assert.Single(conMensajes(Sub() llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Delete)), si:=False))
            Assert.Equal(1L, CLng(sql("SELECT count(*) FROM compras WHERE id = @p0", g)))
            ' The refused row also stays in the grid.
            Assert.Single(filas(f))
        Finally
            ' Re-inserts the row that was deleted and reloads again, leaving the operator's rights
            ' as the next test expects.
            sql("INSERT INTO permisos (usuario, tarea) SELECT id, @p0 FROM usuarios WHERE usuario = 'operador'", CInt(Tarea.Tareas.Gastos))
            Sesion.recargarPermisos()
        End Try
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_duplica_las_ventas_seleccionadas()
        Dim nombre = unico("BQ")
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("B"), nombre, 75)
        ' Both documents carry the same name on different random days, and both are selected for
        ' the duplication.
        Dim g = nuevaCompra(diaLibre(), nombre, 10)
        Dim f = buscar(nombre)
        seleccionar(f, v.id, g)
        conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "DuplicarToolStripMenuItem").PerformClick())
        ' Only the sale is copied, with its lines, as today's next number of its series.
        Dim copia = CInt(sql("SELECT id FROM ventas WHERE nombre = @p0 AND id <> @p1", nombre, v.id))
        Assert.Equal(v.serie, New Venta(copia).serie)
        ' The copy is dated today, not the original's day, and keeps the series.
        Assert.Equal(Date.Today, New Venta(copia).fecha_emision)
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM lineas_ventas WHERE venta = @p0", copia)))
        ' The purchase was selected as well but is not copied: one row with the name remains.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM compras WHERE nombre = @p0", nombre)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_sella_filtra_por_sello_y_quita_sellos()
        Dim nombre = unico("BQ")
        Dim dia = diaLibre()
        Dim a = nuevaCompra(dia, nombre & " A", 10)
        Dim b = nuevaCompra(dia, nombre & " B", 20)
        Dim sello As New Sello()
        sello.nombre = "Revisado " & nombre
        sello.categoria = "< general >"
        ' A stamp with a unique name in the general category, so its filter item can be found by
        ' name.
        sello.insert()

        Dim f = buscar(nombre)
        ' This menu item is clicked before stamping. The assert then reads the stamps of the
        ' current document from lstSellos.
        ctl(Of ToolStripMenuItem)(f, "SellosDeDocumentosToolStripMenuItem").PerformClick()
        seleccionar(f, a)
        Dim lstSellar = ctl(Of ListBox)(f, "lstSellar")
        ' Clears the list first, so only the new stamp is applied, not whatever was selected
        ' before.
        lstSellar.ClearSelected()
        ' Selects by value: the list's value is the stamp id.
        lstSellar.SelectedValue = sello.id
        ctl(Of Button)(f, "btnSellar").PerformClick()
        Assert.Equal({"Revisado " & nombre}, ctl(Of ListBox)(f, "lstSellos").Items.Cast(Of DataRowView).Select(Function(r) CStr(r("nombre"))).ToArray())

        ' The filter offers "without stamp" and the stamps of the listed documents.
        ctl(Of Button)(f, "btnBuscar").PerformClick()
        Dim chk = ctl(Of CheckedListBox)(f, "chklstFiltrarSellos")
        ' Item 0 is "< sin sello >" and item 1 is the stamp, in the order the later SetItemChecked
        ' calls depend on.
        Assert.Equal({"< sin sello >", "Revisado " & nombre}, chk.Items.Cast(Of DataRowView).Select(Function(r) CStr(r("nombre"))).ToArray())
        chk.SetItemChecked(1, True)
        ' DoEvents lets the work queued by the check run before the grid is read.
        Application.DoEvents()
        Assert.Equal({a}, filas(f).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        chk.SetItemChecked(1, False)
        chk.SetItemChecked(0, True)
        Application.DoEvents()
        ' "< sin sello >" keeps b, the document that was not stamped.
        Assert.Equal({b}, filas(f).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        ' Unchecks everything so both documents are listed again before a is selected.
        chk.SetItemChecked(0, False)
        Application.DoEvents()

        seleccionar(f, a)
        Dim lstSellos = ctl(Of ListBox)(f, "lstSellos")
        ' Picks the only stamp of a to remove.
        lstSellos.SelectedIndex = 0
        ctl(Of Button)(f, "btnQuitarSellos").PerformClick()
        Assert.Equal(0, lstSellos.Items.Count)
        ' The link rows for this stamp are gone from the table, not only from the list.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM motor.sellos_documentos WHERE sello = @p0", sello.id)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Categorias_de_sellos_se_crean_renombran_y_al_borrarse_pasan_sus_sellos_a_general()
        Dim nombre = unico("BQ")
        ' An empty name makes the editor create a category; a name, as below, renames that one.
        Dim f As New Gui.EditarCategoriaSello("")
        ctl(Of TextBox)(f, "txtCategoria").Text = nombre
        ' guardar is private and is called directly, as the save button would call it.
        llamar(f, "guardar")
        f.Close()
        Assert.Contains(nombre, CategoriaSello.lista().Rows.Cast(Of DataRow).Select(Function(r) CStr(r("id"))))

        Dim es As New Gui.EditarSello()
        es.Show()
        ctl(Of TextBox)(es, "txtNombre").Text = "Sello " & nombre
        ' The category combo's value is the category's name, which is also its id in
        ' CategoriaSello.lista.
        ctl(Of ComboBox)(es, "cbbCategoria").SelectedValue = nombre
        llamar(es, "guardar")
        es.Close()
        Dim idSello = CInt(sql("SELECT id FROM motor.sellos WHERE nombre = @p0", "Sello " & nombre))
        Assert.Equal(nombre, New Sello(idSello).categoria)

        ' Renaming the category takes its stamps along; deleting it leaves them in < general >.
        Dim renombrar As New Gui.EditarCategoriaSello(nombre)
        ctl(Of TextBox)(renombrar, "txtCategoria").Text = nombre & "2"
        llamar(renombrar, "guardar")
        renombrar.Close()
        Assert.Equal(nombre & "2", New Sello(idSello).categoria)
        ' VB needs Call to run a method on a New expression. Deleting the renamed category moves
        ' its stamp to the general category.
        Call New CategoriaSello(nombre & "2").delete()
        Assert.Equal("< general >", New Sello(idSello).categoria)
    End Sub

    <Fact>
    Public Sub SelloDocumento_pone_cada_sello_una_vez_y_quita_solo_los_elegidos()
        ' Two stamps with unique names; neither belongs to a real document.
        Dim s1 As New Sello() With {.nombre = "Uno " & unico("BQ"), .categoria = "< general >"}
        s1.insert()
        Dim s2 As New Sello() With {.nombre = "Dos " & unico("BQ"), .categoria = "< general >"}
        s2.insert()
        ' Documents are (id, kind) pairs. Id -5 is used by no real document, and kinds 0 and 4
        ' make two different documents with the same id.
        Dim docs As New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-5, 0), Tuple.Create(-5, 4)}
        SelloDocumento.sellar(docs, New List(Of Integer) From {s1.id, s2.id})
        ' Stamping s1 again adds nothing: 2 stamps × 2 documents = 4 rows after both calls.
        SelloDocumento.sellar(docs, New List(Of Integer) From {s1.id})
        Assert.Equal(4L, CLng(sql("SELECT count(*) FROM motor.sellos_documentos WHERE documento = -5")))
        ' The same id under another document kind is another document.
        SelloDocumento.quitar(New List(Of Integer) From {s1.id}, New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-5, 4)})
        Assert.Equal({s2.nombre}, SelloDocumento.lista(New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-5, 4)}).Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))).ToArray())
        Assert.Equal(2, SelloDocumento.lista(New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-5, 0)}).Rows.Count)
        ' Of the two documents only (-5, 0) still has s1, so the condition names just that pair.
        Assert.Equal("(id=-5 and tipo_doc=0)", Sello.docsConSellos(New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-5, 0), Tuple.Create(-5, 4)}, New List(Of Integer) From {s1.id}))
        ' Both documents have some stamp, so there is no "without stamp" condition and the text is
        ' empty.
        Assert.Equal("", Sello.docsSinSellos(docs))
        ' Deleting a stamp takes it off the documents.
        s2.delete()
        ' Of the 3 rows left, 2 were s2's; deleting s2 leaves s1 on (-5, 0).
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM motor.sellos_documentos WHERE documento = -5")))
    End Sub

    <Fact>
    Public Sub Filtrar_por_sellos_no_retiene_conexiones()
        Dim s1 As New Sello() With {.nombre = "Filtro " & unico("BQ"), .categoria = "< general >"}
        s1.insert()
        Dim docs As New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-6, 0), Tuple.Create(-6, 4)}
        ' Only (-6, 0) is stamped, so (-6, 4) is the one without a stamp in the asserts below.
        SelloDocumento.sellar(New List(Of Tuple(Of Integer, Integer)) From {Tuple.Create(-6, 0)}, New List(Of Integer) From {s1.id})
        ' Idle pooled connections are closed first, so what is left open is what is still held.
        Dim abiertas = Function()
                           ' ClearAllPools closes idle pooled connections, and the pause gives the
                           ' server time to drop those backends before counting.
                           NpgsqlConnection.ClearAllPools()
                           Threading.Thread.Sleep(500)
                           Return CLng(sql("SELECT count(*) FROM pg_stat_activity WHERE datname = current_database() AND pid <> pg_backend_pid()"))
                       End Function
        Dim antes = abiertas()
        ' Three rounds, so a connection left open by each call would make the count grow rather
        ' than go unnoticed.
        For i = 1 To 3
            Assert.Equal("(id=-6 and tipo_doc=4)", Sello.docsSinSellos(docs))
            Assert.Equal("(id=-6 and tipo_doc=0)", Sello.docsConSellos(docs, New List(Of Integer) From {s1.id}))
        Next
        ' The count equals the count before the calls: the filter methods left no connection open.
        Assert.Equal(antes, abiertas())
        s1.delete()
    End Sub

    <Fact>
    Public Sub Categorizar_sellos_muestra_la_lista_de_categorias()
        ' The picker is built from the category list and shown, and DoEvents lets its layout run
        ' before the sizes are read.
        Dim f As New Gui.SeleccionarCategoriasSellos("Seleccione la categoría deseada", False, CategoriaSello.lista)
        f.Show()
        Application.DoEvents()
        ' The list takes the middle row, between the choice of all and the buttons.
        Dim lista = ctl(Of Panel)(f, "pnlLista")
        Assert.True(lista.Height > 0)
        ' The list panel has a height and ends above Panel1.
        Assert.True(lista.Bottom <= ctl(Of Panel)(f, "Panel1").Top)
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_muestra_y_abre_las_transacciones_del_documento()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim pagada = nuevaCompra(dia, nombre & " Pagada", 100)
        Dim pendiente = nuevaCompra(dia, nombre & " Pendiente", 50)
        ' Only the purchase marked pagada gets a cheque; the other has no transaction.
        Dim cheque = pagar(pagada, dia, 100)
        Dim f = buscar(nombre)

        seleccionar(f, pendiente)
        ' Without transactions the menu only shows one message and opens no editor.
        Assert.Single(conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "TransaccionesAsociadasToolStripMenuItem").PerformClick()))
        Assert.Empty(abiertas(Of Gui.EditarTransaccion)())

        seleccionar(f, pagada)
        ' With one cheque there is still a single message, and the editor opens on that cheque's
        ' id.
        Assert.Single(conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "TransaccionesAsociadasToolStripMenuItem").PerformClick()))
        Dim abierta = abiertas(Of Gui.EditarTransaccion)().Single()
        Assert.Equal(cheque, abierta.id)
        ' Closing is wrapped so any question the editor asks gets an answer.
        conMensajes(Sub() abierta.Close())
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_abre_la_cuenta_corriente_de_una_compra()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim compra = nuevaCompra(dia, nombre, 100)
        ' The payment of 60 on a purchase of 100 gives the current account at least one associated
        ' document.
        pagar(compra, dia, 60)
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre & " Venta", 10)
        Dim f = buscar(nombre)
        ' A sale has no current account: only the purchase opens one.
        seleccionar(f, compra, v.id)
        ctl(Of ToolStripMenuItem)(f, "CuentaCorrienteToolStripMenuItem").PerformClick()
        Dim cuenta = abiertas(Of Gui.AsociadosComprasVentas)().Single()
        Assert.Equal(compra, cuenta.id)
        Dim docs = CType(ctl(Of DataGridView)(cuenta, "dgvLista").DataSource, DataView)
        Assert.True(docs.Count >= 1)
        ' Asking again brings the same window forward.
        ctl(Of ToolStripMenuItem)(f, "CuentaCorrienteToolStripMenuItem").PerformClick()
        Assert.Single(abiertas(Of Gui.AsociadosComprasVentas)())
        f.Close()
        ' Closing the search closes the current-account window too.
        Assert.Empty(abiertas(Of Gui.AsociadosComprasVentas)())
    End Sub

    <Fact>
    Public Sub Busqueda_genera_imprime_y_elimina_las_polizas_de_la_seleccion()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim compra = nuevaCompra(dia, nombre, 112)
        ' A line of 112 on the purchase, so the entry has amounts to split.
        sql("INSERT INTO lineas_compras (compra, cantidad, monto, precio) VALUES (@p0, 1, 112, 112)", compra)
        ' The entry takes its accounts from the general associations: cash, VAT and merchandise.
        Dim cuenta = Function(codigo As String) CInt(sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES (@p0, @p0) RETURNING id", codigo & unico("BQ")))
        sql("UPDATE asociaciones_generales SET caja = @p0, iva_cobrar = @p1, compra_mercaderia = @p2 WHERE id = 1", cuenta("CAJA"), cuenta("IVA"), cuenta("MERC"))
        Dim f = buscar(nombre)
        seleccionar(f, compra)
        conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "GenerarPolizasToolStripMenuItem").PerformClick())
        ' The entry's lines point to the purchase through padre; at least one must exist.
        Dim lineas = CLng(sql("SELECT count(*) FROM lineas WHERE padre = @p0", compra))
        Assert.True(lineas > 0)
        ' Generating again, when asked to overwrite, rebuilds the entry instead of adding to it.
        conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "GenerarPolizasToolStripMenuItem").PerformClick())
        ' The line count is unchanged after the second generation, while conMensajes answers Yes
        ' to the overwrite question.
        Assert.Equal(lineas, CLng(sql("SELECT count(*) FROM lineas WHERE padre = @p0", compra)))

        ' Opening the selection brings up the entry editor for the purchase.
        ctl(Of ToolStripMenuItem)(f, "AbrirSelecciónToolStripMenuItem").PerformClick()
        Dim editor = abiertas(Of Gui.EditarLineasPoliza)().Single()
        conMensajes(Sub() editor.Close())

        ctl(Of ToolStripMenuItem)(f, "ImprimirSeleccionToolStripMenuItem").PerformClick()
        Dim vista = abiertas(Of PerpetuumSoft.Reporting.View.PreviewForm)().Single()
        ' The print preview's document text contains the purchase's name.
        Assert.Contains(nombre, vista.ReportViewer.Document.ToString())
        vista.Close()

        conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "EliminarPartidasToolStripMenuItem").PerformClick())
        ' Deleting the entries removes every line of this purchase.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM lineas WHERE padre = @p0", compra)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_imprime_las_boletas_de_sueldo_seleccionadas()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim empleado = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Empleado') RETURNING id", nombre))
        ' The slip carries the name with " Empleado" so the search by the unique name finds it.
        Dim boleta = CInt(sql("INSERT INTO boletas_sueldos (tipo_documento, serie, numero, nombre, empleado, fecha_emision, fecha_contable, monto, monto_pago) " &
                              "VALUES (24, 'BS', '1', @p0, @p1, @p2, @p2, 3000, 2800) RETURNING id", nombre & " Empleado", empleado, dia))
        Dim f = buscar(nombre)
        Dim imprimir = ctl(Of ToolStripMenuItem)(f, "ImprimirToolStripMenuItem")
        ' Printing is offered only while the list shows payslips.
        Assert.False(imprimir.Enabled)
        ctl(Of ComboBox)(f, "cbbDocumento").SelectedItem = "Boleta de Pago de Sueldo"
        Assert.True(imprimir.Enabled)
        seleccionar(f, boleta)
        imprimir.PerformClick()
        Dim vista = abiertas(Of PreviewReport)().Single()
        Assert.Contains(nombre, vista.ReportViewer.Document.ToString())
        vista.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_exporta_ventas_que_Operacion_importa_de_nuevo()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        ' A client and a product of their own, attached to the sale below, so the import has
        ' existing ones to match.
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos, empresa, direccion) VALUES (@p0, 'Exportado', 'Export S.A.', 'Zona 1') RETURNING id", nombre))
        Dim producto = CInt(sql("INSERT INTO productos (codigo, nombre, categoria) VALUES (@p0, 'Producto exportado', '< no asignada >') RETURNING id", nombre))
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", producto)
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre, 300)
        sql("UPDATE ventas SET cliente = @p0 WHERE id = @p1", cliente, v.id)
        sql("UPDATE lineas_ventas SET producto = @p0 WHERE venta = @p1", producto, v.id)
        ' A purchase with the same name is selected too, but it is not written to the file.
        Dim g = nuevaCompra(dia, nombre, 10)
        Dim f = buscar(nombre)
        seleccionar(f, v.id, g)
        ' The file is named after the unique name in the temp folder and is deleted at the end.
        Dim archivo = Path.Combine(Path.GetTempPath(), nombre & ".q3")
        ' What Exportar does once the file is chosen: only the sales go to the file.
        Call New ExportarSqlite(archivo).ventas(ctl(Of DataGridView)(f, "dgvLista").SelectedRows)
        f.Close()

        ' The sale is gone from this database, its client and product are still there.
        sql("DELETE FROM lineas_ventas WHERE venta = @p0", v.id)
        sql("DELETE FROM ventas WHERE id = @p0", v.id)
        Dim importar As New ImportarSqlite()
        ' The worker is never started; it is only passed to the import methods.
        Dim trabajo As New ComponentModel.BackgroundWorker With {.WorkerReportsProgress = True, .WorkerSupportsCancellation = True}
        Using cn As New SQLite.SQLiteConnection("Data Source=" & archivo)
            cn.Open()
            importar.leer_archivo(cn, trabajo)
        End Using
        ' One sale is read from the file. It is new, because it was deleted, while its client and
        ' product still exist.
        Assert.Equal(1, importar.total_ventas_detectadas)
        Assert.Single(importar.ventas_nuevas)
        Assert.Single(importar.clientes_existentes)
        Assert.Single(importar.productos_existentes)
        importar.archivo = archivo
        ' The import needs a warehouse and a seller; the lowest existing ids are used.
        importar.bodegaOrigen = CInt(sql("SELECT min(id) FROM bodegas"))
        importar.vendedor = CInt(sql("SELECT min(id) FROM vendedores"))
        importar.importar(trabajo)

        ' The imported sale is found by the original series and number.
        Dim nueva = CInt(sql("SELECT id FROM ventas WHERE serie = @p0 AND numero = @p1", v.serie, v.numero))
        Assert.Equal(cliente, CInt(sql("SELECT cliente FROM ventas WHERE id = @p0", nueva)))
        ' The line amount, 300, comes back under the same product.
        Assert.Equal(300D, CDec(sql("SELECT sum(monto) FROM lineas_ventas WHERE venta = @p0 AND producto = @p1", nueva, producto)))
        File.Delete(archivo)
    End Sub
#End Region

#Region "Selectores"
    ''' <summary>Filters a picker's list with texto and returns the ids it shows (first column).</summary>
    Private Shared Function filtrar(f As Form, texto As String) As Integer()
        ' Typing filters at once, without a button. The first column holds the ids.
        ctl(Of TextBox)(f, "txtBuscar").Text = texto
        Return ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray()
    End Function

    ''' <summary>Chooses the first row shown with Enter, as the user does.</summary>
    Private Shared Sub elegir(f As Form)
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' The first visible cell is used, since a hidden cell cannot be made the current cell; row
        ' 0 is chosen, so the list must not be empty.
        grid.CurrentCell = grid.Rows(0).Cells.Cast(Of DataGridViewCell).First(Function(c) c.Visible)
        grid.Rows(0).Selected = True
        ' Enter is sent to the grid's private key handler, as a key press would do.
        llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Enter))
    End Sub

    <Fact>
    Public Sub BusquedaCuentasContables_filtra_y_devuelve_la_cuenta()
        Dim codigo = unico("BQ")
        Dim id = CInt(sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES (@p0, 'Cuenta de prueba') RETURNING id", codigo))
        ' A second account with another unique code; the filter by the first code must leave it
        ' out.
        sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES (@p0, 'Otra cuenta') RETURNING id", unico("BQ"))
        ' The account list is cached until the table's change counters move; they are published
        ' when the inserting session goes idle.
        sql("SELECT pg_stat_force_next_flush()")
        ' The pause leaves the counters time to be published before the picker reads the list.
        Threading.Thread.Sleep(300)
        Dim elegida As CuentaContable = Nothing
        Dim f As New Gui.BusquedaCuentasContables()
        ' The picker hands the account back through its event, and the handler keeps it.
        AddHandler f.seleccionado, Sub(c) elegida = c
        f.Show()
        Assert.Equal({id}, filtrar(f, codigo))
        elegir(f)
        Assert.Equal(id, elegida.id)
        ' The picker closes and disposes itself once an account is chosen.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub BusquedaProyectos_lista_los_abiertos_y_devuelve_el_proyecto()
        Dim codigo = unico("BQ")
        Dim abierto = CInt(sql("INSERT INTO proyectos (codigo, descripcion) VALUES (@p0, 'Proyecto abierto') RETURNING id", codigo))
        ' Both codes start with codigo, so the filter alone would show both projects.
        Dim otro = CInt(sql("INSERT INTO proyectos (codigo, descripcion) VALUES (@p0, 'Otro proyecto') RETURNING id", codigo & "X"))
        Dim elegidos As List(Of Proyecto) = Nothing
        ' The project being edited is left out of its own list.
        Dim f As New Gui.BusquedaProyectos(otro)
        AddHandler f.seleccionados, Sub(l) elegidos = l
        f.Show()
        Assert.Equal({abierto}, filtrar(f, codigo))
        elegir(f)
        Assert.Equal(abierto, elegidos.Single().id)
    End Sub

    <Fact>
    Public Sub BusquedaHojasTrabajo_y_SalidasBodega_dan_lo_pendiente_de_cobro_del_cliente()
        Dim nombre = unico("BQ")
        Dim cliente As New Contacto() With {.nombres = nombre, .apellidos = "Cobro", .segmento = Segmento.NoAsignado, .vendedor = Vendedor.Ninguno, .municipio = 0}
        cliente.insert()
        ' One work sheet with cobrada true and one with false for the same client; the picker must
        ' list only the first.
        Dim hoja = CInt(sql("INSERT INTO hojas_trabajo (numero, cliente, descripcion, fecha_emision, cobrada) VALUES (@p0, @p1, 'Revisión', current_date, true) RETURNING id", nombre, cliente.id))
        sql("INSERT INTO hojas_trabajo (numero, cliente, descripcion, fecha_emision, cobrada) VALUES (@p0, @p1, 'Sin cobro', current_date, false)", nombre & "N", cliente.id)
        Dim hojaElegida As HojaTrabajo = Nothing
        Dim fh As New Gui.BusquedaHojasTrabajo(cliente)
        AddHandler fh.seleccionado, Sub(h) hojaElegida = h
        fh.Show()
        Assert.Equal({hoja}, filtrar(fh, ""))
        elegir(fh)
        Assert.Equal(hoja, hojaElegida.id)

        Dim bodega = CInt(sql("SELECT min(id) FROM bodegas"))
        ' A warehouse exit with cobrada true, plus one product line, for the same client.
        Dim salida = CInt(sql("INSERT INTO salidas_bodega (numero, bodega, contacto, cobrada, descripcion) VALUES (@p0, @p1, @p2, true, 'Material') RETURNING id", nombre, bodega, cliente.id))
        Dim producto = CInt(sql("INSERT INTO productos (codigo, nombre, categoria) VALUES (@p0, 'Material', '< no asignada >') RETURNING id", nombre))
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", producto)
        sql("INSERT INTO lineas_salida_bodega (salida_bodega, producto, cantidad) VALUES (@p0, @p1, 2)", salida, producto)
        Dim salidaElegida As SalidaBodega = Nothing
        Dim fs As New Gui.BusquedaSalidasBodega(cliente)
        AddHandler fs.seleccionado, Sub(s) salidaElegida = s
        fs.Show()
        Assert.Equal({salida}, filtrar(fs, nombre))
        ' A text that matches nothing empties the list. Setting "" restores it, because elegir
        ' picks row 0.
        Assert.Empty(filtrar(fs, "no existe"))
        filtrar(fs, "")
        elegir(fs)
        Assert.Equal(salida, salidaElegida.id)
    End Sub

    <Fact>
    Public Sub BusquedaAsociablesConTransaccion_da_los_documentos_por_asociar_y_su_saldo()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre, 200)
        ' The header's amount is set to the line's 200; the balance the picker hands back must
        ' equal it.
        sql("UPDATE ventas SET monto = 200 WHERE id = @p0", v.id)
        Dim compra = nuevaCompra(dia, nombre, 90)
        ' The event hands back both the document and its balance.
        Dim elegido As IAsociableConTransaccion = Nothing
        Dim saldo As Decimal
        ' A deposit looks for what is to be collected: the sale, not the purchase.
        Dim f As New Gui.BusquedaAsociablesConTransaccion(True, False, 200, 1)
        AddHandler f.seleccionado, Sub(d, s)
                                       elegido = d
                                       saldo = s
                                   End Sub
        f.Show()
        ctl(Of TextBox)(f, "txtBuscar").Text = nombre
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' Among the documents with this name, only the sale is listed; the purchase is left out.
        Assert.Equal({v.id}, grid.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        elegir(f)
        ' The chosen document comes back as a Venta with the sale's id.
        Assert.IsType(Of Venta)(elegido)
        Assert.Equal(v.id, CType(elegido, Venta).id)
        Assert.Equal(200D, saldo)

        Dim pagar As New Gui.BusquedaAsociablesConTransaccion(False, False, 90, 1)
        pagar.Show()
        ctl(Of TextBox)(pagar, "txtBuscar").Text = nombre
        ' The second picker lists only the purchase for this name.
        Assert.Equal({compra}, ctl(Of DataGridView)(pagar, "dgvLista").Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        pagar.Close()
    End Sub

    <Fact>
    Public Sub BusquedaVentas_y_BusquedaCompras_buscan_por_texto_filtran_por_fecha_y_devuelven_el_documento()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim s = nuevaSerie("B")
        Dim v1 = nuevaVenta(dia, s, nombre, 10)
        ' Same series, one day apart, so the date filter below keeps one of the two.
        Dim v2 = nuevaVenta(dia.AddDays(1), s, nombre, 20)
        Dim ids = Function(f As Form) ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToArray()
        Dim venta As Integer
        Dim fv As New Gui.BusquedaVentas()
        ' The event hands the id back as an Object, which the handler converts.
        AddHandler fv.seleccionado, Sub(id) venta = CInt(id)
        fv.Show()
        ctl(Of TextBox)(fv, "txtBuscar").Text = nombre
        ctl(Of Button)(fv, "btnBuscar").PerformClick()
        ' Newest first; a date keeps only that day's rows.
        Assert.Equal({v2.id, v1.id}, ids(fv))
        ctl(Of General.Controles.TextBoxFecha)(fv, "txtFecha").Fecha = dia
        ctl(Of Button)(fv, "btnBuscar").PerformClick()
        ' Only the sale of dia is kept, and Enter picks it.
        Assert.Equal({v1.id}, ids(fv))
        elegir(fv)
        Assert.Equal(v1.id, venta)
        Assert.True(fv.IsDisposed)

        Dim compra = nuevaCompra(dia, nombre & " Compra", 30)
        Dim gasto = nuevaCompra(dia.AddDays(1), nombre & " Gasto", 40, esCompra:=False)
        Dim elegida As Object = Nothing
        Dim fc As New Gui.BusquedaCompras()
        AddHandler fc.seleccionado, Sub(id) elegida = id
        fc.Show()
        ' Without text or date nothing is searched.
        ctl(Of Button)(fc, "btnBuscar").PerformClick()
        ' With neither text nor date the list stays empty.
        Assert.Empty(ids(fc))
        ctl(Of TextBox)(fc, "txtBuscar").Text = nombre
        ctl(Of Button)(fc, "btnBuscar").PerformClick()
        ' The expense, one day later, is listed before the purchase.
        Assert.Equal({gasto, compra}, ids(fc))
        ctl(Of General.Controles.TextBoxFecha)(fc, "txtFecha").Fecha = dia
        ctl(Of Button)(fc, "btnBuscar").PerformClick()
        Assert.Equal({compra}, ids(fc))
        elegir(fc)
        Assert.Equal(compra, CInt(elegida))
        Assert.True(fc.IsDisposed)
        ' Text with a brace is searched as it is typed.
        Assert.Empty(DORSANIA.Venta.busqueda(nombre & "{").Rows)
        Assert.Empty(DORSANIA.Compra.busqueda(nombre & "{").Rows)
    End Sub

    <Fact>
    Public Sub BusquedaCotizaciones_y_BusquedaAnticipos_dan_lo_pendiente_del_cliente_y_devuelven_lo_elegido()
        Dim nombre = unico("BQ")
        Dim cliente As New Contacto() With {.nombres = nombre, .apellidos = "Cliente", .segmento = Segmento.NoAsignado, .vendedor = Vendedor.Ninguno, .municipio = 0}
        cliente.insert()
        Dim otro As New Contacto() With {.nombres = nombre, .apellidos = "Otro", .segmento = Segmento.NoAsignado, .vendedor = Vendedor.Ninguno, .municipio = 0}
        otro.insert()
        ' A quotation helper: fecha_anulada is filled only when anulada is True, through the CASE
        ' on the boolean parameter.
        Dim cotizacion = Function(c As Integer, concepto As String, anulada As Boolean) CInt(sql(
            "INSERT INTO cotizaciones (serie, numero, cliente, concepto, fecha_emision, fecha_anulada) VALUES ('CT', @p0, @p1, @p2, current_date, CASE WHEN @p3 THEN current_date END) RETURNING id",
            unico("N"), c, concepto, anulada))
        Dim techo = cotizacion(cliente.id, "Techo de lámina", False)
        Dim piso = cotizacion(cliente.id, "Piso cerámico", False)
        ' One annulled quotation and one of another client, both containing "Techo", which the
        ' filter must leave out.
        cotizacion(cliente.id, "Techo anulado", True)
        cotizacion(otro.id, "Techo de otro", False)
        Dim cotizaciones As List(Of Integer) = Nothing
        Dim fc As New Gui.BusquedaCotizaciones(cliente)
        AddHandler fc.seleccionado, Sub(l) cotizaciones = l
        fc.Show()
        ' Only the client's quotations still to be invoiced; the text narrows them.
        Assert.Equal({piso, techo}.OrderBy(Function(x) x), filtrar(fc, "").OrderBy(Function(x) x))
        ' Lowercase "techo" finds "Techo de lámina" only: the annulled one and the other client's
        ' are not offered.
        Assert.Equal({techo}, filtrar(fc, "techo"))
        elegir(fc)
        Assert.Equal({techo}, cotizaciones.ToArray())

        ' An advance of the client, a receipt of the client that is not an advance, and an advance
        ' of another client; only the first is offered.
        Dim anticipo = CInt(sql("INSERT INTO recibos_caja (numero, emision, cliente, es_anticipo, monto) VALUES (@p0, current_date, @p1, true, 100) RETURNING id", nombre & "A", cliente.id))
        sql("INSERT INTO recibos_caja (numero, emision, cliente, es_anticipo, monto) VALUES (@p0, current_date, @p1, false, 50)", nombre & "R", cliente.id)
        sql("INSERT INTO recibos_caja (numero, emision, cliente, es_anticipo, monto) VALUES (@p0, current_date, @p1, true, 70)", nombre & "O", otro.id)
        Dim anticipos As List(Of Integer) = Nothing
        Dim fa As New Gui.BusquedaAnticipos(cliente.id, False)
        AddHandler fa.seleccionado, Sub(l) anticipos = l
        fa.Show()
        Assert.Equal({anticipo}, filtrar(fa, nombre))
        Assert.Empty(filtrar(fa, "no existe"))
        ' The filter is cleared so row 0 exists before Enter.
        filtrar(fa, "")
        elegir(fa)
        Assert.Equal({anticipo}, anticipos.ToArray())
    End Sub

    <Fact>
    Public Sub BusquedaAuxiliar_da_lo_por_cobrar_o_pagar_del_usuario_y_devuelve_el_documento()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre, 200)
        ' The sale belongs to operador; nuevaCompra already records operador on the purchase.
        sql("UPDATE ventas SET monto = 200, usuario = 'operador' WHERE id = @p0", v.id)
        Dim compra = nuevaCompra(dia, nombre, 90)
        Dim elegido As IAsociableConTransaccion = Nothing
        Dim f As New Gui.BusquedaAuxiliar(Gui.TipoAsociacion.PorCobrar, False)
        AddHandler f.seleccionado, Sub(d) elegido = d
        f.Show()
        ' Only the chosen operator's documents show: the sale is operador's.
        ctl(Of ComboBox)(f, "cbbUsuario").SelectedValue = "admin"
        Assert.Empty(filtrar(f, nombre))
        ctl(Of ComboBox)(f, "cbbUsuario").SelectedValue = "operador"
        Assert.Equal({v.id}, filtrar(f, nombre))
        elegir(f)
        Assert.Equal(v.id, CType(elegido, Venta).id)
        Assert.True(f.IsDisposed)

        ' To be paid: the purchase, not the sale.
        Dim pagar As New Gui.BusquedaAuxiliar(Gui.TipoAsociacion.PorPagar, False)
        pagar.Show()
        ctl(Of ComboBox)(pagar, "cbbUsuario").SelectedValue = "operador"
        ' To be paid, the same user shows the purchase and not the sale.
        Assert.Equal({compra}, filtrar(pagar, nombre))
        pagar.Close()
    End Sub

    <Fact>
    Public Sub BusquedaPrestamosCuotasPendientes_da_las_cuotas_vencidas_sin_pagar_y_devuelve_las_elegidas()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim empleado = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Prestamista') RETURNING id", nombre))
        ' A loan of 300 in 3 instalments, issued 60 days before dia, to a contact of its own.
        Dim prestamo = CInt(sql("INSERT INTO prestamos_terceros (numero, contacto, descripcion, fecha_emision, monto, cuotas) VALUES (@p0, @p1, @p0, @p2, 300, 3) RETURNING id", nombre, empleado, dia.AddDays(-60)))
        Dim cuota = Function(fecha As Date) CInt(sql("INSERT INTO lineas_prestamos_terceros (prestamo_terceros, fecha, monto) VALUES (@p0, @p1, 100) RETURNING id", prestamo, fecha))
        ' Instalments due 30 days before, 10 days before and 30 days after the receipt date dia.
        Dim pendiente = cuota(dia.AddDays(-30))
        Dim pagada = cuota(dia.AddDays(-10))
        cuota(dia.AddDays(30))
        ' The receipt pays up to its date; the instalment it already repaid is not offered again.
        Dim recibo As New ReciboPrestamoTerceros() With {.numero = nombre, .contacto = empleado, .fecha_emision = dia, .monto = 100}
        recibo.insert()
        ' The instalment due 10 days before is marked as repaid by the receipt.
        sql("UPDATE lineas_prestamos_terceros SET recibo = @p0 WHERE id = @p1", recibo.id, pagada)
        Dim elegidas As List(Of Integer) = Nothing
        Dim f As New Gui.BusquedaPrestamosCuotasPendientes(recibo)
        AddHandler f.seleccionado, Sub(l) elegidas = l
        f.Show()
        ' Only the earlier instalment is offered: the repaid one and the one due after the receipt
        ' are not.
        Assert.Equal({pendiente}, filtrar(f, ""))
        ' The loan number with " 1/3" also finds the earlier instalment.
        Assert.Equal({pendiente}, filtrar(f, nombre & " 1/3"))
        Assert.Empty(filtrar(f, "no existe"))
        ' Cleared before Enter, because elegir takes the first row.
        filtrar(f, "")
        elegir(f)
        Assert.Equal({pendiente}, elegidas.ToArray())
    End Sub
#End Region

#Region "Catálogo de reportes"
    ''' <summary>
    ''' Runs accion while the filter dialogs it opens are answered: dates from del to al, the first
    ''' of each list, and OK.
    ''' </summary>
    Private Shared Sub conFiltros(del As Date, al As Date, accion As Action)
        ' Each tick answers every filter dialog open at that moment; ticks arrive while the
        ' dialogs' own message loops run.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   ' A range dialog gets both dates, then OK.
                                   If TypeOf f Is Gui.SeleccionarRango Then
                                       ctl(Of DateTimePicker)(f, "dtDel").Value = del
                                       ctl(Of DateTimePicker)(f, "dtAl").Value = al
                                       ctl(Of Button)(f, "btnAceptar").PerformClick()
                                   ElseIf TypeOf f Is Gui.SeleccionarFecha Then
                                       ' The single-date dialog only takes the end date.
                                       ctl(Of DateTimePicker)(f, "dtAl").Value = al
                                       ctl(Of Button)(f, "btnAceptar").PerformClick()
                                   ElseIf TypeOf f Is General.Controles.InputBoxNumero OrElse TypeOf f Is Gui.SeleccionarCategorias OrElse
                                          TypeOf f Is Gui.SeleccionarIds OrElse TypeOf f Is Gui.SeleccionarTextoCertificacionContador Then
                                       ' These dialogs are accepted as they open, with their first
                                       ' choices and values.
                                       ctl(Of Button)(f, "btnAceptar").PerformClick()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
        End Try
    End Sub

    Private Shared Sub verReporte(f As Gui.Reportes, id As Integer)
        Dim lista = ctl(Of ListBox)(f, "Lista")
        ' The list is sorted by name, so the item is found among the list's own items.
        lista.SelectedItem = lista.Items.Cast(Of DataRowView).First(Function(r) CInt(r("id")) = id)
        ' Enter on the list runs the chosen report, as a key press would.
        llamar(f, "Lista_KeyDown", lista, New KeyEventArgs(Keys.Enter))
    End Sub

    <Fact>
    Public Sub Reportes_ejecuta_un_reporte_con_sus_filtros_y_lo_muestra()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        nuevaVenta(dia, nuevaSerie("B"), nombre & " Reporte", 560)
        Dim f As New Gui.Reportes()
        f.Show()
        ' The word search narrows the list on every word, in any order.
        ctl(Of TextBox)(f, "txtBuscar").Text = "cliente ventas"
        ' The filter's result is read from the list's DataView.
        Dim vista = CType(ctl(Of ListBox)(f, "Lista").DataSource, DataView)
        Assert.Contains("Ventas por cliente", vista.Cast(Of DataRowView).Select(Function(r) CStr(r("nombre"))))
        Assert.DoesNotContain("Libro diario", vista.Cast(Of DataRowView).Select(Function(r) CStr(r("nombre"))))
        ' The text is cleared so the whole catalog is listed before the report is picked by id.
        ctl(Of TextBox)(f, "txtBuscar").Text = ""

        ' The report is found by its data function, not by a fixed id.
        Dim id = CInt(sql("SELECT id FROM reportes WHERE funcion = 'clientes_por_venta'"))
        conFiltros(dia, dia, Sub() verReporte(f, id))
        Dim vistaPrevia = abiertas(Of PreviewReport)().Single()
        Dim texto = vistaPrevia.ReportViewer.Document.ToString()
        Assert.Contains("Ventas por cliente", texto)
        Assert.Contains(nombre & " Reporte", texto)
        ' The sale's 560 appears as "560.00" in the preview text.
        Assert.Contains("560.00", texto)
        vistaPrevia.Close()

        ' A range without data shows no preview.
        Assert.Single(conMensajes(Sub() conFiltros(dia.AddDays(-400), dia.AddDays(-399), Sub() verReporte(f, id))))
        Assert.Empty(abiertas(Of PreviewReport)())
        f.Close()
    End Sub

    <Fact>
    Public Sub Reportes_flecha_arriba_sin_reportes_que_coincidan_no_falla()
        Dim f As New Gui.Reportes()
        f.Show()
        ctl(Of TextBox)(f, "txtBuscar").Text = unico("ninguno")
        Dim lista = ctl(Of ListBox)(f, "Lista")
        Assert.Equal(0, lista.Items.Count)
        ' Up with an empty list leaves the selection at -1 and throws nothing.
        llamar(f, "txtBuscar_KeyDown", ctl(Of TextBox)(f, "txtBuscar"), New KeyEventArgs(Keys.Up))
        Assert.Equal(-1, lista.SelectedIndex)
        f.Close()
    End Sub

    <Fact>
    Public Sub Reportes_pide_rango_y_folio_y_arma_el_libro_con_dos_fuentes()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim compra = nuevaCompra(dia, nombre & " Libro", 112)
        ' The purchase gets iva, libro_iva 3 and the session's company, so the book for this range
        ' includes it.
        sql("UPDATE compras SET iva = 0.12, libro_iva = 3, empresa = @p1 WHERE id = @p0", compra, Sesion.empresa.id)
        Dim f As New Gui.Reportes()
        f.Show()
        ' Libro de IVA compras: a range, the scenario when there are scenarios, and the first folio.
        conFiltros(dia, dia, Sub() verReporte(f, 135))
        Dim vistaPrevia = abiertas(Of PreviewReport)().Single()
        Dim texto = vistaPrevia.ReportViewer.Document.ToString()
        Assert.Contains(nombre & " Libro", texto)
        ' The supplier summary goes as a second source of the same report.
        Assert.Contains("Datos2", texto)
        vistaPrevia.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub Reportes_exporta_los_datos_a_excel_y_texto_que_se_leen_de_nuevo()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        nuevaVenta(dia, nuevaSerie("B"), nombre & " Hoja", 1234.5D)
        Dim f As New Gui.Reportes()
        f.Show()
        conFiltros(dia, dia, Sub() verReporte(f, CInt(sql("SELECT id FROM reportes WHERE funcion = 'clientes_por_venta'"))))
        ' The preview is closed at once; only the data the report was built from are needed here.
        abiertas(Of PreviewReport)().Single().Close()
        ' What the preview's Export does once the file is chosen: the report's data, as is.
        Dim datos = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(f, "ReportManager1").DataSources("Datos"), DataTable)
        f.Close()
        Dim carpeta = Path.Combine(Path.GetTempPath(), nombre)
        ' A folder named after the unique name, removed with its files at the end.
        Directory.CreateDirectory(carpeta)

        Call New ExportarExcel(Path.Combine(carpeta, "r.xlsx"), datos, True).exportarXlsx()
        Using p As New OfficeOpenXml.ExcelPackage(New FileInfo(Path.Combine(carpeta, "r.xlsx")))
            Dim hoja = p.Workbook.Worksheets(1)
            Assert.Equal("cliente", CStr(hoja.Cells(1, 1).Value))
            Assert.Equal(nombre & " Hoja", CStr(hoja.Cells(2, 1).Value))
            ' Cells are 1-based, so the column of "total" is its index + 1, and row 2 is the first
            ' data row under the header.
            Assert.Equal(1234.5D, CDec(hoja.Cells(2, datos.Columns.IndexOf("total") + 1).Value))
        End Using

        ' The legacy workbook is what the Excel imports read.
        Call New ExportarExcel(Path.Combine(carpeta, "r.xls"), datos, True).exportarXls()
        ' ImportarXls reads the .xls file back. The test compares its first column name, its first
        ' row's name and its total.
        Dim leido As New ImportarXls(Path.Combine(carpeta, "r.xls"), True, Nothing, "prueba-busqueda")
        Assert.Equal("cliente", leido.columnas(0).ColumnName)
        Assert.Equal(nombre & " Hoja", CStr(leido.filas(0)(0)))
        Assert.Equal(1234.5D, CDec(leido.filas(0)("total")))

        Call New ExportarTexto(Path.Combine(carpeta, "r.csv"), datos, True, ",").exportar()
        Dim lineas = File.ReadAllLines(Path.Combine(carpeta, "r.csv"))
        ' The first line of the text file is the column names joined by commas.
        Assert.Equal(String.Join(",", datos.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)), lineas(0))
        ' The data line starts with the name, then 1, then the rest.
        Assert.StartsWith(nombre & " Hoja,1,", lineas(1))
        Directory.Delete(carpeta, True)
    End Sub

    <Fact>
    Public Sub Reportes_abre_el_documento_de_un_vinculo()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim v = nuevaVenta(dia, nuevaSerie("B"), nombre, 10)
        Dim f As New Gui.Reportes()
        f.Show()
        ' Control de cobros links each sale; double-clicking its line in the preview opens it.
        conFiltros(dia, dia, Sub() verReporte(f, 243))
        Dim vista = abiertas(Of PreviewReport)().Single()
        ' The link's value is "type,id" of the sale; its Key is the report line that carries it.
        Dim linea = vista.ReportViewer.Document.Links.Single(Function(l) l.Value = CInt(TiposDocumento.FacturaVenta) & "," & v.id).Key
        Dim texto = ctl(Of TextBox)(vista.ReportViewer, "texto")
        ' The preview puts a rule between pages.
        texto.SelectionStart = texto.GetFirstCharIndexFromLine(linea + linea \ PerpetuumSoft.Reporting.DOM.Document.LineasPorPagina)
        ' OnDoubleClick is protected and is called by reflection, as a real double click would
        ' raise it.
        llamar(texto, "OnDoubleClick", EventArgs.Empty)
        Assert.Single(abiertas(Of Gui.EditarVentaOperacion)().Where(Function(x) x.id = v.id))
        vista.Close()
        ' Every editor of this kind is closed, answering any questions on the way.
        For Each x As Form In abiertas(Of Gui.EditarVentaOperacion)()
            conMensajes(Sub() x.Close())
        Next
        f.Close()
    End Sub

    ''' <summary>Follows the link of the report's row that cumple, as a double click in its preview does.</summary>
    Private Shared Function seguir(f As Gui.Reportes, id As Integer, del As Date, al As Date, cumple As Func(Of DataRow, Boolean)) As List(Of String)
        ' Builds the report by id and reads its data for the range with no ids. Single fails
        ' unless exactly one row matches cumple.
        Dim rep As New Reporte.i(id)
        Dim fila = rep.datos(New List(Of String), del, al, New List(Of Integer)).Rows.Cast(Of DataRow).Single(cumple)
        ' The row's hyperlink text is what the preview would pass on a double click.
        Dim e As New PerpetuumSoft.Reporting.Components.HyperlinkEventArgs(CStr(fila("hyperlink")))
        Dim avisos = conMensajes(Sub() llamar(f, "Reportes_HyperlinkClick", rep, e))
        ' A link the report knows sets Handled. The messages shown are returned for the caller to
        ' check.
        Assert.True(e.Handled)
        Return avisos
    End Function

    <Fact>
    Public Sub Reportes_cada_vinculo_abre_el_editor_de_su_documento()
        Dim dia = diaLibre()
        Dim nombre = unico("BQ")
        Dim compra = nuevaCompra(dia, nombre & " Compra", 100)
        Dim gasto = nuevaCompra(dia, nombre & " Gasto", 50, esCompra:=False)
        Dim banco = sql("INSERT INTO bancos (nombre, abreviatura) VALUES (@p0, 'BQ') RETURNING id", nombre)
        Dim cuenta = sql("INSERT INTO cuentas_bancarias (banco, numero) VALUES (@p0, @p1) RETURNING id", banco, nombre)
        Dim deposito = CInt(sql("INSERT INTO transacciones (cuenta_bancaria, tipo_documento, numero, nombre, fecha_emision, fecha_contable, monto) " &
                                "VALUES (@p0, 6, @p1, @p1, @p2, @p2, 75) RETURNING id", cuenta, nombre, dia))
        Dim proveedor = CInt(sql("INSERT INTO contactos (nombres, apellidos) VALUES (@p0, 'Proveedor') RETURNING id", nombre))
        Dim orden = CInt(sql("INSERT INTO ordenes_compra (numero, proveedor, fecha_emision, monto) VALUES (@p0, @p1, @p2, 30) RETURNING id", nombre, proveedor, dia))
        Dim f As New Gui.Reportes()
        f.Show()

        ' Documents without transaction: a purchase opens its editor, an expense its own.
        seguir(f, 150, dia, dia, Function(r) CInt(r("id")) = compra AndAlso CStr(r("tipo")) = "Compra")
        ' The expense also shows as "Compra" in report 150, but its link opens the expense editor.
        seguir(f, 150, dia, dia, Function(r) CInt(r("id")) = gasto AndAlso CStr(r("tipo")) = "Compra")
        Assert.Single(abiertas(Of Gui.EditarCompra)().Where(Function(x) x.id = compra))
        Assert.Single(abiertas(Of Gui.EditarGasto)().Where(Function(x) x.id = gasto))
        ' Transactions without documents, and without fund (a bare id), open the transaction once.
        seguir(f, 226, dia, dia, Function(r) CInt(r("id")) = deposito)
        ' The same deposit followed from two reports opens one editor only.
        seguir(f, 158, dia, dia, Function(r) CInt(r("id")) = deposito)
        Assert.Single(abiertas(Of Gui.EditarTransaccion)().Where(Function(x) x.id = deposito))
        ' A document without entry opens by its type; a purchase order by its "OC/" prefix.
        seguir(f, 262, dia, dia, Function(r) CInt(r("id")) = gasto AndAlso CStr(r("tabla")) = "compras")
        Assert.Single(abiertas(Of Gui.EditarGasto)().Where(Function(x) x.id = gasto))
        ' An issued ISR withholding opens in the issued withholding's editor.
        Dim retencion = CInt(sql("INSERT INTO retenciones (tipo_documento, numero, nombre, fecha_emision, fecha_contable, monto) VALUES (@p0, @p1, @p1, @p2, @p2, 5) RETURNING id",
                                 CInt(TiposDocumento.RetencionIsrEmitida), nombre, dia))
        ' The withholding is attached to the purchase so report 262 lists it.
        sql("UPDATE compras SET retencion_isr = @p0 WHERE id = @p1", retencion, compra)
        seguir(f, 262, dia, dia, Function(r) CInt(r("id")) = retencion)
        Assert.Single(abiertas(Of Gui.EditarRetencionIsrEmitida)().Where(Function(x) x.id = retencion))
        seguir(f, 223, dia, dia, Function(r) CInt(r("id")) = orden)
        Assert.Single(abiertas(Of Gui.EditarOrdenCompra)().Where(Function(x) x.id = orden))

        ' Clients by category link the client; a sale without one only says so.
        Dim sinCliente = nuevaVenta(dia, nuevaSerie("B"), nombre, 10)
        Dim producto = CInt(sql("INSERT INTO productos (codigo, nombre, categoria) VALUES (@p0, 'Producto', '< no asignada >') RETURNING id", nombre))
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", producto)
        sql("UPDATE lineas_ventas SET producto = @p0 WHERE venta = @p1", producto, sinCliente.id)
        ' With no client the link text is "0": one message and no contact editor.
        Assert.Single(seguir(f, 161, dia, dia, Function(r) CStr(r("hyperlink")) = "0"))
        Assert.Empty(abiertas(Of Gui.EditarContacto)())
        ' Reports without links of their own leave the click alone.
        Dim e As New PerpetuumSoft.Reporting.Components.HyperlinkEventArgs("1,1")
        ' Report 131 leaves the link unhandled.
        llamar(f, "Reportes_HyperlinkClick", New Reporte.i(131), e)
        Assert.False(e.Handled)
        ' Closing the reports screen closes the editors opened from it; the EditarCompra check
        ' below confirms it.
        conMensajes(Sub() f.Close())
        Assert.Empty(abiertas(Of Gui.EditarCompra)())
    End Sub

    <Fact>
    Public Sub Catalogo_cada_reporte_llega_a_su_funcion_de_datos_y_a_su_lista()
        ' Every report of the full catalog, whatever the user's tasks.
        For Each r As DataRow In Reporte.lista(False).Rows
            Dim rep As New Reporte.i(r("id"))
            Assert.Equal(CInt(r("id")), rep.id)
            ' A report that filters by ids must have the list of ids to offer.
            If rep.filtro_ids Then Assert.NotNull(rep.datos_ids)
        Next
        ' Formato finds every report's layout under its id.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM reportes r WHERE NOT EXISTS (SELECT 1 FROM formatos f WHERE f.tipodoc = r.id::text)")))
    End Sub

    <Fact>
    Public Sub Catalogo_cada_reporte_devuelve_sus_datos()
        Dim fallas As New List(Of String)
        For Each r As DataRow In Reporte.lista(False).Rows
            Dim rep As New Reporte.i(r("id"))
            Dim ids As New List(Of Integer)
            ' A report that needs an id gets the first one offered.
            If rep.filtro_ids AndAlso Not rep.opcion_todos_ids AndAlso rep.datos_ids.Rows.Count > 0 Then ids.Add(CInt(rep.datos_ids.Rows(0)(0)))
            Try
                ' When datos gives no table, the report must give a dataset instead; a fixed year
                ' keeps the call the same on every run.
                If rep.datos(New List(Of String), New Date(2025, 1, 1), New Date(2025, 12, 31), ids) Is Nothing Then
                    Assert.NotNull(rep.dataset(New List(Of String), New Date(2025, 1, 1), New Date(2025, 12, 31), ids))
                End If
            Catch ex As System.Exception
                fallas.Add(rep.id & " " & rep.nombre & ": " & ex.Message)
            End Try
        Next
        ' The message joins every failure, one per line.
        Assert.True(fallas.Count = 0, String.Join(vbLf, fallas))
    End Sub

    <Fact>
    Public Sub Catalogo_muestra_solo_los_reportes_de_las_tareas_del_usuario()
        Dim todos = Reporte.lista(False).Rows.Count
        Dim nomina = CInt(sql("SELECT count(*) FROM reportes WHERE tarea = 66"))
        ' The operator starts with every task, so the filtered list equals the full one.
        Assert.Equal(todos, Reporte.lista(True).Rows.Count)
        sql("DELETE FROM permisos WHERE tarea = 66 AND usuario = (SELECT id FROM usuarios WHERE usuario = 'operador')")
        Try
            Sesion.recargarPermisos()
            ' Without task 66 the list loses exactly the reports of that task.
            Assert.Equal(todos - nomina, Reporte.lista(True).Rows.Count)
        Finally
            ' Permissions are not part of what Prueba restores, so the Finally puts the row back
            ' and reloads the session.
            sql("INSERT INTO permisos (usuario, tarea) SELECT id, 66 FROM usuarios WHERE usuario = 'operador'")
            Sesion.recargarPermisos()
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' The search's jobs on sales that go to outside services: certifying them (the certifier
''' stand-in) and e-mailing their PDFs (the mail stand-in), both of the sales tests.
''' </summary>
Public Class BusquedaVentasTests
    Inherits Prueba
    Implements IClassFixture(Of Caja.CajaCertificador), IClassFixture(Of ServidorCorreo)

    Private ReadOnly correo As ServidorCorreo

    ''' <summary>
    ''' Prueba's constructor runs first and copies parametros and empresas before the updates below,
    ''' so Dispose puts them back.
    ''' </summary>
    Public Sub New(certificador As Caja.CajaCertificador, correo As ServidorCorreo)
        Me.correo = correo
        ' A new folder per test for the certified PDFs.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "fel-" & Guid.NewGuid().ToString("N"))
        ejecutar("UPDATE empresas SET nit = '1234567-9', razon = 'EMPRESA DE PRUEBA, S.A.'")
        ejecutar("UPDATE parametros SET certificador = 'Digifact', fel_url = 'http://127.0.0.1:" & Caja.CajaCertificador.PUERTO & "/digifact', " &
                 "fel_app_token = 'token', fel_usuario = 'usuario', fel_cliente = 'cliente', fel_clave = 'clave', pdf_fel_carpeta = '" & carpeta & "', " &
                 "smtp_servidor = '127.0.0.1', smtp_puerto = " & correo.puerto & ", smtp_usuario = '" & ServidorCorreo.USUARIO & "', " &
                 "smtp_password = '" & ServidorCorreo.CLAVE & "', smtp_asunto = 'Su factura', smtp_mensaje = 'Adjuntamos su factura.'")
        ' The session keeps parameters and company in memory, so both are reloaded after the
        ' updates.
        Sesion.recargarParametros()
        Sesion.asignar_empresa_default()
    End Sub

    Private Shared Sub ejecutar(texto As String)
        ' Runs the statement through the program's own data layer.
        Dal.Pg.Query.non_query(texto)
    End Sub

    ''' <summary>A sale of an electronic series for a client with an e-mail address.</summary>
    Private Shared Function venta(nombre As String, correo As String) As Venta
        Dim s As New SerieVenta() With {.serie = unico("E"), .tipo = SerieVenta.Tipos.Factura,
            .tipo_documento = TiposDocumento.FacturaVenta, .es_electronica = True, .lineas = 50, .inactiva = False}
        s.insert()
        ' The series gets its print layout by an UPDATE after insert.
        ejecutar(String.Format("UPDATE series SET formato = '<Report Name=""facturas_fel""/>' WHERE id = {0}", s.id))
        Dim cliente As New Contacto() With {.nombres = nombre, .apellidos = "Cliente", .email = correo, .segmento = Segmento.NoAsignado, .vendedor = Vendedor.Ninguno, .municipio = 0}
        cliente.insert()
        ' A day from June 1 to October 28 of last year (0 to 149 days later).
        Dim fecha = New Date(Date.Today.Year - 1, 6, 1).AddDays(New Random().Next(0, 150))
        Dim v As New Venta() With {.tipo_documento = TiposDocumento.FacturaVenta, .serie = s.serie, .serie_id = s.id, .fecha_emision = fecha,
            .fecha_contable = fecha, .nit = "CF", .nombre = nombre, .direccion = "CIUDAD", .tasa_dolares = 7.8D, .origen = 1, .libro_iva = 1,
            .empresa = Sesion.empresa.id, .idReferenciaContacto = cliente.id}
        ' Numbered once date, type and series are set.
        v.numero = Venta.siguiente(fecha, v.tipo_documento, v.serie)
        v.insert()
        ' 112 / 7.8 = 14.358974…, stored as 14.35897.
        Dim l As New LineaVenta() With {.idRelacion = v.id, .descripcion = "Servicio", .cantidad = 1, .monto = 112, .descuento = 0, .monto_dolares = 14.35897D, .descuento_dolares = 0}
        l.insert()
        Return New Venta(v.id)
    End Function

    Private Shared Function buscar(texto As String) As Gui.Busqueda
        Dim f As New Gui.Busqueda()
        f.Show()
        ctl(Of TextBox)(f, "txtBuscar").Text = texto
        ctl(Of Button)(f, "btnBuscar").PerformClick()
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' The grid must have a row. Row 0 becomes the current row and every row is selected, so
        ' each job applies to all the sales found.
        grid.CurrentCell = grid.Rows(0).Cells("tipo")
        grid.SelectAll()
        Return f
    End Function

    <Fact>
    Public Sub Busqueda_certifica_las_ventas_y_guarda_su_pdf()
        Dim nombre = unico("BQF")
        Dim v = venta(nombre, "")
        Dim f = buscar(nombre)
        ' One summary at the end, nothing to ask on the way.
        Assert.Equal(1, conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "CertificarVentasToolStripMenuItem").PerformClick()).Count)
        ' The sale is read again to see what certification saved.
        v = New Venta(v.id)
        Assert.True(v.certificada(True))
        Assert.True(v.impresa)
        ' The PDF exists at the path Fel.ventaPDF gives for this sale.
        Assert.True(File.Exists(Fel.ventaPDF(v)))
        ' The row shows the certified series and number before the internal ones.
        Assert.Equal(v.fel_serie & "/" & v.serie, CStr(ctl(Of DataGridView)(f, "dgvLista").Rows(0).Cells("serie").Value))
        f.Close()
    End Sub

    <Fact>
    Public Sub Busqueda_envia_por_correo_las_ventas_certificadas()
        Dim nombre = unico("BQM")
        ' Each address carries the unique name in lowercase, so the message for this sale can be
        ' found on the server.
        Dim v = venta(nombre, "cliente." & nombre.ToLower() & "@ejemplo.com")
        Dim sinCertificar = venta(nombre, "otro@ejemplo.com")
        ' Only the first sale is certified, through its own method, before the search.
        v.certificarFEL(Nit.tipoIdFel.NIT)
        Dim f = buscar(nombre)
        ' The uncertified sale is reported and skipped; then the summary.
        Assert.Equal(2, conMensajes(Sub() ctl(Of ToolStripMenuItem)(f, "EnviarVentasPorCorreoToolStripMenuItem").PerformClick()).Count)
        ' One message on the server has this name; its subject is the configured one.
        Dim recibido = correo.mensajes().Single(Function(m) m.Contains(nombre.ToLower()))
        Assert.Contains("Subject: Su factura", recibido)
        Assert.Equal("operador", New Venta(v.id).enviada_por_correo_usuario)
        ' The uncertified sale keeps Date.MinValue as its sending date, meaning it was not sent.
        Assert.Equal(Date.MinValue, New Venta(sinCertificar.id).enviada_por_correo)
        f.Close()
    End Sub
End Class

End Namespace
