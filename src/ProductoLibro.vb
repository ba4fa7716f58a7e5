' Extends the generic product with book fields stored in a separate productos_libros row keyed by
' the product id. The generic columns go through padmin, which targets the public productos table,
' while this class issues its own SQL for the book row. Insert and update each do both steps
' inside one transaction on the instance connection c, which is opened and closed on every call.
' Construction with an id loads both rows, and construction without one fills defaults for a new
' book. Shared helpers check whether a book row exists, feed autocomplete lists and run report
' queries kept as resources.
Imports Npgsql
Imports DORSANIA.Dal.Pg
Public Class ProductoLibro
	Inherits Producto

	Public autor As String
	Public area_tematica As String
	Public resena As String
	Public coleccion As String
	Public presentacion As String

	''' <summary>
	''' Builds the caption from two flags: with nombre "Cien", nuevo True and esConsignacion False
	''' give "&lt; nuevo libro &gt;: Cien", while both False give "Libro Cien".
	''' </summary>
	Public Overrides ReadOnly Property titulo(nuevo As Boolean, Optional esConsignacion As Boolean = False) As String
		Get
			If nuevo Then
				If esConsignacion Then
					Return "< nuevo libro consignación >: " & nombre
				Else
					Return "< nuevo libro >: " & nombre
				End If
			Else
				If esConsignacion Then
					Return "Libro Consignación " & nombre
				Else
					Return "Libro " & nombre
				End If
			End If
		End Get
	End Property

	''' <summary>
	''' Writes the generic row first because its id becomes the producto key of the book row and of
	''' the default records that follow; any failure rolls back the transaction and rethrows the
	''' exception.
	''' </summary>
	Public Overrides Sub insert()
		Dim trans As NpgsqlTransaction = Nothing

		Try
			c.Open()
			trans = c.BeginTransaction

			' Datos genéricos del producto.
			padmin.insert(c, False)
			id = CInt(padmin("id"))

			' Datos particulares de este tipo de producto.
			Dim sql As String = "INSERT INTO productos_libros (producto, autor, area_tematica, resena, coleccion, presentacion) VALUES(@producto, @autor, @area, @resena, @coleccion, @presentacion);"
			Dim cmd As New NpgsqlCommand(sql, c, trans)
			cmd.Parameters.Add("@producto", NpgsqlTypes.NpgsqlDbType.Integer).Value = id
			cmd.Parameters.Add("@autor", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(autor)
			cmd.Parameters.Add("@area", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(area_tematica)
			cmd.Parameters.Add("@resena", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(resena)
			cmd.Parameters.Add("@coleccion", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(coleccion)
			cmd.Parameters.Add("@presentacion", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(presentacion)
			cmd.ExecuteNonQuery()

			' Relación insumo.
			Dim relInsumo As New RelacionInsumo(id, id, 0, Integer.MinValue)
			relInsumo.insert(c)

			' Se inserta por defecto la conversión "UNIDADES" a 1 precisamente para poder vender/comprar libros sin conversión.
			Dim conv As New ConversionProducto(Integer.MinValue) With {.nombre = "UNIDADES", .producto = id, .cantidad = 1D}
			conv.insert(c)

			trans.Commit()

		Catch ex As Exception
			If trans IsNot Nothing Then trans.Rollback()
			Throw ex
		Finally
			c.Close()
		End Try

	End Sub

	''' <summary>
	''' Rewrites the generic row only when padmin reports changes, but always rewrites all five book
	''' columns; both steps share one transaction that is rolled back on any error.
	''' </summary>
	Public Overrides Sub update()
		Dim trans As NpgsqlTransaction = Nothing

		Try
			c.Open()
			trans = c.BeginTransaction

			If padmin.dirty Then padmin.update(c)

			Dim sql As String = String.Format("UPDATE productos_libros SET autor=@autor, area_tematica=@area, resena=@resena, coleccion=@coleccion, presentacion=@presentacion WHERE producto=@producto;")
			Using cmd As New NpgsqlCommand(sql, c, trans)
				cmd.Parameters.Add("@autor", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(autor)
				cmd.Parameters.Add("@area", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(area_tematica)
				cmd.Parameters.Add("@resena", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(resena)
				cmd.Parameters.Add("@coleccion", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(coleccion)
				cmd.Parameters.Add("@presentacion", NpgsqlTypes.NpgsqlDbType.Varchar).Value = esNull(presentacion)
				cmd.Parameters.Add("@producto", NpgsqlTypes.NpgsqlDbType.Integer).Value = id
				cmd.ExecuteNonQuery()
			End Using

			trans.Commit()
		Catch ex As Exception
			If trans IsNot Nothing Then trans.Rollback()
			Throw ex
		Finally
			c.Close()
		End Try
	End Sub

	''' <summary>
	''' Returns only the statement padmin builds for the generic product table; the productos_libros
	''' part written by insert is not included.
	''' </summary>
	Public Overrides Function sql_insert() As String
		Return padmin.sql_insert(True, False)
	End Function

	''' <summary>
	''' Uses its own short-lived connection instead of an instance's c, so it works without a
	''' ProductoLibro object. ExecuteScalar yields Nothing when no book row matches, which gives
	''' False.
	''' </summary>
	Public Shared Function existe(ByVal idProducto As Integer) As Boolean
		Using c As New NpgsqlConnection(ConnString.ConString)
			c.Open()

			Using cmd As New NpgsqlCommand
				cmd.CommandText = "SELECT id FROM productos_libros WHERE producto=@idProducto"
				cmd.Connection = c
				cmd.Parameters.Add("@idProducto", NpgsqlTypes.NpgsqlDbType.Integer).Value = idProducto
				Return Not IsNothing(cmd.ExecuteScalar)

			End Using

		End Using

	End Function

	''' <summary>
	''' The column name goes into the SQL text as an identifier, not as a parameter, so it must be
	''' one of the fixed names passed by the four public wrappers below. DISTINCT, IS NOT NULL and
	''' ORDER BY yield sorted unique stored values.
	''' </summary>
	Private Shared Function listaAutocomplete(ByVal nombreCampo As String) As AutoCompleteStringCollection
		Dim coll As New AutoCompleteStringCollection

		Using dr As NpgsqlDataReader = Query.reader(String.Format("SELECT DISTINCT {0} FROM productos_libros WHERE {0} IS NOT NULL ORDER BY {0}", nombreCampo))
			Do While dr.Read
				coll.Add(nz_string(dr.GetValue(0)))
			Loop
		End Using

		Return coll

	End Function

	Public Shared Function listaAutores() As AutoCompleteStringCollection
		Return listaAutocomplete("autor")
	End Function

	Public Shared Function listaAreasTematicas() As AutoCompleteStringCollection
		Return listaAutocomplete("area_tematica")
	End Function

	Public Shared Function listaColecciones() As AutoCompleteStringCollection
		Return listaAutocomplete("coleccion")
	End Function

	Public Shared Function listaPresentaciones() As AutoCompleteStringCollection
		Return listaAutocomplete("presentacion")
	End Function

	Public Shared Function librosPorAutor(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
		Dim sql As String = String.Format(My.Resources.qry_libros_por_autor, fix(Servidor.fecha(), True, False))
		Return Query.tabla(sql, "tabla")
	End Function

	''' <summary>
	''' Both lists must not be Nothing, because their Count is read. An empty list adds no filter,
	''' so empty categories or bodegas mean all of them.
	''' </summary>
	Public Shared Function titulosMasVendidos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
		Dim criterioCategorias As String = String.Empty
		If seleccion_categorias.Count > 0 Then
			criterioCategorias = build_criterio(" AND productos.categoria IN (", seleccion_categorias, ") ", True)
		End If

		Dim criterioBodegas As String = String.Empty
		If seleccion_ids.Count > 0 Then
			criterioBodegas = build_criterio(" AND productos_por_venta.bodega IN (", seleccion_ids, ") ")
		End If

		' The resource query receives the start date, end date, category criterion and bodega
		' criterion as placeholders 0 to 3; each criterion is either empty or an AND ... IN (...)
		' clause.
		Dim sql As String = String.Format(My.Resources.qry_titulos_mas_vendidos, fix(del, True, False), fix(al, True, False), criterioCategorias, criterioBodegas)
		Return Query.tabla(sql, "tabla")
	End Function

	''' <summary>
	''' Integer.MinValue marks a new, unsaved book. Any other id loads the stored product and its
	''' book row; otherwise defaults are set and codigo takes the value returned by siguiente.
	''' </summary>
	Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
		MyBase.New

		c = New NpgsqlConnection(ConnString.ConString)
		padmin = New Dal.Pg.PropAdmin(Me, "productos", "public")

		If id <> Integer.MinValue Then
			Try
				c.Open()
				' The id must be set before padmin.cargar, which loads the productos row for it;
				' the id is then read back from the loaded data.
				Me.id = id

				padmin.cargar(c)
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

				Using cmd As New NpgsqlCommand("SELECT autor, area_tematica, resena, coleccion, presentacion FROM productos_libros WHERE producto=@id", c)
					cmd.Parameters.Add("@id", NpgsqlTypes.NpgsqlDbType.Integer).Value = id

					' The result of Read is not checked, so a productos_libros row must exist for
					' this id or the GetValue calls fail.
					Using dr As NpgsqlDataReader = cmd.ExecuteReader(CommandBehavior.SingleRow)
						dr.Read()

						autor = nz_string(dr.GetValue(0))
						area_tematica = nz_string(dr.GetValue(1))
						resena = nz_string(dr.GetValue(2))
						coleccion = nz_string(dr.GetValue(3))
						presentacion = nz_string(dr.GetValue(4))
					End Using

				End Using

				' Clears padmin's modification state after loading, so the dirty check in update
				' is not triggered by the load itself.
				padmin.reset_modificado()

			Finally
				c.Close()
			End Try

		Else
			area_tematica = String.Empty
			autor = String.Empty
			categoria = "< no asignada >"
			codigo = siguiente()
			coleccion = String.Empty
			costo_servicio = 0D
			desactivado = False
			es_compuesto = False
			es_insumo = False
			limite_descuento = LimitesDescuentoProductos.DESACTIVADO
			limite_descuento_tipo = "porcentaje"
			lleva_inventario = True
			maximo = 0D
			mensaje = String.Empty
			minimo = 0D
			nombre = String.Empty
			precio = 0D
			precio_dolares = 0D
			presentacion = String.Empty
			resena = String.Empty

		End If

	End Sub

End Class
