''' <summary>
''' One line of a warehouse issue. Every write that goes through its own connection is refused while
''' the issue's month is closed or its project is closed.
''' </summary>
Public Class LineaSalidaBodega
	Dim m_salida As SalidaBodega
	Public padmin As Dal.Pg.PropAdmin
	Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

	Private ReadOnly Property producto_compuesto As Boolean
		Get
			Return (New Producto(producto)).es_compuesto
		End Get
	End Property

	Property ref_salida As SalidaBodega
		Get
			If salida_bodega = Integer.MinValue Then Return Nothing
			' The parent issue is loaded once and cached. A caller can assign ref_salida to supply
			' it instead.
			If IsNothing(m_salida) Then m_salida = New SalidaBodega(salida_bodega)
			Return m_salida
		End Get
		Set(value As SalidaBodega)
			m_salida = value
		End Set
	End Property

	Sub delete()
		' These checks read the parent issue, so salida_bodega must be set first. They run before
		' the connection opens, so a refused change touches nothing.
		If MesAbierto.permitido(ref_salida.fecha_emision) = False Then Throw New MesCerradoException

		Dim proy = ref_salida.ref_proyecto
		' A line whose issue has no project passes the project check.
		If IsNothing(proy) = False AndAlso proy.cerrado Then Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")

		Try
			c.Open()

			padmin.delete(c)
		Finally
			c.Close()
		End Try
	End Sub

	Sub insert()
		If MesAbierto.permitido(ref_salida.fecha_emision) = False Then Throw New MesCerradoException

		Dim proy = ref_salida.ref_proyecto
		If IsNothing(proy) = False AndAlso proy.cerrado Then Throw New ProyectoCerradoException("No se permite agregar porque el proyecto está cerrado.")

		Try
			c.Open()
			padmin.insert(c)

			id = padmin("id")
		Finally
			c.Close()
		End Try
	End Sub

	''' <summary>
	''' This overload uses the caller's connection and leaves it open. It does not run the month or
	''' project checks.
	''' </summary>
	Sub insert(c As Npgsql.NpgsqlConnection)
		padmin.insert(c, False)
		id = padmin("id")
	End Sub

	Sub update()
		If MesAbierto.permitido(ref_salida.fecha_emision) = False Then Throw New MesCerradoException

		Dim proy = ref_salida.ref_proyecto
		If IsNothing(proy) = False AndAlso proy.cerrado Then Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")

		Dim t As Npgsql.NpgsqlTransaction = Nothing
		Try
			c.Open()
			t = c.BeginTransaction

			padmin.update(c)

			t.Commit()
		Catch ex As Exception
			' On any failure the update is rolled back and the exception is raised again.
			If t IsNot Nothing Then t.Rollback()
			Throw ex
		Finally
			c.Close()
		End Try
	End Sub

	<Dal.Prop("cantidad", "numeric", False, False)>
	Public Property cantidad As Decimal
		Get
			Return _cantidad
		End Get
		Set(value As Decimal)
			padmin("cantidad") = value
			_cantidad = value
		End Set
	End Property
	Dim _cantidad As Decimal
	<Dal.Prop("id", "int4", True, True, "lineas_salida_bodega_id_seq")>
	Public Property id As Integer
		Get
			Return _id
		End Get
		Set(value As Integer)
			padmin("id") = value
			_id = value
		End Set
	End Property
	Dim _id As Integer
	<Dal.Prop("producto", "int4", False, False)>
	Public Property producto As Integer
		Get
			Return _producto
		End Get
		Set(value As Integer)
			padmin("producto") = value
			_producto = value
		End Set
	End Property
	Dim _producto As Integer
	<Dal.Prop("salida_bodega", "int4", False, False)>
	Public Property salida_bodega As Integer
		Get
			Return _salida_bodega
		End Get
		Set(value As Integer)
			padmin("salida_bodega") = value
			_salida_bodega = value
		End Set
	End Property
	Dim _salida_bodega As Integer

	Sub New(Optional id As Integer = Integer.MinValue)
		padmin = New Dal.Pg.PropAdmin(Me, "lineas_salida_bodega")
		If id = Integer.MinValue Then Exit Sub
		Try
			c.Open()
			Me.id = id
			padmin.cargar(c)

			cantidad = Convert.ToDecimal(padmin("cantidad"))
			Me.id = Convert.ToInt32(padmin("id"))
			producto = Convert.ToInt32(padmin("producto"))
			salida_bodega = Convert.ToInt32(padmin("salida_bodega"))

			padmin.reset_modificado()
		Finally
			c.Close()
		End Try
	End Sub
End Class
