Namespace Contactos

''' <summary>
''' Starts the certifier stand-in (stubs/certificador, built beside the tests) on 127.0.0.1:8096
''' with a data folder whose contribuyentes.txt names one taxpayer, and stops it when disposed.
''' </summary>
Public Class ContactosCertificador
    Implements IDisposable
    Public Const PUERTO As Integer = 8096
    Public Const NIT As String = "7654321-8"
    Public Const NOMBRE As String = "DISTRIBUIDORA REGISTRADA, S.A."
    Private ReadOnly proceso As Process

    Public Sub New()
        ' Each instance gets its own data folder, named with a GUID without dashes, so separate
        ' runs never share a taxpayer file.
        Dim datos = Path.Combine(Path.GetTempPath(), "certificador-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(datos)
        ' Writes the single taxpayer record as NIT and NOMBRE joined by a pipe and ended by a line
        ' feed. The certifier test types NIT and expects NOMBRE back.
        File.WriteAllText(Path.Combine(datos, "contribuyentes.txt"), NIT & "|" & NOMBRE & vbLf)
        ' The stub executable is looked up in the current domain's base directory, next to the
        ' test assembly.
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificador.exe")
        ' Runs the stub under mono with three arguments: the quoted executable path, the port, and
        ' the quoted data folder. The handle is kept so Dispose can stop the process.
        proceso = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & PUERTO & " """ & datos & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
        ' Waits until the stub accepts a TCP connection. It tries up to 100 times, 100 ms apart,
        ' which is about ten seconds. The first successful connect closes the client and ends the
        ' constructor.
        For i = 1 To 100
            Try
                Using t As New TcpClient("127.0.0.1", PUERTO)
                    Exit Sub
                End Using
            Catch ex As SocketException
                ' A refused connection means the stub is not listening yet, so the loop waits and
                ' retries.
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' Reached only when all 100 attempts failed, so no test runs against a server that never
        ' came up.
        Throw New Exception("El certificador no arrancó.")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The HasExited check matters because Process.Kill throws on a process that has already
        ' exited.
        If Not proceso.HasExited Then proceso.Kill()
    End Sub
End Class

''' <summary>
''' Contacts and commissions: contacts (list, search, edit, merge, segments), their history and
''' statements, employee severance, salespeople and commission rules, card providers, supplier
''' codes, vehicles and project contracts. Each test makes its own rows with the program's classes
''' (or plain INSERTs for the documents of other areas) in the database that .ci/db loads.
''' </summary>
Public Class ContactosTests
    Inherits Prueba

#Region "Ayudas"
    ''' <summary>
    ''' Inserts a minimal contact. Segment and seller get the class's "none" markers and municipio
    ''' gets 0, so insert has a value for each. The returned object carries the id that insert fills
    ''' in, which the tests read as c.id. Passing Nothing for both names gives a company-only
    ''' contact, used for suppliers.
    ''' </summary>
    Private Shared Function nuevoContacto(nombres As String, apellidos As String, Optional empresa As String = Nothing) As Contacto
        Dim c As New Contacto()
        c.nombres = nombres
        c.apellidos = apellidos
        c.empresa = empresa
        c.segmento = Segmento.NoAsignado
        c.vendedor = Vendedor.Ninguno
        c.municipio = 0
        c.insert()
        Return c
    End Function

    ''' <summary>
    ''' Inserts a sale directly and returns its id. The number is the current row count plus one, as
    ''' text, under serie 'A', with vence 30. pago_efectivo takes pagado, so pagado equal to monto
    ''' makes a fully paid sale while the default 0 leaves it open. Seller defaults to 1 and IVA to
    ''' 0.12.
    ''' </summary>
    Private Shared Function nuevaVenta(cliente As Integer, fecha As Date, monto As Decimal, Optional vendedor As Integer = 1,
                                  Optional pagado As Decimal = 0, Optional iva As Decimal = 0.12D) As Integer
        Return CInt(sql("INSERT INTO ventas (serie, numero, cliente, vendedor, fecha_emision, monto, iva, vence, pago_efectivo) " &
                        "VALUES ('A', (SELECT count(*) + 1 FROM ventas)::text, @p0, @p1, @p2, @p3, @p4, 30, @p5) RETURNING id",
                        cliente, vendedor, fecha, monto, iva, pagado))
    End Function

    Private Shared Sub nuevoRecibo(cliente As Integer, idVenta As Integer, fecha As Date, monto As Decimal)
        ' The receipt number is 'R' followed by the receipt count plus one.
        Dim r = CInt(sql("INSERT INTO recibos_caja (numero, emision, cliente, monto) VALUES ('R' || (SELECT count(*) + 1 FROM recibos_caja), @p0, @p1, @p2) RETURNING id",
                         fecha, cliente, monto))
        ' One line applies the whole receipt amount to idVenta, so that sale's balance drops by
        ' monto.
        sql("INSERT INTO lineas_recibos_caja (recibo_caja, venta, monto) VALUES (@p0, @p1, @p2)", r, idVenta, monto)
    End Sub

    Private Shared Function nuevoProducto(codigo As String) As Integer
        ' The product's name is "Producto " followed by its code.
        Dim id = CInt(sql("INSERT INTO productos (codigo, nombre) VALUES (@p0, @p1) RETURNING id", codigo, "Producto " & codigo))
        ' Each helper product gets one 'UNIDADES' conversion with quantity 1.
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", id)
        Return id
    End Function
#End Region

#Region "Contactos"
    <Fact>
    Public Sub EditarContacto_crea_y_modifica_el_contacto()
        ' Integer.MinValue opens the form for a new contact. The second argument ends up as the
        ' first name, as the full name asserted below shows.
        Dim f As New Gui.EditarContacto(Integer.MinValue, "Ana")
        ctl(Of Control)(f, "txtApellidos").Text = "López"
        ctl(Of Control)(f, "txtEmpresa").Text = "Ferretería Sol"
        ctl(Of Control)(f, "txtNit").Text = "1234567-8"
        ctl(Of Control)(f, "txtNombreFac").Text = "FERRETERIA SOL"
        ' guardar is private and is reached through llamar. Afterwards f.id holds the new row's
        ' id.
        llamar(f, "guardar")
        Dim id = f.id
        Assert.True(id > 0)
        f.Dispose()

        Dim c As New Contacto(id)
        ' The full name is built as names, surnames, then the company in parentheses.
        Assert.Equal("Ana López (Ferretería Sol)", c.nombre_completo)
        Assert.Equal("1234567-8", c.nit)
        ' Fields the form never touched keep the none markers for segment and seller.
        Assert.Equal(Segmento.NoAsignado, c.segmento)
        Assert.Equal(Vendedor.Ninguno, c.vendedor)

        ' Opening with the saved id edits the same row. The empty second argument leaves the
        ' loaded name alone.
        Dim g As New Gui.EditarContacto(id, "")
        ctl(Of Control)(g, "txtTelefono").Text = "5555-1234"
        ctl(Of Control)(g, "txtDireccionCobros").Text = "6a avenida 1-23"
        llamar(g, "guardar")
        g.Dispose()
        c = New Contacto(id)
        Assert.Equal("5555-1234", c.telefono)
        Assert.Equal("6a avenida 1-23", c.direccion_cobro)
        ' Saving an edit stamps ultima_actualizacion with the database server's date.
        Assert.Equal(Dal.Pg.Servidor.fecha, c.ultima_actualizacion)

        c.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM contactos WHERE id = @p0", id)))
    End Sub

    <Fact>
    Public Sub EditarContacto_limpia_el_nit_y_reconoce_consumidor_final()
        Dim f As New Gui.EditarContacto(Integer.MinValue, "Luis")
        Dim nit = ctl(Of Control)(f, "txtNit")
        ' The spaces inside and around the NIT are removed, and the letter K in the check position
        ' is kept.
        nit.Text = " 12 345-K "
        ' The Validating handler is called directly, as when focus leaves the box, with a fresh
        ' CancelEventArgs.
        llamar(f, "txtNit_Validating", nit, New System.ComponentModel.CancelEventArgs())
        Assert.Equal("12345-K", nit.Text)
        ' An empty billing address is filled with CIUDAD during validation.
        Assert.Equal("CIUDAD", ctl(Of Control)(f, "txtDireccionFac").Text)

        ' "C/F" is normalized to "CF", and the billing name is then set to CONSUMIDOR FINAL.
        nit.Text = "C/F"
        llamar(f, "txtNit_Validating", nit, New System.ComponentModel.CancelEventArgs())
        Assert.Equal("CF", nit.Text)
        Assert.Equal("CONSUMIDOR FINAL", ctl(Of Control)(f, "txtNombreFac").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub EditarContacto_busca_el_nit_en_el_certificador_o_entre_los_contactos()
        ' Without a certifier the NIT is looked up among the contacts' billing data.
        Dim conocido = nuevoContacto("Rosa", "Facturada")
        ' The billing fields are set by SQL on an existing contact so that the lookup has a match
        ' to copy from.
        sql("UPDATE contactos SET nit = '4444444-1', nombre_factura = 'ROSA FACTURADA', direccion_factura = '3a calle 4-5' WHERE id = @p0", conocido.id)
        Dim f As New Gui.EditarContacto(Integer.MinValue, "Otra")
        Dim nit = ctl(Of Control)(f, "txtNit")
        nit.Text = "4444444-1"
        llamar(f, "txtNit_Validating", nit, New System.ComponentModel.CancelEventArgs())
        ' Both the billing name and the billing address come from the matching contact.
        Assert.Equal("ROSA FACTURADA", ctl(Of Control)(f, "txtNombreFac").Text)
        Assert.Equal("3a calle 4-5", ctl(Of Control)(f, "txtDireccionFac").Text)
        f.Dispose()

        ' With a certifier configured, the name it registers replaces the one typed.
        Using servidor As New ContactosCertificador()
            ' Gives the company a NIT and points the FEL parameters at the stub's port. The
            ' session reloads its parameters and default company right after, so the new form sees
            ' these values.
            sql("UPDATE empresas SET nit = '1234567-9'")
            sql("UPDATE parametros SET certificador = 'Digifact', fel_url = @p0, fel_app_token = 'token'", "http://127.0.0.1:" & ContactosCertificador.PUERTO & "/digifact")
            Sesion.recargarParametros()
            Sesion.asignar_empresa_default()
            Dim g As New Gui.EditarContacto(Integer.MinValue, "Nueva")
            nit = ctl(Of Control)(g, "txtNit")
            ' A name is typed first so the assertion proves the certifier's registered name
            ' overwrites it.
            ctl(Of Control)(g, "txtNombreFac").Text = "NOMBRE ESCRITO"
            nit.Text = ContactosCertificador.NIT
            llamar(g, "txtNit_Validating", nit, New System.ComponentModel.CancelEventArgs())
            Assert.Equal(ContactosCertificador.NOMBRE, ctl(Of Control)(g, "txtNombreFac").Text)
            ' The billing address is still filled with CIUDAD when the name comes from the
            ' certifier.
            Assert.Equal("CIUDAD", ctl(Of Control)(g, "txtDireccionFac").Text)
            g.Dispose()
        End Using
    End Sub

    <Fact>
    Public Sub Contactos_filtra_por_tipo_segmento_y_texto()
        ' This contact counts as a client because it has a sale, which filter index 1 confirms.
        Dim cliente = nuevoContacto("Marta", "Cliente Filtro")
        nuevaVenta(cliente.id, New Date(2026, 3, 1), 100)
        ' A company-only contact counts as a supplier through a supplier code on a product.
        Dim proveedor = nuevoContacto(Nothing, Nothing, "Proveedora Filtro S.A.")
        sql("INSERT INTO productos_codigos_proveedores (codigo, producto, proveedor) VALUES ('X-1', @p0, @p1)", nuevoProducto("PF-1"), proveedor.id)
        ' Segments are created from an empty key: the id is set to the name and then inserted.
        Dim vip As New Segmento("")
        vip.id = "Filtro VIP"
        vip.insert()
        sql("UPDATE contactos SET segmento = 'Filtro VIP' WHERE id = @p0", proveedor.id)

        Dim f As New Gui.Contactos()
        ' Showing the form builds the grid and its DataView.
        f.Show()
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' The same view object is read after each change, so the filters act on this DataView and
        ' do not replace the grid's source.
        Dim vista = CType(grid.DataSource, DataView)
        ' Both new contacts match "Filtro". Index 1 leaves only the client, and index 2 below
        ' leaves only the supplier.
        ctl(Of ComboBox)(f, "cbbFiltro").SelectedIndex = 1
        ctl(Of Control)(f, "txtBuscar").Text = "Filtro"
        Assert.Equal({cliente.id}, vista.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToArray())

        ctl(Of ComboBox)(f, "cbbFiltro").SelectedIndex = 2
        Assert.Equal({proveedor.id}, vista.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToArray())

        ctl(Of ComboBox)(f, "cbbFiltro").SelectedIndex = 0
        ' Index 0 shows all types. The segment filter is set through the combo's text and applied
        ' by calling filtrar explicitly.
        ctl(Of ComboBox)(f, "cbbSegmento").Text = "Filtro VIP"
        llamar(f, "filtrar")
        Assert.Equal({proveedor.id}, vista.Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToArray())
        f.Close()
    End Sub

    <Fact>
    Public Sub Contactos_en_busqueda_devuelve_el_contacto_elegido()
        Dim c = nuevoContacto("Elegido", "Búsqueda")
        Dim elegido As Object = Nothing
        ' True opens the list in search mode over all contact types. The chosen id is returned
        ' through the Actualizado event.
        Dim f As New Gui.Contactos(True, Gui.Contactos.tipoContacto.Todos)
        AddHandler f.Actualizado, Sub(id) elegido = id
        f.Show()
        ' The search text matches only the new contact, so row 0 is that contact.
        ctl(Of Control)(f, "txtBuscar").Text = "Elegido Búsqueda"
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        grid.Rows(0).Selected = True
        ' Enter on the selected row raises Actualizado with the row's id and closes the form,
        ' which the IsDisposed check confirms.
        llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Enter))
        Assert.Equal(c.id, CInt(elegido))
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub Contactos_elimina_el_elegido_salvo_si_tiene_documentos()
        Dim libre = nuevoContacto("Borrable", "Sin Documentos")
        Dim conVenta = nuevoContacto("Borrable", "Con Venta")
        nuevaVenta(conVenta.id, New Date(2026, 6, 1), 10)
        Dim f As New Gui.Contactos()
        f.Show()
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' Reads the ids still present in the grid's view.
        Dim ids = Function() CType(grid.DataSource, DataView).Cast(Of DataRowView).Select(Function(r) CInt(r("id"))).ToList()
        ' Both contacts contain "Borrable", so the search shows both. Clearing the selection first
        ' leaves only the wanted row selected when eliminar runs.
        Dim elegir = Sub(id As Integer)
                         ctl(Of Control)(f, "txtBuscar").Text = "Borrable"
                         grid.ClearSelection()
                         grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id").Value) = id).Selected = True
                     End Sub

        elegir(libre.id)
        ' A contact without documents produces one message, the prompt naming it, and the delete
        ' then goes ahead.
        Assert.StartsWith("¿Desea eliminar el contacto Borrable Sin Documentos?", Assert.Single(conMensajes(Sub() llamar(f, "eliminar"))))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM contactos WHERE id = @p0", libre.id)))
        ' The deleted contact also leaves the grid.
        Assert.DoesNotContain(libre.id, ids())

        ' A contact that a sale names is kept, and the refusal is shown.
        elegir(conVenta.id)
        ' Two messages here: the same prompt, then the refusal.
        Assert.Equal(2, conMensajes(Sub() llamar(f, "eliminar")).Count)
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM contactos WHERE id = @p0", conVenta.id)))
        f.Close()
    End Sub

    <Fact>
    Public Sub Unificar_mueve_las_referencias_y_borra_los_repetidos()
        ' Two identical contacts. Only repetido holds a sale and a supplier code.
        Dim principal = nuevoContacto("Pedro", "Unificado")
        Dim repetido = nuevoContacto("Pedro", "Unificado")
        Dim idVenta = nuevaVenta(repetido.id, New Date(2026, 4, 1), 50)
        sql("INSERT INTO productos_codigos_proveedores (codigo, producto, proveedor) VALUES ('U-1', @p0, @p1)", nuevoProducto("UN-1"), repetido.id)

        ' The list includes the principal itself, and the principal's id names the row that is
        ' kept.
        DORSANIA.Contacto.unificar(New List(Of Integer) From {repetido.id, principal.id}, principal.id)

        ' The sale's client is moved to the principal.
        Assert.Equal(principal.id, CInt(sql("SELECT cliente FROM ventas WHERE id = @p0", idVenta)))
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM productos_codigos_proveedores WHERE proveedor = @p0", principal.id)))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM contactos WHERE id = @p0", repetido.id)))
        ' The principal now lists both roles, having gained the sale and the supplier code.
        Assert.Equal("Cliente, Proveedor", CStr(sql("SELECT tipo FROM lista_contactos WHERE id = @p0", principal.id)))
    End Sub

    <Fact>
    Public Sub Segmentos_se_asignan_renombran_y_protegen()
        Dim c = nuevoContacto("Sara", "Segmentada")
        Dim s As New Segmento("")
        s.id = "Mayoristas"
        s.insert()
        ' The new segment is listed, while the NoAsignado marker never appears in the list.
        Assert.Contains("Mayoristas", Segmento.lista.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("id"))))
        Assert.DoesNotContain(Segmento.NoAsignado, Segmento.lista.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("id"))))

        Dim f As New Gui.Contactos()
        f.Show()
        ctl(Of Control)(f, "txtBuscar").Text = "Sara Segmentada"
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        grid.Rows(0).Selected = True
        ' segmentarContactos assigns the segment to the contacts in the grid's selected rows.
        Segmento.segmentarContactos("Mayoristas", grid.SelectedRows)
        f.Close()
        Assert.Equal("Mayoristas", New Contacto(c.id).segmento)

        ' Loading by the old name, changing id and calling update renames the segment. The
        ' contact's segment follows the new name.
        Dim renombrar As New Segmento("Mayoristas")
        renombrar.id = "Mayoristas GT"
        renombrar.update()
        Assert.Equal("Mayoristas GT", New Contacto(c.id).segmento)

        ' A segment still used by a contact refuses deletion with a foreign-key exception.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Segmento("Mayoristas GT").delete())
        ' An empty name fails on insert. ThrowsAny also accepts subclasses of
        ' CampoRequeridoException.
        Assert.ThrowsAny(Of CampoRequeridoException)(Sub() Call New Segmento("").insert())
    End Sub

    ''' <summary>
    ''' Segmentos: a segment renamed in the editor that Enter opens shows under its new name in
    ''' the list.
    ''' </summary>
    <Fact>
    Public Sub Segmento_editado_con_Enter_se_ve_en_la_lista()
        Dim nombre = unico("Minoristas ")
        Dim s As New Segmento("")
        s.id = nombre
        s.insert()
        Using f As New Gui.Segmentos()
            f.Show()
            Dim lista = ctl(Of ListBox)(f, "lstLista")
            ' The list uses segment names as values, so selecting by the name picks the row.
            lista.SelectedValue = nombre
            ' Enter on the list opens EditarSegmento. The second lambda fills in the new name,
            ' saves and closes that dialog.
            conDialogos(Of Gui.EditarSegmento)(Sub() llamar(f, "lstSegmentos_KeyDown", lista, New KeyEventArgs(Keys.Enter)),
                                               Sub(d)
                                                   ctl(Of Control)(d, "txtSegmento").Text = nombre & " GT"
                                                   llamar(d, "guardar")
                                                   d.Close()
                                               End Sub)
            ' The items are DataRowView, with the name in the first column, and they reflect the
            ' list after the dialog.
            Assert.Contains(nombre & " GT", lista.Items.Cast(Of DataRowView).Select(Function(r) CStr(r(0))))
        End Using
    End Sub
#End Region

#Region "Historial y estados de cuenta"
    <Fact>
    Public Sub Historial_lista_los_documentos_del_contacto()
        Dim c = nuevoContacto("Hugo", "Historial")
        ' A 300 sale and a 100 receipt in May leave a balance of 200 on the sale row.
        Dim idVenta = nuevaVenta(c.id, New Date(2026, 5, 10), 300)
        nuevoRecibo(c.id, idVenta, New Date(2026, 5, 20), 100)
        ' A salary slip for the same contact, listed only when documentos_asociados gets True as
        ' its last argument.
        sql("INSERT INTO boletas_sueldos (numero, fecha_emision, empleado, monto) VALUES (@p1, '2026-05-31', @p0, 2500)", c.id, unico("B-"))

        Dim sinSueldos = DORSANIA.Contacto.documentos_asociados(c.id, New Date(2026, 5, 1), New Date(2026, 5, 31), False)
        Dim filaVenta = sinSueldos.Select("tipo = 'Venta'").Single()
        Assert.Equal(300D, CDec(filaVenta("monto")))
        Assert.Equal(200D, CDec(filaVenta("saldo")))
        Assert.Single(sinSueldos.Select("tipo = 'Recibo de Caja'"))
        Assert.Empty(sinSueldos.Select("tipo = 'Boleta de Pago de Sueldo'"))

        Dim conSueldos = DORSANIA.Contacto.documentos_asociados(c.id, New Date(2026, 5, 1), New Date(2026, 5, 31), True)
        Assert.Single(conSueldos.Select("tipo = 'Boleta de Pago de Sueldo'"))
        ' A June range returns nothing, because every document falls in May.
        Assert.Empty(DORSANIA.Contacto.documentos_asociados(c.id, New Date(2026, 6, 1), New Date(2026, 6, 30), True).Rows)

        Dim tipos = DORSANIA.Contacto.documentos_asociables(c.id, New Date(2026, 5, 1), New Date(2026, 5, 31))
        Assert.Contains("< todos >", tipos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))))
        Assert.Contains("Venta", tipos.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))))
    End Sub

    <Fact>
    Public Sub Historial_no_elimina_documentos_de_un_mes_cerrado()
        Dim c = nuevoContacto("Hilda", unico("Historial Cerrado "))
        Dim fecha = mesCerrado()
        Dim idVenta = nuevaVenta(c.id, fecha, 150)
        ' The sale is moved to a new serie from nuevaSerie and given fecha_contable equal to its
        ' emission date, so its accounting month is that of the date mesCerrado returned.
        sql("UPDATE ventas SET serie = @p0, fecha_contable = fecha_emision WHERE id = @p1", nuevaSerie("HC").serie, idVenta)
        ' The session range is saved, narrowed to one day either side of the sale while the form
        ' is built, and restored right after. This lets the form list the sale while the rest of
        ' the session keeps its range.
        Dim rango = {Sesion.rango_del, Sesion.rango_al}
        Sesion.rango_del = fecha.AddDays(-1)
        Sesion.rango_al = fecha.AddDays(1)
        Dim f As New Gui.HistorialContacto(c)
        Sesion.rango_del = rango(0)
        Sesion.rango_al = rango(1)
        f.Show()
        Dim grid = ctl(Of DataGridView)(f, "dgvLista")
        ' Selects the first row and sends the Delete key to the grid.
        Dim eliminar = Sub()
                           grid.ClearSelection()
                           grid.Rows(0).Selected = True
                           llamar(f, "dgvLista_KeyDown", grid, New KeyEventArgs(Keys.Delete))
                       End Sub

        ' The closed month is refused with its message, and the sale stays.
        Dim mensajes = conMensajes(eliminar)
        ' Two messages: the prompt, then the refusal, which carries the closed-month text.
        Assert.Equal(2, mensajes.Count)
        Assert.Contains("mes contable está cerrado", mensajes(1))
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM ventas WHERE id = @p0", idVenta)))

        ' Once the month is open the same delete goes through and the row leaves the list.
        sql("INSERT INTO meses_abiertos (annio, mes) VALUES (@p0, @p1)", fecha.Year, fecha.Month)
        ' With the month open, only the prompt appears and the sale is removed.
        Assert.Single(conMensajes(eliminar))
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE id = @p0", idVenta)))
        ' The grid ends up empty because the sale was its only row.
        Assert.Equal(0, grid.Rows.Count)
        f.Dispose()
        mesCerrado()
    End Sub

    <Fact>
    Public Sub Estado_de_cuenta_da_el_saldo_a_la_fecha_de_corte()
        Dim c = nuevoContacto("Elena", "Estado")
        ' A 1000 sale on January 10 with a 400 receipt on February 15, plus an 80 sale paid in
        ' cash at once.
        Dim idVenta = nuevaVenta(c.id, New Date(2026, 1, 10), 1000)
        nuevoRecibo(c.id, idVenta, New Date(2026, 2, 15), 400)
        Dim pagada = nuevaVenta(c.id, New Date(2026, 1, 12), 80, pagado:=80)
        ' estado_cuenta takes contact ids as strings.
        Dim ids As New List(Of String) From {c.id.ToString}

        Dim ds = DORSANIA.Contacto.estado_cuenta(ids, New Date(2026, 3, 31))
        Dim encabezado = ds.Tables("Encabezado")
        ' Only the open sale appears. The sale fully paid in cash leaves no header row.
        Assert.Equal(1, encabezado.Rows.Count)
        Assert.Equal(idVenta, CInt(encabezado.Rows(0)("id")))
        ' 1000 − 400 = 600 at March 31, and the receipt appears as the child row under "Pagos".
        Assert.Equal(600D, CDec(encabezado.Rows(0)("saldo")))
        Assert.Equal(400D, CDec(encabezado.Rows(0).GetChildRows("Pagos").Single()("monto")))

        ' On February 1 the receipt has not yet happened, so the full 1000 is owed.
        Dim antes = DORSANIA.Contacto.estado_cuenta(ids, New Date(2026, 2, 1)).Tables("Encabezado")
        Assert.Equal(1000D, CDec(antes.Rows(0)("saldo")))

        ' The aging query text is read from the program's resources. String.Format fills {0} with
        ' the formatted cut-off date and {1} with the contact id.
        Dim vencimientos = Dal.Pg.Query.tabla(String.Format(New System.Resources.ResourceManager("DORSANIA.Resources", GetType(Contacto).Assembly).GetString("qry_estado_cuenta_contacto_vencimientos"),
                                                            Utilidades.fix(New Date(2026, 3, 31)), c.id), "tabla")
        ' The sale falls due on February 9 (January 10 plus vence 30), which is 50 days before
        ' March 31. Its 600 balance is expected in the 31-to-60 column.
        Assert.Equal(600D, CDec(vencimientos.Rows(0)("de_31_a_60")))

        ' For February, the balance carried in is 1000, 400 is paid within the period, and 600
        ' remains. The single receipt is the only child row.
        Dim movimiento = DORSANIA.Contacto.movimiento_cuenta(ids, New Date(2026, 2, 1), New Date(2026, 2, 28))
        Dim fila = movimiento.Tables("Encabezado").Rows.Cast(Of DataRow).Single()
        Assert.Equal(1000D, CDec(fila("saldo_anterior")))
        Assert.Equal(400D, CDec(fila("abonado")))
        Assert.Equal(600D, CDec(fila("saldo")))
        Assert.Single(fila.GetChildRows("Pagos"))
    End Sub

    <Fact>
    Public Sub Estado_de_prestamos_descuenta_las_cuotas_pagadas_a_la_fecha()
        Dim c = nuevoContacto("Iván", "Préstamo")
        ' A loan of 1200 in 3 installments, with lines of 400 on February 1, March 1 and April 1.
        ' Only the first line is tied to a receipt.
        Dim p = CInt(sql("INSERT INTO prestamos_terceros (numero, fecha_emision, contacto, monto, cuotas) VALUES ('P-1', '2026-01-05', @p0, 1200, 3) RETURNING id", c.id))
        Dim r = CInt(sql("INSERT INTO prestamos_terceros_recibos (numero, fecha_emision, contacto, monto) VALUES ('RP-1', '2026-02-01', @p0, 400) RETURNING id", c.id))
        sql("INSERT INTO lineas_prestamos_terceros (prestamo_terceros, fecha, monto, recibo) VALUES (@p0, '2026-02-01', 400, @p1)", p, r)
        sql("INSERT INTO lineas_prestamos_terceros (prestamo_terceros, fecha, monto) VALUES (@p0, '2026-03-01', 400), (@p0, '2026-04-01', 400)", p)

        ' By February 28 the installment paid on February 1 is discounted: 1200 − 400 = 800. On
        ' January 31 nothing has been paid, so the balance is 1200.
        Assert.Equal(800D, CDec(DORSANIA.Contacto.estado_prestamos(c.id, New Date(2026, 2, 28)).Rows(0)("saldo")))
        Assert.Equal(1200D, CDec(DORSANIA.Contacto.estado_prestamos(c.id, New Date(2026, 1, 31)).Rows(0)("saldo")))
        ' From January 1 to February 28 the charges total the loan's 1200 and the credits only the
        ' paid 400. The March and April lines add no credit.
        Dim movimiento = DORSANIA.Contacto.movimiento_prestamos(c.id, New Date(2026, 1, 1), New Date(2026, 2, 28))
        Assert.Equal(1200D, movimiento.Rows.Cast(Of DataRow).Sum(Function(x) CDec(x("cargo"))))
        Assert.Equal(400D, movimiento.Rows.Cast(Of DataRow).Sum(Function(x) CDec(x("abono"))))
    End Sub

    <Fact>
    Public Sub Liquidacion_de_consignacion_valora_lo_vendido_al_costo_consignado()
        ' The supplier consigns 10 units of CON-1 at 15 each into a dedicated warehouse. The
        ' client buys 3 of them at 25 from that warehouse in January.
        Dim proveedor = nuevoContacto(Nothing, Nothing, "Consignante S.A.")
        Dim cliente = nuevoContacto("Carla", "Consignación")
        Dim prod = nuevoProducto("CON-1")
        Dim bodega = CInt(sql("INSERT INTO bodegas (nombre) VALUES ('Consignación') RETURNING id"))
        Dim rc = CInt(sql("INSERT INTO consignacion_recibos (numero, contacto, bodega, fecha_emision) VALUES ('C-1', @p0, @p1, '2026-01-02') RETURNING id", proveedor.id, bodega))
        sql("INSERT INTO consignacion_lineas_recibos (recibo, producto, cantidad, monto) VALUES (@p0, @p1, 10, 15)", rc, prod)
        Dim v = nuevaVenta(cliente.id, New Date(2026, 1, 20), 75)
        ' Setting the sale's bodega to the consignment warehouse is what ties the sale to the
        ' consignment.
        sql("UPDATE ventas SET bodega = @p0 WHERE id = @p1", bodega, v)
        sql("INSERT INTO lineas_ventas (venta, producto, cantidad, monto) VALUES (@p0, @p1, 3, 25)", v, prod)

        Dim t = DORSANIA.Contacto.liquidacionConsignacion(proveedor.id, New Date(2026, 1, 1), New Date(2026, 1, 31), New List(Of Integer) From {bodega})
        Dim fila = t.Rows.Cast(Of DataRow).Single()
        Assert.Equal(3D, CDec(fila("vendido")))
        ' 45 = 3 sold × 15 consigned cost. The 25 sale price would give 75.
        Assert.Equal(45D, CDec(fila("a_liquidar")))
        ' February with no warehouses selected yields no rows.
        Assert.Empty(DORSANIA.Contacto.liquidacionConsignacion(proveedor.id, New Date(2026, 2, 1), New Date(2026, 2, 28), New List(Of Integer)).Rows)
    End Sub

    ''' <summary>
    ''' Cuentas por cobrar por vendedor integrado with one seller picked: the seller's sale comes
    ''' with its payments as detail.
    ''' </summary>
    <Fact>
    Public Sub Cuentas_por_cobrar_por_vendedor_integrado_trae_los_abonos_de_sus_ventas()
        Dim c = nuevoContacto("Víctor", "Vendedor")
        ' The seller's surname comes from unico, and the sale below is credited to this seller.
        Dim vendedor = CInt(sql("INSERT INTO vendedores (nombres, apellidos) VALUES ('VENDEDOR', @p0) RETURNING id", unico("I")))
        Dim idVenta = nuevaVenta(c.id, New Date(2026, 4, 10), 500, vendedor:=vendedor)
        nuevoRecibo(c.id, idVenta, New Date(2026, 4, 20), 200)

        ' Arguments: an empty contact list, both dates set to April 30, and only this seller. The
        ' header row is the sale, and its 200 receipt comes as the child under "PagosVentas".
        Dim ds = DORSANIA.Contacto.cuentas_por_cobrar_vendedor_integrado(New List(Of String), New Date(2026, 4, 30), New Date(2026, 4, 30), New List(Of Integer) From {vendedor})
        Dim fila = ds.Tables("Encabezado").Rows.Cast(Of DataRow).Single()
        Assert.Equal(idVenta, CInt(fila("venta")))
        Assert.Equal(200D, CDec(fila.GetChildRows("PagosVentas").Single()("monto")))
    End Sub
#End Region

#Region "Empleados"
    <Fact>
    Public Sub Calculo_de_prestaciones_de_un_empleado()
        Dim c = nuevoContacto("Ernesto", "Empleado")
        ' An employment contract starting January 1, 2025 with a base salary of 3650.
        sql("INSERT INTO contratos_trabajo (numero, contacto, inicio, sueldo_base) VALUES ('CT-1', @p0, '2025-01-01', 3650)", c.id)

        Dim f As New Gui.EditarContacto(c.id, "")
        ' imprimirLiquidacion with a December 31, 2025 cut-off fills the report manager's "Datos"
        ' source, which is read back before the form is disposed.
        llamar(f, "imprimirLiquidacion", New Date(2025, 12, 31))
        Dim t = CType(ctl(Of PerpetuumSoft.Reporting.Components.ReportManager)(f, "ReportManager1").DataSources("Datos"), DataTable)
        f.Dispose()
        Dim fila = t.Rows.Cast(Of DataRow).Single()
        ' January 1 to December 31, 2025, counted inclusively, is 365 days.
        Assert.Equal(365, CInt(fila("dias_laborados")))
        Assert.Equal(4258.33D, CDec(fila("indemnizacion")))
        Assert.Equal(310D, CDec(fila("aguinaldo")))
        Assert.Equal(1840D, CDec(fila("bono14")))
        ' The total must equal the sum of the four components, including vacaciones.
        Assert.Equal(CDec(fila("indemnizacion")) + CDec(fila("aguinaldo")) + CDec(fila("bono14")) + CDec(fila("vacaciones")), CDec(fila("total")))
        ' The severance report for the same date, with Nothing for the other filters, includes
        ' this employee once.
        Assert.Single(DORSANIA.Contacto.reporteIndemnizaciones(Nothing, Nothing, New Date(2025, 12, 31), Nothing).Select("id_empleado = " & c.id))
    End Sub
    <Fact>
    Public Sub Foto_del_empleado_se_copia_a_la_carpeta_y_se_quita()
        Dim c = nuevoContacto("Fabiola", "Foto")
        ' A unique temporary folder becomes carpeta_imagenes_documentos, and the session reloads
        ' its parameters so the form uses it.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "documentos-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(carpeta)
        Dim origen = Path.Combine(Path.GetTempPath(), "foto-" & Guid.NewGuid().ToString("N") & ".jpg")
        ' A 4×4 bitmap saved as JPEG serves as the source photo.
        Using b As New Drawing.Bitmap(4, 4)
            b.Save(origen, Drawing.Imaging.ImageFormat.Jpeg)
        End Using
        sql("UPDATE parametros SET carpeta_imagenes_documentos = @p0", carpeta)
        Sesion.recargarParametros()
        Dim f As New Gui.EditarContacto(c.id, "")
        ' btnImagen_Click opens the picker that the form holds in f_imagen.
        llamar(f, "btnImagen_Click", Nothing, EventArgs.Empty)
        ' The picker's file dialog sets the chosen file and its name in the folder.
        Dim picker = ctl(Of Gui.SeleccionarImagen)(f, "f_imagen")
        ctl(Of TextBox)(picker, "txtImagen").Text = origen
        ' Reflection sets the picker's private fields to the chosen path and to the target name
        ' contactos-<id>.jpg.
        picker.GetType().GetField("archivoSeleccionado", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(picker, origen)
        picker.GetType().GetField("nuevoNombre", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(picker, "contactos-" & c.id & ".jpg")
        ' Accepting copies the file into the folder under that name and shows it in picFoto.
        ctl(Of Button)(picker, "btnAceptar").PerformClick()
        Dim destino = Path.Combine(carpeta, "contactos-" & c.id & ".jpg")
        Assert.True(File.Exists(destino))
        Assert.Equal(destino, ctl(Of PictureBox)(f, "picFoto").ImageLocation)

        ' Accepting the picker with no file chosen asks, then removes the photo.
        llamar(f, "btnImagen_Click", Nothing, EventArgs.Empty)
        ' The picker is read again after the second click, and no file is chosen this time.
        picker = ctl(Of Gui.SeleccionarImagen)(f, "f_imagen")
        Dim preguntas = conMensajes(Sub() ctl(Of Button)(picker, "btnAceptar").PerformClick())
        Assert.StartsWith("¿Desea eliminar la foto actual?", Assert.Single(preguntas))
        ' The copied photo is removed from the folder.
        Assert.False(File.Exists(destino))
        f.Dispose()
    End Sub
#End Region

#Region "Comisiones"
    <Fact>
    Public Sub Comisiones_aplican_las_reglas()
        ' A seller with a 10% commission and no supervisor.
        Dim vd As New Vendedor()
        vd.nombres = "Víctor"
        vd.apellidos = "Comisiones"
        vd.comision = 0.1D
        vd.supervisor = Vendedor.Ninguno
        vd.insert()
        Dim c = nuevoContacto("Cliente", "Comisiones")
        ' Two July sales: 1120 paid in cash and 2240 left unpaid.
        nuevaVenta(c.id, New Date(2026, 7, 5), 1120, vd.id, pagado:=1120)
        nuevaVenta(c.id, New Date(2026, 7, 6), 2240, vd.id)

        ' Rules are loaded with New, changed, and saved with update. Vendedor.lista_principal
        ' reads the saved rules.
        Dim reglas As New ReglaComision()
        reglas.base_comision_emitida = True
        reglas.update()
        Dim fila = Vendedor.lista_principal(New Date(2026, 7, 1), New Date(2026, 7, 31)).Select("id = " & vd.id).Single()
        ' With commission on issued sales both sales count: 1120 + 2240 = 3360, and 10% of that is
        ' 336.
        Assert.Equal(3360D, CDec(fila("total")))
        Assert.Equal(3360D, CDec(fila("base")))
        Assert.Equal(336D, CDec(fila("comision")))

        ' Deducting IVA and ISR lowers the base from 3360 to 2850.
        reglas.descontar_iva = True
        reglas.descontar_isr = True
        reglas.update()
        fila = Vendedor.lista_principal(New Date(2026, 7, 1), New Date(2026, 7, 31)).Select("id = " & vd.id).Single()
        Assert.Equal(2850D, CDec(fila("base")))

        ' Turning off the issued-sales base also leaves descontar_isr False, which the assert
        ' checks before saving. A fresh ReglaComision reads it False as well.
        reglas.base_comision_emitida = False
        reglas.descontar_iva = False
        Assert.False(reglas.descontar_isr)
        reglas.update()
        fila = Vendedor.lista_principal(New Date(2026, 7, 1), New Date(2026, 7, 31)).Select("id = " & vd.id).Single()
        ' Only the sale paid in cash counts now: total 1120, commission 112.
        Assert.Equal(1120D, CDec(fila("total")))
        Assert.Equal(112D, CDec(fila("comision")))
        Assert.False(New ReglaComision().descontar_isr)
    End Sub

    <Fact>
    Public Sub Vendedor_con_ventas_no_se_elimina()
        Dim vd As New Vendedor()
        vd.nombres = "Valeria"
        vd.apellidos = "Ventas"
        vd.supervisor = Vendedor.Ninguno
        vd.insert()
        ' Reloading by id gives the full name as names followed by surnames, and a commission
        ' change survives update.
        Dim cargado As New Vendedor(vd.id)
        Assert.Equal("Valeria Ventas", cargado.nombre_completo)
        cargado.comision = 0.05D
        cargado.update()
        Assert.Equal(0.05D, New Vendedor(vd.id).comision)

        ' Once a sale names the seller, deleting the seller raises a foreign-key exception. A
        ' seller without sales deletes normally.
        nuevaVenta(nuevoContacto("Con", "Vendedor").id, New Date(2026, 8, 1), 10, vd.id)
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() cargado.delete())

        Dim libre As New Vendedor()
        libre.nombres = "Sin"
        libre.apellidos = "Ventas"
        libre.supervisor = Vendedor.Ninguno
        libre.insert()
        libre.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM vendedores WHERE id = @p0", libre.id)))
    End Sub
#End Region

#Region "Listas de otros módulos"
    <Fact>
    Public Sub Proveedores_de_tarjeta_se_guardan_y_renombran()
        ' Card providers are keyed by name. Loading by name, changing id and calling update
        ' renames the provider. A second insert with a name already taken raises a duplicate-key
        ' exception.
        Dim p As New ProveedorTarjeta("")
        p.id = "VisaNet"
        p.comision = 0.035D
        p.insert()
        Dim cargado As New ProveedorTarjeta("VisaNet")
        Assert.Equal(0.035D, cargado.comision)
        cargado.id = "VisaNet GT"
        cargado.update()
        Assert.Contains("VisaNet GT", ProveedorTarjeta.lista_completa.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("id"))))
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub()
                                                          Dim otro As New ProveedorTarjeta("")
                                                          otro.id = "VisaNet GT"
                                                          otro.insert()
                                                      End Sub)
    End Sub

    <Fact>
    Public Sub Codigos_de_proveedor_no_se_repiten()
        Dim prov = nuevoContacto(Nothing, Nothing, "Códigos S.A.")
        Dim cp As New CodigoProveedor()
        cp.producto = nuevoProducto("CP-1")
        cp.proveedor = prov.id
        cp.codigo = "ABC-9"
        cp.insert()
        ' In this list, "proveedor" is the supplier's own code and "propio" is the product's code
        ' in the program.
        Dim fila = CodigoProveedor.lista(prov.id).Rows.Cast(Of DataRow).Single()
        Assert.Equal("ABC-9", CStr(fila("proveedor")))
        Assert.Equal("CP-1", CStr(fila("propio")))
        Dim repetido As New CodigoProveedor()
        repetido.producto = nuevoProducto("CP-2")
        repetido.proveedor = prov.id
        repetido.codigo = "ABC-9"
        ' The same code for the same supplier on another product is rejected as a duplicate.
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetido.insert())
    End Sub

    <Fact>
    Public Sub Vehiculos_tipos_marcas_y_lineas()
        ' A type, a brand and a line that belongs to the brand. The vehicle references the line
        ' and the type.
        Dim tipo As New TipoVehiculo()
        tipo.nombre = "Pickup"
        tipo.insert()
        Dim marca As New MarcaVehiculo()
        marca.nombre = "Toyota"
        marca.insert()
        Dim idMarca = marca.id
        Dim linea As New LineaVehiculo()
        linea.marca = idMarca
        linea.nombre = "Hilux"
        linea.insert()
        Dim idLinea = linea.id

        Dim v As New Vehiculo()
        v.placa = "P123ABC"
        v.linea = idLinea
        v.tipo = tipo.id
        v.color = "Blanco"
        v.puertas = 4
        v.modelo = 2020
        v.insert()
        ' The full name is brand, line, model year and plate, and the same text appears in the
        ' list's "nombre" column.
        Assert.Equal("Toyota Hilux 2020 P123ABC", New Vehiculo(v.id).nombre_completo)
        Assert.Contains("Toyota Hilux 2020 P123ABC", Vehiculo.lista.Rows.Cast(Of DataRow).Select(Function(r) CStr(r("nombre"))))

        Dim repetido As New Vehiculo()
        repetido.placa = "P123ABC"
        ' The plate must be unique, even when nothing else is set.
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetido.insert())
        ' A type without a name cannot be inserted.
        Assert.ThrowsAny(Of CampoRequeridoException)(Sub() Call New TipoVehiculo().insert())
        ' A brand that still has a line cannot be deleted.
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New MarcaVehiculo(idMarca).delete())
    End Sub

    <Fact>
    Public Sub TiposVehiculo_un_tipo_editado_con_Enter_se_ve_en_la_lista()
        Dim tipo As New TipoVehiculo()
        tipo.nombre = unico("Tipo ")
        tipo.insert()
        Using f As New Gui.TiposVehiculo()
            f.Show()
            Dim lst = ctl(Of ListBox)(f, "lstCategorias")
            ' The list uses type ids as values. Enter opens EditarTipoVehiculo, which saves the
            ' new name through btnGuardar_Click. The list's text then shows the edited name.
            lst.SelectedValue = tipo.id
            conDialogos(Of Gui.EditarTipoVehiculo)(
                Sub() llamar(f, "lstCategorias_KeyDown", lst, New KeyEventArgs(Keys.Enter)),
                Sub(d)
                    ctl(Of Control)(d, "txtCategoria").Text = tipo.nombre & " editado"
                    llamar(d, "btnGuardar_Click", Nothing, EventArgs.Empty)
                    d.Close()
                End Sub)
            Assert.Equal(tipo.nombre & " editado", lst.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditarVehiculo_sin_linea_ni_tipo_se_guarda_al_corregir_la_placa_repetida()
        ' A plate already used by another vehicle.
        Dim placa = unico("P")
        Dim otro As New Vehiculo()
        otro.placa = placa
        otro.insert()
        Using f As New Gui.EditarVehiculo()
            f.Show()
            ' As when no line or type exists yet: the empty combos give 0.
            ctl(Of ComboBox)(f, "comboMarca").SelectedIndex = -1
            ctl(Of ComboBox)(f, "comboTipo").SelectedIndex = -1
            ctl(Of Control)(f, "textPlacas").Text = placa
            ' The first save shows one message containing "ya existe". After the plate is changed
            ' the save shows none.
            Assert.Contains("ya existe", Assert.Single(conMensajes(Sub() llamar(f, "guardar"))))
            ctl(Of Control)(f, "textPlacas").Text = placa & "X"
            Assert.Empty(conMensajes(Sub() llamar(f, "guardar")))
        End Using
        ' The saved row stores NULL for line and type, not 0.
        Assert.True(CBool(sql("SELECT linea IS NULL AND tipo IS NULL FROM vehiculos WHERE placa = @p0", placa & "X")))
    End Sub

    <Fact>
    Public Sub Contratos_de_proyecto_y_sus_lineas_de_impresion()
        Dim cliente = nuevoContacto("Pablo", "Proyecto")
        ' A project for the client, then contract 001 dated January 31, 2026 for 500 with IVA.
        Dim proyecto = CInt(sql("INSERT INTO proyectos (codigo, descripcion, cliente) VALUES ('PRJ-C1', 'Obra', @p0) RETURNING id", cliente.id))
        Dim k As New Contrato()
        k.proyecto = proyecto
        k.numero = "001"
        k.fecha_emision = New Date(2026, 1, 31)
        k.monto = 500
        k.lleva_iva(True)
        k.insert()
        Assert.True(k.id > 0)

        Dim linea As New ContratoImpresion()
        linea.contrato = k.id
        linea.cantidad = 1
        linea.codigo = "SERV"
        linea.descripcion = "Servicio mensual"
        linea.monto = 500
        linea.insert()
        ' The print line is read back through Contrato.impresion, and its edit to 450 is
        ' persisted.
        Assert.Equal("SERV", CStr(Contrato.impresion(k.id).Rows(0)("codigo")))
        Dim editada As New ContratoImpresion(linea.id)
        editada.monto = 450
        editada.update()
        Assert.Equal(450D, CDec(Contrato.impresion(k.id).Rows(0)("monto")))

        Dim repetido As New Contrato()
        repetido.proyecto = proyecto
        repetido.numero = "001"
        ' The same number within the same project is a duplicate key.
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetido.insert())

        ' The project statement at February 28 reports the 500 contracted.
        Assert.Equal(500D, CDec(DORSANIA.Contacto.estado_proyectos(cliente.id, New Date(2026, 2, 28)).Rows(0)("contratado")))

        ' Duplicating gives number "002" dated February 28, the month after January 31, and copies
        ' the print lines with the current 450. A second call would again need "002" and so raises
        ' a duplicate-key exception.
        Dim copia = Contrato.duplicar(k.id)
        Assert.Equal("002", copia.numero)
        Assert.Equal(New Date(2026, 2, 28), copia.fecha_emision)
        Assert.Equal(450D, CDec(Contrato.impresion(copia.id).Rows(0)("monto")))
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() Contrato.duplicar(k.id))

        ' Deleting the contract also removes its print lines.
        k.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM contratos_impresion WHERE contrato = @p0", k.id)))
    End Sub
#End Region

End Class

End Namespace
