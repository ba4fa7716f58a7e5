Imports System.Reflection
Imports Npgsql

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

        Dim ex = Assert.Throws(Of Dal.LlaveForaneaException)(Sub() c.delete())
        Assert.Contains(o.numero, ex.Message)
    End Sub
#End Region

End Class
