Namespace Caja

''' <summary>
''' Starts the certifier stand-in (stubs/certificador, built beside the tests) on 127.0.0.1:8095
''' for the e-invoicing tests, with its own data folder, and stops it afterwards.
''' </summary>
Public Class CajaCertificador
    Implements IDisposable
    ''' <summary>
    ''' Port shared by the fixture, by escucha and by the certificador helper, which builds each
    ''' certifier address from it. Every test in the class talks to the same server on this port. If
    ''' something already listens here, the constructor uses it and starts nothing.
    ''' </summary>
    Public Const PUERTO As Integer = 8095
    ''' <summary>
    ''' Stays Nothing when the port already answered at construction, so Dispose then has no process
    ''' to kill.
    ''' </summary>
    Private proceso As Process

    ''' <summary>
    ''' xUnit builds this class fixture once for the tests of CajaTests and disposes it after them.
    ''' If the port already answers, the running server is reused. Otherwise the program is started
    ''' with a new data folder, and the port is polled until it answers. Any test that needs the
    ''' certifier can therefore assume it is listening before its first call.
    ''' </summary>
    Public Sub New()
        ' Leaving here keeps proceso Nothing, so Dispose will not kill a server this fixture did
        ' not start.
        If escucha() Then Exit Sub
        ' A folder named after a new GUID gives each start an empty data store, so documents
        ' certified in earlier runs do not show up in this one.
        Dim datos = Path.Combine(Path.GetTempPath(), "certificador-" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(datos)
        ' The executable is looked up in the test output folder, where it is built beside the
        ' tests.
        Dim exe = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Certificador.exe")
        ' Run through mono with three arguments: the quoted executable path, the port, and the
        ' quoted data folder. The quotes keep paths that contain spaces as one argument each.
        proceso = Process.Start(New ProcessStartInfo("mono", """" & exe & """ " & PUERTO & " """ & datos & """") With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .CreateNoWindow = True})
        ' Up to 100 tries with a 100 ms sleep after each failed one give the server about ten
        ' seconds to open its port before the constructor gives up.
        For i = 1 To 100
            If escucha() Then Exit Sub
            Threading.Thread.Sleep(100)
        Next
        ' Reached only when none of the 100 polls could connect.
        Throw New Exception("El certificador no arrancó.")
    End Sub

    ''' <summary>
    ''' True as soon as a TCP connection to the port can be opened. The Using closes that connection
    ''' at once, so the probe leaves nothing open. Only SocketException, the usual result of a
    ''' refused connection, turns into False; any other exception propagates to the caller.
    ''' </summary>
    Private Shared Function escucha() As Boolean
        Try
            Using t As New TcpClient("127.0.0.1", PUERTO)
                Return True
            End Using
        Catch ex As SocketException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Kills only the process this fixture started, and only while it still runs; the HasExited
    ''' check keeps Kill from being called on a process that has already ended.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If proceso IsNot Nothing AndAlso Not proceso.HasExited Then proceso.Kill()
    End Sub
End Class

''' <summary>
''' Sales and cash: the cash desk (day list, totals, count, cash in and out), sales with their
''' lines, totals and numbering, electronic invoicing through the certifier stand-in (Digifact,
''' Cari and Ecofactura: certify, void, look up a NIT), cash receipts, payment terms and card
''' providers. Each test makes its own rows with the program's classes on a date of its own.
''' </summary>
Public Class CajaTests
    Inherits Prueba
    Implements IClassFixture(Of CajaCertificador), IClassFixture(Of ServidorCorreo)

    ''' <summary>
    ''' One generator shared by every test in the class. It draws the free days of diaLibre, the NIT
    ''' bodies of nitNuevo and the day counts and card provider names in the last test.
    ''' </summary>
    Private Shared ReadOnly azar As New Random()
    ''' <summary>
    ''' Kept for the mail test, which reads the server's puerto for the SMTP parameters and its
    ''' mensajes() to check what arrived.
    ''' </summary>
    Private ReadOnly correo As ServidorCorreo

    ''' <summary>
    ''' xUnit injects both fixtures here. The certifier is not stored: constructing it, before any
    ''' test runs, is all that is needed from it.
    ''' </summary>
    Public Sub New(certificador As CajaCertificador, correo As ServidorCorreo)
        Me.correo = correo
    End Sub

#Region "Ayudas"
    ''' <summary>A day of last year (an open month) that no other test uses.</summary>
    Private Shared Function diaLibre() As Date
        ' Draws days until one has no sale with that issue date. Only the ventas table is checked,
        ' so receipts, cash counts or other documents on the drawn day do not make it busy.
        Do
            ' azar.Next(0, 360) gives 0 to 359 days after 1 January of last year. In a 365-day
            ' year the last day drawn is 26 December, and in a leap year 25 December, so the final
            ' days of the year are never used.
            Dim d = New Date(Date.Today.Year - 1, 1, 1).AddDays(azar.Next(0, 360))
            If CLng(sql("SELECT count(*) FROM ventas WHERE fecha_emision = @p0", d)) = 0 Then Return d
        Loop
    End Function

    ''' <summary>A sale with its lines (cantidad, precio, descuento), as EditarVenta saves it.</summary>
    Private Shared Function nuevaVenta(fecha As Date, s As SerieVenta, Optional idReceptor As String = "CF", Optional vence As Integer = 0,
                                  Optional lineas As Decimal(,) = Nothing) As Venta
        ' Builds the sale header the way the editor saves it, inserts it, then inserts one
        ' LineaVenta per row of lineas.
        Dim v As New Venta()
        v.tipo_documento = TiposDocumento.FacturaVenta
        v.serie = s.serie
        v.serie_id = s.id
        ' The number is taken before insert. In a new series it is "000001", so a copy made later
        ' gets "000002", which the duplicate tests query by.
        v.numero = Venta.siguiente(fecha, v.tipo_documento, v.serie)
        v.fecha_emision = fecha
        v.fecha_contable = fecha
        v.nit = idReceptor
        ' The receiver "CF" gets a final consumer name. Any other id gets "CLIENTE " plus the id,
        ' and the certifier tests later expect validarNit to return exactly that name.
        v.nombre = If(idReceptor = "CF", "CONSUMIDOR FINAL", "CLIENTE " & idReceptor)
        v.direccion = "CIUDAD"
        v.vence = vence
        ' Fixed exchange rate of 7.8. It is also used below for the dollar columns of the lines,
        ' and the dollar sale test depends on it: 78 / 7.8 = 10.
        v.tasa_dolares = 7.8D
        v.insert()
        ' Each row of lineas holds quantity, unit price and discount, in columns 0, 1 and 2.
        ' Nothing means a sale with no lines.
        If lineas IsNot Nothing Then
            For i = 0 To lineas.GetLength(0) - 1
                Dim l As New LineaVenta()
                l.idRelacion = v.id
                l.descripcion = "Artículo " & (i + 1)
                l.cantidad = lineas(i, 0)
                l.monto = lineas(i, 1)
                l.descuento = lineas(i, 2)
                ' Dollar amounts are the quetzal amounts divided by the rate and rounded to 5
                ' decimals. For example, a price of 56 gives 56 / 7.8 = 7.1794871…, stored as
                ' 7.17949.
                l.monto_dolares = Math.Round(lineas(i, 1) / 7.8D, 5)
                l.descuento_dolares = Math.Round(lineas(i, 2) / 7.8D, 5)
                l.insert()
            Next
        End If
        ' Returns the sale loaded again by id, so values that the saved lines determine, such as
        ' monto, are read back rather than taken from the object that was inserted.
        Return New Venta(v.id)
    End Function

    ''' <summary>
    ''' Points the parameters at the certifier stand-in and gives the company a valid NIT.
    ''' </summary>
    Private Shared Sub certificador(nombre As String, Optional url As String = "")
        ' There is no WHERE clause, so every company row gets this NIT and name, and every
        ' parametros row gets the certifier settings below.
        sql("UPDATE empresas SET nit = '1234567-9', razon = 'EMPRESA DE PRUEBA, S.A.'")
        ' With no url passed, the address is the local port plus the certifier name in lower case
        ' as its path; for example, a name "Xyz" gives the path "/xyz". The credentials are fixed
        ' values sent to that server.
        sql("UPDATE parametros SET certificador = @p0, fel_url = @p1, fel_app_token = 'token', fel_usuario = 'usuario', fel_cliente = 'cliente', fel_clave = 'clave'",
            nombre, If(url = "", "http://127.0.0.1:" & CajaCertificador.PUERTO & "/" & nombre.ToLower(), url))
        ' The session reloads its parameters and its default company after the direct SQL updates,
        ' before any sale is certified with them.
        Sesion.recargarParametros()
        Sesion.asignar_empresa_default()
    End Sub

    ''' <summary>A valid Guatemalan NIT (check digit modulo 11) made from a random body.</summary>
    Private Shared Function nitNuevo() As String
        ' azar.Next excludes its upper bound, so the body is always seven digits, from 1000000 to
        ' 9999998.
        Dim cuerpo = azar.Next(1000000, 9999999).ToString()
        Dim suma = 0
        For i = 0 To cuerpo.Length - 1
            ' Digit i is weighted by length − i + 1, so for seven digits the weights run 8, 7, 6,
            ' 5, 4, 3, 2 from left to right.
            suma += (cuerpo.Length - i + 1) * CInt(CStr(cuerpo(i)))
        Next
        ' Worked example for body 1000000: the sum is 1 × 8 = 8, 8 mod 11 = 8, and (11 − 8) mod 11
        ' = 3, giving "1000000-3". The outer Mod turns a remainder of 0 into 0 instead of 11. A
        ' remainder of 1 gives 10, which is written as "K".
        Dim dv = (11 - suma Mod 11) Mod 11
        Return cuerpo & "-" & If(dv = 10, "K", CStr(dv))
    End Function

    ''' <summary>A client (contact) and a project of its own, for the documents that need them.</summary>
    Private Shared Function nuevoCliente(nombre As String) As Integer
        ' @p0 fills both nombres and nombre_factura. The contact always has NIT "CF", and
        ' RETURNING gives back the new id.
        Return CInt(sql("INSERT INTO contactos (nombres, apellidos, nit, nombre_factura, direccion_factura) VALUES (@p0, 'PRUEBA', 'CF', @p0, 'CIUDAD') RETURNING id", nombre))
    End Function

    Private Shared Function nuevoProyecto(descripcion As String) As Integer
        ' Codes come from unico("PR"), so the codes of projects made by different tests do not
        ' collide.
        Return CInt(sql("INSERT INTO proyectos (codigo, descripcion) VALUES (@p0, @p1) RETURNING id", unico("PR"), descripcion))
    End Function
#End Region

#Region "Caja"
    <Fact>
    Public Sub Caja_lista_del_dia_y_totales_del_sistema()
        ' Builds one document of each kind on a free day: a sale paid 100 in cash, a voided sale
        ' with 50 in cash, a receipt of 30 in cash plus 25 by card, a cash-in of 20 and a cash-out
        ' of 15.
        Dim fecha = diaLibre()
        Dim s = nuevaSerie("T")
        Dim v = nuevaVenta(fecha, s, lineas:={{1D, 100D, 0D}})
        v.pago_efectivo = 100
        v.pago_tarjeta = 0
        v.update(False)
        ' The voided sale still carries 50 in cash, so the totals below show that voided sales are
        ' left out of them.
        Dim anulada = nuevaVenta(fecha, s, lineas:={{1D, 50D, 0D}})
        anulada.pago_efectivo = 50
        anulada.anulado = True
        anulada.update(False)
        Dim r As New ReciboCaja()
        r.numero = unico("R")
        r.fecha = fecha
        r.pago_efectivo = 30
        r.pago_tarjeta = 25
        r.monto = 55
        r.usuario = "operador"
        r.insert()
        Dim i As New IngresoCaja() With {.numero = "I1", .fecha = fecha, .monto = 20, .descripcion = "Fondo", .usuario = "operador"}
        i.insert()
        Dim sa As New SalidaCaja() With {.numero = "S1", .fecha = fecha, .monto = 15, .descripcion = "Gasolina", .usuario = "operador"}
        sa.insert()

        Dim lista = Venta.lista_caja(fecha)
        ' Five rows: both sales (the voided one is listed too), the receipt, the cash-in and the
        ' cash-out.
        Assert.Equal(5, lista.Rows.Count)
        ' The types are sorted before comparing, so the order in which lista_caja returns its rows
        ' does not matter.
        Assert.Equal({"ingreso", "recibo", "salida", "venta", "venta"}, lista.Rows.Cast(Of DataRow)().Select(Function(x) CStr(x("tipo"))).OrderBy(Function(x) x).ToArray())
        ' The voided sale brings nothing in; withdrawals take cash out.
        Assert.Equal(100D + 30D + 20D - 15D, Venta.total_efectivo(fecha, "%"))
        ' Card money comes only from the receipt's 25, since the paid sale has pago_tarjeta 0 and
        ' nothing else sets a card amount.
        Assert.Equal(25D, Venta.total_tarjeta(fecha, "%"))
        ' The second argument filters the documents: "%" takes all of them, while "otro" matches
        ' none of the day's documents, giving 0.
        Assert.Equal(0D, Venta.total_efectivo(fecha, "otro"))
        ' The cash count of the day lists every document with its cashier.
        Dim corte = Dal.Pg.Query.tabla(Venta.corte_usuario(fecha, "operador"), "t")
        Assert.Equal(5, corte.Rows.Count)
    End Sub

    <Fact>
    Public Sub Corte_de_caja_guarda_lo_contado_y_las_notas_por_usuario_y_fecha()
        Dim fecha = diaLibre()
        ' A cash count is identified by date and user. The first update stores the amounts and the
        ' second adds the notes to the same row.
        Dim c As New CorteCaja(fecha, "operador")
        c.efectivo = 480
        c.dolares = 10
        c.update()
        c.notas = "Faltan 20"
        c.update()
        ' Loading a new CorteCaja for the same date and user must bring back both updates, so the
        ' second update did not lose the amounts.
        Dim otra As New CorteCaja(fecha, "operador")
        Assert.Equal(480D, otra.efectivo)
        Assert.Equal(10D, otra.dolares)
        Assert.Equal("Faltan 20", otra.notas)
        ' A count of 1 shows that the repeated update changed the existing row instead of adding a
        ' second one.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM cortes_caja WHERE fecha = @p0", fecha)))
    End Sub

    <Fact>
    Public Sub EditarIngresoCaja_guarda_el_ingreso_y_EditarSalidaCaja_lo_carga_y_modifica()
        Dim fecha = diaLibre()
        ' The form's OnLoad is called directly, so its fields are filled without the window being
        ' shown.
        Using f As New Gui.EditarIngresoCaja(fecha)
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNumero").Text = "ING-7"
            ctl(Of Control)(f, "txtDescripcion").Text = "Cambio para la caja"
            ' Declared As Object so that the control's numero property can be set through late
            ' binding without naming the control's type.
            Dim monto As Object = ctl(Of Object)(f, "txtMonto")
            monto.numero = 250D
            ' The Validated handler is called by hand, as leaving the field would do, before
            ' guardar runs.
            llamar(f, "txtMonto_Validated", f, EventArgs.Empty)
            llamar(f, "guardar")
        End Using
        ' The saved cash-in is found by its number and date, and its amount must be the 250 typed.
        Assert.Equal(250D, CDec(sql("SELECT monto FROM ingresos_caja WHERE numero = 'ING-7' AND fecha = @p0", fecha)))

        Dim s As New SalidaCaja() With {.numero = "SAL-3", .fecha = fecha, .monto = 40, .descripcion = "Papel", .usuario = "operador"}
        s.insert()
        ' The editor is opened on an existing row. The number loaded into txtNumero shows that it
        ' read the saved cash-out before the description is changed.
        Using f As New Gui.EditarSalidaCaja(fecha, s.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            Assert.Equal("SAL-3", ctl(Of Control)(f, "txtNumero").Text)
            ctl(Of Control)(f, "txtDescripcion").Text = "Papel y tinta"
            llamar(f, "guardar")
        End Using
        Assert.Equal("Papel y tinta", CStr(sql("SELECT descripcion FROM salidas_caja WHERE id = @p0", s.id)))
        ' Deleting the cash-out must remove its row, as the count of 0 below checks.
        s.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM salidas_caja WHERE id = @p0", s.id)))
    End Sub

    ''' <summary>
    ''' Caja → Ventas → Marcar/Quitar Impresa toggles the sale's mark; Delete refuses a printed
    ''' sale and deletes it once the mark is taken off.
    ''' </summary>
    <Fact>
    Public Sub Caja_marca_la_venta_impresa_y_no_la_elimina_hasta_quitar_la_marca()
        ' Works on a sale with one line of 80 in a new series, on a free day.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 80D, 0D}})
        Using f As New Gui.Caja()
            llamar(f, "OnLoad", EventArgs.Empty)
            ' The first call sets the printed mark; the second, further down, takes it off again.
            llamar(f, "marcar_quitar_impresa", v.id, "venta")
            Assert.True(New Venta(v.id).impresa)
            ' While the sale is marked printed, deletion shows exactly one message, and the count
            ' on the next line shows the row is still there.
            Assert.Contains("ya fue impresa", conMensajes(Sub() llamar(f, "eliminar_venta", v.id)).Single())
            Assert.Equal(1L, CLng(sql("SELECT count(*) FROM ventas WHERE id = @p0", v.id)))
            llamar(f, "marcar_quitar_impresa", v.id, "venta")
            Assert.False(New Venta(v.id).impresa)
            ' Any messages of this second delete are ignored; the count after the form closes
            ' shows that the sale is gone.
            conMensajes(Sub() llamar(f, "eliminar_venta", v.id))
        End Using
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE id = @p0", v.id)))
    End Sub
#End Region

#Region "Ventas"
    <Fact>
    Public Sub Venta_suma_sus_lineas_descuentos_devoluciones_y_anticipos()
        Dim fecha = diaLibre()
        ' Two lines: 2 × 50 with a discount of 10, and 1 × 30 with no discount.
        Dim v = nuevaVenta(fecha, nuevaSerie("T"), lineas:={{2D, 50D, 10D}, {1D, 30D, 0D}})
        ' The sale's amount follows its lines (2 x 50 - 10 + 30).
        Assert.Equal(120D, v.monto)
        ' The subtotal comes before discounts: 2 × 50 + 1 × 30 = 130. The discount total is the 10
        ' of the first line.
        Assert.Equal(130D, v.subtotal_quetzales)
        Assert.Equal(10D, v.total_descuento_quetzales)

        ' A return of one unit worth 30 lowers the sale from 120 to 90.
        Dim d As New DevolucionVenta()
        d.venta = v.id
        d.cantidad = 1
        d.monto = 30
        d.insert()
        ' An advance receipt of 20 that is then linked to the sale; it lowers what is left to pay,
        ' not the sale's total.
        Dim anticipo As New ReciboCaja()
        anticipo.numero = unico("A")
        anticipo.fecha = fecha
        anticipo.monto = 20
        anticipo.es_anticipo = True
        anticipo.usuario = "operador"
        anticipo.insert()
        v.asociar_anticipos(New List(Of Integer) From {anticipo.id})

        ' Loaded again so that the return and the linked advance are reflected in the values read.
        v = New Venta(v.id)
        Assert.Equal(90D, v.monto)
        Assert.Equal(90D, v.total)
        ' What is left to pay is the total minus the advance: 90 − 20 = 70.
        Assert.Equal(70D, v.total_a_pagar)
        ' TotalVenta gives the same figures for the detail total (90) and the amount to pay (70),
        ' and reports that the sale can be printed.
        Dim t As New TotalVenta(v.id, False)
        Assert.Equal(90D, t.detalle_total)
        Assert.Equal(70D, t.a_pagar)
        Assert.True(t.se_puede_imprimir)
    End Sub

    <Fact>
    Public Sub Venta_numera_cada_serie_desde_su_ultimo_numero()
        Dim fecha = diaLibre()
        Dim s = nuevaSerie("T")
        ' A series with no sales starts at "000001", zero-padded to six digits.
        Assert.Equal("000001", Venta.siguiente(fecha, TiposDocumento.FacturaVenta, s.serie))
        Dim v = nuevaVenta(fecha, s)
        v.numero = "000099"
        v.update(False)
        ' The next number is the highest one in the series plus one, kept at six digits: "000099"
        ' gives "000100".
        Assert.Equal("000100", Venta.siguiente(fecha, TiposDocumento.FacturaVenta, s.serie))
        ' A second new series still starts at "000001", so numbering is kept per series.
        Assert.Equal("000001", Venta.siguiente(fecha, TiposDocumento.FacturaVenta, nuevaSerie("T").serie))
    End Sub

    <Fact>
    Public Sub Venta_duplicada_toma_el_siguiente_numero_con_sus_lineas()
        Dim s = nuevaSerie("T")
        Dim v = nuevaVenta(diaLibre(), s, lineas:={{3D, 20D, 0D}})
        ' The sale is the first of a new series, so its copy must get number "000002".
        v.crear_siguiente(True)
        Dim nueva = CInt(sql("SELECT id FROM ventas WHERE serie_id = @p0 AND numero = '000002'", s.id))
        ' The copy's amount comes from its copied line: 3 × 20 = 60. The count below shows the one
        ' line was copied once.
        Assert.Equal(60D, New Venta(nueva).monto)
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM lineas_ventas WHERE venta = @p0", nueva)))
    End Sub

    ''' <summary>
    ''' With projects required in sales, a sale with its projects is duplicated with them, and a
    ''' sale made in EditarVentaOperacion is saved before its projects can be split.
    ''' </summary>
    <Fact>
    Public Sub Venta_con_proyectos_requeridos_se_duplica_y_se_crea()
        Dim s = nuevaSerie("T")
        Dim v = nuevaVenta(diaLibre(), s, lineas:={{1D, 40D, 0D}})
        Dim proyecto = nuevoProyecto("CENTRO")
        ' Assigns the whole 40 of the sale to the project before projects become required.
        sql("INSERT INTO lineas_ventas_proyectos (venta, proyecto, monto) VALUES (@p0, @p1, 40)", v.id, proyecto)
        ' The requirement is switched on only after the sale and its split exist, and the session
        ' then reloads its parameters.
        sql("UPDATE parametros SET requerir_proyecto_en_ventas = true")
        Sesion.recargarParametros()
        v.crear_siguiente(True)
        Dim nueva = CInt(sql("SELECT id FROM ventas WHERE serie_id = @p0 AND numero = '000002'", s.id))
        ' The copy carries the original's project on its own split row.
        Assert.Equal(proyecto, CInt(sql("SELECT proyecto FROM lineas_ventas_proyectos WHERE venta = @p0", nueva)))
        ' The new sale form takes its series from this session value.
        Sesion.ultimaSerieVenta = s.id
        Using f As New Gui.EditarVentaOperacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "ANA PEREZ"
            ctl(Of Control)(f, "txtDireccion").Text = "CIUDAD"
            ' Messages from saving are ignored; the check that follows requires the form's sale to
            ' have received an id.
            conMensajes(Sub() llamar(f, "guardar"))
            Assert.True(ctl(Of Venta)(f, "m_venta").id > 0)
            ' The lines window may open after the first save; it is closed only if it exists.
            Dim lineas = ctl(Of Form)(f, "f_lineas")
            If lineas IsNot Nothing Then lineas.Close()
        End Using
    End Sub

    ''' <summary>
    ''' Every report of the sales area (the catalog rows of reportes for its classes) runs on a day
    ''' with a sale, a receipt, a delivery and a quotation, as Gui.Reportes runs it.
    ''' </summary>
    <Fact>
    Public Sub Reportes_de_ventas_se_generan_con_los_documentos_del_dia()
        Dim fecha = diaLibre()
        ' The client's first name is what the report rows are searched for further down.
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos, nit) VALUES ('EVA', 'RUIZ', 'CF') RETURNING id"))
        ' A credit sale of 30 days worth 2 × 40 = 80, which is the total expected under the client
        ' at the end.
        Dim v = nuevaVenta(fecha, nuevaSerie("T"), vence:=30, lineas:={{2D, 40D, 0D}})
        v.idReferenciaContacto = cliente
        v.update(False)
        Dim r0 As New ReciboCaja() With {.numero = unico("R"), .fecha = fecha, .cliente = cliente, .monto = 15, .pago_efectivo = 15, .es_anticipo = True, .usuario = "operador", .descuento = 0}
        r0.insert()
        ' A delivery row for the sale, so that delivery reports have data for this day.
        sql("INSERT INTO entregas_ventas (venta, numero, fecha_entrega, hora_entrega, tipo) VALUES (@p0, '1', @p1, '10:00', 2)", v.id, fecha)
        sql("INSERT INTO cotizaciones (numero, fecha_emision, fecha_contable, fecha_entrega, cliente, monto) VALUES ('Q1', @p0, @p0, @p0, @p1, 99)", fecha, cliente)
        ' The ids of every catalog report for these classes are joined into one comma-separated
        ' string and then split.
        Dim ids = CType(sql("SELECT string_agg(id::text, ',') FROM reportes WHERE clase IN ('Venta', 'EntregaVenta', 'Cotizacion', 'ReciboCaja', 'SolicitudCobro')"), String).Split(","c)
        For Each id In ids
            Dim r As New Reporte.i(CInt(id))
            Dim t = r.datos(New List(Of String), fecha, fecha, New List(Of Integer))
            ' When datos returns Nothing, the report is run through dataset instead, so each
            ' report runs one way or the other. The loop passes as long as no report throws an
            ' exception.
            If t Is Nothing Then r.dataset(New List(Of String), fecha, fecha, New List(Of Integer))
        Next
        ' The sale is found under its client.
        Dim porCliente = New Reporte.i(137).datos(New List(Of String), fecha, fecha, New List(Of Integer))
        ' Sums the "total" column over the rows whose first column contains the client's name: 2 ×
        ' 40 = 80.
        Assert.Equal(80D, porCliente.Rows.Cast(Of DataRow)().Where(Function(x) CStr(x(0)).Contains("EVA")).Sum(Function(x) CDec(x("total"))))
    End Sub

    <Fact>
    Public Sub Venta_genera_su_partida_con_caja_iva_y_ventas()
        ' ON CONFLICT DO NOTHING lets repeated runs reuse the three accounts. The update then
        ' points the associations row with id 1 at them for cash, tax payable and sales.
        sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES ('1.1.99', 'Caja prueba'), ('2.1.99', 'IVA prueba'), ('4.1.99', 'Ventas prueba') ON CONFLICT DO NOTHING")
        sql("UPDATE asociaciones_generales SET caja = (SELECT id FROM cuentas_contables WHERE codigo = '1.1.99'), " &
            "iva_pagar = (SELECT id FROM cuentas_contables WHERE codigo = '2.1.99'), ventas = (SELECT id FROM cuentas_contables WHERE codigo = '4.1.99') WHERE id = 1")
        ' A sale of 112 with no discount.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 112D, 0D}})
        v.generar_lineas()
        ' Worked numbers: 112 includes 12% tax, so 112 / 1.12 = 100 goes to sales and 12 to tax in
        ' the credit column, while cash is debited 112. The entry balances at 112 on each side.
        Dim t As New TotalPartida(v.id)
        Assert.True(t.cuadra)
        Assert.Equal(112D, t.debe)
        ' The tax line is found by its account code, and its credit amount must be the 12.
        Assert.Equal(12D, CDec(sql("SELECT haber FROM lineas_partidas_ventas l JOIN cuentas_contables c ON c.id = l.cuenta_contable WHERE padre = @p0 AND c.codigo = '2.1.99'", v.id)))
    End Sub

    ''' <summary>
    ''' Editar → Detalle Proyectos of a sale: each line takes at most what is left of the sale, also
    ''' when a line is edited; the sale can be saved while the window is open.
    ''' </summary>
    <Fact>
    Public Sub Venta_se_reparte_en_proyectos_hasta_su_monto()
        ' A sale of 100 to be split between two new projects.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 100D, 0D}})
        Dim norte = nuevoProyecto("NORTE"), sur = nuevoProyecto("SUR")
        Using f As New Gui.EditarVentaOperacion(v.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            llamar(f, "ver_lineas_proyecto")
            Dim r = ctl(Of Gui.RepartirEnProyectos)(f, "f_lineas_proyecto")
            Dim proyecto = ctl(Of ComboBox)(r, "cbbProyecto")
            Dim monto As Object = ctl(Of Object)(r, "txtMonto")
            ' Selects a project, sets the amount, and returns the messages shown when the split
            ' line is saved.
            Dim agregar = Function(id As Integer, valor As Decimal)
                              proyecto.SelectedValue = id
                              monto.Numero = valor
                              Return conMensajes(Sub() llamar(r, "guardar"))
                          End Function
            ' 60 of 100 fits, so no message is shown.
            Assert.Empty(agregar(norte, 60D))
            ' Only 100 − 60 = 40 is left, so 50 is refused.
            Assert.Contains("no puede ser mayor", agregar(sur, 50D).Single())
            ' A line being edited may take its own amount plus what is left, no more.
            Dim lineas = ctl(Of DataGridView)(r, "dgvLineas")
            ' The first row is the line of 60. While it is edited it may take its own 60 plus the
            ' 40 left, up to 100.
            lineas.Rows(0).Selected = True
            llamar(r, "editar_linea")
            monto.Numero = 110D
            ' 110 is more than the 100 allowed for the edited line, so it is refused.
            Assert.Contains("no puede ser mayor", conMensajes(Sub() llamar(r, "guardar")).Single())
            ' Escape cancels the edit, so the line keeps its 60.
            llamar(r, "Form_KeyDown", r, New KeyEventArgs(Keys.Escape))
            ' Exactly the 40 left fits.
            Assert.Empty(agregar(sur, 40D))
            ' Saving the sale with the window open shows what is left to split there.
            conMensajes(Sub() llamar(f, "guardar"))
            ' Nothing is left to split: 100 − 60 − 40 = 0, shown in the currency format.
            Assert.Equal(0D.ToString(Constantes.FMoneda), ctl(Of Control)(r, "lblTotal").Text)
            r.Close()
        End Using
        ' The stored split is 60 for one project and 40 for the other, so neither the refused
        ' amounts nor the cancelled edit were saved.
        Assert.Equal(60D, CDec(sql("SELECT monto FROM lineas_ventas_proyectos WHERE venta = @p0 AND proyecto = @p1", v.id, norte)))
        Assert.Equal(40D, CDec(sql("SELECT monto FROM lineas_ventas_proyectos WHERE venta = @p0 AND proyecto = @p1", v.id, sur)))
    End Sub

    ''' <summary>
    ''' A sale made in EditarVentaOperacion opens its journal entry (F4) generated from the
    ''' associations; a line added there shows in the sale's entry totals.
    ''' </summary>
    <Fact>
    Public Sub Venta_nueva_abre_su_partida_y_muestra_sus_totales()
        ' The same three accounts and associations as the previous journal test, so the entry can
        ' be generated.
        sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES ('1.1.99', 'Caja prueba'), ('2.1.99', 'IVA prueba'), ('4.1.99', 'Ventas prueba') ON CONFLICT DO NOTHING")
        sql("UPDATE asociaciones_generales SET caja = (SELECT id FROM cuentas_contables WHERE codigo = '1.1.99'), " &
            "iva_pagar = (SELECT id FROM cuentas_contables WHERE codigo = '2.1.99'), ventas = (SELECT id FROM cuentas_contables WHERE codigo = '4.1.99') WHERE id = 1")
        Dim s = nuevaSerie("T")
        ' The new sale form takes this series.
        Sesion.ultimaSerieVenta = s.id
        Dim fecha = diaLibre()
        Using f As New Gui.EditarVentaOperacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "LUISA MARTINEZ"
            ctl(Of Control)(f, "txtDireccion").Text = "CIUDAD"
            ' Saving gives the sale an id, so a line can be inserted for it directly.
            conMensajes(Sub() llamar(f, "guardar"))
            Dim v = ctl(Of Venta)(f, "m_venta")
            Assert.Equal(s.serie, v.serie)
            ' A line of 112, whose dollar amount is 112 / 7.8 = 14.358974…, rounded to 14.35897.
            Dim l As New LineaVenta() With {.idRelacion = v.id, .descripcion = "SERVICIO", .cantidad = 1, .monto = 112, .descuento = 0, .monto_dolares = 14.35897D, .descuento_dolares = 0}
            l.insert()
            llamar(f, "ver_lineas_partida")
            Dim partida = ctl(Of Gui.EditarLineasPoliza)(f, "f_partida")
            ' Three entry lines, generated for cash, tax and sales.
            Assert.Equal(3, ctl(Of DataGridView)(partida, "dgvLineas").Rows.Count)
            ' The sale form shows the debit of 112, the whole sale debited to cash.
            Assert.Equal(112D.ToString(Constantes.FMoneda), ctl(Of Control)(f, "lblDebe").Text)
            ' A line added in the entry leaves it unbalanced, on both windows.
            ctl(Of ComboBox)(partida, "cbbCodigo").SelectedValue = CInt(sql("SELECT id FROM cuentas_contables WHERE codigo = '1.1.99'"))
            Dim debe As Object = ctl(Of Object)(partida, "txtDebe")
            Dim haber As Object = ctl(Of Object)(partida, "txtHaber")
            ' Adds a further debit of 5 to the cash account.
            debe.Numero = 5D
            haber.Numero = 0D
            ctl(Of Button)(partida, "btnGuardar").PerformClick()
            ' The debit becomes 112 + 5 = 117. The balance is 117 − 112 of credits = 5, shown on
            ' the sale form.
            Assert.Equal(117D.ToString(Constantes.FMoneda), ctl(Of Control)(f, "lblDebe").Text)
            Assert.Equal(5D.ToString(Constantes.FMoneda), ctl(Of Control)(f, "lblSaldo").Text)
            ' Closing the entry window while it is unbalanced gives exactly one message.
            Assert.Contains("no cuadra", conMensajes(Sub() partida.Close()).Single())
            ' Four lines stored: the three generated plus the one added.
            Assert.Equal(4L, CLng(sql("SELECT count(*) FROM lineas_partidas_ventas WHERE padre = @p0", v.id)))
            ctl(Of Form)(f, "f_lineas").Close()
        End Using
    End Sub

    ''' <summary>
    ''' Caja → Ventas → Agregar Nueva (EditarVenta): the sale is saved, takes its lines, and paid in
    ''' cash keeps the total of its lines with the change of what was tendered.
    ''' </summary>
    <Fact>
    Public Sub Venta_de_caja_cobrada_en_efectivo_guarda_su_total_y_el_vuelto()
        ' The form takes this series for the new sale.
        Dim s = nuevaSerie("T")
        Sesion.ultimaSerieVenta = s.id
        Dim id As Integer
        Using f As New Gui.EditarVenta(diaLibre())
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "MARTA LOPEZ"
            ctl(Of Control)(f, "txtDireccion").Text = "CIUDAD"
            conMensajes(Sub() llamar(f, "guardar"))
            id = ctl(Of Venta)(f, "m_venta").id
            ' A line of 2 × 50 = 100. Its dollar amount is 100 / 7.8 = 12.82051… divided by the
            ' quantity, 6.41026 per unit.
            Dim l As New LineaVenta() With {.idRelacion = id, .descripcion = "SERVICIO", .cantidad = 2, .monto = 50, .descuento = 0, .monto_dolares = 6.41026D, .descuento_dolares = 0}
            l.insert()
            ' The form refreshes its totals from the line inserted outside it.
            llamar(f, "actualizar")
            ' Choosing cash and validating the cash field sets the payment to the sale's total.
            llamar(f, "btnEfectivo_Click", f, EventArgs.Empty)
            llamar(f, "txtEfectivo_Validated", f, EventArgs.Empty)
            Dim recibido As Object = ctl(Of Object)(f, "txtPagoVuelto")
            ' 150 tendered for a sale of 100.
            recibido.Numero = 150D
            llamar(f, "txtPagoVuelto_Validated", f, EventArgs.Empty)
            ' A later update from the lines window keeps the change of what was tendered.
            llamar(f, "actualizar")
            ' The change is 150 − 100 = 50.
            Assert.Equal(50D.ToString(Constantes.FMoneda), ctl(Of Control)(f, "lblVuelto").Text)
            conMensajes(Sub() llamar(f, "guardar"))
            Dim lineas = ctl(Of Form)(f, "f_lineas")
            If lineas IsNot Nothing Then lineas.Close()
        End Using
        Dim v As New Venta(id)
        Assert.Equal(s.serie, v.serie)
        Assert.Equal(100D, v.monto)
        ' The stored cash payment is the sale's total, not the 150 tendered; the tendered amount
        ' only determines the change.
        Assert.Equal(100D, v.pago_efectivo)
        Assert.Equal(50D, v.vuelto_efectivo)
    End Sub

    ''' <summary>
    ''' Choosing a series set to warehouse 0 keeps the warehouse the user chose, in Caja
    ''' (EditarVenta) and in Operación (EditarVentaOperacion), as a new sale does for such a series.
    ''' </summary>
    <Fact>
    Public Sub Venta_que_cambia_a_una_serie_de_bodega_0_conserva_la_bodega_elegida()
        ' Two new series, one of which is changed to warehouse 0.
        Dim s = nuevaSerie("T"), principal = nuevaSerie("T")
        sql("UPDATE series SET bodega = 0 WHERE id = @p0", principal.id)
        Dim b = CInt(sql("INSERT INTO bodegas (nombre) VALUES (@p0) RETURNING id", unico("BODEGA ")))
        Sesion.ultimaSerieVenta = s.id
        Using f As New Gui.EditarVenta(diaLibre())
            llamar(f, "OnLoad", EventArgs.Empty)
            ' The warehouse is chosen first and the series changed afterwards. The checks show
            ' that switching to the warehouse-0 series keeps the chosen warehouse instead of
            ' setting 0.
            ctl(Of ComboBox)(f, "cbbBodega").SelectedValue = b
            ctl(Of ComboBox)(f, "cbbSerie").SelectedValue = principal.id
            Assert.Equal(principal.serie, ctl(Of Venta)(f, "m_venta").serie)
            Assert.Equal(b, ctl(Of Venta)(f, "m_venta").bodega)
        End Using
        ' The same sequence in the other editor must give the same series and warehouse.
        Using f As New Gui.EditarVentaOperacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of ComboBox)(f, "cbbBodega").SelectedValue = b
            ctl(Of ComboBox)(f, "cbbSerie").SelectedValue = principal.id
            Assert.Equal(principal.serie, ctl(Of Venta)(f, "m_venta").serie)
            Assert.Equal(b, ctl(Of Venta)(f, "m_venta").bodega)
        End Using
    End Sub

    ''' <summary>
    ''' A sale's number is once in its series: a second sale given the number of the first is
    ''' refused with the editor's message, and nothing of it is saved.
    ''' </summary>
    <Fact>
    Public Sub Venta_con_un_numero_repetido_en_la_serie_no_se_guarda()
        Dim s = nuevaSerie("T")
        Sesion.ultimaSerieVenta = s.id
        Dim numero As String
        Using f As New Gui.EditarVentaOperacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "ANA PEREZ"
            ctl(Of Control)(f, "txtDireccion").Text = "CIUDAD"
            conMensajes(Sub() llamar(f, "guardar"))
            ' The number that the first save gave the sale, reused for the second sale.
            numero = ctl(Of Venta)(f, "m_venta").numero
        End Using
        Using f As New Gui.EditarVentaOperacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "JUAN PEREZ"
            ctl(Of Control)(f, "txtDireccion").Text = "CIUDAD"
            ' The second sale is given the first sale's number before saving.
            ctl(Of Control)(f, "txtNumero").Text = numero
            Assert.Contains(conMensajes(Sub() llamar(f, "guardar")), Function(m) m.Contains("Este número ya existe"))
        End Using
        ' Only the first sale holds that number in the series.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM ventas WHERE serie = @p0 AND numero = @p1", s.serie, numero)))
        ' No row exists for the second sale's name, so the refused save left nothing behind.
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM ventas WHERE nombre = 'JUAN PEREZ' AND serie = @p0", s.serie)))
    End Sub

    ''' <summary>
    ''' A saved sale given the number of another sale of its series is refused with the editor's
    ''' message, and keeps its own number.
    ''' </summary>
    <Fact>
    Public Sub Venta_guardada_cambiada_a_un_numero_repetido_no_se_guarda()
        Dim fecha = diaLibre()
        Dim s = nuevaSerie("T")
        ' Two sales in a new series, numbered "000001" and "000002".
        Dim v1 = nuevaVenta(fecha, s)
        Dim v2 = nuevaVenta(fecha, s)
        Using f As New Gui.EditarVentaOperacion(v2.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            ' The second sale is given the first sale's number.
            ctl(Of Control)(f, "txtNumero").Text = v1.numero
            Assert.Contains(conMensajes(Sub() llamar(f, "guardar")), Function(m) m.Contains("Este número ya existe"))
        End Using
        ' The database still holds the second sale's own number.
        Assert.Equal(v2.numero, CStr(sql("SELECT numero FROM ventas WHERE id = @p0", v2.id)))
    End Sub

    ''' <summary>
    ''' A dollar sale paid in full in cash (Efectivo takes the rest, in quetzales) shows no payment
    ''' difference.
    ''' </summary>
    <Fact>
    Public Sub Venta_en_dolares_pagada_en_efectivo_no_tiene_diferencia_de_pago()
        ' A sale of 78 quetzales; at the rate of 7.8 that is 10 dollars.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 78D, 0D}})
        v.es_dolarizada = True
        v.update(False)
        v = New Venta(v.id)
        ' Once the sale is in dollars, what is left to pay is shown in dollars: 78 / 7.8 = 10.
        Assert.Equal(10D, v.total_a_pagar)
        ' Choosing cash fills the rest in quetzales: 10 × 7.8 = 78.
        Assert.Equal(78D, v.manejar_pagos(Pago.Efectivo))
        Assert.False(v.diferencia_pago)
    End Sub

    ''' <summary>
    ''' Detalle (F1) of a sale: a line whose category has a discount limit (Catálogo › Límites de
    ''' Descuentos, 10 %) is refused with a 50 % discount, unless the user has the task "Ignorar
    ''' límites de descuento".
    ''' </summary>
    <Fact>
    Public Sub Linea_de_venta_sobre_el_limite_de_descuento_se_rechaza_sin_la_tarea_que_lo_ignora()
        Dim categoria = unico("LIMITE ")
        ' A category whose discount limit is 10%, expressed as a fraction of 0.10 of type
        ' percentage.
        sql("INSERT INTO categorias (id, limite_descuento, limite_descuento_tipo) VALUES (@p0, 0.10, 'porcentaje')", categoria)
        ' The product's id comes back from RETURNING on the update.
        Dim idProducto = CInt(sql("UPDATE productos SET categoria = @p0 WHERE codigo = @p1 RETURNING id", categoria, producto(100D)))
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"))
        ' Opens the lines window on the sale, picks the product, sets the discount, and returns
        ' the messages shown when the line is saved.
        Dim agregar = Function()
                          Using f As New Gui.EditarLineasVenta(v, True)
                              f.Show()
                              ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = idProducto
                              Dim descuento As Object = ctl(Of Object)(f, "txtDescuento")
                              ' A discount of 50 on a price of 100 is 50%, above the 10% limit.
                              descuento.setMonto(50D, 100D)
                              Return conMensajes(Sub() ctl(Of Button)(f, "btnGuardar").PerformClick())
                          End Using
                      End Function
        Dim ignorar = CInt(Tarea.Tareas.IgnorarLimitesDescuentos)
        ' Removes the task that ignores the limits from the user "operador" before permissions are
        ' reloaded.
        sql("DELETE FROM permisos WHERE tarea = @p0 AND usuario = (SELECT id FROM usuarios WHERE usuario = 'operador')", ignorar)
        ' The Finally gives the permission back even when an assert fails, so later tests run with
        ' the user's usual permissions.
        Try
            Sesion.recargarPermisos()
            Dim mensaje = agregar().Single()
            Assert.Contains("límite de 10%", mensaje)
            Assert.DoesNotContain("Q3001", mensaje)
            ' The refused line was not saved.
            Assert.Equal(0L, CLng(sql("SELECT count(*) FROM lineas_ventas WHERE venta = @p0", v.id)))
        Finally
            sql("INSERT INTO permisos (usuario, tarea) SELECT id, @p0 FROM usuarios WHERE usuario = 'operador'", ignorar)
            Sesion.recargarPermisos()
        End Try
        ' With the permission back, the same 50% discount is accepted and saved.
        Assert.Empty(agregar())
        Assert.Equal(50D, CDec(sql("SELECT descuento FROM lineas_ventas WHERE venta = @p0", v.id)))
    End Sub

    ''' <summary>
    ''' Detalle (F1) of a sale: a subtotal typed while the quantity is 0 leaves the price as it is.
    ''' </summary>
    <Fact>
    Public Sub Subtotal_de_linea_de_venta_con_cantidad_cero_deja_el_precio()
        ' A product priced 40 is chosen, then the quantity is set to 0 and a subtotal of 25 is
        ' typed.
        Using f As New Gui.EditarLineasVenta(nuevaVenta(diaLibre(), nuevaSerie("T")), True)
            f.Show()
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", producto(40D)))
            Dim precio As Object = ctl(Of Object)(f, "txtPrecio")
            Dim antes As Decimal = precio.Numero
            ctl(Of Object)(f, "txtCantidad").Numero = 0D
            ctl(Of Object)(f, "txtSubtotal").Numero = 25D
            llamar(f, "txtSubtotal_Validated", f, EventArgs.Empty)
            ' Working a price back from a subtotal needs a quantity to divide by. With a quantity
            ' of 0 the price must stay as it was.
            Assert.Equal(antes, CDec(precio.Numero))
        End Using
    End Sub

    ''' <summary>
    ''' Editar → Anticipos (F10) of a sale: F1 lists the client's advance receipts not yet applied;
    ''' the one chosen pays part of the sale until its line is deleted.
    ''' </summary>
    <Fact>
    Public Sub Anticipo_del_cliente_se_aplica_a_la_venta_y_se_quita()
        Dim idCliente = nuevoCliente("ROSA")
        ' A credit sale of 100 for a client, to which an advance of 30 is then applied.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), vence:=30, lineas:={{1D, 100D, 0D}})
        v.idReferenciaContacto = idCliente
        v.update(False)
        ' The advance belongs to the sale's client and is not yet tied to any sale.
        Dim anticipo As New ReciboCaja() With {.numero = unico("A"), .fecha = v.fecha_emision, .cliente = idCliente, .monto = 30,
            .pago_efectivo = 30, .es_anticipo = True, .usuario = "operador", .descuento = 0}
        anticipo.insert()
        Using f As New Gui.EditarVentaOperacion(v.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            llamar(f, "ver_anticipos")
            Dim anticipos = ctl(Of Form)(f, "f_anticipos")
            llamar(anticipos, "buscar_documentos")
            Dim busqueda = ctl(Of Form)(anticipos, "f_buscar")
            Dim lista = ctl(Of DataGridView)(busqueda, "dgvLista")
            ' The search lists exactly this advance, with its number in column 1.
            Assert.Equal({anticipo.numero}, lista.Rows.Cast(Of DataGridViewRow)().Select(Function(x) CStr(x.Cells(1).Value)).ToArray())
            lista.Rows(0).Selected = True
            ' Double-clicking row 0 applies the chosen advance to the sale.
            llamar(busqueda, "dgvLista_CellDoubleClick", lista, New DataGridViewCellEventArgs(1, 0))
            ' The receipt now points at the sale, and what is left to pay is 100 − 30 = 70.
            Assert.Equal(v.id, CInt(sql("SELECT venta FROM recibos_caja WHERE id = @p0", anticipo.id)))
            Assert.Equal(70D, New Venta(v.id).total_a_pagar)
            Dim lineas = ctl(Of DataGridView)(anticipos, "dgvLineas")
            lineas.Rows(0).Selected = True
            ' Delete on the selected advance line removes it from the sale.
            conMensajes(Sub() llamar(anticipos, "dgvLineas_KeyDown", lineas, New KeyEventArgs(Keys.Delete)))
            anticipos.Close()
        End Using
        ' The receipt's sale column is back to NULL, which is read as DBNull.
        Assert.IsType(Of DBNull)(sql("SELECT venta FROM recibos_caja WHERE id = @p0", anticipo.id))
    End Sub

    ''' <summary>
    ''' A collection request of a credit sale needs an address and is printed with it and the
    ''' sale it collects.
    ''' </summary>
    <Fact>
    Public Sub Solicitud_de_cobro_pide_direccion_y_se_imprime()
        ' A credit sale of 80 for a new client.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), vence:=30, lineas:={{1D, 80D, 0D}})
        v.idReferenciaContacto = nuevoCliente("PABLO")
        v.update(False)
        Dim id As Integer
        Using f As New Gui.EditarSolicitudCobro(v.id)
            f.Show()
            ctl(Of Control)(f, "txtDireccion").Text = ""
            ' Saving with an empty address is refused with one message naming the field.
            Assert.Contains("Dirección", conMensajes(Sub() llamar(f, "guardar")).Single())
            ctl(Of Control)(f, "txtDireccion").Text = "6 AVENIDA 5-10 ZONA 4"
            ctl(Of Control)(f, "txtObservaciones").Text = "COBRAR EN LA MAÑANA"
            llamar(f, "guardar")
            id = CInt(sql("SELECT id FROM solicitudes_cobros WHERE venta = @p0", v.id))
        End Using
        ' The request's amount is the sale's 80.
        Assert.Equal(80D, CDec(sql("SELECT monto FROM solicitudes_cobros WHERE id = @p0", id)))
        ' The layout ships beside the program (StartupPath\formatos); under the test runner that is
        ' the runner's folder.
        Dim formato = Path.Combine(Application.StartupPath, "formatos", "impresion_solicitud.rst")
        ' The layout is copied only when it is missing, and only that copy is deleted afterwards,
        ' so a file already there is left as it was.
        Dim copiado = Not File.Exists(formato)
        If copiado Then
            Directory.CreateDirectory(Path.GetDirectoryName(formato))
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "formatos", "impresion_solicitud.rst"), formato)
        End If
        Using f As New Gui.EditarSolicitudCobro(v.id, id)
            f.Show()
            Try
                ' The Finally deletes the copied layout even when printing fails.
                Assert.Empty(conMensajes(Sub() llamar(f, "imprimir_entrega")))
            Finally
                If copiado Then File.Delete(formato)
            End Try
            ' The most recently opened preview is the one that printing just opened.
            Dim vista = Application.OpenForms.OfType(Of PreviewReport)().Last()
            Dim texto = vista.ReportViewer.Document.ToString()
            vista.Close()
            Assert.Contains("6 AVENIDA 5-10 ZONA 4", texto)
            Assert.Contains(v.numero_y_fecha, texto)
        End Using
    End Sub
#End Region

#Region "Entregas"
    ''' <summary>
    ''' Venta → F6 Entregas → nueva entrega: the delivery of a client's sale is saved with what is
    ''' left to deliver of each product, takes no more, and is printed with its address and lines.
    ''' </summary>
    <Fact>
    Public Sub Entrega_de_venta_lleva_lo_que_falta_por_entregar_y_se_imprime()
        ' A sale for a client, marked as not delivered at once, so that it can be delivered later.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"))
        v.idReferenciaContacto = nuevoCliente(unico("ENTREGA "))
        v.entrega_inmediata = False
        v.update(False)
        Dim codigo = producto(30D)
        Dim idProducto = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo))
        Dim l As New LineaVenta()
        l.idRelacion = v.id
        l.producto = idProducto
        l.descripcion = "PRODUCTO " & codigo
        ' Two units at 30. The dollar amount is 3.85, about 30 / 7.8.
        l.cantidad = 2
        l.monto = 30
        l.monto_dolares = 3.85D
        l.insert()
        Dim id As Integer
        Using f As New Gui.EditarEntrega(venta:=New Venta(v.id))
            f.Show()
            ctl(Of Control)(f, "txtDireccion").Text = "4 CALLE 3-20 ZONA 1"
            ' The delivery is saved with no messages.
            Assert.Empty(conMensajes(Sub() llamar(f, "guardar")))
            id = CInt(sql("SELECT id FROM entregas_ventas WHERE venta = @p0", v.id))
        End Using
        ' The new delivery takes what is left of each product of the sale; no more can be added.
        Assert.Equal(2D, CDec(sql("SELECT sum(cantidad) FROM lineas_entregas_ventas WHERE entrega = @p0", id)))
        Using f As New Gui.EditarLineasEntrega(New EntregaVenta(id))
            f.Show()
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = idProducto
            Dim cantidad As Object = ctl(Of Object)(f, "txtCantidad")
            ' One more unit is more than is left, since none is.
            cantidad.Numero = 1D
            Assert.Contains("No quedan más", conMensajes(Sub() ctl(Of Button)(f, "btnGuardar").PerformClick()).Single())
        End Using
        ' The total is still 2, so the refused line was not saved.
        Assert.Equal(2D, CDec(sql("SELECT sum(cantidad) FROM lineas_entregas_ventas WHERE entrega = @p0", id)))
        Using f As New Gui.EditarEntrega(id)
            f.Show()
            ' Printing the delivery shows no messages.
            Assert.Empty(conMensajes(Sub() llamar(f, "imprimir_entrega")))
            Dim vista = Application.OpenForms.OfType(Of PreviewReport)().Last()
            Dim texto = vista.ReportViewer.Document.ToString()
            vista.Close()
            Assert.Contains("4 CALLE 3-20 ZONA 1", texto)
            Assert.Contains(codigo, texto)
        End Using
    End Sub

    ''' <summary>
    ''' Detalle of a delivery: a line switched to another product takes no more than is left of it.
    ''' </summary>
    <Fact>
    Public Sub Linea_de_entrega_cambiada_de_producto_no_pasa_de_lo_que_falta()
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"))
        v.idReferenciaContacto = nuevoCliente(unico("ENTREGA "))
        v.entrega_inmediata = False
        v.update(False)
        Dim ids As New List(Of Integer)
        ' Each pass calls producto, so the two lines are for two different products, with
        ' quantities 2 and 3.
        For Each cantidad In {2D, 3D}
            Dim l As New LineaVenta() With {.idRelacion = v.id, .producto = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", producto(30D))),
                .descripcion = "PRODUCTO", .cantidad = cantidad, .monto = 30 * cantidad, .monto_dolares = 3.85D * cantidad}
            l.insert()
            ' ids keeps the product ids in line order: the first product with 2 units, then the
            ' second with 3.
            ids.Add(l.producto)
        Next
        Using f As New Gui.EditarEntrega(venta:=New Venta(v.id))
            f.Show()
            ctl(Of Control)(f, "txtDireccion").Text = "4 CALLE 3-20 ZONA 1"
            ' The new delivery takes all that is left: 2 of the first product and 3 of the second.
            Assert.Empty(conMensajes(Sub() llamar(f, "guardar")))
        End Using
        Dim id = CInt(sql("SELECT id FROM entregas_ventas WHERE venta = @p0", v.id))
        ' 2 of the second product are left to deliver.
        sql("UPDATE lineas_entregas_ventas SET cantidad = 1 WHERE entrega = @p0 AND producto = @p1", id, ids(1))
        Using f As New Gui.EditarLineasEntrega(New EntregaVenta(id))
            f.Show()
            Dim grilla = ctl(Of DataGridView)(f, "dgvLineas")
            grilla.ClearSelection()
            ' Selects the row of the first product, which is then edited.
            grilla.Rows.Cast(Of DataGridViewRow).Single(Function(r) CInt(r.Cells("id_producto").Value) = ids(0)).Selected = True
            llamar(f, "editar_linea")
            ' The edited line is switched to the second product and asked for 3, one more than the
            ' 2 left.
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = ids(1)
            ctl(Of Object)(f, "txtCantidad").Numero = 3D
            Assert.Contains("máximo de 2", conMensajes(Sub() ctl(Of Button)(f, "btnGuardar").PerformClick()).Single())
        End Using
        ' The second product still has only its line of 1, so the refused edit changed nothing.
        Assert.Equal(1D, CDec(sql("SELECT sum(cantidad) FROM lineas_entregas_ventas WHERE entrega = @p0 AND producto = @p1", id, ids(1))))
    End Sub
#End Region

#Region "Factura electrónica"
    <Fact>
    Public Sub Digifact_certifica_valida_el_nit_y_anula_la_venta()
        certificador(Fel.Certificadores.Digifact)
        Dim receptor = nitNuevo()
        ' A sale of 2 × 56 = 112 to a NIT with a valid check digit from nitNuevo.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T", True), receptor, lineas:={{2D, 56D, 0D}})
        v.certificarFEL(Nit.tipoIdFel.NIT)
        v = New Venta(v.id)
        Assert.True(v.certificada(True))
        ' The UUID has 36 characters, 32 hex digits and four hyphens. Its first eight characters
        ' serve as the FEL series.
        Assert.Equal(36, v.fel_uuid.Length)
        Assert.Equal(v.fel_uuid.Substring(0, 8), v.fel_serie)
        Assert.False(String.IsNullOrEmpty(v.fel_nit_certificador))
        ' Certification is also written to the sales log.
        Assert.True(CLng(sql("SELECT count(*) FROM logs.ventas WHERE descripcion = 'Venta certificada'")) > 0)

        ' The certifier now knows the receiver, and doesn't know another NIT.
        Assert.Equal("CLIENTE " & receptor, Venta.validarNit(receptor, False).nombre)
        Assert.Throws(Of VentaFelException)(Function() Venta.validarNit(nitNuevo(), False))
        ' "c/f" is turned into "CF", as Nit.limpio does in a later test.
        Assert.Equal("CF", Venta.validarNit("c/f", False).nit)

        ' Voiding a certified sale annuls it at the certifier; a certified field can't change.
        v.anulado = True
        ' Saving a certified sale as voided has it annulled at the certifier, and the voided flag
        ' is stored.
        v.update(False)
        Assert.True(CBool(sql("SELECT anulado FROM ventas WHERE id = @p0", v.id)))
        ' A new copy of the certified sale whose NIT is changed: saving it must throw.
        Dim otra = New Venta(v.id)
        otra.nit = "CF"
        Assert.Throws(Of Exception)(Sub() otra.update(False))
    End Sub

    <Fact>
    Public Sub Cari_certifica_y_anula_y_una_segunda_anulacion_se_acepta_como_hecha()
        certificador(Fel.Certificadores.Cari)
        ' A line of 1 × 25 with a discount of 5, so the sale is worth 20.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T", True), "CF", lineas:={{1D, 25D, 5D}})
        v.certificarFEL(Nit.tipoIdFel.NIT)
        v = New Venta(v.id)
        Assert.True(v.certificada(True))
        Assert.False(String.IsNullOrEmpty(v.fel_uuid_certificador))
        v.anulado = True
        v.update(False)
        ' The annulment timestamp is no longer Date.MinValue once the void has been accepted.
        Assert.NotEqual(Date.MinValue, New Venta(v.id).fel_timestamp_anulacion)
    End Sub

    <Fact>
    Public Sub Ecofactura_certifica_por_SOAP_y_rechaza_un_receptor_invalido()
        certificador(Fel.Certificadores.Ecofactura)
        Dim receptor = nitNuevo()
        ' A sale of 3 × 10 = 30 to a valid NIT.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T", True), receptor, lineas:={{3D, 10D, 0D}})
        v.certificarFEL(Nit.tipoIdFel.NIT)
        v = New Venta(v.id)
        Assert.True(v.certificada(True))
        ' After certification the certifier knows this receiver by its "CLIENTE" name.
        Assert.Equal("CLIENTE " & receptor, Venta.validarNit(receptor, False).nombre)
        v.anulado = True
        v.update(False)
        Assert.True(New Venta(v.id).anulado)

        ' A NIT whose check digit is wrong is refused by the certifier.
        Dim mala = nuevaVenta(diaLibre(), nuevaSerie("T", True), "1234567-8", lineas:={{1D, 10D, 0D}})
        ' Certifying with the bad NIT throws VentaFelException.
        Assert.Throws(Of VentaFelException)(Sub() mala.certificarFEL(Nit.tipoIdFel.NIT))
        ' The sale that failed is not marked certified.
        Assert.False(New Venta(mala.id).certificada(True))
    End Sub

    ''' <summary>
    ''' Printing a sale of an electronic series whose certification fails leaves it unprinted, in
    ''' Caja (EditarVenta) and in Operación (EditarVentaOperacion), also when it is saved afterwards.
    ''' </summary>
    <Fact>
    Public Sub Venta_electronica_que_no_se_certifica_al_imprimir_no_queda_impresa()
        certificador(Fel.Certificadores.Digifact)
        ' The receiver's NIT has a wrong check digit, so certification fails when the sale is
        ' printed.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T", True), "1234567-8", lineas:={{1D, 10D, 0D}})
        Using f As New Gui.EditarVenta(v.fecha_emision, v.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            conMensajes(Sub() llamar(f, "imprimir"))
            ' The sale in the form is not marked printed, and saving afterwards does not mark it
            ' either, as the database check shows.
            Assert.False(ctl(Of Venta)(f, "m_venta").impresa)
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        Assert.False(CBool(sql("SELECT impresa FROM ventas WHERE id = @p0", v.id)))
        ' The same sequence in the other editor.
        Using f As New Gui.EditarVentaOperacion(v.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            conMensajes(Sub() llamar(f, "imprimir"))
            Assert.False(ctl(Of Venta)(f, "m_venta").impresa)
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        Assert.False(CBool(sql("SELECT impresa FROM ventas WHERE id = @p0", v.id)))
    End Sub

    ''' <summary>
    ''' With projects required in sales, Caja doesn't print a sale without projects: it is neither
    ''' certified nor marked printed, as its save would be refused.
    ''' </summary>
    <Fact>
    Public Sub Venta_de_caja_sin_los_proyectos_requeridos_no_se_certifica_al_imprimir()
        certificador(Fel.Certificadores.Digifact)
        ' Projects are required only after the sale is made, and the sale has none.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T", True), lineas:={{1D, 10D, 0D}})
        sql("UPDATE parametros SET requerir_proyecto_en_ventas = true")
        Sesion.recargarParametros()
        Using f As New Gui.EditarVenta(v.fecha_emision, v.id)
            llamar(f, "OnLoad", EventArgs.Empty)
            ' The first message shown when printing names the missing projects.
            Assert.Contains("No ha asociado proyectos", conMensajes(Sub() llamar(f, "imprimir")).First())
        End Using
        v = New Venta(v.id)
        ' Neither certified nor marked printed.
        Assert.False(v.certificada(True))
        Assert.False(v.impresa)
    End Sub

    <Fact>
    Public Sub Venta_certificada_se_imprime_a_pdf_y_se_envia_por_correo()
        certificador(Fel.Certificadores.Digifact)
        ' A new folder for PDFs, so the file checked belongs to this test alone.
        Dim carpeta = Path.Combine(Path.GetTempPath(), "fel-" & Guid.NewGuid().ToString("N"))
        ' Sends mail to the local test server, with the user and password it accepts, a subject
        ' and a body.
        sql("UPDATE parametros SET pdf_fel_carpeta = @p0, smtp_servidor = '127.0.0.1', smtp_puerto = @p1, smtp_usuario = @p2, smtp_password = @p3, smtp_asunto = 'Su factura', smtp_mensaje = 'Adjuntamos su factura.'",
            carpeta, correo.puerto, ServidorCorreo.USUARIO, ServidorCorreo.CLAVE)
        Sesion.recargarParametros()
        Dim s = nuevaSerie("T", True)
        ' The series layout is set to a minimal report.
        sql("UPDATE series SET formato = '<Report Name=""facturas_fel""/>' WHERE id = @p0", s.id)
        Dim v = nuevaVenta(diaLibre(), s, lineas:={{1D, 75D, 0D}})
        v.certificarFEL(Nit.tipoIdFel.NIT)
        ' Printing the sale writes its PDF.
        Using f As New Gui.EditarVentaOperacion(v.id, True)
            llamar(f, "OnLoad", EventArgs.Empty)
            llamar(f, "imprimir_formato", True)
        End Using
        Assert.True(File.Exists(Fel.ventaPDF(v)))

        v = New Venta(v.id)
        ' Two recipients separated by "; " arrive as one comma-separated list in the X-RcptTo
        ' header.
        v.enviarCorreo("cliente@ejemplo.com; pagos@ejemplo.com")
        Dim recibido = correo.mensajes().Single()
        Assert.Contains("X-RcptTo: cliente@ejemplo.com, pagos@ejemplo.com", recibido)
        Assert.Contains("Subject: Su factura", recibido)
        ' The attachment is named from the series and number; in a new series that number is
        ' 000001.
        Assert.Contains("Factura " & s.serie & "-000001.pdf", recibido)
        ' The sending user is stored on the sale.
        Assert.Equal("operador", New Venta(v.id).enviada_por_correo_usuario)

        ' A wrong password is refused by the server, and the sale is not marked as sent.
        sql("UPDATE parametros SET smtp_password = 'otra'")
        Sesion.recargarParametros()
        Dim otra = nuevaVenta(diaLibre(), s, lineas:={{1D, 5D, 0D}})
        ' A minimal PDF file is written at the sale's path, so that sending has a file to attach
        ' and gets as far as the server's check.
        File.WriteAllText(Fel.ventaPDF(otra), "%PDF-1.4")
        ' SMTP reply 535 means the server refused the authentication.
        Assert.Contains("535", Assert.Throws(Of Net.Mail.SmtpException)(Sub() otra.enviarCorreo("cliente@ejemplo.com")).Message)
        ' A failed send leaves the sent date at Date.MinValue.
        Assert.Equal(Date.MinValue, New Venta(otra.id).enviada_por_correo)
    End Sub

    <Fact>
    Public Sub Fel_guarda_el_pdf_en_la_carpeta_del_dia_o_del_mes()
        Dim carpeta = Path.Combine(Path.GetTempPath(), "fel-" & Guid.NewGuid().ToString("N"))
        ' Month grouping puts the file in a folder named yyyy-MM under the parameter folder.
        sql("UPDATE parametros SET pdf_fel_carpeta = @p0, pdf_fel_agrupar = @p1", carpeta, Fel.AgruparPDF.FechaMes)
        Sesion.recargarParametros()
        Dim fecha = diaLibre()
        Dim v = nuevaVenta(fecha, nuevaSerie("T"))
        Dim archivo = Fel.ventaPDF(v)
        Assert.Equal(Path.Combine(carpeta, fecha.ToString("yyyy-MM")), Path.GetDirectoryName(archivo))
        ' Fel.ventaPDF creates the folder as well as returning the path.
        Assert.True(Directory.Exists(Path.GetDirectoryName(archivo)))
        sql("UPDATE parametros SET pdf_fel_agrupar = @p0", Fel.AgruparPDF.FechaDía)
        Sesion.recargarParametros()
        ' With day grouping the folder is named yyyy-MM-dd.
        Assert.Equal(Path.Combine(carpeta, fecha.ToString("yyyy-MM-dd")), Path.GetDirectoryName(Fel.ventaPDF(v)))
    End Sub

    <Fact>
    Public Sub Nit_identifica_el_tipo_de_id_y_Fel_escapa_el_texto()
        ' A NIT with a hyphen and a lower-case check letter, a thirteen-digit CUI written with
        ' spaces, and an id starting with "P" are each given their type.
        Assert.Equal(Nit.tipoIdFel.NIT, Nit.identificar("1234567-k"))
        Assert.Equal(Nit.tipoIdFel.CUI, Nit.identificar("2456 78901 0101"))
        Assert.Equal(Nit.tipoIdFel.EXTRANJERO, Nit.identificar("P123456"))
        Assert.Equal("CF", Nit.limpio("c/f"))
        ' With True, &, < and > are escaped and the control character ChrW(1) is removed. With
        ' False, the markup is kept and only ChrW(2) is removed.
        Assert.Equal("A &amp; B &lt;x&gt;", Fel.escape("A & B <x>" & ChrW(1), True))
        Assert.Equal("<a>b</a>", Fel.escape("<a>b" & ChrW(2) & "</a>", False))
    End Sub
#End Region

#Region "Recibos de caja"
    <Fact>
    Public Sub Recibo_de_caja_paga_una_venta_al_credito_hasta_saldarla()
        Dim fecha = diaLibre()
        ' The RETURNING value is not used; the new contact is read back as the highest id on the
        ' next line.
        sql("INSERT INTO contactos (nombres, apellidos) VALUES ('Luis', 'Pérez') RETURNING id")
        Dim cliente = CInt(sql("SELECT max(id) FROM contactos"))
        ' A credit sale of 200 for that client.
        Dim v = nuevaVenta(fecha, nuevaSerie("T"), vence:=30, lineas:={{1D, 200D, 0D}})
        v.idReferenciaContacto = cliente
        v.update(False)
        Dim r As New ReciboCaja()
        r.numero = unico("RC")
        r.fecha = fecha
        r.cliente = cliente
        r.descuento = 0
        r.usuario = "operador"
        r.insert()
        ' The unpaid credit sale is offered to the new receipt.
        Assert.Equal(1, Venta.lista_recibo_caja(cliente, r.id).Rows.Count)

        Dim l As New LineaReciboCaja() With {.recibo_caja = r.id, .venta = v.id, .monto = 150}
        l.insert()
        ' 150 paid of 200 leaves 200 − 150 = 50 to pay on that date.
        Assert.Equal(150D, New Venta(v.id).abonado())
        Assert.Equal(50D, New Venta(v.id).saldo_por_pagar(fecha))
        Dim l2 As New LineaReciboCaja() With {.recibo_caja = r.id, .venta = v.id, .monto = 50}
        l2.insert()
        ' A second line of 50 brings the receipt to 150 + 50 = 200, which settles the sale.
        Assert.Equal(200D, New ReciboCaja(r.id).total)
        ' A paid sale is offered only to the receipt that pays it.
        Assert.Equal(1, Venta.lista_recibo_caja(cliente, r.id).Rows.Count)
        ' No receipt has id −1, so the paid sale is not offered.
        Assert.Equal(0, Venta.lista_recibo_caja(cliente, -1).Rows.Count)
    End Sub

    ''' <summary>
    ''' A receipt's printed header gives the sales it pays under concepto and their internal
    ''' numbers under numero_interno.
    ''' </summary>
    <Fact>
    Public Sub Encabezado_impreso_del_recibo_de_caja_lleva_el_concepto_de_sus_ventas()
        Dim fecha = diaLibre()
        Dim cliente = nuevoCliente("ROSA")
        Dim v = nuevaVenta(fecha, nuevaSerie("T"), vence:=30, lineas:={{1D, 40D, 0D}})
        v.idReferenciaContacto = cliente
        v.update(False)
        Dim r As New ReciboCaja() With {.numero = unico("RC"), .fecha = fecha, .cliente = cliente, .descuento = 0, .usuario = "operador"}
        r.insert()
        Dim l As New LineaReciboCaja() With {.recibo_caja = r.id, .venta = v.id, .monto = 40}
        l.insert()
        ' The first row of the printed header of the receipt, which pays one sale of 40.
        Dim e = New ReciboCaja(r.id).impresion_encabezado().Rows(0)
        ' concepto carries the sale's full number, and numero_interno its internal number.
        Assert.Equal(v.get_numero_completo(False), CStr(e("concepto")))
        Assert.Equal(v.numero, CStr(e("numero_interno")))
    End Sub

    <Fact>
    Public Sub Linea_de_recibo_no_se_guarda_en_un_mes_cerrado()
        Dim r As New ReciboCaja()
        r.numero = unico("RX")
        r.fecha = diaLibre()
        r.descuento = 0
        r.usuario = "operador"
        ' The receipt is saved while its day is still in an open month.
        r.insert()
        ' The receipt's month is closed afterwards.
        sql("UPDATE recibos_caja SET emision = @p0 WHERE id = @p1", mesCerrado(), r.id)
        ' The sale is on a free, open day, so the refusal can only come from the receipt's closed
        ' month.
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), vence:=30, lineas:={{1D, 10D, 0D}})
        Dim l As New LineaReciboCaja() With {.recibo_caja = r.id, .venta = v.id, .monto = 10}
        Assert.Throws(Of MesCerradoException)(Sub() l.insert())
    End Sub
#End Region

#Region "Punto de venta"
    ''' <summary>
    ''' Makes a product with a unique code, the given price, a dollar price of 1, no inventory
    ''' tracking, and a "UNIDADES" conversion of 1. It returns the code, so callers that need the id
    ''' look it up by code.
    ''' </summary>
    Private Shared Function producto(precio As Decimal) As String
        Dim codigo = unico("PV")
        Dim id = sql("INSERT INTO productos (codigo, nombre, precio, precio_dolares, lleva_inventario) VALUES (@p0, @p1, @p2, 1, false) RETURNING id", codigo, "PRODUCTO " & codigo, precio)
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", id)
        Return codigo
    End Function

    <Fact>
    Public Sub Pos_cobra_en_efectivo_la_venta_de_los_codigos_leidos()
        Dim s = nuevaSerie("T")
        Dim a = producto(25D), b = producto(5D)
        Dim actualizada As Object = Nothing
        Using f As New Gui.Pos()
            ' The Actualizado event gives the id of the sale saved by cobrar; the test reads the
            ' sale through it.
            AddHandler f.Actualizado, Sub(id) actualizada = id
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of ComboBox)(f, "cbbSerie").SelectedValue = s.id
            ' Two reads of the first code and one of the second: 25 + 25 + 5 = 55.
            llamar(f, "agregar", a)
            llamar(f, "agregar", a)
            llamar(f, "agregar", b)
            Dim efectivo As Object = ctl(Of Object)(f, "txtEfectivo")
            ' 100 in cash for 55 leaves a change of 45.
            efectivo.Numero = 100D
            llamar(f, "cobrar")
            ' After the charge the total goes back to zero, ready for the next sale.
            Assert.Equal("Q0.00", ctl(Of Label)(f, "lblTotal").Text)
        End Using
        Dim v As New Venta(CInt(actualizada))
        Assert.Equal(s.serie, v.serie)
        Assert.Equal("000001", v.numero)
        Assert.Equal(55D, v.monto)
        Assert.Equal(55D, v.pago_efectivo)
        Assert.Equal(45D, v.vuelto_efectivo)
        ' The two reads of the same code end up on one line with quantity 2.
        Assert.Equal(2D, CDec(sql("SELECT l.cantidad FROM lineas_ventas l JOIN productos p ON p.id = l.producto WHERE l.venta = @p0 AND p.codigo = @p1", v.id, a)))
    End Sub
#End Region

#Region "Notas de crédito"
    <Fact>
    Public Sub Series_de_notas_de_credito_electronicas_y_preimpresas_se_crean_desde_Series()
        Dim nombre = unico("N")
        ' The factory with True opens the editor for an electronic credit note series.
        Using f = Gui.EditarSerieVenta.NotaCredito(True)
            ctl(Of Control)(f, "txtSerie").Text = nombre
            llamar(f, "guardar")
        End Using
        ' The note's series is found under the note's document type, among the electronic ones.
        Assert.True(SerieVenta.por_serie(nombre, TiposDocumento.NotaCreditoVenta).es_electronica)
        Assert.Contains(nombre, SerieVenta.lista_combo_dte(TiposDocumento.NotaCreditoVenta).Cast(Of DataRowView)().Select(Function(r) CStr(r("serie"))))
        ' It is listed among the electronic series and not among the others.
        Assert.DoesNotContain(nombre, SerieVenta.lista_combo_sin_dte(TiposDocumento.NotaCreditoVenta).Cast(Of DataRowView)().Select(Function(r) CStr(r("serie"))))
        Dim n As New NotaVenta() With {.serie = nombre}
        ' A note of that series is electronic too.
        Assert.True(n.es_electronica)
    End Sub

    ''' <summary>A credit note to the final consumer in the series, with its next number; not inserted.</summary>
    Private Shared Function notaDeCredito(serie As String, emision As Date) As NotaVenta
        Dim n As New NotaVenta()
        n.tipo_documento = TiposDocumento.NotaCreditoVenta
        n.serie = serie
        ' The number comes from NotaVenta.siguiente for the series, before insert.
        n.numero = NotaVenta.siguiente(serie)
        n.emision = emision
        ' Tax rate of 0.12.
        n.iva = 0.12D
        n.nit = "CF"
        n.nombre = "CONSUMIDOR FINAL"
        n.direccion = "CIUDAD"
        Return n
    End Function

    ''' <summary>
    ''' Every call makes its own electronic credit note series, allowing up to 1000 lines. Each
    ''' tuple is a sale id with the amount credited to it, saved as one note line.
    ''' </summary>
    Private Shared Function notaElectronica(fecha As Date, ParamArray lineas() As Tuple(Of Integer, Decimal)) As NotaVenta
        Dim s As New SerieVenta()
        s.serie = unico("N")
        s.tipo = SerieVenta.Tipos.NotaCredito
        s.tipo_documento = TiposDocumento.NotaCreditoVenta
        s.es_electronica = True
        s.lineas = 1000
        s.inactiva = False
        s.insert()
        Dim n = notaDeCredito(s.serie, fecha)
        n.concepto = "DEVOLUCIÓN DE MERCADERÍA"
        n.insert()
        For Each l In lineas
            Dim ln As New LineaNotaVenta() With {.nota_venta = n.id, .venta = l.Item1, .monto = l.Item2}
            ln.insert()
        Next
        ' Returned loaded again by id, after its lines are saved.
        Return New NotaVenta(n.id)
    End Function

    <Fact>
    Public Sub Nota_de_credito_electronica_se_certifica_con_la_venta_que_acredita()
        certificador(Fel.Certificadores.Digifact)
        Dim fecha = diaLibre()
        ' A certified sale of 2 × 56 = 112; the note below credits 33.6 of it.
        Dim v = nuevaVenta(fecha, nuevaSerie("T", True), lineas:={{2D, 56D, 0D}})
        v.certificarFEL(Nit.tipoIdFel.NIT)
        Dim n = notaElectronica(fecha, Tuple.Create(v.id, 33.6D))
        n.certificarFEL(Nit.tipoIdFel.NIT)
        n = New NotaVenta(n.id)
        Assert.Equal(36, n.fel_uuid.Length)
        ' As with sales, the note's FEL series is the first eight characters of its 36-character
        ' UUID.
        Assert.Equal(n.fel_uuid.Substring(0, 8), n.fel_serie)
        Assert.Equal("12345678", n.fel_nit_certificador)

        ' A note of a sale that wasn't certified, or of two sales, is not sent.
        Dim sinCertificar = nuevaVenta(fecha, nuevaSerie("T", True), lineas:={{1D, 10D, 0D}})
        ' A note crediting an uncertified sale is refused with VentaFelException.
        Assert.Throws(Of VentaFelException)(Sub() notaElectronica(fecha, Tuple.Create(sinCertificar.id, 5D)).certificarFEL(Nit.tipoIdFel.NIT))
        Dim dos = notaElectronica(fecha, Tuple.Create(v.id, 1D), Tuple.Create(sinCertificar.id, 1D))
        Assert.Throws(Of VentaFelException)(Sub() dos.certificarFEL(Nit.tipoIdFel.NIT))
        ' The refused note of two sales was given no UUID.
        Assert.True(String.IsNullOrEmpty(New NotaVenta(dos.id).fel_uuid))
    End Sub

    <Fact>
    Public Sub Nota_de_credito_electronica_por_Ecofactura_y_Cari()
        ' Runs the same steps for two certifiers, each with its own day, series and sale of 100
        ' credited in full.
        For Each c In {Fel.Certificadores.Ecofactura, Fel.Certificadores.Cari}
            certificador(c)
            Dim fecha = diaLibre()
            Dim v = nuevaVenta(fecha, nuevaSerie("T", True), lineas:={{1D, 100D, 0D}})
            v.certificarFEL(Nit.tipoIdFel.NIT)
            Dim n = notaElectronica(fecha, Tuple.Create(v.id, 100D))
            n.certificarFEL(Nit.tipoIdFel.NIT)
            Assert.False(String.IsNullOrEmpty(New NotaVenta(n.id).fel_uuid))
        Next
    End Sub

    ''' <summary>
    ''' A pre-printed note whose series has its layout but no detail layout is not printed: the
    ''' message names the missing detail layout. Nor is a note whose save before printing is refused.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_preimpresa_sin_formato_de_detalle_no_se_imprime()
        ' A pre-printed note series with ten lines, given only its main layout on the next lines.
        Dim s As New SerieVenta() With {.serie = unico("P"), .tipo = SerieVenta.Tipos.NotaCredito,
            .tipo_documento = TiposDocumento.NotaCreditoVenta, .es_electronica = False, .lineas = 10, .inactiva = False}
        s.insert()
        sql("UPDATE series SET formato = '<Report Name=""nota""/>' WHERE id = @p0", s.id)
        Dim n = notaDeCredito(s.serie, diaLibre())
        n.insert()
        ' The note credits 25 of a sale of 100, inserted directly.
        sql("INSERT INTO lineas_notas_ventas (nota_venta, venta, monto) VALUES (@p0, @p1, 25)", n.id, nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 100D, 0D}}).id)
        Using f As New Gui.EditarNotaVenta(n.id)
            f.Show()
            ' Printing gives one message, which names the missing detail layout.
            Assert.Contains("formato de detalle", conMensajes(Sub() llamar(f, "imprimir_formato")).Single())
            ' Ctrl+P after clearing the name: the save is refused and nothing goes on to print.
            f.modificado = True
            ctl(Of Control)(f, "txtNombre").Text = ""
            Dim mensajes = conMensajes(Sub() llamar(f, "imprimir"))
            ' The refused save names the Nombre field, and printing stops before the layout check.
            Assert.Contains(mensajes, Function(x) x.Contains("Nombre"))
            Assert.DoesNotContain(mensajes, Function(x) x.Contains("formato de detalle"))
        End Using
    End Sub

    ''' <summary>
    ''' Notas de Crédito de Venta → Preimpresa: the note needs a client, credits the client's sales
    ''' (F1), is split across projects (F4) and is printed (Ctrl+P) with the series layout and its
    ''' own data.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_preimpresa_pide_cliente_acredita_ventas_y_se_imprime()
        Dim s As New SerieVenta() With {.serie = unico("P"), .tipo = SerieVenta.Tipos.NotaCredito,
            .tipo_documento = TiposDocumento.NotaCreditoVenta, .es_electronica = False, .lineas = 10, .inactiva = False}
        s.insert()
        ' This series has both layouts, so the printing at the end can go through.
        sql("UPDATE series SET formato = '<Report Name=""nota""/>', formato_detalle = '<Report Name=""detalle""/>' WHERE id = @p0", s.id)
        Dim idCliente = nuevoCliente("ELENA")
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 100D, 0D}})
        v.idReferenciaContacto = idCliente
        v.update(False)
        Dim obra = nuevoProyecto("OBRA NOTA")
        Using f As New Gui.EditarNotaVenta()
            f.Show()
            ' This combo's value is the series name itself.
            ctl(Of ComboBox)(f, "cbbSerie").SelectedValue = s.serie
            ' As the user types.
            f.modificado = True
            ctl(Of Control)(f, "txtNit").Text = "CF"
            ctl(Of Control)(f, "txtNombre").Text = "ELENA PRUEBA"
            ' Saving without a client gives one message, and nothing is inserted.
            Assert.Contains("Cliente", conMensajes(Sub() llamar(f, "guardar")).Single())
            Assert.Equal(0L, CLng(sql("SELECT count(*) FROM notas_ventas WHERE serie = @p0", s.serie)))
            ' Chooses the client, and the save that follows stores it on the note.
            llamar(f, "actualiza", idCliente)
            conMensajes(Sub() llamar(f, "guardar"))
            Dim n = ctl(Of NotaVenta)(f, "m")
            Assert.Equal(idCliente, CInt(sql("SELECT cliente FROM notas_ventas WHERE id = @p0", n.id)))
            ' Before any lines the note is worth 0.
            Assert.Equal(0D, CDec(sql("SELECT monto FROM notas_ventas WHERE id = @p0", n.id)))

            llamar(f, "ver_lineas")
            Dim lineas = ctl(Of Form)(f, "f_lineas")
            ctl(Of ComboBox)(lineas, "cbbCodigo").SelectedValue = v.id
            Dim pago As Object = ctl(Of Object)(lineas, "txtPago")
            ' Credits 33.6 of the client's sale, and the note's amount follows its lines.
            pago.Numero = 33.6D
            conMensajes(Sub() llamar(lineas, "guardar"))
            Assert.Equal(33.6D, CDec(sql("SELECT monto FROM notas_ventas WHERE id = @p0", n.id)))

            llamar(f, "ver_lineas_proyecto")
            Dim r = ctl(Of Gui.RepartirEnProyectos)(f, "f_lineas_proyecto")
            ' No amount is typed; the split saved is the note's whole 33.6.
            ctl(Of ComboBox)(r, "cbbProyecto").SelectedValue = obra
            conMensajes(Sub() llamar(r, "guardar"))
            Assert.Equal(33.6D, CDec(sql("SELECT monto FROM notas_ventas_proyectos WHERE nota_venta = @p0 AND proyecto = @p1", n.id, obra)))

            conMensajes(Sub() llamar(f, "imprimir"))
            ' The printed header holds the client's name and the amount, written with the current
            ' culture's default format.
            Dim texto As String = ctl(Of Object)(f, "EncabezadoNota").Document.ToString()
            Assert.Contains("ELENA", texto)
            Assert.Contains(33.6D.ToString(), texto)
            r.Close()
            lineas.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A credit note saved with its project split (F4) open and its lines (F1) never opened: the
    ''' save goes through and the split editor shows what is left to assign of the new amount.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_se_guarda_con_el_reparto_en_proyectos_abierto()
        Dim s As New SerieVenta() With {.serie = unico("P"), .tipo = SerieVenta.Tipos.NotaCredito,
            .tipo_documento = TiposDocumento.NotaCreditoVenta, .es_electronica = False, .lineas = 10, .inactiva = False}
        s.insert()
        Dim v = nuevaVenta(diaLibre(), nuevaSerie("T"), lineas:={{1D, 100D, 0D}})
        Dim n = notaDeCredito(s.serie, diaLibre())
        n.cliente = nuevoCliente("RAQUEL")
        n.insert()
        ' A line of 25 is inserted directly, outside the note's editor.
        sql("INSERT INTO lineas_notas_ventas (nota_venta, venta, monto) VALUES (@p0, @p1, 25)", n.id, v.id)
        Using f As New Gui.EditarNotaVenta(n.id)
            f.Show()
            llamar(f, "ver_lineas_proyecto")
            Dim r = ctl(Of Gui.RepartirEnProyectos)(f, "f_lineas_proyecto")
            ' The save goes through with no messages, even though the lines window was never
            ' opened.
            Assert.Empty(conMensajes(Sub() llamar(f, "guardar")))
            ' The save brings the note's amount up to its lines: 25.
            Assert.Equal(25D, CDec(sql("SELECT monto FROM notas_ventas WHERE id = @p0", n.id)))
            ' No project line exists yet, so all 25 is left to assign.
            Assert.Equal(25D.ToString(Constantes.FMoneda), ctl(Of Control)(r, "lblTotal").Text)
            r.Close()
        End Using
    End Sub

    ''' <summary>
    ''' A credit note issued on the last day of a closed month and booked in the next, open one:
    ''' loaded again it keeps its accounting date, and so it can still be deleted.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_cargada_conserva_su_fecha_contable()
        ' Opens the year 2003, then closes June by deleting it from the open months.
        abrirAño(2003)
        sql("DELETE FROM meses_abiertos WHERE annio = 2003 AND mes = 6")
        Dim n = notaDeCredito(unico("P"), New Date(2003, 6, 30))
        ' Issued on the last day of the closed month and booked in the first day of July, which is
        ' open.
        n.fecha_contable = New Date(2003, 7, 1)
        n.insert()
        Dim cargada As New NotaVenta(n.id)
        Assert.Equal(New Date(2003, 6, 30), cargada.emision)
        Assert.Equal(New Date(2003, 7, 1), cargada.fecha_contable)
        ' Deleting works because the note's accounting date is in an open month.
        cargada.delete()
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM notas_ventas WHERE id = @p0", n.id)))
    End Sub

    ''' <summary>
    ''' A credit note stored as not fiscal, though its type is fiscal, loads as not fiscal.
    ''' </summary>
    <Fact>
    Public Sub Nota_de_credito_cargada_conserva_su_marca_fiscal()
        Dim n = notaDeCredito(unico("P"), diaLibre())
        ' The fiscal mark is stored as False even though the note's type is fiscal.
        n.fiscal = False
        n.insert()
        Assert.False(CBool(sql("SELECT fiscal FROM notas_ventas WHERE id = @p0", n.id)))
        Assert.False(New NotaVenta(n.id).fiscal)
    End Sub
#End Region

#Region "Cotizaciones"
    <Fact>
    Public Sub Cotizacion_se_guarda_con_su_cliente_y_crea_la_venta_con_sus_lineas()
        ' A quotation series in which the quotation is numbered.
        Dim s As New SerieVenta()
        s.serie = unico("C")
        s.tipo = SerieVenta.Tipos.Cotizacion
        s.tipo_documento = TiposDocumento.Cotizacion
        s.es_electronica = False
        s.lineas = 100
        s.inactiva = False
        s.insert()
        Dim factura = nuevaSerie("T")
        ' The sale made from the quotation takes this invoice series.
        Sesion.ultimaSerieVenta = factura.id
        Dim cliente = CInt(sql("INSERT INTO contactos (nombres, apellidos, nit, nombre_factura) VALUES ('ANA', 'LOPEZ', 'CF', 'ANA LOPEZ') RETURNING id"))
        Dim idProducto = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", producto(12.5D)))
        Dim cot As Integer
        Using f As New Gui.EditarCotizacion()
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of ComboBox)(f, "cbbSerie").SelectedValue = s.serie
            ' Without a client the quotation isn't saved.
            Assert.True(ctl(Of Cotizacion)(f, "m").cliente < 0)
            ' Choosing the client and saving stores it on the quotation, as checked on the next
            ' lines.
            llamar(f, "clienteSeleccionado", cliente)
            llamar(f, "guardar")
            cot = ctl(Of Cotizacion)(f, "m").id
            Assert.Equal(cliente, CInt(sql("SELECT cliente FROM cotizaciones WHERE id = @p0", cot)))
            Dim l As New LineaCotizacion()
            l.idRelacion = cot
            l.producto = idProducto
            l.cantidad = 4
            l.monto = 12.5D
            ' 4 × 12.5 = 50 minus a discount of 5 gives 45.
            l.descuento = 5
            l.insert()
            ' The quotation is worth its lines.
            Assert.Equal(45D, CDec(sql("SELECT monto FROM cotizaciones WHERE id = @p0", cot)))
            ' The menu makes a sale from the quotation and records it in the quotation's venta
            ' column.
            llamar(f, "VentaToolStripMenuItem_Click", f, EventArgs.Empty)
        End Using
        Dim venta = CInt(sql("SELECT venta FROM cotizaciones WHERE id = @p0", cot))
        Dim v As New Venta(venta)
        Assert.Equal(factura.serie, v.serie)
        Assert.Equal(cliente, v.idReferenciaContacto)
        ' The sale has the session's invoice series, the quotation's client and its value of 45.
        Assert.Equal(45D, v.monto)
    End Sub

    <Fact>
    Public Sub Lineas_de_cotizacion_se_importan_de_Excel_por_codigo_o_abiertas()
        Dim codigo = producto(12D)
        Dim cot = CInt(sql("INSERT INTO cotizaciones (numero, fecha_emision, fecha_contable, cliente, tasa) VALUES (@p0, @p1, @p1, (SELECT min(id) FROM contactos), 8) RETURNING id", unico("X"), diaLibre()))
        ' A sheet with titles: quantity, code, open description, price.
        Dim archivo = Path.Combine(Path.GetTempPath(), "cotizacion-" & Guid.NewGuid().ToString("N") & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Lineas")
        ' A header row, then a line by product code with price 0, then an open line with no code
        ' priced 150.
        Dim filas = {New Object() {"Cantidad", "Codigo", "Descripcion", "Precio"}, New Object() {2.0, codigo, "", 0.0}, New Object() {1.0, "", "INSTALACION", 150.0}}
        For i = 0 To filas.Length - 1
            Dim fila = hoja.CreateRow(i)
            For j = 0 To 3
                ' Numbers are written as numeric cells and everything else as text cells.
                If TypeOf filas(i)(j) Is Double Then fila.CreateCell(j).SetCellValue(CDbl(filas(i)(j))) Else fila.CreateCell(j).SetCellValue(CStr(filas(i)(j)))
            Next
        Next
        Using fs = File.Create(archivo)
            libro.Write(fs)
        End Using
        Using f As New Gui.ImportarExcelLineasCotizacion(New Cotizacion(cot))
            ctl(Of Control)(f, "txtArchivo").Text = archivo
            llamar(f, "leerArchivo")
            Dim importar As Object = ctl(Of Object)(f, "m_importar")
            ' Maps each field to its column in the sheet by index.
            importar.getColumna("cantidad").Index = 0
            importar.getColumna("producto").Index = 1
            importar.getColumna("abierto").Index = 2
            importar.getColumna("precio").Index = 3
            Dim lineas = f.crearLineas().Cast(Of LineaCotizacion)().ToList()
            ' Only two lines: the header row is not imported.
            Assert.Equal(2, lineas.Count)
            ' The product takes its catalog price when the sheet gives none; the open line keeps
            ' its description and price.
            Assert.Equal(CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo)), lineas(0).producto)
            Assert.Equal(12D, lineas(0).monto)
            ' The open line keeps its description and its price of 150.
            Assert.Equal("INSTALACION", lineas(1).descripcion)
            Assert.Equal(150D, lineas(1).monto)
        End Using
    End Sub

    <Fact>
    Public Sub Presupuesto_de_cotizacion_agrega_y_cambia_lineas_por_rubro()
        Dim fecha = diaLibre()
        Dim cot = CInt(sql("INSERT INTO cotizaciones (numero, fecha_emision, fecha_contable, cliente) VALUES (@p0, @p1, @p1, (SELECT min(id) FROM contactos)) RETURNING id", unico("C"), fecha))
        Dim codigo = producto(8D)
        Dim idProducto = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo))
        ' The product tracks inventory; the check at the end relies on it being a product line.
        sql("UPDATE productos SET lleva_inventario = true WHERE id = @p0", idProducto)
        Using f As New Gui.EditarLineasCotizacionPresupuesto(New Cotizacion(cot), True)
            llamar(f, "OnLoad", EventArgs.Empty)
            ' A product for the materials.
            ctl(Of ComboBox)(f, "cbbRubro").SelectedValue = 2
            ctl(Of ComboBox)(f, "cbbItem").SelectedValue = idProducto
            Dim cantidad As Object = ctl(Of Object)(f, "txtCantidad")
            Dim costo As Object = ctl(Of Object)(f, "txtCosto")
            cantidad.Numero = 3D
            ' 3 × 10 = 30 for the product line.
            costo.Numero = 10D
            llamar(f, "guardar")
            ' An open expense line with its own description.
            ctl(Of ComboBox)(f, "cbbRubro").SelectedValue = 3
            ' An open line with its own description and a cost of 50.
            ctl(Of CheckBox)(f, "chkAbierto").Checked = True
            ctl(Of Control)(f, "txtDescripcion").Text = "FLETE"
            costo.Numero = 50D
            llamar(f, "guardar")
            ' 30 + 50 = 80.
            Assert.Equal("Q80.00", ctl(Of Label)(f, "lblTotal").Text)
            ' The first line is loaded and its quantity changed.
            Dim dgv = ctl(Of DataGridView)(f, "dgvLineas")
            dgv.Rows(0).Selected = True
            llamar(f, "editar")
            ' Editing the first line to 4 units makes it 4 × 10 = 40, so the budget becomes 40 +
            ' 50 = 90 and still has two rows.
            cantidad.Numero = 4D
            llamar(f, "guardar")
        End Using
        Dim t = Cotizacion.presupuesto(cot)
        Assert.Equal(2, t.Rows.Count)
        Assert.Equal({"FLETE", "PRODUCTO " & codigo}, t.Rows.Cast(Of DataRow)().Select(Function(r) CStr(r("nombre"))).OrderBy(Function(x) x).ToArray())
        Assert.Equal(90D, New Cotizacion(cot).totalPresupuesto())
        ' Purchase orders take the product lines of the budget.
        Using r = Cotizacion.readerLineas(cot)
            Dim productos As New List(Of Integer)
            While r.Read()
                ' Lines with product id 0, such as the open freight line, are left out; only the
                ' product remains.
                If CInt(r("id_producto")) <> 0 Then productos.Add(CInt(r("id_producto")))
            End While
            Assert.Equal({idProducto}, productos.ToArray())
        End Using
    End Sub

    ''' <summary>
    ''' Crear → Movimiento de Bodega of a quotation: when stock is required to sell, a product the
    ''' origin warehouse lacks is listed as a shortage and nothing moves; with enough stock the
    ''' transfer is saved with the quotation's inventory products and opened.
    ''' </summary>
    <Fact>
    Public Sub Cotizacion_crea_el_movimiento_de_bodega_si_alcanzan_las_existencias()
        Dim a = producto(25D), b = producto(5D), servicio = producto(100D)
        ' Only the first two products track inventory; the third is treated as a service.
        sql("UPDATE productos SET lleva_inventario = true WHERE codigo IN (@p0, @p1)", a, b)
        Dim destino = CInt(sql("INSERT INTO bodegas (nombre) VALUES (@p0) RETURNING id", "BODEGA " & a))
        ' An adjustment dated yesterday into warehouse 0, with a motive whose saldo is above zero,
        ' that brings 20 units of each of the two products.
        Dim ajuste = CInt(sql("INSERT INTO ajustes (numero, fecha, bodega, motivo) VALUES (@p0, current_date - 1, 0, (SELECT min(id) FROM motivos_ajustes WHERE saldo > 0)) RETURNING id", "AJ" & a))
        sql("INSERT INTO lineas_ajustes (ajuste, producto, cantidad) SELECT @p0, id, 20 FROM productos WHERE codigo IN (@p1, @p2)", ajuste, a, b)
        Dim s As New SerieVenta() With {.serie = unico("C"), .tipo = SerieVenta.Tipos.Cotizacion, .tipo_documento = TiposDocumento.Cotizacion,
            .es_electronica = False, .lineas = 100, .inactiva = False}
        s.insert()
        Dim numero = unico("M")
        Dim cot = CInt(sql("INSERT INTO cotizaciones (serie, numero, fecha_emision, fecha_contable, cliente) VALUES (@p0, @p1, current_date, current_date, @p2) RETURNING id", s.serie, numero, nuevoCliente("TOMAS")))
        Dim lineaB As LineaCotizacion = Nothing
        ' The quotation asks for 10 of the first product, 30 of the second and 1 of the service.
        For Each l In {Tuple.Create(a, 10D), Tuple.Create(b, 30D), Tuple.Create(servicio, 1D)}
            Dim linea As New LineaCotizacion() With {.idRelacion = cot, .producto = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", l.Item1)), .cantidad = l.Item2, .monto = 1, .descuento = 0}
            linea.insert()
            ' Keeps the second product's line so that its quantity can be lowered later.
            If l.Item1 = b Then lineaB = linea
        Next
        ' Counts the warehouse movements whose description mentions this quotation's number.
        Dim movimientos = Function() CLng(sql("SELECT count(*) FROM movimientos_bodega WHERE descripcion LIKE @p0", "%cotización " & numero & " %"))
        sql("UPDATE parametros SET requerir_existencias_al_vender = true")
        Using f As New Gui.EditarCotizacion(cot)
            llamar(f, "OnLoad", EventArgs.Empty)
            ' Opens the warehouse choice with warehouse 0 as origin and the new warehouse as
            ' destination, then accepts.
            Dim mover = Sub()
                            llamar(f, "MovimientoDeBodegaToolStripMenuItem_Click", f, EventArgs.Empty)
                            Dim bodegas = ctl(Of Form)(f, "f_bodegas")
                            ctl(Of ComboBox)(bodegas, "comboOrigen").SelectedValue = 0
                            ctl(Of ComboBox)(bodegas, "comboDestino").SelectedValue = destino
                            ctl(Of Button)(bodegas, "btnAceptar").PerformClick()
                        End Sub
            mover()
            Dim faltan = ctl(Of List(Of Cotizacion.faltanteMovimiento))(ctl(Of Form)(f, "f_faltantes"), "lista")
            Assert.Equal(b, faltan.Single().codigo)
            ' The second product needs 30 and has 20, so 10 are missing. The first has enough, and
            ' the service is not counted.
            Assert.Equal(10D, faltan.Single().faltante)
            ' With a shortage, no movement is made.
            Assert.Equal(0L, movimientos())
            ctl(Of Form)(f, "f_faltantes").Close()

            ' Lowered to 15, which the 20 in stock covers.
            lineaB.cantidad = 15
            lineaB.update()
            mover()
            Assert.Equal(1L, movimientos())
            Dim mov = CInt(sql("SELECT id FROM movimientos_bodega WHERE descripcion LIKE @p0", "%cotización " & numero & " %"))
            Assert.Equal(destino, CInt(sql("SELECT bodega_destino FROM movimientos_bodega WHERE id = @p0", mov)))
            ' The movement's lines are the 10 and the 15 of the two inventory products; the
            ' service is left out.
            Assert.Equal({10D, 15D}, Dal.Pg.Query.tabla("SELECT cantidad FROM lineas_movimientos_bodega WHERE movimiento_bodega = " & mov & " ORDER BY cantidad", "t").Rows.Cast(Of DataRow)().Select(Function(x) CDec(x(0))).ToArray())
            ctl(Of Form)(f, "f_movimiento").Close()
        End Using
    End Sub
#End Region

#Region "Consignación"
    <Fact>
    Public Sub Recibo_de_consignacion_vale_sus_lineas_y_muestra_su_precio_unitario()
        Dim proveedor = CInt(sql("INSERT INTO contactos (empresa, nit) VALUES ('DISTRIBUIDORA', '1234567-9') RETURNING id"))
        Dim codigo = producto(80D)
        ' The product is marked as on consignment.
        Dim idProducto = CInt(sql("UPDATE productos SET es_consignacion = true WHERE codigo = @p0 RETURNING id", codigo))
        Dim r As New ReciboConsignacion()
        r.serie = "RC"
        r.numero = unico()
        r.contacto = proveedor
        r.bodega = 0
        r.fecha_emision = diaLibre()
        r.insert()
        Using f As New Gui.EditarLineasReciboConsignacion(New ReciboConsignacion(r.id), False, False)
            llamar(f, "OnLoad", EventArgs.Empty)
            ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = idProducto
            Dim cantidad As Object = ctl(Of Object)(f, "txtCantidad")
            Dim subtotal As Object = ctl(Of Object)(f, "txtSubtotal")
            cantidad.Numero = 10D
            ' 10 units with a line total of 500.
            subtotal.Numero = 500D
            llamar(f, "guardar")
        End Using
        ' A line's monto is its total: the receipt is worth it, the unit price is worked back.
        Assert.Equal(500D, New ReciboConsignacion(r.id).monto)
        Dim linea = ReciboConsignacion.lineas(r.id).Rows(0)
        Assert.Equal(50D, CDec(linea("precio_consignacion")))
        Assert.Equal(500D, CDec(linea("subtotal")))
    End Sub

    ''' <summary>
    ''' Operar → Devolución consignación: a printed return takes no lines; an open one takes its
    ''' consignment products and is printed with them.
    ''' </summary>
    <Fact>
    Public Sub Devolucion_de_consignacion_guarda_sus_lineas_y_se_imprime()
        Dim proveedor = CInt(sql("INSERT INTO contactos (empresa, nit) VALUES (@p0, '1234567-9') RETURNING id", unico("PROVEEDOR ")))
        Dim codigo = producto(40D)
        Dim idProducto = CInt(sql("UPDATE productos SET es_consignacion = true WHERE codigo = @p0 RETURNING id", codigo))
        Dim d As New DevolucionConsignacion()
        d.serie = "DC"
        d.numero = unico()
        d.contacto = proveedor
        d.bodega = 0
        d.fecha_emision = diaLibre()
        d.descripcion = "DEVUELTO AL PROVEEDOR"
        d.insert()
        ' First a printed return, which refuses the line, then an open one, which takes it.
        For Each impresa In {True, False}
            Using f As New Gui.EditarLineasDevolucionConsignacion(New DevolucionConsignacion(d.id), False, impresa)
                f.Show()
                ctl(Of ComboBox)(f, "cbbCodigo").SelectedValue = idProducto
                Dim cantidad As Object = ctl(Of Object)(f, "txtCantidad")
                cantidad.Numero = 3D
                Dim mensajes = conMensajes(Sub() llamar(f, "guardar"))
                ' The printed pass gives one message mentioning "impresa", and the open pass gives
                ' none.
                If impresa Then Assert.Contains("impresa", mensajes.Single()) Else Assert.Empty(mensajes)
            End Using
        Next
        ' Only the open pass saved its 3 units.
        Assert.Equal(3D, CDec(sql("SELECT sum(cantidad) FROM consignacion_lineas_devoluciones WHERE devolucion = @p0", d.id)))
        Using f As New Gui.EditarDevolucionConsignacion(d.id)
            f.Show()
            ' The report opens with no messages, and its text holds the product code and the
            ' description.
            Assert.Empty(conMensajes(Sub() llamar(f, "ver_reporte")))
            Dim vista = Application.OpenForms.OfType(Of PreviewReport)().Last()
            Dim texto = vista.ReportViewer.Document.ToString()
            vista.Close()
            Assert.Contains(codigo, texto)
            Assert.Contains("DEVUELTO AL PROVEEDOR", texto)
        End Using
    End Sub

    ''' <summary>
    ''' The line windows of a consignment receipt and return are titled with their document.
    ''' </summary>
    <Fact>
    Public Sub Lineas_de_consignacion_se_titulan_con_su_documento()
        Dim proveedor = CInt(sql("INSERT INTO contactos (empresa, nit) VALUES (@p0, '1234567-9') RETURNING id", unico("CONSIGNANTE ")))
        Dim r As New ReciboConsignacion()
        r.serie = "RC"
        r.numero = unico()
        r.contacto = proveedor
        r.bodega = 0
        r.fecha_emision = diaLibre()
        r.insert()
        Dim d As New DevolucionConsignacion()
        d.serie = "DC"
        d.numero = unico()
        d.contacto = proveedor
        d.bodega = 0
        d.fecha_emision = diaLibre()
        d.insert()
        Using f As New Gui.EditarLineasReciboConsignacion(New ReciboConsignacion(r.id), False, False)
            ' The receipt's lines window is titled with its number.
            Assert.Equal("Detalle Recibo de consignación No." & r.numero, f.Text)
        End Using
        Using f As New Gui.EditarLineasDevolucionConsignacion(New DevolucionConsignacion(d.id), False, False)
            Assert.Equal("Detalle Devolución No." & d.numero, f.Text)
        End Using
    End Sub
#End Region

#Region "Mantenimiento"
    ''' <summary>
    ''' Series → Nueva Serie → Recibo de Venta: the pre-printed receipt series is saved with a line
    ''' limit, so a sale of that series takes its lines (Detalle, Abierto) and the series opens again.
    ''' </summary>
    <Fact>
    Public Sub Serie_de_recibo_de_venta_tiene_limite_de_lineas_y_su_venta_recibe_lineas()
        Dim nombre = unico("R")
        Using series As New Gui.Series()
            series.Show()
            ' The Recibo menu opens a series editor, which is found as the most recently opened
            ' EditarSerieVenta.
            ctl(Of ToolStripMenuItem)(series, "ReciboToolStripMenuItem").PerformClick()
            Dim es = Application.OpenForms.OfType(Of Gui.EditarSerieVenta)().Last()
            ctl(Of Control)(es, "txtSerie").Text = nombre
            conMensajes(Sub() llamar(es, "guardar"))
            es.Close()
        End Using
        ' The series is saved under the sales receipt document type and is not electronic.
        Dim s = SerieVenta.por_serie(nombre, TiposDocumento.ReciboVenta)
        Assert.False(s.es_electronica)
        Using e As New Gui.EditarSerieVenta(s.id)
            ' A line limit of 100 is loaded when the series is opened again.
            Assert.Equal(100D, ctl(Of NumericUpDown)(e, "numericLineas").Value)
        End Using
        ' A sale of the receipt's document type, numbered in that series.
        Dim v As New Venta() With {.tipo_documento = TiposDocumento.ReciboVenta, .serie = s.serie, .serie_id = s.id, .nit = "CF",
            .nombre = "CONSUMIDOR FINAL", .direccion = "CIUDAD", .tasa_dolares = 7.8D}
        v.fecha_emision = diaLibre()
        v.fecha_contable = v.fecha_emision
        v.numero = Venta.siguiente(v.fecha_emision, v.tipo_documento, v.serie)
        v.insert()
        Using f As New Gui.EditarLineasVenta(v, True)
            f.Show()
            ' An open line with a description and a price of 50.
            ctl(Of CheckBox)(f, "chkAbierto").Checked = True
            ctl(Of Control)(f, "txtDescripcion").Text = "SERVICIO"
            Dim precio As Object = ctl(Of Object)(f, "txtPrecio")
            precio.Numero = 50D
            Assert.Empty(conMensajes(Sub() ctl(Of Button)(f, "btnGuardar").PerformClick()))
        End Using
        ' The sale's lines add up to the 50 of the open line.
        Assert.Equal(50D, CDec(sql("SELECT sum(monto) FROM lineas_ventas WHERE venta = @p0", v.id)))
    End Sub

    ''' <summary>
    ''' Series: with a type chosen, a search by name lists only that type's series, even where a
    ''' series of another type bears the same name.
    ''' </summary>
    <Fact>
    Public Sub Series_buscadas_por_nombre_respetan_el_tipo_elegido()
        Dim factura = nuevaSerie("B")
        ' A quotation series with the same name as the invoice series.
        Dim cotizacion As New SerieVenta() With {.serie = factura.serie, .tipo = SerieVenta.Tipos.Cotizacion,
            .tipo_documento = TiposDocumento.Cotizacion, .lineas = 1000, .inactiva = False}
        cotizacion.insert()
        Using series As New Gui.Series()
            series.Show()
            ctl(Of ComboBox)(series, "comboTipo").SelectedItem = SerieVenta.Series.Factura
            ctl(Of Control)(series, "txtBuscar").Text = factura.serie
            Dim filas = ctl(Of DataGridView)(series, "dgvLista").Rows.Cast(Of DataGridViewRow)()
            ' Filtered by the invoice type, the search lists only the invoice series' id.
            Assert.Equal({factura.id}, filas.Select(Function(r) CInt(r.Cells("id").Value)).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub Serie_de_cotizacion_repetida_se_guarda_al_corregir_el_nombre()
        Dim nombre = unico("Q")
        Using f As New Gui.EditarSerieCotizacion()
            ctl(Of Control)(f, "txtSerie").Text = nombre
            ' The first series with this name is saved.
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        Dim otro = unico("Q")
        Using f As New Gui.EditarSerieCotizacion()
            ctl(Of Control)(f, "txtSerie").Text = nombre
            ' A second series with the same name gives exactly one message and is not saved.
            Assert.Single(conMensajes(Sub() llamar(f, "guardar")))
            ctl(Of Control)(f, "txtSerie").Text = otro
            ' After the name is changed, the save goes through.
            conMensajes(Sub() llamar(f, "guardar"))
        End Using
        ' Exactly one series has the new name.
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM series WHERE serie = @p0", otro)))
    End Sub

    ''' <summary>
    ''' A saved quote series downloads the shipped quote layout with "Bajar Original".
    ''' </summary>
    <Fact>
    Public Sub Serie_de_cotizacion_baja_el_formato_original_de_cotizaciones()
        Dim ruta = Path.Combine(Path.GetTempPath(), "original-" & Guid.NewGuid().ToString("N") & ".rst")
        Using f As New Gui.EditarSerieCotizacion()
            f.Show()
            ctl(Of Control)(f, "txtSerie").Text = unico("Q")
            ' The series is saved first, so that the original layout can be downloaded.
            conMensajes(Sub() llamar(f, "guardar"))
            Dim mensajes = conArchivo(ruta, Sub() ctl(Of Button)(f, "btnOriginal").PerformClick())
            Assert.Contains(mensajes, Function(m) m.StartsWith("Formato guardado con éxito."))
        End Using
        ' The file written holds exactly the quotation layout's formato_original from the formatos
        ' table.
        Assert.Equal(CStr(sql("SELECT formato_original FROM formatos WHERE tipodoc = 'cotizaciones'")), File.ReadAllText(ruta))
    End Sub

    ''' <summary>
    ''' Operación → Importar → Excel de Ventas: "Ignorar primera fila" takes the first row as the
    ''' columns' titles and leaves it out of the rows; unticked, the first row is a row of data.
    ''' </summary>
    <Fact>
    Public Sub Excel_de_ventas_ignora_la_primera_fila_solo_si_se_marca()
        Dim archivo = Path.Combine(Path.GetTempPath(), "ventas-" & Guid.NewGuid().ToString("N") & ".xls")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Ventas")
        ' Two rows in the first column: a title, then one value.
        hoja.CreateRow(0).CreateCell(0).SetCellValue("Serie")
        hoja.CreateRow(1).CreateCell(0).SetCellValue("A")
        Using fs = File.Create(archivo)
            libro.Write(fs)
        End Using
        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of ToolStripMenuItem)(f, "ExcelToolStripMenuItem").PerformClick()
            Dim imp = Application.OpenForms.OfType(Of Gui.ImportarExcelVentas)().Last()
            Dim titulos = ctl(Of CheckBox)(imp, "chkTitulos")
            ' With the box ticked the first row is the title, so one row of data remains.
            titulos.Checked = True
            ctl(Of TextBox)(imp, "txtArchivo").Text = archivo
            llamar(imp, "leerArchivo")
            Assert.StartsWith("1 fila", ctl(Of Control)(imp, "lblDetectado").Text)
            ' The title becomes the text of item 1 in the series column's options.
            Assert.Equal("Serie", ctl(Of ComboBox)(imp, "cbbOpcionSerie").GetItemText(ctl(Of ComboBox)(imp, "cbbOpcionSerie").Items(1)))
            titulos.Checked = False
            ' Unticking alone, without reading the file again, counts the first row as data,
            ' giving two rows.
            Assert.StartsWith("2 filas", ctl(Of Control)(imp, "lblDetectado").Text)
            imp.Close()
        End Using
    End Sub

    <Fact>
    Public Sub Vencimientos_y_proveedores_de_tarjeta_se_crean_y_eliminan()
        ' A random number of days from 100 to 998, so the term does not collide with a fixed one.
        Dim dias = azar.Next(100, 999)
        Dim v As New Vencimiento() With {.dias = dias, .nombre = dias & " DÍAS"}
        v.insert()
        Assert.True(Vencimiento.existe(dias))
        Assert.Equal(dias & " DÍAS", New Vencimiento(dias).nombre)
        ' Inserting the same number of days again raises the duplicate key exception.
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() v.insert())
        v.delete()
        Assert.False(Vencimiento.existe(dias))

        Dim nombre = "VISA " & azar.Next(1000, 9999)
        ' The provider is constructed and then given the name as its id, with a commission of 3.5.
        Dim p As New ProveedorTarjeta("") With {.id = nombre, .comision = 3.5D}
        p.insert()
        Assert.Equal(3.5D, New ProveedorTarjeta(nombre).comision)
        ' The full list holds the new provider by its id.
        Assert.Contains(nombre, ProveedorTarjeta.lista_completa().Rows.Cast(Of DataRow)().Select(Function(x) CStr(x("id"))))
        p.delete()
    End Sub
#End Region
End Class

End Namespace
