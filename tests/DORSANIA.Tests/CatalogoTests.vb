Imports System.Reflection
Imports Npgsql

''' <summary>
''' Catalog and inventory: products and their editors, history, categories, price lists, quantity
''' discounts and limits, supplier codes, export and import, images and labels, the product search,
''' warehouses and the inventory documents with the stock they move. Each test makes its own rows
''' with the program's classes (or plain INSERTs for the documents of other areas).
''' </summary>
Public Class CatalogoTests

    Public Sub New()
        Base.conectar()
        sql("INSERT INTO meses_abiertos (annio, mes) SELECT @p0, m FROM generate_series(1, 12) m ON CONFLICT DO NOTHING", Hoy.Year)
    End Sub

#Region "Ayudas"
    Private Shared ReadOnly Property Hoy As Date
        Get
            Return Dal.Pg.Servidor.fecha()
        End Get
    End Property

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

    ''' <summary>A control or field of a form, as its designer declares it.</summary>
    Private Shared Function ctl(Of T)(f As Object, nombre As String) As T
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim p = tipo.GetProperty(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If p IsNot Nothing AndAlso p.GetIndexParameters().Length = 0 Then Return CType(p.GetValue(f, Nothing), T)
            Dim c = tipo.GetField(nombre, BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly)
            If c IsNot Nothing Then Return CType(c.GetValue(f), T)
            tipo = tipo.BaseType
        Loop
        Throw New MissingFieldException(f.GetType().Name, nombre)
    End Function

    Private Shared Function llamar(f As Object, metodo As String, ParamArray args() As Object) As Object
        Dim tipo = f.GetType()
        Do While tipo IsNot Nothing
            Dim m = tipo.GetMethods(BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.DeclaredOnly) _
                     .FirstOrDefault(Function(x) x.Name = metodo AndAlso x.GetParameters().Length = args.Length)
            If m IsNot Nothing Then Return m.Invoke(f, args)
            tipo = tipo.BaseType
        Loop
        Throw New MissingMethodException(f.GetType().Name, metodo)
    End Function

    ''' <summary>
    ''' Runs accion answering each message box with its default button (OK, or Yes for a
    ''' question) and returns their texts.
    ''' </summary>
    Private Shared Function conMensajes(accion As Action) As List(Of String)
        Dim textos As New List(Of String)
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If f.GetType().Name.Contains("MessageBox") Then
                                       textos.Add(String.Join(" ", f.Controls.Cast(Of Control).Select(Function(c) c.Text)) & " " & f.Text)
                                       Dim si = f.Controls.OfType(Of Button).FirstOrDefault(Function(b) b.DialogResult = DialogResult.Yes OrElse b.DialogResult = DialogResult.OK)
                                       If si IsNot Nothing Then si.PerformClick() Else f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Try
            accion()
        Finally
            t.Stop()
        End Try
        Return textos
    End Function

    Private Shared Function nuevoProducto(codigo As String, Optional precio As Decimal = 100, Optional categoria As String = Categoria.NO_ASIGNADA) As Producto
        Dim p As New Producto()
        p.codigo = codigo
        p.nombre = "Producto " & codigo
        p.precio = precio
        p.categoria = categoria
        p.insert()
        Return p
    End Function

    Private Shared Function nuevaBodega(nombre As String) As Integer
        Dim b As New Bodega()
        b.nombre = nombre
        b.insert()
        Return b.id
    End Function

    ''' <summary>An adjustment of one line: a positive reason (id 2) adds, a negative one (1) takes.</summary>
    Private Shared Function nuevoAjuste(idBodega As Integer, idProducto As Integer, cantidad As Decimal, Optional motivo As Integer = MotivoAjuste.POSITIVO, Optional fecha As Date = Nothing) As Ajuste
        Dim a As New Ajuste()
        a.numero = Ajuste.siguiente()
        a.fecha = If(fecha = Nothing, Hoy, fecha)
        a.fecha_operacion = a.fecha
        a.bodega = idBodega
        a.motivo = motivo
        a.usuario = "operador"
        a.insert()
        Dim l As New LineaAjuste()
        l.ajuste = a.id
        l.producto = idProducto
        l.cantidad = cantidad
        l.insert()
        Return a
    End Function

    Private Shared Function existencia(idProducto As Integer, idBodega As Integer) As Decimal
        Return Producto.disponibleBodega(idProducto, Hoy, idBodega)
    End Function
#End Region


#Region "Catálogo"
    <Fact>
    Public Sub Catalogo_EditarProducto_crea_el_producto_con_su_conversion_y_se_lista()
        Dim f As New Gui.EditarProducto(Integer.MinValue)
        Dim codigo = ctl(Of TextBox)(f, "txtCodigo").Text
        ctl(Of TextBox)(f, "txtNombre").Text = "Tornillo de acero"
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtPrecio").numero = 112
        llamar(f, "txtPrecio_Validated", f, EventArgs.Empty)
        llamar(f, "guardar")
        Dim id = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigo))
        Assert.Equal("Tornillo de acero", sql("SELECT nombre FROM productos WHERE id = @p0", id))
        Assert.Equal(112D, CDec(sql("SELECT precio FROM productos WHERE id = @p0", id)))
        Assert.Equal("UNIDADES", sql("SELECT nombre FROM conversiones_producto WHERE producto = @p0", id))
        Assert.Equal(1L, sql("SELECT count(*) FROM relaciones_insumos WHERE padre = @p0 AND hijo = @p0", id))
        Dim fila = Producto.lista().Select("id = " & id)(0)
        Assert.Equal(0D, CDec(fila("existencia")))
        Assert.False(CBool(fila("es_libro")))
    End Sub

    <Fact>
    Public Sub Catalogo_EditarProducto_exige_nombre_y_maximo_no_menor_al_minimo()
        Dim f As New Gui.EditarProducto(Integer.MinValue)
        Dim codigo = ctl(Of TextBox)(f, "txtCodigo").Text
        ' Without a name the form warns and saves nothing.
        Assert.Single(conMensajes(Sub() llamar(f, "guardar")))
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE codigo = @p0", codigo))
        ' A maximum below the minimum is refused too; fixed, the product is saved.
        ctl(Of TextBox)(f, "txtNombre").Text = "Caja"
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMinimo").numero = 10
        llamar(f, "txtMinimo_Validated", f, EventArgs.Empty)
        Assert.Single(conMensajes(Sub() llamar(f, "guardar")))
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE codigo = @p0", codigo))
        ctl(Of General.Controles.Edicion.TextBoxDecimal)(f, "txtMaximo").numero = 20
        llamar(f, "txtMaximo_Validated", f, EventArgs.Empty)
        conMensajes(Sub() llamar(f, "guardar"))
        Assert.Equal(20D, CDec(sql("SELECT maximo FROM productos WHERE codigo = @p0", codigo)))
    End Sub

    <Fact>
    Public Sub Catalogo_editores_de_libro_y_consignacion_guardan_lo_suyo()
        Dim fl As New Gui.EditarProductoLibro(Integer.MinValue)
        Dim codigoLibro = ctl(Of TextBox)(fl, "txtCodigo").Text
        ctl(Of TextBox)(fl, "txtNombre").Text = "Cien años de soledad"
        ctl(Of TextBox)(fl, "txtAutor").Text = "García Márquez"
        conMensajes(Sub() llamar(fl, "guardar"))
        Dim idLibro = CInt(sql("SELECT id FROM productos WHERE codigo = @p0", codigoLibro))
        Assert.Equal("García Márquez", sql("SELECT autor FROM productos_libros WHERE producto = @p0", idLibro))
        Assert.True(New Producto(idLibro).es_libro)

        Dim fc As New Gui.EditarProductoConsignacion(Integer.MinValue)
        Dim codigoConsignacion = ctl(Of TextBox)(fc, "txtCodigo").Text
        ctl(Of TextBox)(fc, "txtNombre").Text = "Revista en consignación"
        conMensajes(Sub() llamar(fc, "guardar"))
        Assert.True(CBool(sql("SELECT es_consignacion FROM productos WHERE codigo = @p0", codigoConsignacion)))

        Dim flc As New Gui.EditarProductoLibroConsignacion(Integer.MinValue)
        Dim codigoLc = ctl(Of TextBox)(flc, "txtCodigo").Text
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
        Dim p1 = nuevoProducto("F-" & c.id.Substring(11), 10, c.id)
        Dim servicio = nuevoProducto("S-" & c.id.Substring(11), 10, c.id)
        servicio.lleva_inventario = False
        servicio.update()
        Dim inactivo = nuevoProducto("I-" & c.id.Substring(11), 10, c.id)
        inactivo.desactivado = True
        inactivo.update()

        Dim f As New Gui.Catalogo()
        Dim dv = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
        ctl(Of ComboBox)(f, "cbbCategoria").SelectedValue = c.id
        Assert.Equal(2, dv.Count)
        ctl(Of ComboBox)(f, "cbbFiltro").SelectedValue = Producto.EstadosExistencias.Servicios
        Assert.Equal(1, dv.Count)
        Assert.Equal(servicio.id, CInt(dv(0)("id")))
        ctl(Of ComboBox)(f, "cbbFiltro").SelectedValue = Producto.EstadosExistencias.Todos
        ctl(Of TextBox)(f, "txtBuscar").Text = p1.codigo
        Assert.True(1 = dv.Count, dv.RowFilter)
        ctl(Of CheckBox)(f, "chkInactivos").Checked = True
        dv = CType(ctl(Of DataGridView)(f, "dgvLista").DataSource, DataView)
        Assert.All(dv.Cast(Of DataRowView), Sub(r) Assert.True(CBool(r("desactivado"))))
        f.Close()
    End Sub

    <Fact>
    Public Sub Catalogo_un_producto_con_movimientos_no_se_elimina()
        Dim b = nuevaBodega("Bodega eliminar " & Guid.NewGuid.ToString("N").Substring(0, 6))
        Dim p = nuevoProducto("DEL-" & b)
        nuevoAjuste(b, p.id, 5)
        Assert.Throws(Of Dal.LlaveForaneaException)(Sub() Call New Producto(p.id).delete())
        Dim libre = nuevoProducto("DEL2-" & b)
        Call New Producto(libre.id).delete()
        Assert.Equal(0L, sql("SELECT count(*) FROM productos WHERE id = @p0", libre.id))
        Assert.Equal(0L, sql("SELECT count(*) FROM conversiones_producto WHERE producto = @p0", libre.id))
    End Sub

    <Fact>
    Public Sub Catalogo_conversiones_precios_por_lista_y_campos_adicionales()
        Dim c As New Categoria("")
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
        Assert.Equal(2, Producto.conversiones(p.id).Rows.Count)

        Dim valor As New CampoAdicionalProducto()
        valor.producto = p.id
        valor.campo = campo.id
        valor.valor = "Rojo"
        valor.insert()
        Dim campos = p.listaCamposAdicionales()
        Assert.Equal("Color", campos.Rows(0)("nombre"))
        Assert.Equal("Rojo", campos.Rows(0)("valor"))

        Dim lista As New ListaPrecios()
        lista.nombre = "MAYORISTA " & p.id
        lista.porcentaje = 0.1D
        lista.redondear = 0
        lista.insert()
        Assert.Equal(45D, Producto.precio_actual(p.id, lista.id))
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
    End Sub
#End Region

End Class
