''' <summary>
''' Operations and purchases: the day's operations (Operacion), purchases, expenses, special
''' invoices, purchases in dollars, supplier notes, purchase orders, expense categories,
''' withholdings, journal entries and the imports. Each test makes its own rows through the
''' program's classes (plain INSERTs only for other areas' catalogues) in the database that .ci/db
''' loads; open months are 2025-2027 there.
''' </summary>
Public Class OperacionTests

    Public Sub New()
        Base.conectar()
    End Sub

#Region "Ayudas"
    Private Shared Function sql(texto As String, ParamArray valores() As Object) As Object
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            Using cm As New NpgsqlCommand(texto, cn)
                For i = 0 To valores.Length - 1
                    cm.Parameters.AddWithValue("@p" & i, If(valores(i), DBNull.Value))
                Next
                Return cm.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Function ctl(Of T)(f As Object, nombre As String) As T
        Dim p = f.GetType().GetProperty(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        If p IsNot Nothing Then Return CType(p.GetValue(f, Nothing), T)
        Return CType(f.GetType().GetField(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic).GetValue(f), T)
    End Function

    Private Shared Function llamar(f As Object, metodo As String, ParamArray args() As Object) As Object
        Dim m = f.GetType().GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic) _
                 .First(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = args.Length)
        Return m.Invoke(f, args)
    End Function

    Private Shared ReadOnly hoy As Date = New Date(2026, 3, 10)
    Private Shared contador As Integer = 0

    ''' <summary>A number no other test uses.</summary>
    Private Shared Function unico(prefijo As String) As String
        contador += 1
        Return prefijo & Date.Now.Ticks.ToString.Substring(10) & contador
    End Function

    Private Shared Function cuenta(codigo As String, Optional nombre As String = Nothing) As Integer
        Dim id = sql("SELECT id FROM cuentas_contables WHERE codigo = @p0", codigo)
        If id IsNot Nothing Then Return CInt(id)
        Return CInt(sql("INSERT INTO cuentas_contables (codigo, nombre) VALUES (@p0, @p1) RETURNING id", codigo, If(nombre, "Cuenta " & codigo)))
    End Function

    ''' <summary>The general accounts the automatic entries use.</summary>
    Private Shared Sub asociaciones()
        sql("UPDATE asociaciones_generales SET iva_cobrar = @p0, cuentas_pagar = @p1, caja = @p2, inventario = @p3, exento = @p4 WHERE id = 1",
            cuenta("1.1.5", "IVA por cobrar"), cuenta("2.1.1", "Proveedores"), cuenta("1.1.1", "Caja"),
            cuenta("1.1.4", "Inventario"), cuenta("5.9.9", "Exento"))
    End Sub

    Private Shared Function producto(codigo As String) As Integer
        Dim id = CInt(sql("INSERT INTO productos (codigo, nombre, precio) VALUES (@p0, @p1, 10) RETURNING id", codigo, "Producto " & codigo))
        sql("INSERT INTO conversiones_producto (producto, nombre, cantidad) VALUES (@p0, 'UNIDADES', 1)", id)
        Return id
    End Function

    Private Shared Function nuevaCompra(Optional es_compra As Boolean = True, Optional tipo As Integer = 4,
                                        Optional nit As String = "1234567", Optional vence As Integer = 0,
                                        Optional fecha As Date = Nothing, Optional monto As Decimal = 0) As Compra
        If fecha = Nothing Then fecha = hoy
        Dim c As New Compra
        c.es_compra = es_compra
        c.tipo_documento = tipo
        c.serie = "A"
        c.numero = unico("N")
        c.nit = nit
        c.nombre = "PROVEEDOR " & nit
        c.fecha_emision = fecha
        c.fecha_contable = fecha
        c.fecha_operacion = fecha
        c.usuario = "operador"
        c.vence = vence
        c.libro_iva = 3
        c.iva = 0.12D
        c.egreso = If(es_compra, -1, 0)
        c.bodega = 1
        c.empresa = Sesion.empresa.id
        c.monto = monto
        c.insert()
        Return c
    End Function

    Private Shared Sub linea(compra As Compra, idProducto As Integer, cantidad As Decimal, monto As Decimal)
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
        Dim mia = nuevaCompra()
        Dim otra = nuevaCompra(es_compra:=False)
        sql("UPDATE compras SET usuario = 'admin' WHERE id = @p0", otra.id)

        Using f As New Gui.Operacion()
            f.Show()
            ctl(Of DateTimePicker)(f, "dtFiltro").Value = hoy
            llamar(f, "cargar_lista")
            Dim filas = ctl(Of DataGridView)(f, "dgvLista").Rows.Cast(Of DataGridViewRow)()
            Dim fila = filas.Single(Function(r) CInt(r.Cells("id").Value) = mia.id)
            Assert.Equal("Compra", CStr(fila.Cells("tipo").Value))
            Assert.Equal(4, CInt(fila.Cells("tipo_doc").Value))
            Assert.DoesNotContain(filas, Function(r) CInt(r.Cells("id").Value) = otra.id)

            ctl(Of TextBox)(f, "txtBuscar").Text = mia.numero
            Assert.Equal(1, ctl(Of DataGridView)(f, "dgvLista").Rows.Count)
            ctl(Of TextBox)(f, "txtBuscar").Text = "no existe ese"
            Assert.Equal(0, ctl(Of DataGridView)(f, "dgvLista").Rows.Count)
        End Using

        ' What a row's Del does: the document that the row's tipo and tipo_doc name deletes itself.
        TipoDocumento.get_documento(mia.id, "Compra", 4).delete()
        Assert.Null(sql("SELECT id FROM compras WHERE id = @p0", mia.id))
    End Sub
#End Region

#Region "Compras"
    <Fact>
    Public Sub Compra_suma_sus_lineas_mueve_existencias_y_genera_partida_cuadrada()
        asociaciones()
        Dim p1 = producto(unico("C"))
        Dim p2 = producto(unico("C"))
        Dim c = nuevaCompra(vence:=30)
        linea(c, p1, 10, 112)
        linea(c, p2, 2, 22.4D)
        c.actualizarMonto()

        Assert.Equal(134.4D, c.monto)
        Assert.Equal(134.4D, c.bienes)
        Assert.Equal(10D, CDec(sql("SELECT SUM(cantidad) FROM existencias_bodega WHERE producto = @p0", p1)))

        c.generar_lineas()
        Assert.Equal(134.4D, c.total_debe)
        Assert.Equal(134.4D, c.total_haber)
        ' A credit purchase is owed to the supplier; the IVA is 134.40 - 120.00.
        Assert.Equal(134.4D, CDec(sql("SELECT haber FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", c.id, cuenta("2.1.1"))))
        Assert.Equal(14.4D, CDec(sql("SELECT debe FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", c.id, cuenta("1.1.5"))))
    End Sub

    <Fact>
    Public Sub Compra_repetida_o_en_mes_cerrado_es_rechazada()
        Dim c = nuevaCompra()
        Dim repetida As New Compra
        repetida.es_compra = True
        repetida.tipo_documento = 4
        repetida.serie = c.serie
        repetida.numero = c.numero
        repetida.nit = c.nit
        repetida.fecha_contable = hoy
        Assert.Throws(Of Dal.LlaveDuplicadaException)(Sub() repetida.insert())

        Assert.Throws(Of MesCerradoException)(Sub() nuevaCompra(fecha:=New Date(2020, 5, 1)))
    End Sub

    <Fact>
    Public Sub Descuento_general_rebaja_las_lineas_y_cero_lo_deshace()
        Dim c = nuevaCompra()
        linea(c, producto(unico("D")), 1, 200)
        Compra.aplicar_descuento(c.id, 0.1D, 0)
        c.actualizarMonto()
        Assert.Equal(180D, c.monto)
        Compra.aplicar_descuento(c.id, 0, 0)
        c.actualizarMonto()
        Assert.Equal(200D, c.monto)
    End Sub

    <Fact>
    Public Sub Gasto_asociado_a_compra_entra_en_el_costo_de_sus_lineas()
        Dim c = nuevaCompra()
        linea(c, producto(unico("G")), 4, 100)
        Dim gasto = nuevaCompra(es_compra:=False, nit:="555", monto:=112)

        Using f As New Gui.EditarCompraGastosAsociados(New Compra(c.id))
            f.Show()
            llamar(f, "gasto_seleccionado", CObj(gasto.id))
            ' The expense's net amount is what it can still add to purchases.
            Assert.Equal(100D, ctl(Of General.Controles.TextBoxDecimal)(f, "txtMonto").Numero)
            ctl(Of General.Controles.TextBoxDecimal)(f, "txtMonto").Numero = 60
            llamar(f, "agregar")
        End Using

        Assert.Equal(60D, New Compra(c.id).total_gastos_asociados)
        Assert.Equal(40D, New Compra(gasto.id).saldo_por_asociar_con_compras)
        Dim l = Compra.lineas(c.id).Rows(0)
        Assert.Equal(60D, CDec(l("gastos")))
        Assert.Equal(160D, CDec(l("total")))
    End Sub

    <Fact>
    Public Sub Compra_facturada_en_una_orden_no_se_elimina()
        Dim c = nuevaCompra()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        o.insert()
        o.compra = c.id
        o.update()

        Dim ex = Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Compra(c.id).delete())
        Assert.Contains(o.numero, ex.Message)
    End Sub
#End Region

#Region "Gastos, facturas especiales y compras en dólares"
    <Fact>
    Public Sub Gasto_repartido_en_proyectos_no_se_borra_con_un_proyecto_cerrado()
        Dim g = nuevaCompra(es_compra:=False, monto:=500)
        Dim proyecto = CInt(sql("INSERT INTO proyectos (codigo, descripcion) VALUES (@p0, 'Obra') RETURNING id", unico("PR")))
        Dim l = g.nueva_linea()
        l.padre = g.id
        l.proyecto = proyecto
        l.monto = 200
        l.insert()
        Dim gasto As New Compra(g.id)
        Assert.Equal(1, gasto.cantidad_lineas_proyectos)
        Assert.Equal(300D, gasto.por_asignar_a_proyectos)

        sql("UPDATE proyectos SET fecha_fin = '2026-03-31' WHERE id = @p0", proyecto)
        Assert.Throws(Of ProyectoCerradoException)(Sub() gasto.delete())
    End Sub

    <Fact>
    Public Sub Factura_especial_retiene_isr_e_iva_y_su_partida_cuadra()
        asociaciones()
        Dim egreso As New Egreso
        egreso.nombre = unico("Servicios ")
        egreso.insert()

        ' An earlier special invoice whose entry shows where the IVA and ISR withheld are credited.
        Dim anterior = nuevaCompra(es_compra:=False, tipo:=21, monto:=1120)
        anterior.isr = 0.05D
        anterior.egreso = egreso.id
        anterior.update()
        For Each l In {({cuenta("6.1.1", "Servicios"), 1000, 0}), ({cuenta("1.1.5"), 120, 0}),
                       ({cuenta("2.1.5", "IVA retenido"), 0, 120}), ({cuenta("2.1.6", "ISR retenido"), 0, 50}),
                       ({cuenta("1.1.1"), 0, 950})}
            Dim lp = New Compra(anterior.id).new_linea()
            lp.padre = anterior.id
            lp.cuenta_contable = l(0)
            lp.debe = l(1)
            lp.haber = l(2)
            lp.insert()
        Next

        Dim f = nuevaCompra(es_compra:=False, tipo:=21, monto:=2240)
        f.isr = 0.05D
        f.egreso = egreso.id
        f.update()
        f = New Compra(f.id)
        Assert.Equal(100D, f.calcularISR())
        Assert.Equal(240D, f.total_iva())
        Assert.Equal(1900D, f.totalPago)

        f.generar_lineas()
        Assert.Equal(2240D, f.total_debe)
        Assert.Equal(2240D, f.total_haber)
        Assert.Equal(100D, CDec(sql("SELECT haber FROM lineas_partidas_compras WHERE padre = @p0 AND cuenta_contable = @p1", f.id, cuenta("2.1.6"))))
    End Sub

    <Fact>
    Public Sub Factura_especial_impresa_no_se_modifica_ni_se_borra()
        Dim f As New Compra(nuevaCompra(es_compra:=False, tipo:=21, monto:=100).id)
        f.impresa = True
        f.update(False, True)
        Dim impresa As New Compra(f.id)
        impresa.concepto = "otro"
        ' EditarFacturaEspecial saves through the checked update.
        Assert.Throws(Of ImpresoException)(Sub() impresa.update(False, False))
        Assert.Throws(Of ImpresoException)(Sub() impresa.delete())
    End Sub

    <Fact>
    Public Sub Compra_en_dolares_se_guarda_con_id_de_documento_y_lleva_partida()
        Dim c As New CompraDolares
        c.numero = unico("D")
        c.nombre = "SUPPLIER INC"
        c.fecha = hoy
        c.monto = 250
        c.usuario = "operador"
        c.insert()
        Assert.Equal(250D, New CompraDolares(c.id).monto)
        Assert.Equal("Compra en dólares", CStr(sql("SELECT tipo FROM operaciones WHERE id = @p0 AND tipo_doc = 19", c.id)))

        Dim l = c.new_linea()
        l.padre = c.id
        l.cuenta_contable = cuenta("1.1.4")
        l.debe = 1950
        l.insert()
        Assert.Equal(1950D, New CompraDolares(c.id).total_debe)
    End Sub
#End Region

#Region "Notas de proveedor"
    <Fact>
    Public Sub Nota_de_credito_toma_el_monto_de_sus_compras_y_rebaja_lo_que_se_debe()
        asociaciones()
        Dim nit = unico("NIT")
        Dim c = nuevaCompra(nit:=nit, monto:=560)
        ' The supplier's last expense entry tells where the net of the note goes.
        Dim g = nuevaCompra(es_compra:=False, nit:=nit, monto:=112)
        Dim lp = g.new_linea()
        lp.padre = g.id
        lp.cuenta_contable = cuenta("6.1.2", "Compras varias")
        lp.debe = 100
        lp.insert()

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
        l.nota_compra = n.id
        l.compra = c.id
        l.monto = 112
        l.insert()

        n = New NotaCompra(n.id)
        Assert.Equal(112D, n.monto)
        Assert.Equal(448D, New Compra(c.id).por_asociar)

        n.generar_lineas()
        Assert.Equal(112D, n.total_debe)
        Assert.Equal(112D, n.total_haber)
        Assert.Equal(100D, CDec(sql("SELECT haber FROM lineas_partidas_notas_compras WHERE padre = @p0 AND cuenta_contable = @p1", n.id, cuenta("6.1.2"))))

        Dim cerrada As New NotaCompra(n.id)
        cerrada.fecha_contable = New Date(2020, 1, 1)
        Assert.Throws(Of MesCerradoException)(Sub() cerrada.update())
    End Sub
#End Region

#Region "Órdenes de compra"
    <Fact>
    Public Sub Orden_de_compra_crea_su_compra_y_se_duplica()
        Dim proveedor = CInt(sql("INSERT INTO contactos (nombres, nit, nombre_factura) VALUES ('Juan', '778899', 'JUAN SA') RETURNING id"))
        Dim p = producto(unico("O"))
        Dim o As New OrdenCompra
        o.numero = OrdenCompra.siguiente_numero()
        o.proveedor = proveedor
        o.fecha_emision = hoy
        o.tasa = 1
        o.insert()
        Dim l As New LineaOrdenCompra
        l.idRelacion = o.id
        l.producto = p
        l.cantidad = 3
        l.monto = 90
        l.insert()
        o.actualizarMonto()
        Assert.Equal(90D, New OrdenCompra(o.id).monto)

        Dim c = o.crearCompra()
        Assert.Equal("778899", c.nit)
        Dim compra As New Compra(c.id)
        Assert.Equal(90D, compra.monto)
        Assert.Equal(3D, CDec(sql("SELECT cantidad FROM lineas_compras WHERE compra = @p0", c.id)))

        Dim copia = o.duplicar()
        Assert.NotEqual(o.numero, copia.numero)
        Assert.Equal(90D, New OrdenCompra(copia.id).monto)
    End Sub

    <Fact>
    Public Sub Orden_enviada_sin_aprobar_es_rechazada()
        Dim o As New OrdenCompra
        o.numero = unico("OC")
        o.fecha_emision = hoy
        o.fecha_envio = hoy
        Dim ex = Assert.Throws(Of DORSANIA.Exception)(Sub() o.insert())
        Assert.Contains("aprobación", ex.Message)
    End Sub
#End Region

#Region "Categorías de gasto"
    <Fact>
    Public Sub Categoria_de_gasto_se_crea_desde_su_editor_y_se_lista()
        Dim nombre = unico("PAPELERIA ")
        Using f As New Gui.EditarEgreso()
            f.Show()
            ctl(Of TextBox)(f, "txtNombre").Text = nombre
            llamar(f, "guardar")
        End Using
        Dim lista = Egreso.lista()
        Assert.Contains(lista.Rows.Cast(Of DataRow)(), Function(r) CStr(r("nombre")) = nombre)
        Assert.DoesNotContain(lista.Rows.Cast(Of DataRow)(), Function(r) CInt(r("id")) <= 0)
    End Sub
#End Region

#Region "Retenciones"
    <Fact>
    Public Sub Retencion_iva_emitida_suma_lo_retenido_en_sus_compras_y_no_se_borra_en_uso()
        Dim nit = unico("R")
        Dim c1 = nuevaCompra(nit:=nit, monto:=1120)
        Dim c2 = nuevaCompra(nit:=nit, monto:=560)
        Dim r As New Retencion
        r.tipo_documento = TiposDocumento.RetencionIvaEmitida
        r.numero = unico("RI")
        r.nit = nit
        r.emision = hoy
        r.fecha_contable = hoy
        r.insert()
        Assert.Equal(2, r.documentos_por_asociar().Rows.Count)

        For Each x In {(c1.id, 18D), (c2.id, 9D)}
            Dim c As New Compra(x.Item1)
            c.retencion = r.id
            c.retenido = x.Item2
            c.update()
        Next
        Using cn As New NpgsqlConnection(Dal.Pg.ConnString.ConString)
            cn.Open()
            r.actualizarMonto(cn)
        End Using
        Assert.Equal(27D, New Retencion(r.id).monto)
        Assert.Equal(2, r.lineas().Rows.Count)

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
        c.insert()
        Dim r As New Retencion
        r.tipo_documento = Retencion.tipos_documento.isr_no_residente
        r.numero = unico("NR")
        r.emision = hoy
        r.fecha_contable = hoy
        r.monto = 250
        r.insert()
        c.retencion_isr = r.id
        c.update()
        Assert.Equal(c.id, r.ref_compra_dolares().id)
        Assert.Equal("Retención ISR No Residentes", CStr(sql("SELECT tipo FROM operaciones WHERE id = @p0", r.id)))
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
        For Each l In {({cuenta("1.1.1"), 75, 0}), ({cuenta("2.1.1"), 0, 75})}
            Dim lp = p.new_linea()
            lp.padre = p.id
            lp.cuenta_contable = l(0)
            lp.debe = l(1)
            lp.haber = l(2)
            lp.insert()
        Next
        Dim copia = DirectCast(p.duplicar(), Poliza)
        Assert.NotEqual(p.id, copia.id)
        Assert.Equal(2, copia.cantidad_lineas)
        Assert.Equal(75D, copia.total_debe)
        Assert.Equal(0D, copia.saldo)
    End Sub

    <Fact>
    Public Sub Partida_de_un_documento_se_genera_al_abrirla_si_no_tiene_lineas()
        asociaciones()
        Dim c = nuevaCompra()
        linea(c, producto(unico("P")), 1, 56)
        Dim compra As New Compra(c.id)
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
    Private Shared Function archivo(extension As String, lineas As String) As String
        Dim ruta = IO.Path.Combine(IO.Path.GetTempPath(), unico("dorsania-") & extension)
        IO.File.WriteAllText(ruta, lineas, New System.Text.UTF8Encoding(False))
        Return ruta
    End Function

    <Fact>
    Public Sub Perfil_de_documentos_sat_importa_los_gastos_del_archivo()
        Dim nit = unico("S")
        Dim ruta = archivo(".csv", "Fecha,Autorizacion,Tipo,Serie,Numero,NIT,Nombre,Moneda,Total,IVA,Estado" & vbLf &
                                   "2026-03-02T10:00:00,ABC-1,FACT,F1,101," & nit & ",""FERRETERIA, S.A."",GTQ,112.00,12.00,Vigente" & vbLf &
                                   "05/03/2026,ABC-2,FPEQ,F1,102," & nit & ",FERRETERIA,GTQ,50.00,0,Vigente" & vbLf &
                                   "06/03/2026,ABC-3,FACT,F1,103," & nit & ",FERRETERIA,GTQ,80.00,0,Anulado" & vbLf &
                                   "Total,,,,,,,,242.00,," & vbLf)
        Dim perfil As New PerfilImportacion(CInt(PerfilImportacion.lista(PerfilImportacion.Destinos.DocumentosSAT).Rows(0)("id")))

        Dim prueba = perfil.importarArchivo(ruta, True)
        Assert.Contains("Filas leídas: 3", prueba)
        Assert.Contains("no se guardó", prueba)
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0", nit)))

        Dim log = perfil.importarArchivo(ruta, False)
        Assert.Contains("1. Gastos de los documentos recibidos: 2 filas", log)
        Assert.Equal(112D, CDec(sql("SELECT monto FROM compras WHERE nit = @p0 AND numero = '101'", nit)))
        Assert.Equal("FERRETERIA, S.A.", CStr(sql("SELECT nombre FROM compras WHERE nit = @p0 AND numero = '101'", nit)))
        Assert.Equal(7, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '102'", nit)))
        ' A second run finds the documents already there.
        Assert.Contains(": 0 filas", perfil.importarArchivo(ruta, False))
    End Sub

    <Fact>
    Public Sub Perfil_con_un_paso_que_falla_no_importa_nada()
        Dim id = PerfilImportacion.duplicar(CInt(PerfilImportacion.lista(PerfilImportacion.Destinos.DocumentosSAT).Rows(0)("id")))
        Dim perfil As New PerfilImportacion(id)
        Dim paso As New AccionPerfilImportacion
        paso.perfil = id
        paso.orden = PerfilImportacion.orden_ultima_accion(id) + 1
        paso.descripcion = "Paso roto"
        paso.comando = "INSERT INTO tabla_que_no_existe SELECT 1"
        paso.insert()
        Dim nit = unico("F")
        Dim ruta = archivo(".csv", "h" & vbLf & "2026-03-02,A,FACT,F,1," & nit & ",X,GTQ,10,0,Vigente" & vbLf)

        Dim log = perfil.importarArchivo(ruta, False)
        Assert.Contains("Error", log)
        Assert.Equal(0L, CLng(sql("SELECT count(*) FROM compras WHERE nit = @p0", nit)))
    End Sub

    <Fact>
    Public Sub Excel_de_agencia_virtual_crea_notas_gastos_y_omite_anulados()
        Dim nit = unico("AV")
        Dim libro As New NPOI.HSSF.UserModel.HSSFWorkbook()
        Dim hoja = libro.CreateSheet("Hoja1")
        Dim filas = {
            {"Fecha", "Concepto", "Tipo", "Serie", "Numero", "NIT", "Nombre", "Moneda", "Monto", "Estado"},
            {"2026-03-04", "Compra de papel", "FACT", "A", "11", nit, "LIBRERIA", "GTQ", "224", "No"},
            {"2026-03-04", "Taxi", "FPEQ", "B", "12", nit, "TAXI", "GTQ", "40", "No"},
            {"2026-03-04", "Devolución", "NCRE", "C", "13", nit, "LIBRERIA", "GTQ", "0", "No"},
            {"2026-03-04", "Error", "FACT", "A", "14", nit, "LIBRERIA", "GTQ", "99", "Si"}}
        For i = 0 To filas.GetLength(0) - 1
            Dim r = hoja.CreateRow(i)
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
            ctl(Of CheckBox)(f, "chkSegunEmision").Checked = True
            llamar(f, "leerArchivo")
            Dim docs = f.crearDocs()
            Assert.Equal(3, docs.Count)
            ctl(Of ImportarXls)(f, "m_importar").importar(docs, Nothing, False)
        End Using

        Assert.Equal(224D, CDec(sql("SELECT monto FROM compras WHERE nit = @p0 AND numero = '11'", nit)))
        Assert.Equal(7, CInt(sql("SELECT libro_iva FROM compras WHERE nit = @p0 AND numero = '12'", nit)))
        Assert.Equal(1L, CLng(sql("SELECT count(*) FROM notas_compras WHERE nit = @p0", nit)))
        Assert.Null(sql("SELECT id FROM compras WHERE nit = @p0 AND numero = '14'", nit))
    End Sub

    <Fact>
    Public Sub Hojas_de_la_aplicacion_en_linea_se_importan_si_no_hay_errores()
        Dim empresa = unico("EMP")
        Dim nit = unico("H")
        Dim idEmpresa = CInt(sql("INSERT INTO hojas.empresas (nombre) VALUES (@p0) RETURNING id", empresa))
        Dim contacto = CInt(sql("INSERT INTO contactos (nombres, nit) VALUES ('Luis', @p0) RETURNING id", nit))
        Dim ordinaria = producto(unico("HO"))
        Dim doble = producto(unico("HD"))
        sql("INSERT INTO encargados_servicios (contacto, ordinarias, dobles) VALUES (@p0, @p1, @p2)", contacto, ordinaria, doble)
        Dim codigo = unico("PRY")
        sql("INSERT INTO proyectos (codigo) VALUES (@p0)", codigo)
        sql("INSERT INTO hojas.registros (empresa, fecha, hora_inicio, hora_fin, empleado, proyecto) VALUES (@p0, '2026-03-02', '08:00', '12:00', @p1, @p2)", idEmpresa, nit, codigo)
        sql("INSERT INTO hojas.registros (empresa, fecha, hora_inicio, hora_fin, empleado, proyecto) VALUES (@p0, '2026-03-03', '08:00', '10:00', @p1, 'NO-EXISTE')", idEmpresa, nit)

        Dim consulta = String.Format("SELECT * FROM importar_hojas_errores({0}, {1}, {2})", fix(New Date(2026, 3, 1)), fix(New Date(2026, 3, 31)), fix(empresa))
        Assert.Equal(1, Dal.Pg.Query.tabla(consulta, "tabla").Rows.Count)
        Assert.ThrowsAny(Of System.Exception)(Sub() sql("SELECT count(*) FROM importar_hojas('2026-03-01', '2026-03-31', @p0, NULL, NULL, 0)", empresa))

        sql("UPDATE hojas.registros SET proyecto = @p0 WHERE empresa = @p1", codigo, idEmpresa)
        Dal.Pg.Query.non_query(String.Format("SELECT * FROM importar_hojas({0}, {1}, {2}, '{{2026-03-03}}', '{{Feriado}}', 0)",
                                             fix(New Date(2026, 3, 1)), fix(New Date(2026, 3, 31)), fix(empresa)))
        Assert.Equal(4D, CDec(sql("SELECT h.horas FROM hojas_trabajo h JOIN hojas.registros r ON r.hoja_trabajo = h.id WHERE r.empresa = @p0 AND r.fecha = '2026-03-02'", idEmpresa)))
        Assert.Equal(doble, CInt(sql("SELECT h.servicio FROM hojas_trabajo h JOIN hojas.registros r ON r.hoja_trabajo = h.id WHERE r.empresa = @p0 AND r.fecha = '2026-03-03'", idEmpresa)))
    End Sub
#End Region

End Class
