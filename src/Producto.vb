Imports DORSANIA.Dal.Pg
Imports Npgsql
Imports System.ComponentModel

''' <summary>
''' A product row of the productos table. Values reach the database through padmin. c is a
''' connection owned by this instance, and update, delete, insert and the loading constructor open
''' and close it themselves. Most shared functions run one report or lookup query and return a
''' DataTable or a single value.
''' </summary>
Public Class Producto
    Implements IConImagen, IImportableXls

    ''' <summary>
    ''' Backing fields returned by the getters. The loading constructor fills them by calling the
    ''' setters rather than by assigning them directly, so that each loaded value lands in both the
    ''' field and padmin.
    ''' </summary>
    Private _categoria As String
    Private _codigo As String
    Private _costo_servicio As Decimal
    Private _desactivado As Boolean
    Private _es_compuesto As Boolean
    Private _es_consignacion As Boolean
    Private _es_insumo As Boolean
    Private _fob_dolares As Decimal
    Private _fob_quetzales As Decimal
    Private _lleva_inventario As Boolean
    Private _limite_descuento As Decimal
    Private _limite_descuento_tipo As String
    Private _maximo As Decimal
    Private _mensaje As String
    Private _minimo As Decimal
    Private _nombre As String
    Private _observaciones_cotizacion As String
    Private _precio As Decimal
    Private _precio_dolares As Decimal

    ''' <summary>
    ''' Holds the column values that update, insert and delete send. Every property setter writes
    ''' into it.
    ''' </summary>
    Protected Friend padmin As PropAdmin
    ''' <summary>
    ''' Opened and closed inside each call that uses it, never left open between calls.
    ''' </summary>
    Protected Friend c As NpgsqlConnection

    ''' <summary>
    ''' Shared cache for listaVentas, stored together with the change counter and filter it was
    ''' built from.
    ''' </summary>
    Private Shared listaProductosVenta As System.Data.DataTable
    ''' <summary>
    ''' Holds the summed insert, update and delete count for productos that was read when
    ''' listaProductosVenta was last built. A different count on a later call means the cached table
    ''' may be stale.
    ''' </summary>
    Private Shared cambiosListaProductosVenta As Integer
    ''' <summary>
    ''' Holds the exact filter text the cached table was built with. It is compared as a string, so
    ''' the filters have to be appended in a fixed order for equal options to produce equal text.
    ''' </summary>
    Private Shared condicionListaProductosVenta As String

    ''' <summary>
    ''' For a product built with Integer.MinValue, nothing sets this field until insert reads the
    ''' generated key back from padmin. Until then it stays 0.
    ''' </summary>
    Private _id As Integer
    ''' <summary>
    ''' Only the hijos property reads and writes this field. It stays Nothing until a caller assigns
    ''' a list.
    ''' </summary>
    Private _hijosImportar As List(Of IHijoImportableXls)

    ''' <summary>
    ''' Prices of one product in one price list, in local currency and in dollars.
    ''' </summary>
    Public Structure Precios
        ''' <summary>
        ''' These hold the base price, discount and resulting price from one row of the price list.
        ''' listaPrecios fills them from precio_producto, descuento and precio_actual. For price
        ''' list 0 it uses the product's own precio, with no discount.
        ''' </summary>
        Dim precioFicha As Decimal
        Dim precioActual As Decimal
        Dim descuento As Decimal

        ''' <summary>
        ''' These are the dollar counterparts of the three fields above. listaPrecios fills them
        ''' from precio_dolares_producto, descuento_dolares and precio_dolares_actual, or from
        ''' precio_dolares for price list 0.
        ''' </summary>
        Dim precioFichaDolares As Decimal
        Dim precioActualDolares As Decimal
        Dim descuentoDolares As Decimal
    End Structure

    ''' <summary>
    ''' Each setter writes padmin first and then the backing field. padmin is the only path values
    ''' take to update and insert here, so assigning a backing field alone is never saved.
    ''' </summary>
    <DORSANIA.Dal.Prop("categoria", "varchar", False, False, "")>
    Public Property categoria As String
        Get
            Return _categoria
        End Get
        Set(value As String)
            padmin("categoria") = value
            _categoria = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("codigo", "varchar", False, False, "")>
    Public Property codigo As String
        Get
            Return _codigo
        End Get
        Set(value As String)
            padmin("codigo") = value
            _codigo = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("costo_servicio", "numeric", False, False, "")>
    Public Property costo_servicio As Decimal
        Get
            Return _costo_servicio
        End Get
        Set(value As Decimal)
            padmin("costo_servicio") = value
            _costo_servicio = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("desactivado", "bool", False, False, "")>
    Public Property desactivado As Boolean
        Get
            Return _desactivado
        End Get
        Set(value As Boolean)
            padmin("desactivado") = value
            _desactivado = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("es_compuesto", "bool", False, False, "")>
    Public Property es_compuesto As Boolean
        Get
            Return _es_compuesto
        End Get
        Set(value As Boolean)
            padmin("es_compuesto") = value
            _es_compuesto = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("es_consignacion", "bool", False, False, "")>
    Public Property es_consignacion As Boolean
        Get
            Return _es_consignacion
        End Get
        Set(value As Boolean)
            padmin("es_consignacion") = value
            _es_consignacion = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("es_insumo", "bool", False, False, "")>
    Public Property es_insumo As Boolean
        Get
            Return _es_insumo
        End Get
        Set(value As Boolean)
            padmin("es_insumo") = value
            _es_insumo = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("fob_dolares", "numeric", False, False, "")>
    Public Property fob_dolares As Decimal
        Get
            Return _fob_dolares
        End Get
        Set(value As Decimal)
            padmin("fob_dolares") = value
            _fob_dolares = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("fob_quetzales", "numeric", False, False, "")>
    Public Property fob_quetzales As Decimal
        Get
            Return _fob_quetzales
        End Get
        Set(value As Decimal)
            padmin("fob_quetzales") = value
            _fob_quetzales = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("lleva_inventario", "bool", False, False, "")>
    Public Property lleva_inventario As Boolean
        Get
            Return _lleva_inventario
        End Get
        Set(value As Boolean)
            padmin("lleva_inventario") = value
            _lleva_inventario = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("limite_descuento", "numeric", False, False, "")>
    Public Property limite_descuento As Decimal
        Get
            Return _limite_descuento
        End Get
        Set(value As Decimal)
            padmin("limite_descuento") = value
            _limite_descuento = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("limite_descuento_tipo", "text", False, False, "")>
    Public Property limite_descuento_tipo As String
        Get
            Return _limite_descuento_tipo
        End Get
        Set(value As String)
            padmin("limite_descuento_tipo") = value
            _limite_descuento_tipo = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("maximo", "numeric", False, False, "")>
    Public Property maximo As Decimal
        Get
            Return _maximo
        End Get
        Set(value As Decimal)
            padmin("maximo") = value
            _maximo = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("mensaje", "text", False, False, "")>
    Public Property mensaje As String
        Get
            Return _mensaje
        End Get
        Set(value As String)
            padmin("mensaje") = value
            _mensaje = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("minimo", "numeric", False, False, "")>
    Public Property minimo As Decimal
        Get
            Return _minimo
        End Get
        Set(value As Decimal)
            padmin("minimo") = value
            _minimo = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("observaciones_cotizacion", "text", False, False, "")>
    Public Property observaciones_cotizacion As String
        Get
            Return _observaciones_cotizacion
        End Get
        Set(value As String)
            padmin("observaciones_cotizacion") = value
            _observaciones_cotizacion = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("precio", "numeric", False, False, "")>
    Public Property precio As Decimal
        Get
            Return _precio
        End Get
        Set(value As Decimal)
            padmin("precio") = value
            _precio = value
        End Set
    End Property

    <DORSANIA.Dal.Prop("precio_dolares", "numeric", False, False, "")>
    Public Property precio_dolares As Decimal
        Get
            Return _precio_dolares
        End Get
        Set(value As Decimal)
            padmin("precio_dolares") = value
            _precio_dolares = value
        End Set
    End Property

    ''' <summary>
    ''' Does nothing when padmin is not dirty, so a loaded product that was not changed opens no
    ''' connection.
    ''' </summary>
    Public Overridable Sub update()
        If padmin.dirty Then
            Try
                c.Open()
                ' The Finally closes c even when padmin.update throws. The exception still reaches
                ' the caller, but the connection is already closed.
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection and does not check the dirty flag.
    ''' </summary>
    Public Overridable Sub update(cn As NpgsqlConnection)
        ' Nothing here opens, closes or commits cn. The caller has to manage the connection's
        ' state and any transaction around this write.
        padmin.update(cn)
    End Sub

    ''' <summary>
    ''' These numbers are the id column built by estados_existencias. Libros is defined here but not
    ''' added to that list.
    ''' </summary>
    Public Enum EstadosExistencias
        Todos = 1
        Servicios = 2
        Productos = 3
        Consignacion = 4
        Libros = 5
        BajoMinimo = 6
        Insumos = 7
        ValorInventario = 8
        ConImagenes = 9
        SinImagenes = 10
    End Enum

    ''' <summary>
    ''' Integer.MinValue means a new product that is not yet in the database. Any other id loads
    ''' that row, opening c only for the load.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        ' Each instance creates its own connection from ConnString.ConString. The connection is
        ' not opened here, only inside the calls that use it.
        c = New NpgsqlConnection(ConnString.ConString)
        ' padmin has to exist before any property setter runs, because every setter writes into
        ' it. Moving this line below the defaults or the load would make the first setter fail on
        ' a null reference.
        padmin = New PropAdmin(Me, "productos", "public")
        ' Only the exact sentinel Integer.MinValue skips the load. Any other value, including 0 or
        ' a negative number, is taken as a row id and goes through cargar.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id setter also writes padmin("id"), so the key is in padmin before cargar
                ' runs.
                Me.id = id
                ' cargar reads the row whose key is already in padmin. The setters that follow
                ' copy each loaded value from padmin into its backing field, and in doing so write
                ' the same value back into padmin.
                padmin.cargar(c)
                ' If padmin returns DBNull for a column, Convert.ToString gives an empty string,
                ' but Convert.ToDecimal and Convert.ToBoolean throw InvalidCastException. A NULL
                ' in a numeric or bool column therefore makes the load fail.
                categoria = Convert.ToString(padmin("categoria"))
                codigo = Convert.ToString(padmin("codigo"))
                costo_servicio = Convert.ToDecimal(padmin("costo_servicio"))
                desactivado = Convert.ToBoolean(padmin("desactivado"))
                es_compuesto = Convert.ToBoolean(padmin("es_compuesto"))
                es_consignacion = Convert.ToBoolean(padmin("es_consignacion"))
                es_insumo = Convert.ToBoolean(padmin("es_insumo"))
                fob_dolares = Convert.ToDecimal(padmin("fob_dolares"))
                fob_quetzales = Convert.ToDecimal(padmin("fob_quetzales"))
                Me.id = Convert.ToInt32(padmin("id"))
                lleva_inventario = Convert.ToBoolean(padmin("lleva_inventario"))
                limite_descuento = Convert.ToDecimal(padmin("limite_descuento"))
                limite_descuento_tipo = Convert.ToString(padmin("limite_descuento_tipo"))
                maximo = Convert.ToDecimal(padmin("maximo"))
                mensaje = Convert.ToString(padmin("mensaje"))
                minimo = Convert.ToDecimal(padmin("minimo"))
                nombre = Convert.ToString(padmin("nombre"))
                observaciones_cotizacion = Convert.ToString(padmin("observaciones_cotizacion"))
                precio = Convert.ToDecimal(padmin("precio"))
                precio_dolares = Convert.ToDecimal(padmin("precio_dolares"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' Must stay after the setters, since each of them writes padmin again.
                padmin.reset_modificado()
            Finally
                ' The connection closes whether the load succeeds or throws. A failed load
                ' therefore leaves nothing open, and its exception still reaches the code that
                ' called New.
                c.Close()
            End Try
        Else
            ' Defaults for a new product: inventory tracked, discount limit -1 with type
            ' porcentaje, and all prices and costs 0.
            categoria = "< no asignada >"
            ' Queries the database during construction, so building a new Producto needs a working
            ' connection even before it is saved.
            codigo = siguiente()
            ' These setters also fill padmin, so calling insert right after construction sends
            ' exactly these defaults together with the codigo from siguiente.
            costo_servicio = 0
            desactivado = False
            es_compuesto = False
            es_consignacion = False
            es_insumo = False
            fob_dolares = 0
            fob_quetzales = 0
            limite_descuento = LimitesDescuentoProductos.DESACTIVADO
            limite_descuento_tipo = "porcentaje"
            ' Because lleva_inventario starts True, a new product is included in stock lookups.
            ' disponibleActual, totalEnBodega and costo_actual all branch on this flag.
            lleva_inventario = True
            maximo = 0
            mensaje = String.Empty
            minimo = 0
            nombre = String.Empty
            precio = 0
            precio_dolares = 0
        End If
    End Sub

    ''' <summary>
    ''' Removes the row through padmin on the instance's own connection, which the Finally closes
    ''' even if the delete fails. This method deletes no insumo or conversion rows itself.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Only this property names a sequence, productos_id_seq. After padmin.insert runs, insert
    ''' reads the generated key back from padmin("id").
    ''' </summary>
    <DORSANIA.Dal.Prop("id", "int4", True, True, "productos_id_seq")>
    Public Property id As Integer Implements IConImagen.id, IImportableXls.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Default property: p() or p(-1) gives the stock over all warehouses at the server date, and
    ''' any other value is one warehouse id. Composite products and products without inventory
    ''' return 0 without running a query.
    ''' </summary>
    Default Public ReadOnly Property disponibleActual(bodega As Integer) As Decimal
        Get
            If es_compuesto Then Return 0
            If lleva_inventario = False Then Return 0
            ' Only -1 selects all warehouses. Any other value, including 0, is passed as a
            ' warehouse id, so p(3) gives the stock of warehouse 3 at the server date.
            If bodega = -1 Then
                Return Producto.disponible(Me.id, Servidor.fecha)
            Else
                Return Producto.disponibleBodega(Me.id, Servidor.fecha, bodega)
            End If
        End Get
    End Property

    Public ReadOnly Property totalEnBodega As Decimal
        Get
            ' These checks repeat the ones in disponibleActual. For composite or non-inventory
            ' products, pendientes_entrega_total is not queried here either.
            If es_compuesto Then Return 0
            If lleva_inventario = False Then Return 0
            ' Example: 10 available plus 3 pending delivery gives 13.
            Return disponibleActual(-1) + pendientes_entrega_total
        End Get
    End Property

    Public ReadOnly Property pendientes_entrega_total As Decimal
        Get
            ' Unlike disponibleActual, this does not exclude composite products. Only
            ' lleva_inventario skips the query, so a composite product that tracks inventory still
            ' runs it.
            If Not lleva_inventario Then Return 0
            Dim qry As String = String.Format(My.Resources.qry_pendientes_entrega_producto, Utilidades.fix(Me.id, False))
            ' The pending-delivery total comes back through nz_decimal, the same way the other
            ' single-value lookups in this class read their results.
            Return nz_decimal(DORSANIA.Dal.Pg.Query.scalar(qry))
        End Get
    End Property

    Public ReadOnly Property costo_actual() As Decimal
        Get
            ' Consignment is tested first, so a consignment product uses the cost of its last
            ' consignment receipt even when lleva_inventario is set. Only non-consignment products
            ' without inventory fall back to costo_servicio.
            If Me.es_consignacion Then
                Return costoConsignacion(Me.id, Servidor.fecha)
            Else
                If Me.lleva_inventario Then
                    Return costo(Me.id, Servidor.fecha)
                Else
                    Return Me.costo_servicio
                End If
            End If
        End Get
    End Property

    Public ReadOnly Property costo_actual_dolares() As Decimal
        Get
            Dim pg1 As New ParametroGeneral
            ' Converted at the current tasa_dolares and rounded to 2 decimals. A new
            ' ParametroGeneral is built on every read.
            Return Moneda.aDolares(costo_actual, pg1.tasa_dolares, 2)
        End Get
    End Property

    ''' <summary>
    ''' esConsignacion comes in as a parameter and is not read from es_consignacion. The caller
    ''' therefore chooses the wording, and a consignment product still gets the plain title if the
    ''' caller passes False.
    ''' </summary>
    Public Overridable ReadOnly Property titulo(nuevo As Boolean, Optional esConsignacion As Boolean = False) As String
        Get
            If nuevo Then
                If esConsignacion Then
                    Return "< nuevo producto consignación >: " & Me.nombre
                Else
                    Return "< nuevo producto >: " & Me.nombre
                End If
            Else
                If esConsignacion Then
                    Return "Producto Consignación " & Me.nombre
                Else
                    Return "Producto " & Me.nombre
                End If
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs its query on every read, so checking it repeatedly, for example in a loop over rows,
    ''' goes to the database each time.
    ''' </summary>
    Public ReadOnly Property tiene_ventas() As Boolean
        Get
            Dim qry As String = String.Format(My.Resources.qry_producto_tiene_ventas, Me.id)
            Return nz_boolean(Query.scalar(qry))
        End Get
    End Property

    Public ReadOnly Property tiene_compras() As Boolean
        Get
            Dim qry As String = String.Format(My.Resources.qry_producto_tiene_compras, Me.id)
            Return nz_boolean(Query.scalar(qry))
        End Get
    End Property

    Public ReadOnly Property margen() As Decimal
        Get
            ' Each read runs the cost queries behind costo_actual again.
            Return Utilidades.margen(Me.precio_sin_iva, Me.costo_actual)
        End Get
    End Property

    Public ReadOnly Property precio_sin_iva() As Decimal
        Get
            ' precio includes IVA. With Sesion.iva at 0.12, a precio of 112 gives 112 / 1.12 =
            ' 100.
            Return Me.precio / (1 + Sesion.iva)
        End Get
    End Property

    ''' <summary>
    ''' Works like margen but in dollars. precio_dolares without IVA is compared with costo_actual
    ''' converted at tasa_dolares, so each read reruns the cost queries and also builds a
    ''' ParametroGeneral.
    ''' </summary>
    Public ReadOnly Property margen_dolares() As Decimal
        Get
            Return Utilidades.margen(Me.precio_dolares_sin_iva, Me.costo_actual_dolares)
        End Get
    End Property

    ''' <summary>
    ''' Uses the same Sesion.iva as precio_sin_iva. With iva at 0.12, a precio_dolares of 56 gives
    ''' 56 / 1.12 = 50.
    ''' </summary>
    Public ReadOnly Property precio_dolares_sin_iva() As Decimal
        Get
            Return Me.precio_dolares / (1 + Sesion.iva)
        End Get
    End Property

    ''' <summary>
    ''' Joins code and name with a spaced dash. A codigo of "0012" and a nombre of "Cuaderno" give
    ''' "0012 - Cuaderno".
    ''' </summary>
    Public ReadOnly Property labelText() As String Implements IConImagen.labelText
        Get
            Return Me.codigo & " - " & Me.nombre
        End Get
    End Property

    ''' <summary>
    ''' This is the same table name that the constructor passes to PropAdmin, so image lookups and
    ''' saves refer to the same table.
    ''' </summary>
    Public ReadOnly Property tabla() As String Implements IConImagen.tabla
        Get
            Return "productos"
        End Get
    End Property

    Public ReadOnly Property es_libro() As Boolean
        Get
            ' Queries through ProductoLibro on every read. formEdicion uses it as its first check,
            ' so opening an editor costs this lookup as well as the consignment check.
            Return ProductoLibro.existe(Me.id)
        End Get
    End Property

    ''' <summary>
    ''' Creates the product, its default insumo line pointing to itself and its UNIDADES conversion
    ''' in one transaction, so a product is not left without those two rows.
    ''' </summary>
    Public Overridable Sub insert()

        ' Declared before the Try so that the Catch can tell whether BeginTransaction was reached.
        ' If c.Open throws, trans is still Nothing and there is nothing to roll back.
        Dim trans As NpgsqlTransaction = Nothing

        Try
            c.Open()
            trans = c.BeginTransaction

            padmin.insert(c, False)
            ' Both child rows need the new id, so it is read back before they are built.
            Me.id = CInt(padmin("id"))

            'Creando línea de insumo predeterminado.
            Dim insumo As New RelacionInsumo(Me.id, Me.id, 0, Integer.MinValue)
            ' Both child rows are written on c, the connection that holds trans. The product row
            ' and its two child rows are therefore settled by the same Commit or Rollback.
            insumo.insert(c)

            'Creando línea de conversión predeterminada UNIDADES
            Dim cp As New ConversionProducto(Integer.MinValue)
            cp.nombre = "UNIDADES"
            cp.producto = Me.id
            cp.cantidad = 1
            cp.insert(c)

            ' Commit is the last step. If the product insert or either child insert throws first,
            ' control goes to the Catch and nothing from this call remains.
            trans.Commit()
        Catch ex As Exception
            If trans IsNot Nothing Then trans.Rollback()
            ' Rethrows the same exception object after the rollback, so the caller still sees the
            ' original error type and message.
            Throw ex
        Finally
            ' Runs after the Commit or the Rollback, so the transaction is always settled before
            ' the connection is closed.
            c.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Inserts only when no product has this codigo. An existing code is left untouched, not
    ''' updated. nz_integer gives 0 for no row, and comparing an Integer with Nothing compares it
    ''' with 0.
    ''' </summary>
    Public Sub guardar(cn As NpgsqlConnection, Optional ignorarMes As Boolean = False) Implements IImportableXls.guardar
        ' ExecuteScalar runs directly on cn, so the caller must pass a connection that is already
        ' open. Unlike insert(), this path never opens one.
        Dim nCodigo As Integer = nz_integer((New NpgsqlCommand("select id from productos where codigo=" & fix(codigo, True), cn).ExecuteScalar))
        If nCodigo = Nothing Then
            ' If a row that conflicts on a unique constraint appears between the check and this
            ' call, insert(cn) meets it through its ON CONFLICT clause. It then returns without
            ' creating child rows.
            insert(cn)
        End If
    End Sub

    ''' <summary>
    ''' Runs on the caller's connection and opens no transaction of its own.
    ''' </summary>
    Public Overridable Sub insert(cn As NpgsqlConnection)
        'verificación antiduplicados
        Dim mSql As String = padmin.sql_insert(False) & " ON CONFLICT DO NOTHING RETURNING id"
        Using nc As New NpgsqlCommand(mSql, cn)
            ' ON CONFLICT DO NOTHING returns no row when the insert hits a unique constraint.
            ' nz_integer then gives 0, and the method returns before creating child rows, leaving
            ' Me.id as it was.
            Dim intProd As Integer = nz_integer(nc.ExecuteScalar)

            If intProd = 0 Then
                Return
            End If

            ' From here on Me.id holds the new key, and the two child rows built below are linked
            ' to it.
            Me.id = intProd
        End Using

        'Creando línea de insumo predeterminado.
        Dim insumo As New RelacionInsumo(Me.id, Me.id, 0, Integer.MinValue)
        ' Here the product row and its two child rows are separate statements on cn. Unless the
        ' caller wraps cn in a transaction, a failure at this point leaves the product without its
        ' insumo or UNIDADES row.
        insumo.insert(cn)

        'Creando línea de conversión predeterminada UNIDADES
        Dim cp As New ConversionProducto(Integer.MinValue)
        cp.nombre = "UNIDADES"
        cp.producto = Me.id
        cp.cantidad = 1
        cp.insert(cn)

    End Sub

    ''' <summary>
    ''' Returns the insert statement as text without running it. It passes True to
    ''' padmin.sql_insert, where insert(cn) passes False.
    ''' </summary>
    Public Overridable Function sql_insert() As String
        Return padmin.sql_insert(True)
    End Function

    ''' <summary>
    ''' When soloInactivos is True, only deactivated products are selected, not active and
    ''' deactivated together.
    ''' </summary>
    Public Shared Function lista(Optional soloInactivos As Boolean = False) As System.Data.DataTable
        Dim condicion As String = "WHERE productos.desactivado = TRUE"
        If soloInactivos = False Then
            condicion = "WHERE productos.desactivado = FALSE"
        End If
        ' The server date fills the first slot of qry_lista_productos and the WHERE clause fills
        ' the second, so the template relies on that order.
        Return Query.tabla(String.Format(My.Resources.qry_lista_productos, Utilidades.fix(Servidor.fecha), condicion))
    End Function

    Public Shared Function listaVentas(incluirDesactivados As Boolean, Optional incluirConsignacion As Boolean = True) As System.Data.DataTable
        ' The cache below is keyed on the insert, update and delete counters that PostgreSQL keeps
        ' for the productos table in pg_stat_user_tables. Only changes to productos rows move this
        ' number, so changes made only in other tables leave the cached list in place.
        Dim cantidadCambios As Integer = nz_integer(DORSANIA.Dal.Pg.Query.scalar("select COALESCE(n_tup_ins + n_tup_upd + n_tup_del, 0) AS cambios FROM pg_stat_user_tables WHERE schemaname='public' AND relname='productos'"))
        ' This template is formatted with a single argument, the AND fragment built below.
        ' listaConsignacion formats the same template with two.
        Dim vqry As String = My.Resources.qry_lista_productos_ventas
        Dim condicion As String = ""
        ' The two filters are always appended in this order, so equal options give identical text.
        ' For example, False and False give " AND NOT productos.desactivado  AND NOT
        ' productos.es_consignacion ", which is what the cache compares.
        If incluirDesactivados = False Then condicion &= " AND NOT productos.desactivado "
        If incluirConsignacion = False Then condicion &= " AND NOT productos.es_consignacion "

        ' listaProductosVenta is Shared, so one cached table serves every caller. It is rebuilt
        ' when the counters moved or when the filter differs from the one it was built with. For
        ' example, a call with incluirConsignacion False after one with True rebuilds it, and the
        ' next True call rebuilds it again.
        If IsNothing(listaProductosVenta) Then
            ' The first call in the process builds the table and records the change count and the
            ' filter together, so later calls have a baseline to compare against.
            listaProductosVenta = DORSANIA.Dal.Pg.Query.tabla(String.Format(vqry, condicion))
            cambiosListaProductosVenta = cantidadCambios
            condicionListaProductosVenta = condicion
        Else
            If cantidadCambios <> cambiosListaProductosVenta OrElse condicion <> condicionListaProductosVenta Then
                cambiosListaProductosVenta = cantidadCambios
                condicionListaProductosVenta = condicion
                ' Assigns a new table to the shared field. Callers still holding the previous
                ' DataTable keep that old object, which is not refreshed.
                listaProductosVenta = DORSANIA.Dal.Pg.Query.tabla(String.Format(vqry, condicion))
            End If
        End If

        ' Callers receive the cached DataTable itself, not a copy, so rows a caller changes are
        ' still there for the next caller.
        Return listaProductosVenta
    End Function

    ''' <summary>
    ''' This list is not cached, unlike listaVentas, and it has no desactivado filter. The
    ''' consignment fragment goes in {0} and the server date in {1}.
    ''' </summary>
    Public Shared Function listaBusquedaVentas(Optional incluirConsignacion As Boolean = True) As System.Data.DataTable
        Dim condicion As String = ""
        Dim qry As String = My.Resources.qry_busqueda_productos

        If incluirConsignacion = False Then condicion &= " AND NOT productos.es_consignacion "
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(qry, condicion, Utilidades.fix(DORSANIA.Dal.Pg.Servidor.fecha)))
    End Function

    ''' <summary>
    ''' Builds its filters the same way as listaVentas but over the books template, which also takes
    ''' the server date as {1}. This list is queried again on every call.
    ''' </summary>
    Public Shared Function listaVentasLibros(incluirDesactivados As Boolean, Optional incluirConsignacion As Boolean = True) As System.Data.DataTable
        Dim condicion As String = ""
        Dim qry As String = My.Resources.qry_lista_productos_libros_ventas

        If incluirDesactivados = False Then condicion &= " AND NOT productos.desactivado "
        If incluirConsignacion = False Then condicion &= " AND NOT productos.es_consignacion "
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(qry, condicion, Utilidades.fix(DORSANIA.Dal.Pg.Servidor.fecha)))
    End Function

    Public Shared Function listaConsignacion(incluirDesactivados As Boolean) As System.Data.DataTable

        Dim condicion As String = ""
        Dim qry As String = My.Resources.qry_lista_productos_ventas

        If incluirDesactivados = False Then condicion &= " AND NOT productos.desactivado "
        ' Always restricts the list to consignment products, whatever the caller passes.
        condicion &= " AND productos.es_consignacion "
        ' listaVentas formats this same template with a single argument, where any {1} reference
        ' would throw FormatException.
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(qry, condicion, Utilidades.fix(DORSANIA.Dal.Pg.Servidor.fecha)))

    End Function


    ''' <summary>
    ''' Books counterpart of listaConsignacion. It is always restricted to consignment products and
    ''' passes the same fragment and server date.
    ''' </summary>
    Public Shared Function listaLibrosConsignacion(incluirDesactivados As Boolean) As System.Data.DataTable

        Dim condicion As String = ""
        Dim qry As String = My.Resources.qry_lista_productos_libros_ventas

        If incluirDesactivados = False Then condicion &= " AND NOT productos.desactivado "
        condicion &= " AND productos.es_consignacion "
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(qry, condicion, Utilidades.fix(DORSANIA.Dal.Pg.Servidor.fecha)))

    End Function


    ''' <summary>
    ''' Uses the same template as listaBusquedaVentas with an empty filter, so consignment products
    ''' stay in the result.
    ''' </summary>
    Public Shared Function listaBusqueda() As Data.DataTable
        Dim condicion As String = ""
        Dim qry As String = My.Resources.qry_busqueda_productos
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(qry, condicion, Utilidades.fix(DORSANIA.Dal.Pg.Servidor.fecha)))
    End Function

    Public Shared Function lista_devoluciones() As System.Data.DataTable
        Dim qry As String = My.Resources.qry_lista_devoluciones
        Return Query.tabla(qry)
    End Function


    ''' <summary>
    ''' With excluirConsignaciones True, the consignment exclusion is added. With False, the
    ''' template gets an empty fragment and no consignment filter.
    ''' </summary>
    Public Shared Function listaDocumentosInventario(excluirConsignaciones As Boolean) As System.Data.DataTable
        Dim filtro_condicion As String = ""
        If excluirConsignaciones Then
            filtro_condicion = " AND NOT productos.es_consignacion"
        End If

        Return Query.tabla(String.Format(My.Resources.qry_lista_productos_inventario, filtro_condicion))
    End Function


    Public Shared Function listaCompras(idProveedor As Integer) As System.Data.DataTable
        If idProveedor > 0 Then
            ' An idProveedor of 0 or below lists the products of every supplier.
            Return Query.tabla(String.Format(My.Resources.qry_lista_productos_compras, " AND prp.proveedor = " & Utilidades.fix(idProveedor)))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_lista_productos_compras, ""))
        End If
    End Function

    Public Shared Function lista_insumos(excluir As Integer) As Data.DataTable
        Dim qry As String
        qry = String.Format(My.Resources.qry_lista_insumos, Utilidades.fix(excluir))
        Return Query.tabla(qry)
    End Function

    ''' <summary>
    ''' para_editar does not change anything here. Both True and False run the same template with no
    ''' arguments.
    ''' </summary>
    Public Shared Function lista_salidas_bodega(para_editar As Boolean) As System.Data.DataTable
        Return Query.tabla(My.Resources.qry_lista_productos_salida_bodega)
    End Function

    Public Shared Function historialIngresos(id_producto As Object, fecha_del As Date, fecha_al As Date, bodega As Object) As System.Data.DataTable
        Dim filtro_bodega As String = ""
        ' A bodega of -1 means all warehouses. The same holds for historialEgresos,
        ' imprimirHistorial, enBodega and the movement totals.
        If CInt(bodega) <> -1 Then filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
        ' Argument order is product {0}, from {1}, to {2} and warehouse fragment {3}.
        ' historialEgresos and imprimirHistorial use the same order over their own templates.
        Return Query.tabla(String.Format(My.Resources.qry_historial_ingresos_producto,
                                         Utilidades.fix(CInt(id_producto)),
                                         Utilidades.fix(fecha_del),
                                         Utilidades.fix(fecha_al),
                                         filtro_bodega))
    End Function

    ''' <summary>
    ''' Mirrors historialIngresos over the outflow template, with the same -1 rule for the
    ''' warehouse.
    ''' </summary>
    Public Shared Function historialEgresos(id_producto As Object, fecha_del As Date, fecha_al As Date, bodega As Object) As System.Data.DataTable
        Dim filtro_bodega As String = ""
        If CInt(bodega) <> -1 Then filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
        Return Query.tabla(String.Format(My.Resources.qry_historial_egresos_producto,
                                         Utilidades.fix(CInt(id_producto)),
                                         Utilidades.fix(fecha_del),
                                         Utilidades.fix(fecha_al),
                                         filtro_bodega))
    End Function

    ''' <summary>
    ''' This summary has no warehouse slot. The template receives only the product and the two
    ''' dates, and id must convert with CInt.
    ''' </summary>
    Public Shared Function resumenPorBodega(idProducto As Object, del As Date, al As Date) As Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_historial_producto_resumen, Utilidades.fix(CInt(idProducto)), Utilidades.fix(del), Utilidades.fix(al)))
    End Function


    ''' <summary>
    ''' id_venta has no declared type, so it arrives as Object and is passed to fix as whatever the
    ''' caller supplied.
    ''' </summary>
    Public Shared Function lista_entrega(id_venta) As System.Data.DataTable
        Dim qry As String = String.Format(My.Resources.qry_lista_productos_entrega, Utilidades.fix(id_venta))
        Return Query.tabla(qry)
    End Function

    Public Shared Function imprimirHistorial(id_producto As Object, fecha_del As Date, fecha_al As Date, bodega As Object) As System.Data.DataTable
        Dim filtro_bodega As String = ""
        If CInt(bodega) <> -1 Then filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
        Dim res As Data.DataTable =
              Query.tabla(String.Format(My.Resources.qry_imprimir_historial_producto,
                                        Utilidades.fix(CInt(id_producto)),
                                        Utilidades.fix(fecha_del),
                                        Utilidades.fix(fecha_al),
                                        filtro_bodega))
        ' The opening balance is the stock at the end of the day before fecha_del, under the same
        ' warehouse filter as the movements.
        Dim disponible_inicial As Decimal = enBodega(CInt(id_producto), fecha_del.AddDays(-1), CInt(bodega))
        ' A zero balance adds no row.
        If disponible_inicial = 0 Then
            Return res
        Else
            Dim ingreso As Object
            Dim egreso As Object
            ' A positive balance goes in the ingreso column and a negative one in egreso, both as
            ' absolute values. For example, a balance of -5 shows 5 under egreso.
            If disponible_inicial > 0 Then
                ingreso = Math.Abs(disponible_inicial)
                egreso = DBNull.Value
            Else
                ingreso = DBNull.Value
                egreso = Math.Abs(disponible_inicial)
            End If

            ' Columns are set by position, so the column order of qry_imprimir_historial_producto
            ' must match positions 0 to 8 here.
            Dim newRow As DataRow = res.NewRow
            ' The label carries fecha_del written as day/month/year, so the row reads as the
            ' balance on the first day of the range.
            newRow(0) = "Saldo al " & fecha_del.ToString("dd/MM/yyyy")
            newRow(1) = "Inicial"
            ' The row is dated fecha_del, the start of the range, although its quantity is the
            ' stock at the end of the previous day.
            newRow(2) = fecha_del
            newRow(3) = ingreso
            newRow(4) = egreso
            ' id_producto is converted with CInt again because it arrives as Object. bodega is
            ' stored as received, so the all-warehouses case shows -1 in this column.
            newRow(5) = CInt(id_producto)
            newRow(6) = ""
            newRow(7) = bodega
            newRow(8) = ""

            ' Inserted at index 0 so the opening balance prints before every movement.
            res.Rows.InsertAt(newRow, 0)

            Return res
        End If
    End Function

    Public Shared Function siguiente() As String
        ' MAX on a varchar column compares text. Codes of equal width keep numeric order, but with
        ' "999" and "1000" it picks "999".
        Dim ult As String = inc_correl(nz_string(Query.scalar("SELECT MAX(codigo) FROM productos;")))
        If Not String.IsNullOrEmpty(ult) Then
            Return ult
        Else
            ' Used when inc_correl returns an empty string.
            Return "0001"
        End If
    End Function

    ''' <summary>
    ''' Builds the SQL in sql_lista_nota_venta and runs it. The result has one row per line of the
    ''' sale, each with a code and a name.
    ''' </summary>
    Public Shared Function lista_nota_venta(id_venta) As System.Data.DataTable
        Dim qry As String = sql_lista_nota_venta(id_venta)
        Return Query.tabla(qry)
    End Function

    ''' <summary>
    ''' The LEFT JOIN keeps sale lines that have no product. Such a line shows --- as its codigo and
    ''' takes its nombre from the line's own descripcion.
    ''' </summary>
    Private Shared Function sql_lista_nota_venta(id_venta) As String
        Return String.Format("SELECT lineas_ventas.id,  " & _
                                 vbTab & vbTab & "COALESCE(productos.codigo, '---') AS codigo, " & _
                                 vbTab & vbTab & "COALESCE(productos.nombre, lineas_ventas.descripcion) AS nombre " & _
                             "FROM  lineas_ventas " & _
                                 vbTab & "LEFT JOIN productos  " & _
                                     vbTab & vbTab & "ON producto = productos.id  " & _
                             "WHERE venta = {0} " & _
                             "ORDER BY codigo ", Utilidades.fix(CInt(id_venta)))
    End Function


    ''' <summary>
    ''' Built in memory on each call, with no query. The ids are the enum values, so the id of a
    ''' selected row can be cast straight back to EstadosExistencias.
    ''' </summary>
    Public Shared Function estados_existencias() As System.Data.DataTable
        Dim dt As New System.Data.DataTable
        dt.Columns.Add("id", Type.GetType("System.Int32"))
        dt.Columns.Add("nombre", Type.GetType("System.String"))

        With dt.Rows
            .Add(EstadosExistencias.Todos, "< todo >")
            .Add(EstadosExistencias.Servicios, "Servicios")
            .Add(EstadosExistencias.Productos, "Productos")
            .Add(EstadosExistencias.Consignacion, "Consignación")
            .Add(EstadosExistencias.BajoMinimo, "Bajo el Mínimo")
            .Add(EstadosExistencias.Insumos, "Insumos")
            .Add(EstadosExistencias.ValorInventario, "Valor Inventario")
            .Add(EstadosExistencias.ConImagenes, "Con Imágenes")
            .Add(EstadosExistencias.SinImagenes, "Sin Imágenes")
        End With
        Return dt
    End Function

    ''' <summary>
    ''' Purchase price history for one product. The arguments go to the template as product {0},
    ''' from {1} and to {2}.
    ''' </summary>
    Public Shared Function historial_precios_compra(producto As Integer, del As Date, al As Date) As Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_historial_precios_compra_producto, Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al)))
    End Function

    Public Shared Function historial_precios_venta(producto As Integer, del As Date, al As Date) As Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_historial_precios_venta_producto, Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al)))
    End Function


    ''' <summary>
    ''' Both date bounds are inclusive. Rows are sorted by fecha, then ingresos, then numero, which
    ''' is a different tie order from costo and valorInicial, where numero comes before ingresos.
    ''' </summary>
    Public Shared Function integracion_costo(producto As Integer, del As Date, al As Date) As Data.DataTable
        Return Query.tabla(String.Format("SELECT * FROM costo_promedio WHERE producto={0} AND fecha>={1} AND fecha<={2} ORDER BY fecha, ingresos, numero", Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al)))
    End Function

    ''' <summary>
    ''' The product types (motor.productos_tipos).
    ''' </summary>
    Public Shared Function listaTipos() As Data.DataTable
        Return Query.tabla("SELECT id, nombre, descripcion FROM motor.productos_tipos ORDER BY nombre")
    End Function

    ''' <summary>
    ''' The fields of a product type in their order, with the name of the option list each draws on.
    ''' </summary>
    Public Shared Function listaCamposTipo(tipo As Integer) As Data.DataTable
        ' tipo is bound as @p0 through tablaParametros, not formatted into the text. The LEFT JOIN
        ' keeps fields that have no option list, and for those nombre_opciones is NULL.
        Return tablaParametros("SELECT c.id, c.nombre, l.nombre AS nombre_opciones, c.orden FROM motor.productos_tipos_campos c LEFT JOIN motor.productos_tipos_listas l ON l.id = c.opciones WHERE c.tipo = @p0 ORDER BY c.orden, c.id", tipo)
    End Function

    ''' <summary>
    ''' The option lists the fields of product types draw on.
    ''' </summary>
    Public Shared Function listasOpcionesCampos() As Data.DataTable
        Return Query.tabla("SELECT id, nombre, descripcion FROM motor.productos_tipos_listas ORDER BY nombre")
    End Function

    ''' <summary>
    ''' The variation bases with the number of products generated from each.
    ''' </summary>
    Public Shared Function listaCodigosBase() As Data.DataTable
        ' The count subquery runs per base and counts products whose base_variacion points at it.
        ' A base with no generated products shows 0.
        Return Query.tabla("SELECT b.id, b.codigo, b.nombre, (SELECT count(*) FROM productos p WHERE p.base_variacion = b.id) AS variaciones FROM motor.productos_base_variaciones b ORDER BY b.codigo")
    End Function

    ''' <summary>
    ''' The products generated from a variation base.
    ''' </summary>
    Public Shared Function listaVariaciones(base As Integer) As Data.DataTable
        ' id is selected twice, the second time as producto, so a caller can read the product id
        ' under either column name.
        Return tablaParametros("SELECT id, codigo, nombre, desactivado, id AS producto FROM productos WHERE base_variacion = @p0 ORDER BY codigo", base)
    End Function

    Public Shared Function insumos(id As Integer) As Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_insumos_producto, Utilidades.fix(id)))
    End Function

    Public Shared Function conversiones(id As Integer) As Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_conversiones_producto, Utilidades.fix(id)))
    End Function

    Public Shared Function conversiones_cbb(idProducto As Integer) As Collections.Generic.List(Of ConversionProducto)
        Dim res As New List(Of ConversionProducto)
        ' Columns are read by position: id, nombre, cantidad.
        Using dr As NpgsqlDataReader = Query.reader(String.Format(My.Resources.qry_conversiones_producto_cbb, Utilidades.fix(idProducto)))
            While dr.Read
                ' This local c hides the connection field c inside the loop.
                Dim c As New ConversionProducto(Integer.MinValue)
                ' GetInt32, GetString and GetDecimal throw on NULL. The template must therefore
                ' return non-null id, nombre and cantidad in these three positions.
                c.id = dr.GetInt32(0)
                c.nombre = dr.GetString(1)
                c.cantidad = dr.GetDecimal(2)
                res.Add(c)
            End While
        End Using
        Return res
    End Function

    ''' <summary>
    ''' Finds the UNIDADES conversion that insert creates. It returns 0 when no such row exists,
    ''' including for a new product whose id is still 0.
    ''' </summary>
    Public Function unidadesDefault() As Integer
        Return nz_integer(Query.scalar(String.Format("SELECT id FROM conversiones_producto WHERE producto={0} AND nombre='UNIDADES'", Me.id)))
    End Function

    Public Shared Function listaExportar(IdlistaPrecios As Integer, sqlitecmd As System.Data.SQLite.SQLiteCommand, bworker As BackgroundWorker) As String
        ' PostgreSQL builds each SQLite INSERT statement as text, and the $$ dollar quoting lets
        ' the literal fragments hold single quotes without escaping. Apostrophes in codigo,
        ' categoria and nombre are first turned into the marker (:), so the generated text carries
        ' no bare quote from the data. maximo, minimo and mensaje are always written as NULL. The
        ' prices come from price list IdlistaPrecios, and a product missing from that list gets 0.
        Dim sqlInsert As String = "$$INSERT INTO productos (id, codigo, categoria, nombre, precio, precio_dolares, lleva_inventario, maximo, minimo, mensaje, desactivado) VALUES($$ " &
            "|| productos.id " &
            "|| $$, '$$ " &
            "|| replace(codigo, '''', '(:)') " &
            "|| $$', '$$ " &
            "|| replace(categoria, '''', '(:)') " &
            "|| $$', '$$ " &
            "|| replace(nombre, '''', '(:)') " &
            "|| $$', $$ " &
            "|| COALESCE(precios_productos.precio_actual,0) " &
            "|| $$,$$" &
            "|| COALESCE(precios_productos.precio_dolares_actual,0) " &
            "|| $$,$$" &
            "|| CASE WHEN lleva_inventario THEN 1 ELSE 0 END " &
            "|| $$, NULL, NULL, NULL, $$ " &
            "|| CASE WHEN desactivado THEN 1 ELSE 0 END " &
            "|| $$);$$"

        ' Uses the same filter as the export query, so the count matches the rows read and
        ' progress ends at 100. With no rows the loop never runs, so the division below is never
        ' reached with a count of zero.
        Dim cantidadRows As Integer = nz_integer(Query.scalar("SELECT count(*) FROM productos WHERE NOT es_insumo AND NOT es_compuesto"))

        ' The select list is sqlInsert itself, so column 0 of each result row is one finished
        ' SQLite statement. Price list IdlistaPrecios is joined in for the prices.
        Dim qrydr As NpgsqlDataReader = Query.reader(String.Format("SELECT {0} FROM productos LEFT JOIN (SELECT id_item::integer AS producto, precio_actual, precio_dolares_actual FROM precios_productos WHERE tipo='Producto' AND id_lista={1}) AS precios_productos ON productos.id=precios_productos.producto WHERE NOT es_insumo AND NOT es_compuesto", sqlInsert, IdlistaPrecios))

        ' Starts at 1 so the progress for the last row is exactly i * 100 / cantidadRows = 100.
        Dim i As Integer = 1
        While qrydr.Read

            sqlitecmd.CommandText = qrydr.GetString(0)
            ' Turns each (:) marker into two apostrophes, which the SQLite string literal reads as
            ' one. A (:) typed in the data itself is replaced in the same way.
            sqlitecmd.CommandText = sqlitecmd.CommandText.Replace("(:)", "''")
            ' Each statement runs as soon as it is read, while qrydr stays open on the PostgreSQL
            ' side. The SQLite command uses a separate connection, so the two do not interfere.
            sqlitecmd.ExecuteNonQuery()

            ' Example: with 250 rows, the 25th row reports 25 * 100 / 250 = 10 percent.
            bworker.ReportProgress(CInt(i * 100 / cantidadRows))
            i += 1
        End While
        qrydr.Close()

        ' Always returns an empty string. The exported rows reach the SQLite database only through
        ' sqlitecmd.
        Return ""

    End Function



    ''' <summary>
    ''' lista_campos_adicionales_producto is called with this product's id. valoresCamposAdicionales
    ''' depends on the row order this call returns.
    ''' </summary>
    Public Function listaCamposAdicionales() As System.Data.DataTable
        Return Query.tabla(String.Format("SELECT id, nombre, valor, id_campo FROM lista_campos_adicionales_producto({0})", Utilidades.fix(Me.id)))
    End Function

    Public Function valoresCamposAdicionales() As Collections.Generic.Dictionary(Of Integer, String)
        Dim res As New Collections.Generic.Dictionary(Of Integer, String)
        Dim i As Integer = 1
        ' Keys are 1, 2, 3 in row order, not id_campo, so they follow the order that
        ' lista_campos_adicionales_producto returns.
        For Each r As DataRow In (Me.listaCamposAdicionales.Rows)
            ' ToString turns a NULL valor into an empty string, so every row gets an entry. For
            ' example, rows with valor "rojo" and NULL give 1 to "rojo" and 2 to "".
            res(i) = r("valor").ToString
            i += 1
        Next
        Return res
    End Function


    ''' <summary>
    ''' This filter starts with WHERE, unlike the AND used by the other reports, to match this
    ''' template.
    ''' </summary>
    Public Shared Function codigos_de_barra(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        ' Only seleccion_categorias affects this report. del, al and seleccion_ids are accepted
        ' but never used in the query.
        Dim filtro_categorias As String = String.Empty
        ' An empty category list leaves filtro_categorias empty, so the template runs with no
        ' category condition at all.
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" WHERE categoria IN (", seleccion_categorias, ") ", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_codigo_de_barra, filtro_categorias))
    End Function

    Public Shared Function listado_precios(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        ' seleccion_ids(0) is passed as the first template argument. An empty list throws
        ' ArgumentOutOfRangeException.
        Return Query.tabla(String.Format(My.Resources.qry_listado_precios, Utilidades.fix(seleccion_ids(0).ToString()), filtro_categorias))
    End Function

    ''' <summary>
    ''' Both branches use the same template and argument order. The empty string in the second
    ''' branch stands for no category filter.
    ''' </summary>
    Public Shared Function cotizaciones(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        If seleccion_categorias.Count > 0 Then
            Dim filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
            Return Query.tabla(String.Format(My.Resources.qry_cotizaciones_por_producto, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_cotizaciones_por_producto, Utilidades.fix(del), Utilidades.fix(al), ""))
        End If
    End Function

    ''' <summary>
    ''' Only the server date reaches the template. The category, date and id selections are all
    ''' ignored.
    ''' </summary>
    Public Shared Function productos_bajo_minimo(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Return Query.tabla(String.Format(My.Resources.qry_productos_bajo_minimo, Utilidades.fix(Servidor.fecha)))
    End Function

    ''' <summary>
    ''' Customers per category over del to al. The dates take {0} and {1}, and the category filter
    ''' takes {2}.
    ''' </summary>
    Public Shared Function clientes_por_categoria(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_clientes_por_categoria, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
    End Function

    Public Shared Function exportar_existencias(seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        ' Only the first id is used, and the list must not be empty.
        Dim bodega As Integer = seleccion_ids(0)
        Return Query.tabla(String.Format(My.Resources.qry_exportar_existencias, bodega, Utilidades.fix(Servidor.fecha)))
    End Function

    ''' <summary>
    ''' Reports stock as of al, and del is not used. Warehouse ids go through build_criterio without
    ''' the True flag that the category list passes.
    ''' </summary>
    Public Shared Function reporteExistencias(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = Utilidades.build_criterio(" AND bodega IN (", seleccion_ids, ") ")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_existencias, Utilidades.fix(al), filtro_categorias, filtro_bodegas))
    End Function

    Public Shared Function conteo(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            ' Only the first selected warehouse is used.
            filtro_bodegas = " AND bodega = " & seleccion_ids(0)
        End If
        ' Template slots are {0} for the extra total filter (empty here, see conteo_sin_cero), {1}
        ' for the warehouse, {2} for categories and {3} for the server date.
        Return Query.tabla(String.Format(My.Resources.qry_inventario_conteo, "", filtro_bodegas, filtro_categorias, Utilidades.fix(Servidor.fecha)))
    End Function


    Public Shared Function conteo_sin_cero(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = " AND bodega = " & seleccion_ids(0)
        End If
        ' Same template as conteo, with an extra filter that drops rows whose warehouse total is
        ' 0.
        Return Query.tabla(String.Format(My.Resources.qry_inventario_conteo, " AND COALESCE(por_bodega.total, 0) <> 0", filtro_bodegas, filtro_categorias, Utilidades.fix(Servidor.fecha)))
    End Function

    ''' <summary>
    ''' The fourth template argument is always an empty string. seleccion_ids does not filter this
    ''' report.
    ''' </summary>
    Public Shared Function ventas(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If

        Dim p As New ParametroGeneral
        ' The template depends on the costeo_ultima_compra setting. Both templates take the same
        ' arguments.
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_ventas_por_producto_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias, ""))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_ventas_por_producto, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias, ""))
        End If
    End Function

    Public Shared Function ventasPorBodega(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If

        Dim filtro_bodega As String = ""
        If seleccion_ids.Count > 0 Then
            ' The warehouse filter is qualified with productos_por_venta, the name this template
            ' uses, so it must change if the template's alias changes.
            filtro_bodega = Utilidades.build_criterio(" AND productos_por_venta.bodega IN (", seleccion_ids, ") ")
        End If

        ' Reads the setting from Sesion.parametros, while the other reports build a new
        ' ParametroGeneral.
        If Sesion.parametros.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_ventas_por_producto_por_bodega_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias, filtro_bodega))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_ventas_por_producto_por_bodega, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias, filtro_bodega))
        End If
    End Function

    ''' <summary>
    ''' Values inventory as of al. Only categories filter this report, because the warehouse
    ''' selection never reaches the template.
    ''' </summary>
    Public Shared Function valorInventario(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_inventario, Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' The warehouse filter is qualified with por_bodega.bodega to match qry_valor_total.
    ''' Categories fill {1} and warehouses fill {2}.
    ''' </summary>
    Public Shared Function valorTotal(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = Utilidades.build_criterio(" AND por_bodega.bodega IN (", seleccion_ids, ") ")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_total, Utilidades.fix(al), filtro_categorias, filtro_bodegas))
    End Function

    ''' <summary>
    ''' Takes the same arguments as valorTotal but uses the per-warehouse template, with bodega left
    ''' unqualified.
    ''' </summary>
    Public Shared Function valorInventarioBodega(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = Utilidades.build_criterio(" AND bodega IN (", seleccion_ids, ") ")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_inventario_bodega, Utilidades.fix(al), filtro_categorias, filtro_bodegas))
    End Function

    ''' <summary>
    ''' Integrated inventory valuation over del to al. Categories are the only filter, and
    ''' seleccion_ids is ignored.
    ''' </summary>
    Public Shared Function valor_inventario_integrado(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_inventario_integracion, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' Consignment stock value as of al, filtered only by category.
    ''' </summary>
    Public Shared Function valorConsignacion(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_consignacion, Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' Consignment value per warehouse. It follows the same pattern as valorInventarioBodega, with
    ''' categories in {1} and warehouses in {2}.
    ''' </summary>
    Public Shared Function valorConsignacionBodega(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = Utilidades.build_criterio(" AND bodega IN (", seleccion_ids, ") ")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_consignacion_bodega, Utilidades.fix(al), filtro_categorias, filtro_bodegas))
    End Function

    ''' <summary>
    ''' Here seleccion_ids are supplier contact ids, matched against recibidos.contacto. Categories
    ''' are ignored entirely in this report.
    ''' </summary>
    Public Shared Function valorConsignacionProveedor(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim criterioProveedores As String = String.Empty

        If seleccion_ids.Count > 0 Then
            criterioProveedores = Utilidades.build_criterio(" AND recibidos.contacto IN (", seleccion_ids, ")")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_estado_consignacion_proveedor, Utilidades.fix(del), Utilidades.fix(al), criterioProveedores))
    End Function

    Public Shared Function valorConsignacionIntegrado(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        Dim filtro_bodegas As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_consignacion_integrado, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' As in ventas, the costeo_ultima_compra setting picks between two templates that take the
    ''' same three arguments.
    ''' </summary>
    Public Shared Function porUtilidad(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If

        Dim p As New ParametroGeneral
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_producto_por_utilidad_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_producto_por_utilidad, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        End If
    End Function

    ''' <summary>
    ''' In this report seleccion_ids are salesperson ids. Template slots are {0} from, {1} to, {2}
    ''' salespeople and {3} categories.
    ''' </summary>
    Public Shared Function productos_por_vendedor(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_vendedores As String = String.Empty
        If seleccion_ids.Count > 0 Then
            filtro_vendedores = Utilidades.build_criterio(" AND vendedor IN (", seleccion_ids, ") ")
        End If
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If
        Dim p As New ParametroGeneral
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_productos_por_vendedor_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_vendedores, filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_productos_por_vendedor, Utilidades.fix(del), Utilidades.fix(al), filtro_vendedores, filtro_categorias))
        End If
    End Function

    ''' <summary>
    ''' Same slots and setting switch as productos_por_vendedor, over the commission templates.
    ''' </summary>
    Public Shared Function productos_con_comision_por_vendedor(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_vendedores As String = String.Empty
        If seleccion_ids.Count > 0 Then
            filtro_vendedores = Utilidades.build_criterio(" AND vendedor IN (", seleccion_ids, ") ")
        End If
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ")", True)
        End If

        Dim p As New ParametroGeneral
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_productos_con_comision_por_vendedor_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_vendedores, filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_productos_con_comision_por_vendedor, Utilidades.fix(del), Utilidades.fix(al), filtro_vendedores, filtro_categorias))
        End If
    End Function


    ''' <summary>
    ''' Customers per product over the range. Categories are the only filter.
    ''' </summary>
    Public Shared Function clientes_por_producto(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = String.Empty
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_clientes_por_producto, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' Sales by date. The template choice follows costeo_ultima_compra, as in ventas.
    ''' </summary>
    Public Shared Function ventasFecha(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim p As New ParametroGeneral
        Dim filtro_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_productos_por_fecha_costeo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_productos_por_fecha, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        End If
    End Function

    ''' <summary>
    ''' Both branches share one template. The second branch passes an empty category fragment.
    ''' </summary>
    Public Shared Function detalle_ventas(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable

        If seleccion_categorias.Count > 0 Then
            Dim filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
            Return Query.tabla(String.Format(My.Resources.qry_detalle_ventas_productos, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_detalle_ventas_productos, Utilidades.fix(del), Utilidades.fix(al), ""))
        End If
    End Function

    ''' <summary>
    ''' Summary by group. It switches templates on costeo_ultima_compra, and the two templates take
    ''' the same three arguments.
    ''' </summary>
    Public Shared Function resumenPorGrupo(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim p As New ParametroGeneral
        Dim filtro_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        If p.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_productos_resumen_por_grupo_ultima_compra, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        Else
            Return Query.tabla(String.Format(My.Resources.qry_productos_resumen_por_grupo, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
        End If
    End Function

    ''' <summary>
    ''' Merchandise receipts over del to al, filtered by category only.
    ''' </summary>
    Public Shared Function ingresosEntreFechas(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_categorias As String = ""
        If seleccion_categorias.Count > 0 Then
            filtro_categorias = Utilidades.build_criterio(" AND categoria IN (", seleccion_categorias, ") ", True)
        End If
        Return Query.tabla(String.Format(My.Resources.qry_ingresos_mercaderia, Utilidades.fix(del), Utilidades.fix(al), filtro_categorias))
    End Function

    ''' <summary>
    ''' Filtered by warehouse only. Categories are not applied, and al is the valuation date.
    ''' </summary>
    Public Shared Function valorTotalResumidoBodega(seleccion_categorias As Collections.Generic.List(Of String), del As Date, al As Date, seleccion_ids As Collections.Generic.List(Of Integer)) As System.Data.DataTable
        Dim filtro_bodegas As String = String.Empty
        If seleccion_ids.Count > 0 Then
            filtro_bodegas = Utilidades.build_criterio(" AND bodega IN (", seleccion_ids, ") ")
        End If
        Return Query.tabla(String.Format(My.Resources.qry_valor_total_resumido_bodega, Utilidades.fix(al), filtro_bodegas))
    End Function

    Public Shared Function disponible(id As Integer, al As Date) As Decimal
        ' With no movement rows the result is NULL, which is taken as 0. fecha<= gives the stock
        ' at the end of that day.
        Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE producto={0} AND fecha<={1} GROUP BY producto", Utilidades.fix(id), Utilidades.fix(al))))
    End Function

    ''' <summary>
    ''' Same as disponible with one more condition on bodega. The result is still a single group,
    ''' because producto is fixed.
    ''' </summary>
    Public Shared Function disponibleBodega(id As Integer, al As Date, bodega As Integer) As Decimal
        Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE producto={0} AND fecha<={1} AND bodega={2} GROUP BY producto", Utilidades.fix(id), Utilidades.fix(al), Utilidades.fix(bodega))))
    End Function

    Public Shared Function costo(id As Object, al As Date) As Decimal

        ' Takes the latest entry up to that date, with ties ordered by numero and then ingresos.
        ' When there is no entry it returns 0.
        Dim dt As Data.DataTable = Query.tabla(String.Format("SELECT costo_promedio FROM costo_promedio WHERE producto={0} AND fecha<={1} ORDER BY fecha DESC, numero DESC, ingresos DESC LIMIT 1", Utilidades.fix(CInt(id)), Utilidades.fix(al)))
        If dt.Rows.Count > 0 Then
            ' nz_decimal also covers a row that exists but whose costo_promedio is NULL, so that
            ' case gives 0 as well.
            Return nz_decimal(dt.Rows(0).Item("costo_promedio"))
        Else
            Return 0D
        End If

    End Function


    ''' <summary>
    ''' Reads the same latest costo_promedio row that costo picks, with the same ordering, but
    ''' returns its inventory value. It gives 0 when no entry exists up to fecha.
    ''' </summary>
    Public Shared Function valorInicial(id As Object, fecha As Date) As Decimal
        Dim dt As Data.DataTable = Query.tabla(String.Format("SELECT valor_inventario FROM costo_promedio WHERE producto={0} AND fecha<={1} ORDER BY fecha DESC, numero DESC, ingresos DESC LIMIT 1", Utilidades.fix(CInt(id)), Utilidades.fix(fecha)))
        If dt.Rows.Count > 0 Then
            Return nz_decimal(dt.Rows(0).Item("valor_inventario"))
        Else
            Return 0D
        End If

    End Function

    ''' <summary>
    ''' The database function takes the date, and the product filter is applied to its result. When
    ''' no row matches the product, the cost is 0.
    ''' </summary>
    Private Shared Function costoConsignacion(id As Object, fecha As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format("SELECT costo FROM costo_ultimo_recibo_consignacion({0}) WHERE producto={1}", Utilidades.fix(fecha), Utilidades.fix(CInt(id)))))
    End Function

    Public Shared Function enBodega(id As Integer, fecha As Date, bodega As Object) As Decimal
        Dim filtro_bodega As String = ""
        If CInt(bodega) <> -1 Then
            filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
            ' The bodega filter leaves a single group, so scalar gets one row.
            Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE fecha<={0} AND producto={1} {2} GROUP BY producto, bodega", Utilidades.fix(fecha), Utilidades.fix(id), filtro_bodega)))
        Else
            ' Sums every warehouse for one product up to the end of fecha. imprimirHistorial calls
            ' this with the day before its range.
            Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE fecha<={0} AND producto={1} GROUP BY producto", Utilidades.fix(fecha), Utilidades.fix(id))))
        End If

    End Function

    Public Shared Function totalMovimientosEgresos(producto As Object, del As Date, al As Date, bodega As Object) As Decimal
        Dim filtro_bodega As String = ""
        If CInt(bodega) <> -1 Then
            filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
            ' Outflows are stored as negative cantidad, so the sign is flipped: -3 and -2 give 5.
            Return nz_decimal(Query.scalar(String.Format("SELECT -SUM(cantidad) FROM existencias_bodega WHERE cantidad < 0 AND producto={0} AND fecha >= {1} AND fecha<={2} {3} GROUP BY producto, bodega", Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al), filtro_bodega)))
        Else
            Return nz_decimal(Query.scalar(String.Format("SELECT -SUM(cantidad) FROM existencias_bodega WHERE cantidad < 0 AND producto={0} AND fecha >= {1} AND fecha<={2} GROUP BY producto", Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al))))
        End If
    End Function

    ''' <summary>
    ''' Inflows are positive cantidad and are summed as stored. Rows with cantidad 0 fall in neither
    ''' total, so 4, -1 and 2 give 6 here and 1 in totalMovimientosEgresos.
    ''' </summary>
    Public Shared Function totalMovimientosIngresos(producto As Object, del As Date, al As Date, bodega As Object) As Decimal
        Dim filtro_bodega As String = ""
        If CInt(bodega) <> -1 Then
            filtro_bodega = " AND bodega=" & Utilidades.fix(CInt(bodega))
            Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE cantidad > 0 AND producto={0} AND fecha >= {1} AND fecha<={2} {3} GROUP BY producto, bodega", Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al), filtro_bodega)))
        Else
            Return nz_decimal(Query.scalar(String.Format("SELECT SUM(cantidad) FROM existencias_bodega WHERE cantidad > 0 AND producto={0} AND fecha>={1} AND fecha<={2} GROUP BY producto", Utilidades.fix(producto), Utilidades.fix(del), Utilidades.fix(al))))
        End If
    End Function

    ''' <summary>
    ''' Shared form of the instance method below. It takes the product as a Long, while the instance
    ''' form uses Me.id.
    ''' </summary>
    Public Shared Function ultimo_precio_compra_sin_iva(producto As Long) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra_sin_iva, Utilidades.fix(producto))))
    End Function

    Public Function ultimo_precio_compra_sin_iva() As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra_sin_iva, Utilidades.fix(Me.id))))
    End Function

    ''' <summary>
    ''' Runs the same query as ultimo_precio_compra_sin_iva, then converts the result at the current
    ''' tasa_dolares and rounds it to 2 decimals.
    ''' </summary>
    Public Function ultimo_precio_compra_sin_iva_dolares() As Decimal
        Dim p As New ParametroGeneral
        Return Moneda.aDolares(nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra_sin_iva, Utilidades.fix(Me.id)))), p.tasa_dolares, 2)
    End Function

    ''' <summary>
    ''' Template order is start {0}, end {1} and product {2}. The dollar variant below converts this
    ''' same result.
    ''' </summary>
    Public Function costo_ultimo_periodo(inicial As Date, final As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_costo_producto_ultimo_periodo, Utilidades.fix(inicial), Utilidades.fix(final), Utilidades.fix(Me.id))))
    End Function

    Public Function costo_ultimo_periodo_dolares(inicial As Date, final As Date) As Decimal
        Dim p As New ParametroGeneral
        Return Moneda.aDolares(nz_decimal(Query.scalar(String.Format(My.Resources.qry_costo_producto_ultimo_periodo, Utilidades.fix(inicial), Utilidades.fix(final), Utilidades.fix(Me.id)))), p.tasa_dolares, 2)
    End Function

    ''' <summary>
    ''' The instance form passes Me.id. The shared overload takes the id explicitly and runs the
    ''' same template.
    ''' </summary>
    Public Function ultimoPrecioCompra(idUnidades As Integer) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra, Utilidades.fix(Me.id), Utilidades.fix(idUnidades))))
    End Function

    Public Shared Function ultimoPrecioCompra(id As Integer, idUnidades As Integer) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra, Utilidades.fix(id), Utilidades.fix(idUnidades))))
    End Function

    ''' <summary>
    ''' compra goes through CInt before fix, so it must hold something convertible to an integer.
    ''' The template also receives fecha.
    ''' </summary>
    Public Shared Function ultimoPrecioCompraSinActual(id As Integer, idUnidades As Integer, compra As Object, fecha As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_ultimo_precio_compra_sin_actual, Utilidades.fix(id), Utilidades.fix(idUnidades), Utilidades.fix(CInt(compra)), Utilidades.fix(fecha))))
    End Function

    Public Shared Function por_codigo(codigo As String) As Producto
        Dim productoId As Integer = Producto.buscar_por_codigo(codigo)
        ' buscar_por_codigo returns 0 when no product has the code, and comparing with Nothing
        ' tests for 0.
        If productoId = Nothing Then
            Return Nothing
        Else
            ' Loads the full product through the constructor, which opens its own connection only
            ' for the load.
            Return New Producto(productoId)
        End If
    End Function

    Public Shared Function buscar_por_codigo(codigo As String) As Integer
        Return nz_integer(Query.scalar("SELECT id FROM productos WHERE codigo = " & Utilidades.fix(codigo)))
    End Function

    Public Shared Function buscar_por_nombre(nombre As String) As Integer
        ' Uses an exact match with PostgreSQL's = on text, so the name must match in case and
        ' spacing.
        Return nz_integer(Query.scalar("SELECT id FROM productos WHERE nombre = " & Utilidades.fix(nombre)))
    End Function

    Public Shared Function mostrar_mensaje(id) As String
        Dim qry As String = "SELECT mensaje FROM productos WHERE id = " & Utilidades.fix(CStr(id))
        Return nz_string(Query.scalar(qry))
    End Function

    ''' <summary>
    ''' The sale goes in first and the product second. disponibles_programar_entrega uses the same
    ''' order with its own template.
    ''' </summary>
    Public Function disponibles_salida(id_venta) As Decimal
        Dim qry As String = String.Format(My.Resources.qry_productos_disponibles_salida, Utilidades.fix(CInt(id_venta)), Utilidades.fix(Me.id))
        Return nz_decimal(Query.scalar(qry))
    End Function

    Public Function disponibles_programar_entrega(id_venta) As Decimal
        Dim qry As String = String.Format(My.Resources.qry_productos_disponibles_entrega, Utilidades.fix(CInt(id_venta)), Utilidades.fix(Me.id))
        Return nz_decimal(Query.scalar(qry))
    End Function

    ''' <summary>
    ''' Counts every row in insumos_producto for the product. Unlike total_lineas_conversiones, this
    ''' count leaves no row out.
    ''' </summary>
    Public Shared Function total_lineas_insumos(producto As Integer) As Integer
        Return nz_integer(Query.scalar(String.Format("SELECT COUNT(id) FROM insumos_producto WHERE producto={0}", producto)))
    End Function

    Public Shared Function total_lineas_conversiones(producto As Integer) As Integer
        ' Leaves out the UNIDADES row that every insert creates.
        Return nz_integer(Query.scalar(String.Format("SELECT COUNT(id) FROM conversiones_producto WHERE producto={0} AND NOT nombre='UNIDADES'", producto)))
    End Function

    ''' <summary>
    ''' LIMIT 1 stops at the first consignment product found, so the table is not scanned for a full
    ''' count.
    ''' </summary>
    Public Shared Function hayConsignacion() As Boolean
        Return nz_boolean(DORSANIA.Dal.Pg.Query.scalar("SELECT id FROM productos WHERE es_consignacion LIMIT 1"))
    End Function

    ''' <summary>
    ''' Same lookup as unidadesDefault, but returns the loaded ConversionProducto, or Nothing when
    ''' the product has no UNIDADES row.
    ''' </summary>
    Public Shared Function conversion(idProducto As Integer) As ConversionProducto
        Dim idConversion As Integer = nz_integer(Query.scalar(String.Format("SELECT id FROM conversiones_producto WHERE producto = {0} AND nombre='UNIDADES'", idProducto)))
        If idConversion = Nothing Then
            Return Nothing
        Else
            Return New ConversionProducto(idConversion)
        End If
    End Function

    Public Function categoriaServicio() As CategoriaServicio
        Dim idCatServicio As Integer = nz_integer(Query.scalar("SELECT id FROM categorias_servicios WHERE servicio = " & Utilidades.fix(Me.id)))
        ' Zero or below means no service category points at this product.
        If idCatServicio <= 0 Then
            Return Nothing
        Else
            Return New CategoriaServicio(idCatServicio)
        End If
    End Function

    Public Shared Function usanMensaje() As Boolean
        ' DISTINCT keeps NULL as one value, so NULL plus one message counts as 2. The result is
        ' True when products carry more than one distinct mensaje.
        Dim res As Integer = nz_integer(DORSANIA.Dal.Pg.Query.scalar("select count(*) from (select distinct mensaje from productos) a"))
        Return res > 1
    End Function


    Public Function formEdicion() As DORSANIA.Gui.FormEdicion
        ' es_libro is checked before consignment, and each check queries the database.
        If Me.es_libro Then
            If Me.es_consignacion Then
                ' Each editor receives only the product id, so unsaved changes on this instance do
                ' not reach the editor through this call.
                Return New Gui.EditarProductoLibroConsignacion(Me.id)
            Else
                Return New Gui.EditarProductoLibro(Me.id)
            End If
        Else
            If Me.es_consignacion Then
                Return New Gui.EditarProductoConsignacion(Me.id)
            Else
                Return New Gui.EditarProducto(Me.id)
            End If
        End If
    End Function

#Region "IImportableXls"
    ''' <summary>
    ''' Child items for spreadsheet import. This class only stores the list and does not fill it.
    ''' </summary>
    Public Property hijos As List(Of IHijoImportableXls) Implements IImportableXls.hijos
        Get
            Return _hijosImportar
        End Get
        Set(value As List(Of IHijoImportableXls))
            _hijosImportar = value
        End Set
    End Property
    ''' <summary>
    ''' Auto-implemented to satisfy IImportableXls. Nothing in this class reads these three
    ''' properties.
    ''' </summary>
    Public Property crearReferenciaContacto As Boolean Implements IImportableXls.crearReferenciaContacto
    Public Property idReferenciaContacto As Integer Implements IImportableXls.idReferenciaContacto
    Public Property referenciaContacto As IReferenciaImportableXls Implements IImportableXls.referenciaContacto

#End Region

    ''' <summary>
    ''' Reads the stored precio column directly by id, so no Producto instance has to be loaded.
    ''' </summary>
    Public Overloads Shared Function precio_lista(id As Integer) As Decimal
        Return nz_decimal(Query.scalar("SELECT precio FROM productos WHERE id = " & Utilidades.fix(id)))
    End Function

    Public Overloads Shared Function precio_lista_dolares(id As Integer) As Decimal
        Return nz_decimal(Query.scalar("SELECT precio_dolares FROM productos WHERE id = " & Utilidades.fix(id)))
    End Function

    Public Overloads Shared Function precio_actual(id As Integer, lista_precios As Integer) As Decimal
        ' An id of 0 returns 0 without running a query.
        If id = 0 Then
            Return 0
        Else
            ' The list id and the product id are converted to strings before fix. The tipo
            ' condition restricts the match to rows for products.
            Return nz_decimal(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT precio_actual FROM precios_productos WHERE id_lista={0} AND id_item={1} AND tipo='Producto'", Utilidades.fix(lista_precios.ToString), Utilidades.fix(id.ToString))))
        End If
    End Function

    ''' <summary>
    ''' Dollar counterpart of precio_actual, with the same shortcut that returns 0 for a zero id.
    ''' </summary>
    Public Overloads Shared Function precio_actual_dolares(id As Integer, lista_precios As Integer) As Decimal
        If id = 0 Then
            Return 0
        Else
            Return nz_decimal(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT precio_dolares_actual FROM precios_productos WHERE id_lista={0} AND id_item={1} AND tipo='Producto'", Utilidades.fix(lista_precios.ToString), Utilidades.fix(id.ToString))))
        End If
    End Function

    Public Shared Function listaPrecios(id As Integer, lista_precios As Integer) As Precios
        ' Price list 0 means the product's own prices. The ficha and actual prices are then equal,
        ' and both discounts are 0.
        If lista_precios = 0 Then
            ' Loads the whole product just to read its two prices, which opens a connection once
            ' for the load.
            Dim p As New Producto(id)
            listaPrecios.precioFicha = p.precio
            listaPrecios.precioFichaDolares = p.precio_dolares

            listaPrecios.descuento = 0
            listaPrecios.descuentoDolares = 0

            listaPrecios.precioActual = listaPrecios.precioFicha
            listaPrecios.precioActualDolares = listaPrecios.precioFichaDolares
        Else
            ' A product with no row in this price list (a deactivated one, or a list that no
            ' longer exists) gets zero prices, as precio_actual gives.
            Dim dt As DataTable = DORSANIA.Dal.Pg.Query.tabla(String.Format("SELECT precio_producto, descuento, precio_actual, precio_dolares_producto, descuento_dolares, precio_dolares_actual FROM precios_productos WHERE id_lista={0} AND id_item={1} AND tipo='Producto'", Utilidades.fix(lista_precios), Utilidades.fix(id.ToString)))
            ' The result is the function's own name used as a variable, and its fields start at 0.
            ' When this row test fails, the caller gets all six values as 0.
            If dt.Rows.Count > 0 Then
                listaPrecios.precioFicha = nz_decimal(dt.Rows(0).Item("precio_producto"))
                listaPrecios.descuento = nz_decimal(dt.Rows(0).Item("descuento"))
                listaPrecios.precioActual = nz_decimal(dt.Rows(0).Item("precio_actual"))

                listaPrecios.precioFichaDolares = nz_decimal(dt.Rows(0).Item("precio_dolares_producto"))
                listaPrecios.descuentoDolares = nz_decimal(dt.Rows(0).Item("descuento_dolares"))
                listaPrecios.precioActualDolares = nz_decimal(dt.Rows(0).Item("precio_dolares_actual"))
            End If
        End If

    End Function


    ''' <summary>
    ''' This and the lookups that follow take product, from and to in that order. The contacto
    ''' variants run a companion template and return text.
    ''' </summary>
    Public Shared Function precio_maximo_compra(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_maximo_historial_precios_compra_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function contacto_precio_maximo_compra(id_producto As Integer, del As Date, al As Date) As String
        Return nz_string(Query.scalar(String.Format(My.Resources.qry_maximo_historial_precios_compra_producto_contacto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function precio_minimo_compra(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_minimo_historial_precios_compra_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function contacto_precio_minimo_compra(id_producto As Integer, del As Date, al As Date) As String
        Return nz_string(Query.scalar(String.Format(My.Resources.qry_minimo_historial_precios_compra_producto_contacto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function precio_promedio_compra(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_promedio_historial_precios_compra_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function precio_maximo_venta(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_maximo_historial_precios_venta_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function contacto_precio_maximo_venta(id_producto As Integer, del As Date, al As Date) As String
        Return nz_string(Query.scalar(String.Format(My.Resources.qry_maximo_historial_precios_venta_producto_contacto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function precio_minimo_venta(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_minimo_historial_precios_venta_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function

    Public Shared Function contacto_precio_minimo_venta(id_producto As Integer, del As Date, al As Date) As String
        Return nz_string(Query.scalar(String.Format(My.Resources.qry_minimo_historial_precios_venta_producto_contacto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function


    ''' <summary>
    ''' Average sale price over the range, with the same argument order as the other price history
    ''' lookups.
    ''' </summary>
    Public Shared Function precio_promedio_venta(id_producto As Integer, del As Date, al As Date) As Decimal
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_promedio_historial_precios_venta_producto, Utilidades.fix(id_producto), Utilidades.fix(del), Utilidades.fix(al))))
    End Function
End Class
