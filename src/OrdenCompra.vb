''' <summary>
''' Maps one row of the ordenes_compra table onto typed properties and adds the operations for
''' saving, totalling, duplicating and invoicing a purchase order. Every property setter mirrors its
''' value into the padmin store as well as into its backing field. Loading in the constructor and
''' the insert, update and delete calls all work through padmin on the instance connection c, which
''' each of those methods opens and closes itself. Writes are gated by MesAbierto.permitido on
''' fecha_emision, and insert and update also run validarFechas, which enforces the order of the
''' lifecycle dates. Line-level work goes straight to lineas_ordenes_compra through SQL text and
''' resource queries: summing amounts, importing quote lines, copying lines to a duplicate, and
''' turning lines into LineaCompra rows for the Compra built by crearCompra.
''' </summary>
Public Class OrdenCompra
	Implements IOperable
	''' <summary>
	''' Assigned as the first statement of New, before any property is set, because every setter
	''' writes into it; it keeps the column values and the modified flags read by update, and it
	''' receives the connection for cargar, insert, update and delete.
	''' </summary>
	Dim padmin As Dal.Pg.PropAdmin
	''' <summary>
	''' One connection per instance, opened at the start and closed in the Finally of New, delete,
	''' insert and update, so it is not held open between calls; insertar_lineas_compra declares its
	''' own local c instead.
	''' </summary>
	Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
	''' <summary>
	''' All column properties follow this pattern: the getter reads only the backing field, while
	''' the setter stores the value in padmin under the column name and then in the field, so the
	''' key passed to padmin.item must match the column named in the attribute.
	''' </summary>
	<Dal.Prop("anulado", "bool", False, False, "")> Public Property anulado As Boolean
		Get
			Return _anulado
		End Get
		Set(value As Boolean)
			padmin.item("anulado") = value
			_anulado = value
		End Set
	End Property
	''' <summary>
	''' Id of the Compra that invoiced this order; values below 1 are treated as no link by
	''' ref_compra and numero_compra.
	''' </summary>
	<Dal.Prop("compra", "int4", False, False, "")> Public Property compra As Integer
		Get
			Return _compra
		End Get
		Set(value As Integer)
			padmin.item("compra") = value
			_compra = value
		End Set
	End Property
	<Dal.Prop("concepto", "text", False, False, "")> Public Property concepto As String
		Get
			Return _concepto
		End Get
		Set(value As String)
			padmin.item("concepto") = value
			_concepto = value
		End Set
	End Property
	<Dal.Prop("direccion_entrega", "text", False, False, "")> Public Property direccion_entrega As String
		Get
			Return _direccion_entrega
		End Get
		Set(value As String)
			padmin.item("direccion_entrega") = value
			_direccion_entrega = value
		End Set
	End Property
	<Dal.Prop("es_dolarizada", "bool", False, False, "")> Public Property es_dolarizada As Boolean
		Get
			Return _es_dolarizada
		End Get
		Set(value As Boolean)
			padmin.item("es_dolarizada") = value
			_es_dolarizada = value
		End Set
	End Property
	''' <summary>
	''' As with the other date columns, Date.MinValue stands for an unset date, and validarFechas
	''' relies on that to tell which stages of the order have been reached.
	''' </summary>
	<Dal.Prop("fecha_anulada", "date", False, False, "")> Public Property fecha_anulada As Date
		Get
			Return _fecha_anulada
		End Get
		Set(value As Date)
			padmin.item("fecha_anulada") = value
			_fecha_anulada = value
		End Set
	End Property
	<Dal.Prop("fecha_aprobacion", "date", False, False, "")> Public Property fecha_aprobacion As Date
		Get
			Return _fecha_aprobacion
		End Get
		Set(value As Date)
			padmin.item("fecha_aprobacion") = value
			_fecha_aprobacion = value
		End Set
	End Property
	<Dal.Prop("fecha_cotizacion_proveedor", "date", False, False, "")> Public Property fecha_cotizacion_proveedor As Date
		Get
			Return _fecha_cotizacion_proveedor
		End Get
		Set(value As Date)
			padmin.item("fecha_cotizacion_proveedor") = value
			_fecha_cotizacion_proveedor = value
		End Set
	End Property
	''' <summary>
	''' Decides whether delete, insert and update may run through MesAbierto.permitido, and is the
	''' only date validarFechas requires.
	''' </summary>
	<Dal.Prop("fecha_emision", "date", False, False, "")> Public Property fecha_emision As Date
		Get
			Return _fecha_emision
		End Get
		Set(value As Date)
			padmin.item("fecha_emision") = value
			_fecha_emision = value
		End Set
	End Property
	<Dal.Prop("fecha_envio", "date", False, False, "")> Public Property fecha_envio As Date
		Get
			Return _fecha_envio
		End Get
		Set(value As Date)
			padmin.item("fecha_envio") = value
			_fecha_envio = value
		End Set
	End Property
	<Dal.Prop("fecha_finalizada", "date", False, False, "")> Public Property fecha_finalizada As Date
		Get
			Return _fecha_finalizada
		End Get
		Set(value As Date)
			padmin.item("fecha_finalizada") = value
			_fecha_finalizada = value
		End Set
	End Property
	<Dal.Prop("fecha_operacion", "date", False, False, "")> Public Property fecha_operacion As Date
		Get
			Return _fecha_operacion
		End Get
		Set(value As Date)
			padmin.item("fecha_operacion") = value
			_fecha_operacion = value
		End Set
	End Property
	<Dal.Prop("fecha_recepcion", "date", False, False, "")> Public Property fecha_recepcion As Date
		Get
			Return _fecha_recepcion
		End Get
		Set(value As Date)
			padmin.item("fecha_recepcion") = value
			_fecha_recepcion = value
		End Set
	End Property
	<Dal.Prop("impresa", "bool", False, False, "")> Public Property impresa As Boolean
		Get
			Return _impresa
		End Get
		Set(value As Boolean)
			padmin.item("impresa") = value
			_impresa = value
		End Set
	End Property
	<Dal.Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal
		Get
			Return _monto
		End Get
		Set(value As Decimal)
			padmin.item("monto") = value
			_monto = value
		End Set
	End Property
	<Dal.Prop("monto_dolares", "numeric", False, False, "")> Public Property monto_dolares As Decimal
		Get
			Return _monto_dolares
		End Get
		Set(value As Decimal)
			padmin.item("monto_dolares") = value
			_monto_dolares = value
		End Set
	End Property
	<Dal.Prop("nombre_contacto_proveedor", "varchar", False, False, "")> Public Property nombre_contacto_proveedor As String
		Get
			Return _nombre_contacto_proveedor
		End Get
		Set(value As String)
			padmin.item("nombre_contacto_proveedor") = value
			_nombre_contacto_proveedor = value
		End Set
	End Property
	<Dal.Prop("numero_cotizacion_proveedor", "varchar", False, False, "")> Public Property numero_cotizacion_proveedor As String
		Get
			Return _numero_cotizacion_proveedor
		End Get
		Set(value As String)
			padmin.item("numero_cotizacion_proveedor") = value
			_numero_cotizacion_proveedor = value
		End Set
	End Property
	<Dal.Prop("otros_gastos", "numeric", False, False, "")> Public Property otros_gastos As Decimal
		Get
			Return _otros_gastos
		End Get
		Set(value As Decimal)
			padmin.item("otros_gastos") = value
			_otros_gastos = value
		End Set
	End Property
	<Dal.Prop("otros_gastos_dolares", "numeric", False, False, "")> Public Property otros_gastos_dolares As Decimal
		Get
			Return _otros_gastos_dolares
		End Get
		Set(value As Decimal)
			padmin.item("otros_gastos_dolares") = value
			_otros_gastos_dolares = value
		End Set
	End Property
	''' <summary>
	''' Contacto id of the supplier; ref_proveedor returns Nothing below 1, and crearCompra copies
	''' it to the Compra as idReferenciaContacto.
	''' </summary>
	<Dal.Prop("proveedor", "int4", False, False, "")> Public Property proveedor As Integer
		Get
			Return _proveedor
		End Get
		Set(value As Integer)
			padmin.item("proveedor") = value
			_proveedor = value
		End Set
	End Property
	<Dal.Prop("referencia", "varchar", False, False, "")> Public Property referencia As String
		Get
			Return _referencia
		End Get
		Set(value As String)
			padmin.item("referencia") = value
			_referencia = value
		End Set
	End Property
	<Dal.Prop("serie", "varchar", False, False, "")> Public Property serie As String
		Get
			Return _serie
		End Get
		Set(value As String)
			padmin.item("serie") = value
			_serie = value
		End Set
	End Property
	''' <summary>
	''' A change here is detected in update through padmin.modificado("tasa") and pushed to the
	''' lines by LineaOrdenCompra.actualizarTasa inside the same transaction as the header save.
	''' </summary>
	<Dal.Prop("tasa", "numeric", False, False, "")> Public Property tasa As Decimal
		Get
			Return _tasa
		End Get
		Set(value As Decimal)
			padmin.item("tasa") = value
			_tasa = value
		End Set
	End Property
	<Dal.Prop("telefono_proveedor", "varchar", False, False, "")> Public Property telefono_proveedor As String
		Get
			Return _telefono_proveedor
		End Get
		Set(value As String)
			padmin.item("telefono_proveedor") = value
			_telefono_proveedor = value
		End Set
	End Property
	<Dal.Prop("terminos_despacho", "varchar", False, False, "")> Public Property terminos_despacho As String
		Get
			Return _terminos_despacho
		End Get
		Set(value As String)
			padmin.item("terminos_despacho") = value
			_terminos_despacho = value
		End Set
	End Property
	<Dal.Prop("usuario", "varchar", False, False, "")> Public Property usuario As String
		Get
			Return _usuario
		End Get
		Set(value As String)
			padmin.item("usuario") = value
			_usuario = value
		End Set
	End Property
	<Dal.Prop("vence", "int4", False, False, "")> Public Property vence As Integer
		Get
			Return _vence
		End Get
		Set(value As Integer)
			padmin.item("vence") = value
			_vence = value
		End Set
	End Property
	''' <summary>
	''' Key used by padmin for cargar, update and delete; unlike the other attributes this one names
	''' the documentos_id_seq sequence, and insert copies the generated value back from
	''' padmin.item("id").
	''' </summary>
	<Dal.Prop("id", "int4", True, True, "documentos_id_seq")> Public Property id As Integer Implements IOperable.id
		Get
			Return _id
		End Get
		Set(value As Integer)
			padmin.item("id") = value
			_id = value
		End Set
	End Property
	<Dal.Prop("numero", "varchar", False, False, "")> Public Property numero As String Implements IOperable.numero
		Get
			Return _numero
		End Get
		Set(value As String)
			padmin.item("numero") = value
			_numero = value
		End Set
	End Property
	<Dal.Prop("tipo_documento", "int4", False, False, "")> Public Property tipo_documento As Integer
		Get
			Return _tipo_documento
		End Get
		Set(value As Integer)
			padmin.item("tipo_documento") = value
			_tipo_documento = value
		End Set
	End Property
	''' <summary>
	''' Default indexed property, so an instance can be indexed directly; with numero "00012", True
	''' gives "&lt; nueva orden de compra &gt;: 00012" and False gives "Orden de Compra No.00012",
	''' with no space after the period.
	''' </summary>
	Default Public ReadOnly Property titulo(nuevo As Boolean) As String
		Get
			If nuevo Then
				Return "< nueva orden de compra >: " & numero
			Else
				Return "Orden de Compra No." & numero
			End If
		End Get
	End Property
	Public ReadOnly Property singular As String Implements IOperable.singular
		Get
			Return "la orden de compra"
		End Get
	End Property
	Public ReadOnly Property tipo As String
		Get
			Return "Orden de Compra"
		End Get
	End Property
	Public ReadOnly Property tipo_dolares As String
		Get
			Return "Orden de compra en dólares"
		End Get
	End Property
	''' <summary>
	''' Referencia al contacto proveedor de esta orden de compra.
	''' </summary>
	Public ReadOnly Property ref_proveedor As Contacto
		Get
			' A new Contacto is constructed on every read, so callers that use it several times,
			' as crearCompra does, build it several times.
			If proveedor < 1 Then Return Nothing
			Return New Contacto(proveedor)
		End Get
	End Property
	''' <summary>
	''' Referencia a la compra donde se facturó esta orden de compra.
	''' </summary>
	Public ReadOnly Property ref_compra As Compra
		Get
			' Same rule as ref_proveedor: no link below 1, otherwise a fresh Compra on each
			' access.
			If compra < 1 Then Return Nothing
			Return New Compra(compra)
		End Get
	End Property
	''' <summary>
	''' Devuelve el número de compra, serie y numero, con formato.
	''' </summary>
	Public ReadOnly Property numero_compra As String
		Get
			' Gives an empty string instead of Nothing when unlinked, so the value can be shown
			' directly.
			If compra < 1 Then
				Return ""
			Else
				Return New Compra(compra).numero_completo
			End If
		End Get
	End Property
	''' <summary>
	''' Elimina compra de la base de datos, según su ID.
	''' </summary>
	''' <exception cref="Q3.MesCerradoException"></exception>
	Public Sub delete() Implements IOperable.delete
		' The month check runs before the connection is opened, so a closed month throws
		' MesCerradoException without touching the database.
		If Not MesAbierto.permitido(fecha_emision) Then Throw New MesCerradoException
		Try
			c.Open()
			padmin.delete(c)
		Finally
			c.Close()
		End Try
	End Sub
	''' <summary>
	''' Inserta en la base de datos la traza de esta compra.
	''' </summary>
	''' <exception cref="Q3.MesCerradoException"></exception>
	Public Sub insert()
		If Not MesAbierto.permitido(fecha_emision) Then Throw New MesCerradoException
		Try
			c.Open()
			' Validation runs after c.Open, so a date error still passes through the Finally that
			' closes the connection.
			validarFechas()
			padmin.insert(c, True)
			' Reassigning through the setter keeps _id and padmin's "id" equal after the insert,
			' which update, delete and every line query that formats id depend on.
			id = padmin.item("id")
		Finally
			c.Close()
		End Try
	End Sub
	''' <summary>
	''' Actualiza la traza de esta compra en la base de datos.
	''' </summary>
	''' <exception cref="Q3.MesCerradoException"></exception>
	Public Sub update(Optional ignorarMesCerrado As Boolean = False)
		' Returns before the month check when nothing was modified, so saving an untouched order
		' never throws MesCerradoException.
		If Not padmin.dirty Then Return
		If Not ignorarMesCerrado AndAlso Not MesAbierto.permitido(fecha_emision) Then Throw New MesCerradoException

		Dim tr As Npgsql.NpgsqlTransaction = Nothing
		Try
			c.Open()
			' The transaction makes the tasa propagation to the lines and the header update commit
			' together; an exception from validarFechas, actualizarTasa or padmin.update rolls
			' both back and is rethrown to the caller.
			tr = c.BeginTransaction
			validarFechas()
			If padmin.modificado("tasa") Then LineaOrdenCompra.actualizarTasa(Me, c)
			padmin.update(c)
			tr.Commit()
		Catch ex As Exception
			If tr IsNot Nothing Then tr.Rollback()
			Throw ex
		Finally
			c.Close()
		End Try
	End Sub
	''' <summary>
	''' Shared variant of actualizarMonto that runs the same resource query on a connection the
	''' caller supplies, which must already be open because the command executes immediately.
	''' </summary>
	Public Shared Sub actualizar_monto(orden As Integer, c As Npgsql.NpgsqlConnection)
		Dim cmd As New Npgsql.NpgsqlCommand(String.Format(My.Resources.qry_actualizar_monto_orden_compra, fix(orden, True, False))) With {.Connection = c}
		cmd.ExecuteNonQuery()
	End Sub
	''' <summary>
	''' Suma los montos levantados de las líneas inferiores, saldadas o no.
	''' </summary>
	Public Sub actualizarMonto()
		' Runs through Dal.Pg.Query rather than the instance connection and needs id set, so the
		' order must be inserted first; duplicar calls it right after copying lines.
		Dal.Pg.Query.non_query(String.Format(My.Resources.qry_actualizar_monto_orden_compra, fix(id, True, False)))
	End Sub
	Public Function total_lineas() As Integer
		' GROUP BY orden_compra means an order with no lines returns no row at all rather than a
		' count of 0, so that case reaches nz_integer as a missing scalar.
		Dim sql As String =
			 "SELECT COUNT(id) FROM lineas_ordenes_compra " &
			 "WHERE orden_compra = " & fix(id, True, False) & " GROUP BY orden_compra"
		Return nz_integer(Dal.Pg.Query.scalar(sql))
	End Function
	''' <summary>
	''' Devuelve el monto total de líneas de servicios.
	''' </summary>
	Public Function totalServicios() As Decimal
		' The LEFT JOIN keeps lines with no product, so a line counts as a service when producto
		' is NULL or its product has lleva_inventario false; lines of 100 with no product, 50 with
		' a non-inventory product and 30 with an inventory product give 150.
		Dim s As String = String.Format(
			"SELECT SUM(monto) AS monto" &
			" FROM" &
			" lineas_ordenes_compra loc" &
			" LEFT JOIN" &
			" productos" &
			" ON" &
			" loc.producto=productos.id " &
			"WHERE loc.orden_compra={0} AND " &
			" (loc.producto IS NULL OR NOT productos.lleva_inventario)" &
			" GROUP BY orden_compra", fix(id, True, False))
		Return nz_decimal(Dal.Pg.Query.scalar(s))
	End Function
	''' <summary>
	''' Devuelve el monto total de líneas de productos.
	''' </summary>
	Public Function totalProductos() As Decimal
		' The inner JOIN keeps only lines whose producto matches a productos row, with no filter
		' on lleva_inventario; the three lines of the totalServicios example give 80.
		Dim s As String = String.Format(
			"SELECT SUM(monto) AS monto" &
			" FROM" &
			" lineas_ordenes_compra loc" &
			" JOIN" &
			" productos" &
			" ON" &
			" loc.producto=productos.id " &
			"WHERE loc.orden_compra={0}" &
			" GROUP BY orden_compra", fix(id, True, False))
		Return nz_decimal(Dal.Pg.Query.scalar(s))
	End Function
	''' <summary>
	''' Crea una compra asociada a esta orden de compra.
	''' </summary>
	Public Function crearCompra() As Compra
		' Inside the With block, .fecha_emision refers to the new Compra's value set two lines
		' above, so fecha_contable also gets the server date.
		Dim com As New Compra(Integer.MinValue) With {
			.tipo_documento = TiposDocumento.FacturaCompra,
			.es_compra = True,
			.fecha_emision = Dal.Pg.Servidor.fecha,
			.fecha_operacion = Dal.Pg.Servidor.fecha,
			.fecha_contable = .fecha_emision,
			.vence = vence,
			.usuario = Dal.Pg.ConnString.usuario,
			.egreso = Egreso.CompraInventario,
			.idReferenciaContacto = proveedor,
			.libro_iva = LibroIva.Tipos.Compras
		}
		' calcular_iva runs only after libro_iva and the other initializer values are in place.
		com.calcular_iva()
		com.bodega = 0
		' Requires proveedor of at least 1, because ref_proveedor is dereferenced without a
		' Nothing check; nombre and nit are copied only when the contact has billing data.
		If ref_proveedor.tiene_datos_de_cobro Then
			com.nombre = ref_proveedor.nombre_factura
			com.nit = ref_proveedor.nit
		End If
		com.concepto = String.Empty
		com.empresa = Sesion.empresa.id
		' The invoice takes the order's serie and numero.
		com.serie = serie
		com.numero = numero
		' The Compra is inserted first so com.id exists for its lines; the Boolean from
		' insertar_lineas_compra is not consulted, so the Compra is returned whether or not lines
		' were copied.
		com.insert()
		insertar_lineas_compra(com.id)
		Return com
	End Function
	''' <summary>
	''' Inserta las líneas de compra para una compra partir de las líneas de esta orden de compra.
	''' </summary>
	''' <param name="id_compra">Corresponde a la línea de compra creada para la facturación de esta orden de compra.</param>
	''' <returns></returns>
	Public Function insertar_lineas_compra(id_compra As Integer) As Boolean
		' When the order has no lines the function returns False here, before its own connection
		' is created or opened.
		Dim rs As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_orden_compra, fix(id, True, False)))
		If Not rs.HasRows Then Return False
		' Local connection that shadows field c, so this method's transaction is independent of
		' the instance connection.
		Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
		Dim tr As Npgsql.NpgsqlTransaction = Nothing
		Dim com As New Compra(id_compra)
		Try
			c.Open()
			tr = c.BeginTransaction
			' orden counts only inserted lines: with surtir_bodegas_en_detalle_compras on, three
			' product lines with a productless line between them get 1, 2 and 3; with it off every
			' line gets 1.
			Dim orden As Integer = 1
			While rs.Read()
				Dim id_producto As Integer = nz_integer(rs.Item("id_producto"))
				' Lines without a product are not copied to the purchase.
				If id_producto = 0 Then Continue While
				Dim p As New Producto(id_producto)
				Dim lc As New LineaCompra(Integer.MinValue) With {
					.idRelacion = id_compra,
					.bodega = 0,
					.cantidad = nz_decimal(rs.Item("cantidad"))
				}
				If Sesion.parametros.surtir_bodegas_en_detalle_compras Then
					lc.orden = orden
					orden += 1
				Else
					lc.orden = 1
				End If
				' precio_quetzales is used whatever the order's es_dolarizada says, and the same
				' value goes to monto, monto_anterior and precio with no discount.
				lc.monto = nz_decimal(rs.Item("precio_quetzales"))
				lc.monto_anterior = lc.monto
				lc.precio = lc.monto
				lc.porcentaje_descontado = 0D
				lc.monto_descontado = 0D
				lc.producto = nz_integer(rs.Item("id_producto"))
				Dim con As ConversionProducto = Producto.conversion(nz_integer(rs.Item("id_producto")))
				lc.unidades_conversion = con.id
				' Quantity scaled by the product's conversion factor: 3 units with a factor of 12
				' give cantidad_conversion 36.
				lc.cantidad_conversion = con.cantidad * lc.cantidad
				lc.insert(c)
			End While
			' All lines are committed together, so a failure on any line leaves none of them
			' saved.
			tr.Commit()
		Catch ex As Npgsql.NpgsqlException
			If tr IsNot Nothing Then tr.Rollback()
			Return False
		Finally
			c.Close()
		End Try
		Return True
	End Function
	''' <summary>
	''' Quita la asociación al número de documento y que habilita este para ser reutilizado para ordenes de compra.
	''' </summary>
	''' <param name="orden_compra"></param>
	Public Shared Sub quitar_asociacion_compra(orden_compra As Integer)
		' Setting compra to NULL detaches the order, so desde_compra no longer finds it for that
		' Compra.
		Dal.Pg.Query.non_query(String.Format("UPDATE ordenes_compra SET compra = NULL WHERE id={0}", fix(orden_compra, False, False), True))
	End Sub
	''' <summary>
	''' Ubica una orden de compra a partir del número de compra donde se utilizó
	''' </summary>
	Public Shared Function desde_compra(idCompra As Integer) As OrdenCompra
		Dim id As Integer = nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT id FROM ordenes_compra WHERE compra={0}", fix(idCompra, False, False), True)))
		' A result of 0 means no order is linked to that Compra.
		If id = 0 Then Return Nothing
		Return New OrdenCompra(id)
	End Function
	''' <summary>
	''' Devuelve el máximo número utilizado + 1 en la tabla de ordenes de compra, para cualquier año.
	''' </summary>
	Public Shared Function siguiente_numero() As String
		' MAX over the varchar numero compares text, so it is the highest number only while all
		' numbers share the same zero-padded width ("00010" beats "00009", but "9" beats "10"); an
		' empty table starts at "00001".
		Dim ultimo_numero As String = nz_string(Dal.Pg.Query.scalar("SELECT MAX(numero) FROM ordenes_compra"))
		If String.IsNullOrEmpty(ultimo_numero) Then Return "00001"
		Return inc_correl(ultimo_numero)
	End Function
	''' <summary>
	''' Importa las líneas de cotizaciones seleccionadas.
	''' </summary>
	''' <param name="listaIds">Lista de ids de cotizaciones cuyas líneas se desean importar</param>
	Public Sub importarLineasCotizaciones(listaIds As List(Of Integer))
		' All imported lines go into a single multi-row INSERT, so they are saved in one
		' statement.
		Dim sql As String = "INSERT INTO lineas_ordenes_compra (orden_compra, cantidad, monto, monto_dolares, producto) VALUES {0}"
		Dim v As String = ""
		Dim valores As String = "({0}, {1}, {2}, {3}, {4})"
		' id is written as orden_compra, so this order must already be inserted before importing.
		For Each num As Integer In listaIds
			Using rs = Cotizacion.readerLineas(num)
				While rs.Read
					If nz_integer(rs!id_producto) = 0 Then Continue While
					Dim cantidad As Decimal = nz_decimal(rs!cantidad)
					' Rounded to two decimals with banker's rounding: 2.345 becomes 2.34 and 2.355
					' becomes 2.36.
					Dim fob As Decimal = Decimal.Round(nz_decimal(rs!fob), 2, MidpointRounding.ToEven)
					' For a dollar quote the rounded fob goes to monto_dolares with monto 0;
					' otherwise it goes to monto with monto_dolares 0.
					If CBool(rs!es_dolarizada) Then
						v &= String.Format(valores, id, cantidad, 0D, fob, nz_integer(rs!id_producto)) & ","
					Else
						v &= String.Format(valores, id, cantidad, fob, 0D, nz_integer(rs!id_producto)) & ","
					End If
				End While
			End Using
		Next
		' Removes the trailing comma left by the last tuple; at least one line with a product must
		' be found, because the statement is sent with whatever v holds.
		v = v.TrimEnd(","c)
		Dal.Pg.Query.non_query(String.Format(sql, v))
	End Sub
	''' <summary>
	''' Verifica la consistencia de fechas dentro de la orden de compra.
	''' </summary>
	''' <exception cref="Exception"></exception>
	Private Sub validarFechas()
		' fecha_emision es obligatoria.
		If fecha_emision = Date.MinValue Then Throw New Exception("Debe ingresar una fecha de emisión.")
		' fecha_aprobacion no puede anterior a fecha_emision
		If fecha_aprobacion > Date.MinValue And fecha_aprobacion < fecha_emision Then Throw New Exception("La fecha de aprobación debe ser después de la emisión.")
		' Si hay envio, necesita haber aprobación y fecha_envio no puede anterior a fecha_aprobacion
		If fecha_envio > Date.MinValue Then
			' Comparisons are strict, so a stage may share its date with the previous one; an
			' envío on day 5 with no aprobación throws here, while aprobación and envío both on
			' day 5 pass.
			If fecha_aprobacion = Date.MinValue Then Throw New Exception("Debe ingresar una fecha de aprobación.")
			If fecha_envio < fecha_aprobacion Then Throw New Exception("La fecha de envío debe ser después de la aprobación.")
		End If
		' Si hay recepcion, necesita haber envio y la recepcion no puede ser anterior al envio
		If fecha_recepcion > Date.MinValue Then
			If fecha_envio = Date.MinValue Then Throw New Exception("Debe ingresar una fecha de envío.")
			If fecha_recepcion < fecha_envio Then Throw New Exception("La fecha de recepción debe ser después del envío.")
		End If
		' Si hay finalizada, necesita haber recepcion y fecha_finalizada no puede ser anterior a fecha_recepcion
		If fecha_finalizada > Date.MinValue Then
			' Because each stage requires the one before, a set fecha_finalizada in effect
			' requires recepción, envío and aprobación; fecha_anulada, fecha_cotizacion_proveedor
			' and fecha_operacion are never checked.
			If fecha_recepcion = Date.MinValue Then Throw New Exception("Debe ingresar una fecha de recepción.")
			If fecha_finalizada < fecha_recepcion Then Throw New Exception("La fecha de finalizada debe ser después de la recepción.")
		End If
	End Sub
	''' <summary>
	''' Devuelve un DataTable con los datos necesarios para imprimir la orden de compra.
	''' </summary>
	Public Function impresion() As DataTable
		' Print data comes from a resource query keyed on this order's id, so the order must be
		' saved first.
		Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_impresion_orden_compra, fix(id, True, False)), "tabla")
	End Function
	''' <summary>
	''' Crea un duplicado de esta orden de compra
	''' </summary>
	Public Function duplicar() As OrdenCompra
		' Built with no id, so the new-order defaults from New apply before values are copied.
		Dim oc As New OrdenCompra
		' The copy gets a fresh number, the server date, the current user and anulado False;
		' compra, referencia and the later stage dates are not copied, so it starts unlinked and
		' at the emission stage.
		oc.numero = siguiente_numero()
		oc.fecha_emision = Dal.Pg.Servidor.fecha
		oc.fecha_operacion = Dal.Pg.Servidor.fecha
		oc.usuario = Dal.Pg.ConnString.usuario
		oc.anulado = False
		oc.concepto = concepto
		oc.direccion_entrega = direccion_entrega
		oc.es_dolarizada = es_dolarizada
		oc.impresa = impresa
		oc.nombre_contacto_proveedor = nombre_contacto_proveedor
		oc.numero_cotizacion_proveedor = numero_cotizacion_proveedor
		oc.otros_gastos = otros_gastos
		oc.otros_gastos_dolares = _otros_gastos_dolares
		oc.proveedor = proveedor
		oc.serie = serie
		oc.tasa = tasa
		oc.telefono_proveedor = telefono_proveedor
		oc.terminos_despacho = terminos_despacho
		oc.tipo_documento = tipo_documento
		oc.vence = vence
		' Inserted first to obtain oc.id for the line copy, which also subjects it to the month
		' check and validarFechas on the new fecha_emision.
		oc.insert()
		'OJO: No se especifica saldo porque se calcula por trigger
		Dal.Pg.Query.non_query(String.Format("insert into lineas_ordenes_compra (orden_compra, cantidad, producto, descripcion, monto, monto_dolares) select {0}, cantidad, producto, descripcion, monto, monto_dolares from lineas_ordenes_compra where orden_compra={1} order by id", oc.id, Me.id))
		' The header amounts are recalculated only after the lines have been copied.
		oc.actualizarMonto()
		Return oc
	End Function
	''' <summary>
	'''  Devuelve monto si es quetzalizada o monto_dolares si es dolarizada
	''' </summary>
	Public Function total() As Decimal
		' Sums the lines directly instead of returning the stored monto, so the result reflects
		' the lines even when the header has not been refreshed.
		If es_dolarizada Then
			Return nz_decimal(Dal.Pg.Query.scalar($"SELECT SUM(monto_dolares) FROM lineas_ordenes_compra WHERE orden_compra={fix(id, True, False)}"))
		Else
			Return nz_decimal(Dal.Pg.Query.scalar($"SELECT SUM(monto) FROM lineas_ordenes_compra WHERE orden_compra={fix(id, True, False)}"))
		End If
	End Function
	Public Shared Function lineas(orden As Integer) As DataTable
		' Same resource query that insertar_lineas_compra reads for id_producto, cantidad and
		' precio_quetzales.
		Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_orden_compra, fix(orden, False, False)), "tabla")
	End Function
	Public Shared Function lineasImpresion(orden_compra As Integer) As DataTable
		' Runs the same query as lineas.
		Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_orden_compra, fix(orden_compra, False, False)), "tabla")
	End Function
	Public Shared Function por_liquidar(cliente As Integer) As DataTable
		' The cliente id is formatted into the resource query.
		Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_ordenes_compra_por_liquidar, fix(cliente, False, False)), "tabla")
	End Function
	Public Shared Function estado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
		' The date range del to al is formatted into the resource query.
		Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_estado_ordenes_compra, fix(del, True, False), fix(al, True, False)), "tabla")
	End Function
	Public Sub New(Optional id As Integer = Integer.MinValue)
		' Must exist before any setter runs, including the default assignments in the Else branch.
		padmin = New Dal.Pg.PropAdmin(Me, "ordenes_compra", "public")
		If id <> Integer.MinValue Then
			Try
				c.Open()
				' id is set before cargar so padmin knows which row to read.
				Me.id = id
				padmin.cargar(c)
				' Each reassignment also writes back into padmin through the setter, which is why
				' reset_modificado follows, leaving update's dirty check false until the caller
				' changes something.
				Me.anulado = Convert.ToBoolean(padmin.item("anulado"))
				Me.compra = Convert.ToInt32(padmin.item("compra"))
				Me.concepto = Convert.ToString(padmin.item("concepto"))
				Me.direccion_entrega = Convert.ToString(padmin.item("direccion_entrega"))
				Me.es_dolarizada = Convert.ToBoolean(padmin.item("es_dolarizada"))
				Me.fecha_anulada = Convert.ToDateTime(padmin.item("fecha_anulada"))
				Me.fecha_aprobacion = Convert.ToDateTime(padmin.item("fecha_aprobacion"))
				Me.fecha_cotizacion_proveedor = Convert.ToDateTime(padmin.item("fecha_cotizacion_proveedor"))
				Me.fecha_emision = Convert.ToDateTime(padmin.item("fecha_emision"))
				Me.fecha_envio = Convert.ToDateTime(padmin.item("fecha_envio"))
				Me.fecha_finalizada = Convert.ToDateTime(padmin.item("fecha_finalizada"))
				Me.fecha_operacion = Convert.ToDateTime(padmin.item("fecha_operacion"))
				Me.fecha_recepcion = Convert.ToDateTime(padmin.item("fecha_recepcion"))
				Me.id = Convert.ToInt32(padmin.item("id"))
				Me.impresa = Convert.ToBoolean(padmin.item("impresa"))
				Me.monto = Convert.ToDecimal(padmin.item("monto"))
				Me.monto_dolares = Convert.ToDecimal(padmin.item("monto_dolares"))
				Me.nombre_contacto_proveedor = Convert.ToString(padmin.item("nombre_contacto_proveedor"))
				Me.numero = Convert.ToString(padmin.item("numero"))
				Me.numero_cotizacion_proveedor = Convert.ToString(padmin.item("numero_cotizacion_proveedor"))
				Me.otros_gastos = Convert.ToDecimal(padmin.item("otros_gastos"))
				Me.otros_gastos_dolares = Convert.ToDecimal(padmin.item("otros_gastos_dolares"))
				Me.proveedor = Convert.ToInt32(padmin.item("proveedor"))
				Me.referencia = Convert.ToString(padmin.item("referencia"))
				Me.serie = Convert.ToString(padmin.item("serie"))
				Me.tasa = Convert.ToDecimal(padmin.item("tasa"))
				Me.telefono_proveedor = Convert.ToString(padmin.item("telefono_proveedor"))
				Me.terminos_despacho = Convert.ToString(padmin.item("terminos_despacho"))
				Me.tipo_documento = Convert.ToInt32(padmin.item("tipo_documento"))
				Me.usuario = Convert.ToString(padmin.item("usuario"))
				Me.vence = Convert.ToInt32(padmin.item("vence"))
				padmin.reset_modificado()
			Finally
				c.Close()
			End Try
		Else
			' New orders get their document type and zeroed amounts; strings stay Nothing and
			' dates stay Date.MinValue.
			tipo_documento = TiposDocumento.OrdenCompra
			monto = 0
			monto_dolares = 0
			otros_gastos = 0
			otros_gastos_dolares = 0
			vence = 0
			tasa = 0
		End If
	End Sub
	''' <summary>
	''' Backing fields read by the getters; dates start at Date.MinValue, which validarFechas reads
	''' as unset, and strings stay Nothing until set or loaded.
	''' </summary>
	Dim _anulado As Boolean
	Dim _compra As Integer
	Dim _concepto As String
	Dim _direccion_entrega As String
	Dim _es_dolarizada As Boolean
	Dim _fecha_anulada As Date
	Dim _fecha_aprobacion As Date
	Dim _fecha_cotizacion_proveedor As Date
	Dim _fecha_emision As Date
	Dim _fecha_envio As Date
	Dim _fecha_finalizada As Date
	Dim _fecha_operacion As Date
	Dim _fecha_recepcion As Date
	Dim _impresa As Boolean
	Dim _monto As Decimal
	Dim _monto_dolares As Decimal
	Dim _nombre_contacto_proveedor As String
	Dim _numero_cotizacion_proveedor As String
	Dim _otros_gastos As Decimal
	Dim _otros_gastos_dolares As Decimal
	Dim _proveedor As Integer
	Dim _referencia As String
	Dim _serie As String
	Dim _tasa As Decimal
	Dim _telefono_proveedor As String
	Dim _terminos_despacho As String
	Dim _usuario As String
	Dim _vence As Integer
	Dim _id As Integer
	Dim _numero As String
	Dim _tipo_documento As Integer
End Class
