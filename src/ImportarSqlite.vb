''' <summary>
''' Imports sales, contacts and products from a SQLite file into the PostgreSQL database in two
''' phases that share this instance's lists and id maps. leer_archivo runs first on a background
''' worker. It counts rows, copies each id into id_original, then sorts sales, clients, products and
''' categories into new or already-present lists, recording original-to-destination id pairs for
''' matches. importar then works inside one PostgreSQL transaction: it saves the new clients,
''' categories and products, writes the new sales with their lines and returns translated through
''' those maps, and recalculates average cost from the earliest new sale date. catalogo is a
''' separate shared routine that only upserts categories and products.
''' </summary>
Public Class ImportarSqlite
    ''' <summary>
    ''' Row counts from analizar_contenido_archivo; their sum is the denominator reportarProgreso
    ''' uses for the whole checking phase.
    ''' </summary>
    Public total_ventas_detectadas As Integer
    Public total_clientes_detectados As Integer
    Public total_productos_detectados As Integer
    ''' <summary>
    ''' Lists typed as Object but filled with Contacto, Producto, Venta or Categoria instances; the
    ''' For Each loops in importar cast their items back to those types.
    ''' </summary>
    Public clientes_nuevos As Generic.List(Of Object)
    Public clientes_existentes As Generic.List(Of Object)
    Public productos_nuevos As Generic.List(Of Object)
    Public productos_existentes As Generic.List(Of Object)
    Public ventas_nuevas As Generic.List(Of Object)
    Public ventas_existentes As Generic.List(Of Object)
    ''' <summary>
    ''' Earliest fecha_emision among new sales; it starts at the default Date value, which the
    ''' comparison in comprobar_ventas treats as "not set yet".
    ''' </summary>
    Dim minFechaVenta As Date
    Public categorias_nuevas As Generic.List(Of Object)
    ''' <summary>
    ''' Running count of rows checked across the ventas, clientes and productos passes, so progress
    ''' keeps climbing from one stage to the next instead of restarting.
    ''' </summary>
    Dim progresoComprobacion As Integer
    ''' <summary>
    ''' Warehouse and seller written onto every imported sale in importar, replacing what get_venta
    ''' read from the file.
    ''' </summary>
    Public bodegaOrigen As Integer
    Public vendedor As Integer
    Public crearMovimientoBodega As Boolean

    ''' <summary>
    ''' Path of the SQLite file that importar opens itself; it must be the same file whose
    ''' connection was passed to leer_archivo.
    ''' </summary>
    Public archivo As String
    ''' <summary>
    ''' Maps an id_original from the file to the matching id in PostgreSQL. Comprobar_* fills these
    ''' maps for records that already exist, and importar adds an entry for each record it saves.
    ''' </summary>
    Dim idProductosExistentes As Generic.Dictionary(Of Integer, Integer)
    Dim idClientesExistentes As Generic.Dictionary(Of Integer, Integer)
    Dim idVentasExistentes As Generic.Dictionary(Of Integer, Integer)
    Dim bgworkerComprobar As System.ComponentModel.BackgroundWorker
    Dim bgworkerImportar As System.ComponentModel.BackgroundWorker

    ' === File reading ====
    Public Sub New()
        reset()
    End Sub

    ''' <summary>
    ''' Checking phase. Any exception cancels the worker and is rethrown, so the caller sees both
    ''' the cancellation and the original error. The result lists are not cleared here, so call
    ''' reset before checking a second file with the same instance.
    ''' </summary>
    Public Sub leer_archivo(ByVal cn As SQLite.SQLiteConnection, ByRef bgworker As System.ComponentModel.BackgroundWorker)
        bgworkerComprobar = bgworker

        progresoComprobacion = 0

        ' The maps are recreated only here, so importar depends on leer_archivo having run first
        ' on this instance.
        idVentasExistentes = New Generic.Dictionary(Of Integer, Integer)
        idClientesExistentes = New Generic.Dictionary(Of Integer, Integer)
        idProductosExistentes = New Generic.Dictionary(Of Integer, Integer)

        Try
            ' Must run first: it sets the totals that reportarProgreso divides by and fills
            ' id_original, which get_venta and the comprobar_* queries read.
            analizar_contenido_archivo(cn)
            comprobar_ventas(cn)
            comprobar_clientes(cn)
            comprobar_productos(cn)
            comprobar_categorias(cn)
        Catch ex As Exception
            bgworker.CancelAsync()
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Counts are taken before progress starts. Ventas is counted by id, contactos by distinct id
    ''' and productos by distinct codigo, so the checking loops may visit a different number of rows
    ''' than this sum.
    ''' </summary>
    Public Sub analizar_contenido_archivo(ByVal cn As SQLite.SQLiteConnection)
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand("SELECT COUNT(id) FROM ventas", cn)
        total_ventas_detectadas = nz_integer(cmd.ExecuteScalar)

        cmd.CommandText = "SELECT COUNT(id) FROM (SELECT DISTINCT id FROM contactos)"
        total_clientes_detectados = nz_integer(cmd.ExecuteScalar)

        cmd.CommandText = "SELECT COUNT(*) FROM (SELECT DISTINCT codigo FROM productos)"
        total_productos_detectados = nz_integer(cmd.ExecuteScalar)

        bgworkerComprobar.ReportProgress(0, "Detectando")


        'establecer los valores originales 
        cmd.CommandText = "UPDATE ventas SET id_original=id"
        cmd.ExecuteNonQuery()
        cmd.CommandText = "UPDATE contactos SET id_original=id"
        cmd.ExecuteNonQuery()
        cmd.CommandText = "UPDATE productos SET id_original=id"
        cmd.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' VB's / yields a Double here, and the product is converted to Integer. Example: 10 sales, 5
    ''' clients and 5 products give a total of 20, so cuenta = 5 reports 100 × 5/20 = 25.
    ''' </summary>
    Private Sub reportarProgreso(ByVal cuenta As Integer, ByVal etapa As String)
        bgworkerComprobar.ReportProgress(100 * (cuenta / (total_ventas_detectadas + total_clientes_detectados + total_productos_detectados)), etapa)
    End Sub

    ''' <summary>
    ''' Reads the file twice: the first pass maps every serie/tipo_documento pair to an existing
    ''' SerieVenta id, and the second pass decides for each numbered sale whether it already exists.
    ''' </summary>
    Private Sub comprobar_ventas(ByVal cn As SQLite.SQLiteConnection)
        Dim series As Generic.Dictionary(Of String, Integer) = New Generic.Dictionary(Of String, Integer)
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT serie, tipo_documento FROM ventas"
        Dim rdr As IDataReader = cmd.ExecuteReader()
        While rdr.Read()
            ' The key joins the series text and the document type with "-", for example "A-1" for
            ' series A and type 1.
            Dim serieEncontrada As SerieVenta = SerieVenta.por_serie(rdr.GetString(0), rdr.GetInt32(1))
            Dim key As String = serieEncontrada.serie & "-" & rdr.GetInt32(1)
            If Not series.ContainsKey(key) Then
                series.Add(key, serieEncontrada.id)
            End If
        End While
        rdr.Close()

        cmd.CommandText = "SELECT DISTINCT serie, numero, id_original, tipo_documento FROM ventas WHERE numero IS NOT NULL"
        rdr = cmd.ExecuteReader()
        While rdr.Read()
            ' A sale counts as existing when Venta.por_numero finds one with the same serie and
            ' numero; only rows with a non-null numero are considered.
            Dim v As Venta = Venta.por_numero(nz_string(rdr.GetValue(0)), rdr.GetString(1))
            If v Is Nothing Then

                ' id_original is selected as column 2, so get_venta loads the full row for that
                ' source sale.
                Dim nuevaVenta As Venta = get_venta(cn, rdr.GetInt64(2))

                Dim serie As String = rdr.GetString(0)
                Dim tipo As Integer = rdr.GetInt32(3)
                Dim key As String = serie & "-" & tipo

                ' A new sale whose series and type have no SerieVenta stops the whole check with a
                ' message telling the user where to create the series.
                If Not series.ContainsKey(key) Then
                    Throw New Exception(String.Format("No existe la serie {0} tipo {1}. Para poder importar las ventas hay que crearla en Operación -> Mantenimiento -> Series.", serie, TipoDocumento.nombre_tipo(tipo)))
                End If

                nuevaVenta.serie_id = series(key)

                ventas_nuevas.Add(nuevaVenta)
                ' The Nothing test covers the first new sale, when minFechaVenta still holds its
                ' default value. After that, only earlier dates replace it.
                If minFechaVenta = Nothing Or nuevaVenta.fecha_emision < minFechaVenta Then
                    minFechaVenta = nuevaVenta.fecha_emision
                End If
            Else
                ventas_existentes.Add(v)
            End If

            progresoComprobacion += 1

            reportarProgreso(progresoComprobacion, "Ventas")
        End While
        rdr.Close()
    End Sub

    ''' <summary>
    ''' Builds one Venta from the row whose id_original matches. If no row matches, the object keeps
    ''' the Integer.MinValue id it was built with.
    ''' </summary>
    Private Function get_venta(ByVal cn As SQLite.SQLiteConnection, ByVal id As Long) As Venta
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT id, " & _
                "                numero, " & _
                "                fecha_emision, " & _
                "                fecha_operacion, " & _
                "                usuario, " & _
                "                concepto, " & _
                "                nombre, " & _
                "                tipo_documento, " & _
                "                anulado, " & _
                "                serie, " & _
                "                fecha_contable, " & _
                "                fiscal, " & _
                "                monto, " & _
                "                apertura, " & _
                "                iva, " & _
                "                nit, " & _
                "                direccion, " & _
                "                telefono, " & _
                "                cliente, " & _
                "                vence, " & _
                "                vendedor, " & _
                "                pago_efectivo, " & _
                "                pago_tarjeta, " & _
                "                proveedor_tarjeta, " & _
                "                pago_cheque, " & _
                "                detalle_cheque, " & _
                "                descuento, " & _
                "                comision_tarjeta, " & _
                "                impresa, " & _
                "                entrega_inmediata, " & _
                "                detalle_tarjeta, " & _
                "                comision, " & _
                "                origen, " & _
                "                solicitante, " & _
                "                proyecto, " & _
                "                libro_iva, " & _
                "                empresa, " & _
                "                retencion, " & _
                "                lista_precios, " & _
                "                pago_dolares, " & _
                "                tasa_dolares, " & _
                "                retencion_isr, " & _
                "                bodega, " & _
                "                fel_uuid, " & _
                "                fel_timestamp_emision, " & _
                "                fel_serie, " & _
                "                fel_numero, " & _
                "                fel_timestamp_certificador, " & _
                "                fel_nit_certificador, " & _
                "                fel_nombre_certificador " & _
                "FROM ventas WHERE id_original = " & id.ToString()

        ' SingleRow reads at most one row, even though the query uses SELECT DISTINCT.
        Dim rdr As SQLite.SQLiteDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)

        Dim nueva As Venta = New Venta(Integer.MinValue)
        While rdr.Read()
            nueva.id = rdr.GetInt32(0)
            ' numero, nombre and serie are upper-cased as they are read. Columns 20, 33, 34, 37,
            ' 38, 41 and 42 are selected but never read. Vendedor and lista_precios are set to
            ' fixed values rather than taken from the file.
            nueva.numero = rdr.GetString(1).ToUpper()
            nueva.fecha_emision = Date.Parse(rdr.GetString(2))
            nueva.fecha_operacion = Date.Parse(rdr.GetString(3))
            nueva.usuario = rdr.GetString(4)
            nueva.concepto = nz_string(rdr.GetValue(5))
            nueva.nombre = nz_string(rdr.GetValue(6)).ToUpper()
            nueva.tipo_documento = rdr.GetInt32(7)
            nueva.anulado = rdr.GetBoolean(8)
            nueva.serie = rdr.GetString(9).ToUpper()
            nueva.fecha_contable = Date.Parse(rdr.GetString(10))
            nueva.fiscal = rdr.GetBoolean(11)
            nueva.monto = rdr.GetDecimal(12)
            nueva.apertura = rdr.GetBoolean(13)
            nueva.iva = rdr.GetDecimal(14)
            nueva.nit = nz_string(rdr.GetValue(15))
            nueva.direccion = nz_string(rdr.GetValue(16))
            nueva.telefono = nz_string(rdr.GetValue(17))
            ' Holds the file's contact id for now; importar later swaps it for the PostgreSQL
            ' contact id through idClientesExistentes.
            nueva.idReferenciaContacto = nz_integer(rdr.GetValue(18))
            nueva.vence = nz_integer(rdr.GetValue(19))
            nueva.vendedor = 1
            nueva.pago_efectivo = nz_decimal(rdr.GetValue(21))
            nueva.pago_tarjeta = nz_decimal(rdr.GetValue(22))
            nueva.proveedor_tarjeta = nz_string(rdr.GetValue(23))
            nueva.pago_cheque = nz_decimal(rdr.GetValue(24))
            nueva.detalle_cheque = nz_string(rdr.GetValue(25))
            nueva.descuento = nz_decimal(rdr.GetValue(26))
            nueva.comision_tarjeta = nz_decimal(rdr.GetValue(27))
            nueva.impresa = rdr.GetBoolean(28)
            nueva.entrega_inmediata = rdr.GetBoolean(29)
            nueva.detalle_tarjeta = nz_string(rdr.GetValue(30))
            nueva.comision = nz_decimal(rdr.GetValue(31))
            nueva.origen = rdr.GetInt32(32)
            nueva.libro_iva = rdr.GetInt32(35)
            nueva.empresa = rdr.GetInt32(36)
            nueva.lista_precios = 0
            nueva.pago_dolares = nz_decimal(rdr.GetValue(39))
            nueva.tasa_dolares = nz_decimal(rdr.GetValue(40))
            nueva.fel_uuid = nz_string(rdr.GetValue(43))
            nueva.fel_timestamp_emision = nz_date(rdr.GetValue(44))
            nueva.fel_serie = nz_string(rdr.GetValue(45))
            nueva.fel_numero = nz_string(rdr.GetValue(46))
            nueva.fel_timestamp_certificador = nz_date(rdr.GetValue(47))
            nueva.fel_nit_certificador = nz_string(rdr.GetValue(48))
            nueva.fel_nombre_certificador = nz_string(rdr.GetValue(49))
        End While
        rdr.Close()
        cmd.Dispose()

        Return nueva
    End Function


    ''' <summary>
    ''' A contact matches an existing one when Contacto.por_nombres finds the same nombres,
    ''' apellidos, empresa and direccion. Null columns pass through nz_string first.
    ''' </summary>
    Private Sub comprobar_clientes(ByVal cn As SQLite.SQLiteConnection)
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT nombres, apellidos, empresa, direccion, id_original FROM contactos"
        Dim rdr As IDataReader = cmd.ExecuteReader()
        While rdr.Read()
            Dim idClienteOriginal As Integer = rdr.GetInt32(4)
            Dim c As Contacto = Contacto.por_nombres(nz_string(rdr.GetValue(0)), nz_string(rdr.GetValue(1)), nz_string(rdr.GetValue(2)), nz_string(rdr.GetValue(3)))
            If c Is Nothing Then
                ' New contacts keep their file id in c.id; importar reads that id before saving so
                ' it can record the pair.
                clientes_nuevos.Add(get_cliente(cn, idClienteOriginal))
            Else
                clientes_existentes.Add(c)
                ' Dictionary.Add throws on a duplicate key. Two distinct name rows sharing one
                ' id_original would therefore fail here.
                idClientesExistentes.Add(idClienteOriginal, c.id)
            End If

            progresoComprobacion += 1

            reportarProgreso(progresoComprobacion, "Clientes")
        End While
        rdr.Close()
    End Sub

    ''' <summary>
    ''' Loads one contact by id. Because analizar_contenido_archivo copied id into id_original, this
    ''' matches the id_original passed in.
    ''' </summary>
    Private Function get_cliente(ByVal cn As SQLite.SQLiteConnection, ByVal id As Long) As Contacto
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT id, " & _
                "                nombres, " & _
                "                apellidos, " & _
                "                nit, " & _
                "                nombre_factura, " & _
                "                direccion_factura, " & _
                "                ultima_actualizacion, " & _
                "                nacimiento, " & _
                "                sexo, " & _
                "                direccion, " & _
                "                zona, " & _
                "                municipio, " & _
                "                direccion2, " & _
                "                titulo, " & _
                "                telefono, " & _
                "                celular, " & _
                "                fax, " & _
                "                email, " & _
                "                email_alterno, " & _
                "                empresa, " & _
                "                direccion_envio, " & _
                "                zona_envio, " & _
                "                direccion2_envio, " & _
                "                municipio_envio, " & _
                "                observaciones_envios, " & _
                "                notas, " & _
                "                direccion_cobro, " & _
                "                zona_cobro, " & _
                "                municipio_cobro, " & _
                "                direccion2_cobro, " & _
                "                observaciones_cobro, " & _
                "                lista_precios, " & _
                "                telefono_factura " & _
                "FROM contactos WHERE id = " & id.ToString()

        Dim rdr As SQLite.SQLiteDataReader = cmd.ExecuteReader()

        ' With no matching row, the Contacto keeps the Integer.MinValue id it was built with.
        ' Nullable columns are read through the nz_* helpers.
        Dim cliente As Contacto = New Contacto(Integer.MinValue)
        While rdr.Read()
            cliente.id = rdr.GetInt32(0)
            cliente.nombres = nz_string(rdr.GetValue(1))
            cliente.apellidos = nz_string(rdr.GetValue(2))
            cliente.nit = nz_string(rdr.GetValue(3))
            cliente.nombre_factura = nz_string(rdr.GetValue(4))
            cliente.direccion_factura = nz_string(rdr.GetValue(5))
            cliente.ultima_actualizacion = nz_date(rdr.GetValue(6))
            cliente.nacimiento = nz_date(rdr.GetValue(7))
            cliente.sexo = nz_string(rdr.GetValue(8))
            cliente.direccion = nz_string(rdr.GetValue(9))
            cliente.zona = nz_string(rdr.GetValue(10))
            cliente.municipio = nz_integer(rdr.GetValue(11))
            cliente.direccion2 = nz_string(rdr.GetValue(12))
            cliente.titulo = nz_string(rdr.GetValue(13))
            cliente.telefono = nz_string(rdr.GetValue(14))
            cliente.celular = nz_string(rdr.GetValue(15))
            cliente.fax = nz_string(rdr.GetValue(16))
            cliente.email = nz_string(rdr.GetValue(17))
            cliente.email_alterno = nz_string(rdr.GetValue(18))
            cliente.empresa = nz_string(rdr.GetValue(19))
            cliente.direccion_envio = nz_string(rdr.GetValue(20))
            cliente.zona_envio = nz_string(rdr.GetValue(21))
            cliente.direccion2_envio = nz_string(rdr.GetValue(22))
            cliente.municipio_envio = nz_integer(rdr.GetValue(23))
            cliente.observaciones_envios = nz_string(rdr.GetValue(24))
            cliente.notas = nz_string(rdr.GetValue(25))
            cliente.direccion_cobro = nz_string(rdr.GetValue(26))
            cliente.zona_cobro = nz_string(rdr.GetValue(27))
            cliente.municipio_cobro = nz_integer(rdr.GetValue(28))
            cliente.direccion2_cobro = nz_string(rdr.GetValue(29))
            cliente.observaciones_cobro = nz_string(rdr.GetValue(30))
            cliente.lista_precios = nz_integer(rdr.GetValue(31))
            cliente.telefono_factura = nz_string(rdr.GetValue(32))
        End While
        rdr.Close()

        Return cliente
    End Function


    ''' <summary>
    ''' Products are matched on codigo only, through Producto.por_codigo. A codigo that appears
    ''' under several id_original values produces one row per value.
    ''' </summary>
    Private Sub comprobar_productos(ByVal cn As SQLite.SQLiteConnection)
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT codigo, id_original FROM productos"
        Dim rdr As IDataReader = cmd.ExecuteReader()
        While rdr.Read()
            Dim p As Producto = Producto.por_codigo(rdr.GetString(0))
            Dim idProductoOriginal As Integer = rdr.GetInt32(1)
            If p Is Nothing Then
                productos_nuevos.Add(get_producto(cn, idProductoOriginal))
            Else
                productos_existentes.Add(p)
                ' Records the existing product's PostgreSQL id against each file id, so lines and
                ' returns that point at that file id resolve during importar.
                idProductosExistentes.Add(idProductoOriginal, p.id)
            End If

            progresoComprobacion += 1

            reportarProgreso(progresoComprobacion, "Productos")
        End While

        rdr.Close()
    End Sub

    ''' <summary>
    ''' p.id receives the file id from column 8; importar reads it as the original id before
    ''' inserting.
    ''' </summary>
    Private Function get_producto(ByVal cn As SQLite.SQLiteConnection, ByVal id As Long) As Producto
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT nombre, " & _
                "                categoria, " & _
                "                precio, " & _
                "                lleva_inventario, " & _
                "                costo_servicio, " & _
                "                es_insumo, " & _
                "                mensaje, " & _
                "                codigo, " & _
                "                id, " & _
                "                desactivado, " & _
                "                minimo, " & _
                "                maximo, " & _
                "                es_compuesto, " & _
                "                limite_descuento, " & _
                "                limite_descuento_tipo " & _
                "FROM productos WHERE id = " & id.ToString()

        Dim rdr As SQLite.SQLiteDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)

        Dim p As Producto = New Producto(Integer.MinValue)
        While rdr.Read()
            p.nombre = nz_string(rdr.GetValue(0))
            p.categoria = nz_string(rdr.GetValue(1))
            p.precio = nz_decimal(rdr.GetValue(2))
            p.lleva_inventario = nz_boolean(rdr.GetValue(3))
            p.costo_servicio = nz_decimal(rdr.GetValue(4))
            p.es_insumo = nz_boolean(rdr.GetValue(5))
            p.mensaje = nz_string(rdr.GetValue(6))
            p.codigo = nz_string(rdr.GetValue(7))
            p.id = nz_integer(rdr.GetValue(8))
            p.desactivado = nz_boolean(rdr.GetValue(9))
            p.minimo = nz_decimal(rdr.GetValue(10))
            p.maximo = nz_decimal(rdr.GetValue(11))
            p.es_compuesto = nz_boolean(rdr.GetValue(12))
            p.limite_descuento = nz_decimal(rdr.GetValue(13))
            p.limite_descuento_tipo = nz_string(rdr.GetValue(14))
        End While
        rdr.Close()

        Return p
    End Function

    ''' <summary>
    ''' Null categories are skipped. Names with no existing Categoria become new ones whose id is
    ''' the category name itself.
    ''' </summary>
    Private Sub comprobar_categorias(ByVal cn As SQLite.SQLiteConnection)
        Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(cn)
        cmd.CommandText = "SELECT DISTINCT categoria FROM productos"
        Dim rdr As IDataReader = cmd.ExecuteReader()
        While rdr.Read()
            If rdr.IsDBNull(0) Then Continue While
            Dim c As Categoria = Categoria.por_nombre(rdr.GetString(0))
            If c Is Nothing Then
                c = New Categoria("")
                c.id = rdr.GetString(0)
                categorias_nuevas.Add(c)
            End If
        End While
        rdr.Close()
    End Sub

    ' === Import ====
    Public Sub importar(ByRef bgworker As System.ComponentModel.BackgroundWorker)
        Dim cn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection("Data Source=" & archivo)
        Dim cn_pg As Npgsql.NpgsqlConnection = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Dim trans As Npgsql.NpgsqlTransaction = Nothing

        ' New products are counted twice, once for insertion and once for the cost recalculation.
        ' Example: 2 clients, 3 new products, 5 sales and 4 existing products give 2 + 3 + 5 + (3
        ' + 4) = 17 steps.
        Dim total_items_importables As Integer = clientes_nuevos.Count + productos_nuevos.Count + ventas_nuevas.Count + (productos_nuevos.Count + productos_existentes.Count)
        Dim imported_items As Integer = 0

        Dim codigos As Generic.List(Of String) = New Generic.List(Of String)

        Try
            cn.Open()
            cn_pg.Open()
            trans = cn_pg.BeginTransaction

            Dim cmd As Npgsql.NpgsqlCommand = cn_pg.CreateCommand()
            ' SET LOCAL keeps this application_name only until the current transaction ends.
            cmd.CommandText = "SET LOCAL application_name = 'skipcostos';"
            cmd.ExecuteNonQuery()

            ' Clients go first so that idClientesExistentes holds their new ids before any sale is
            ' translated.
            For Each c As Contacto In clientes_nuevos
                Dim idClienteOriginal As Integer = c.id
                c.guardar(cn_pg)
                ' Reads c.id after guardar as the destination id, so the map relies on guardar
                ' leaving the stored id on the object.
                idClientesExistentes.Add(idClienteOriginal, c.id)
                imported_items = imported_items + 1
                bgworker.ReportProgress(100 * (imported_items / total_items_importables))
            Next

            ' Categories are saved before products, which refer to them by name in categoria.
            For Each c As Categoria In categorias_nuevas
                c.guardar(cn_pg)
            Next

            For Each p As Producto In productos_nuevos

                ' codigos tracks what this run has already inserted. A repeated codigo from
                ' another id_original is inserted only once.
                If codigos.Contains(p.codigo) = False Then
                    Dim idProductoOriginal As Integer = p.id
                    p.insert(cn_pg)
                    codigos.Add(p.codigo)
                    idProductosExistentes.Add(idProductoOriginal, p.id)
                Else
                    ' The first entry in list order with the same codigo is the one inserted
                    ' earlier. Its id is taken as the destination for this duplicate, and p.id is
                    ' set to it so the cost step later uses that id.
                    For Each q As Producto In productos_nuevos
                        If q.codigo = p.codigo Then
                            idProductosExistentes.Add(p.id, q.id)
                            p.id = q.id
                            Exit For
                        End If
                    Next
                End If

                imported_items = imported_items + 1
                bgworker.ReportProgress(100 * (imported_items / total_items_importables))
            Next


            For Each v As Venta In ventas_nuevas
                Dim idVentaOriginal As Integer = v.id
                If v.tiene_cliente Then
                    ' The lookup throws if the sale's contact is missing from the map, and that
                    ' failure rolls back the whole import.
                    v.idReferenciaContacto = idClientesExistentes(v.idReferenciaContacto)
                Else
                    v.idReferenciaContacto = Integer.MinValue
                End If
                v.usuario = Dal.Pg.ConnString.usuario
                v.fecha_operacion = Dal.Pg.Servidor.fecha()
                v.bodega = bodegaOrigen
                v.vendedor = vendedor
                ' The sale is saved before its lines because each line and return needs v.id as
                ' its parent.
                v.guardar(cn_pg, True)
                idVentasExistentes.Add(idVentaOriginal, v.id)

                ' The resource query is formatted with {0} as the new sale id and {1} as the
                ' original id. Columns 1 to 5 of its rows are read below.
                Dim cmd2 As SQLite.SQLiteCommand = New SQLite.SQLiteCommand(String.Format(My.Resources.qry_importar_lineas_ventas, v.id, idVentaOriginal), cn)
                Dim rdr2 As SQLite.SQLiteDataReader = cmd2.ExecuteReader()

                While rdr2.Read()
                    Dim linea As LineaVenta = New LineaVenta(Integer.MinValue)
                    linea.idRelacion = v.id
                    linea.cantidad = rdr2.GetDecimal(1)
                    linea.monto = rdr2.GetDecimal(2)
                    linea.descuento = rdr2.GetDecimal(3)
                    linea.descripcion = nz_string(rdr2.GetValue(4))
                    ' A null product column leaves the line with no product. Otherwise the file's
                    ' product id is translated, and an unknown id throws.
                    If Not IsDBNull(rdr2.GetValue(5)) Then
                        linea.producto = idProductosExistentes.Item(rdr2.GetInt32(5))
                    End If

                    linea.guardar(cn_pg)
                End While
                rdr2.Close()

                cmd2.CommandText = String.Format(My.Resources.qry_importar_devoluciones_ventas, v.id, idVentaOriginal)
                rdr2 = cmd2.ExecuteReader()

                While rdr2.Read()
                    Dim dv As DevolucionVenta = New DevolucionVenta(Integer.MinValue)
                    dv.venta = v.id
                    dv.cantidad = rdr2.GetDecimal(1)
                    dv.monto = rdr2.GetDecimal(2)
                    ' Unlike lines, a return always needs a product, and its id must be in
                    ' idProductosExistentes.
                    dv.producto = idProductosExistentes.Item(rdr2.GetInt32(3))

                    dv.insert(cn_pg)

                End While
                rdr2.Close()
                cmd2.Dispose()


                imported_items = imported_items + 1
                bgworker.ReportProgress(100 * (imported_items / total_items_importables))
            Next

            ' Reuses the command from the SET LOCAL statement, with one prepared parameter for the
            ' product. If there were no new sales, minFechaVenta is still the default Date and is
            ' formatted as 0001-01-01.
            cmd.CommandText = String.Format("SELECT calcular_costo_promedio(@producto, '{0}'::DATE)", minFechaVenta.ToString("yyyy-MM-dd"))
            Dim prod_param As Npgsql.NpgsqlParameter = New Npgsql.NpgsqlParameter("@producto", NpgsqlTypes.NpgsqlDbType.Integer)
            cmd.Parameters.Add(prod_param)
            cmd.Prepare()

            ' Cost is recalculated for every product touched, existing and new, from the earliest
            ' imported sale date onward.
            For Each p As Producto In productos_existentes
                prod_param.Value = p.id
                cmd.ExecuteNonQuery()
                imported_items = imported_items + 1
                bgworker.ReportProgress(100 * (imported_items / total_items_importables))
            Next

            For Each p As Producto In productos_nuevos
                prod_param.Value = p.id
                cmd.ExecuteNonQuery()
                imported_items = imported_items + 1
                bgworker.ReportProgress(100 * (imported_items / total_items_importables))
            Next

            ' Commit happens only after every save and every cost call has succeeded. Any
            ' exception before it rolls back everything written to PostgreSQL.
            trans.Commit()

        Catch ex As Exception
            If trans IsNot Nothing Then
                trans.Rollback()
            End If
            Throw
        Finally
            cn_pg.Close()
            cn.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Clears the counts, lists and progress counter. It does not touch minFechaVenta, the id maps
    ''' or the settings fields.
    ''' </summary>
    Public Sub reset()
        total_ventas_detectadas = 0
        total_clientes_detectados = 0
        total_productos_detectados = 0
        ventas_nuevas = New Generic.List(Of Object)
        clientes_nuevos = New Generic.List(Of Object)
        productos_nuevos = New Generic.List(Of Object)
        categorias_nuevas = New Generic.List(Of Object)
        ventas_existentes = New Generic.List(Of Object)
        clientes_existentes = New Generic.List(Of Object)
        productos_existentes = New Generic.List(Of Object)
        progresoComprobacion = 0
    End Sub

    ''' <summary>
    ''' Standalone catalog load that needs no instance state: it inserts missing categories and
    ''' upserts products by codigo inside one transaction.
    ''' </summary>
    Public Shared Sub catalogo(ByVal archivo As String, ByVal bworker As ComponentModel.BackgroundWorker)
        Dim cn As SQLite.SQLiteConnection = New SQLite.SQLiteConnection("Data Source=" & archivo)
        cn.Open()
        Dim cn_pg As Npgsql.NpgsqlConnection = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Dim tran As Npgsql.NpgsqlTransaction
        cn_pg.Open()
        tran = cn_pg.BeginTransaction

        Try
            'categorias
            Dim qryCategorias As String = "INSERT INTO categorias (id) VALUES(@categoria) ON CONFLICT(id) DO NOTHING;"

            Dim cmd As SQLite.SQLiteCommand = New SQLite.SQLiteCommand("SELECT DISTINCT categoria FROM productos", cn)
            ' SequentialAccess requires columns to be read in order; each row here reads only
            ' column 0.
            Dim rdr As SQLite.SQLiteDataReader = cmd.ExecuteReader(CommandBehavior.SequentialAccess)
            Dim cmd_pg As Npgsql.NpgsqlCommand
            cmd_pg = New Npgsql.NpgsqlCommand
            cmd_pg.Connection = cn_pg
            cmd_pg.Transaction = tran
            cmd_pg.CommandText = qryCategorias
            Dim categoria_param As Npgsql.NpgsqlParameter = cmd_pg.Parameters.Add("@categoria", NpgsqlTypes.NpgsqlDbType.Text)
            If rdr.HasRows Then

                While rdr.Read()
                    Dim categoria As Object = rdr.GetValue(0)
                    If Not IsDBNull(categoria) Then
                        categoria_param.Value = categoria.ToString()
                        cmd_pg.ExecuteNonQuery()
                    End If
                End While
            End If
            rdr.Close()

            'productos
            cmd.CommandText = "SELECT count(*) FROM productos"
            Dim total As Integer = nz_integer(cmd.ExecuteScalar)

            ' Every value is sent as text and cast in SQL. On a codigo conflict the row is
            ' overwritten, and es_insumo, minimo and maximo are always reset to FALSE, 0 and 0.
            Dim qryProductos As String = "INSERT INTO productos (codigo, categoria, nombre, precio, lleva_inventario, desactivado, es_insumo, minimo, maximo) VALUES(@codigo, @categoria, @nombre, @precio::numeric, @lleva_inventario::bool, @desactivado::bool, FALSE, 0, 0) ON CONFLICT (codigo) DO UPDATE SET codigo=@codigo, categoria=@categoria, nombre=@nombre, precio=@precio::numeric, lleva_inventario=@lleva_inventario::bool, desactivado=@desactivado::bool, es_insumo=FALSE, minimo=0, maximo=0;"


            cmd.CommandText = "SELECT codigo, categoria, nombre, precio, lleva_inventario, desactivado FROM productos ORDER BY codigo"

            rdr = cmd.ExecuteReader(CommandBehavior.SequentialAccess)
            Dim curr As Integer = 0
            If rdr.HasRows Then
                cmd_pg = New Npgsql.NpgsqlCommand
                cmd_pg.Connection = cn_pg
                cmd_pg.Transaction = tran
                cmd_pg.CommandText = qryProductos
                ' The parameters are added in the same order as the SELECT columns, so
                ' Parameters(i) receives column i.
                For Each nombre_param As String In {"@codigo", "@categoria", "@nombre", "@precio", "@lleva_inventario", "@desactivado"}
                    cmd_pg.Parameters.Add(nombre_param, NpgsqlTypes.NpgsqlDbType.Text)
                Next
                While rdr.Read()
                    For i As Integer = 0 To 5
                        ' Invariant culture keeps decimals formatted with "." so that the
                        ' ::numeric cast accepts them.
                        cmd_pg.Parameters(i).Value = Convert.ToString(rdr.GetValue(i), Globalization.CultureInfo.InvariantCulture)
                    Next
                    ' Progress is reported before each insert. Example: with total = 200, row
                    ' index 50 reports 100 × 50/200 = 25. An empty table skips this block, so
                    ' total = 0 is never divided by.
                    bworker.ReportProgress(100 * (curr / total))
                    cmd_pg.ExecuteNonQuery()
                    curr = curr + 1
                End While
            End If

            ' If there were no product rows, cmd_pg is still the category command, and clearing
            ' removes its parameter before the statements below reuse it.
            cmd_pg.Parameters.Clear()

            'unidades
            cmd_pg.CommandText = "INSERT INTO conversiones_producto (producto, nombre, cantidad) " & _
                "SELECT productos.id, 'UNIDADES', 1 FROM productos " & _
                "LEFT JOIN conversiones_producto ON productos.id = conversiones_producto.producto " & _
                "WHERE productos.lleva_inventario AND conversiones_producto.id IS NULL;"
            cmd_pg.ExecuteNonQuery()


            ' Fills nulls in es_compuesto and costo_servicio, which the product upsert above never
            ' sets.
            cmd_pg.CommandText = "UPDATE productos SET es_compuesto = FALSE WHERE es_compuesto IS NULL"
            cmd_pg.ExecuteNonQuery()
            cmd_pg.CommandText = "UPDATE productos SET costo_servicio=0 WHERE costo_servicio IS NULL"
            cmd_pg.ExecuteNonQuery()

            tran.Commit()

        Catch ex As SQLite.SQLiteException
            ' Only SQLite and Npgsql exceptions trigger an explicit rollback here. Both
            ' connections are closed in every case.
            tran.Rollback()
            Throw ex
        Catch ex As Npgsql.NpgsqlException
            tran.Rollback()
            Throw ex
        Finally
            cn.Close()
            cn_pg.Close()
        End Try

    End Sub

End Class
