' Maps one row of the contratos table onto typed properties whose setters also write into padmin,
' which performs the load, insert, update and delete. Instance insert, update and delete first
' load the owning Proyecto and refuse when it is closed, then open and close the instance's own
' connection around the padmin call. Shared members work directly on rows by contract id: reading
' detail and print lines, linking or unlinking a sale, and duplicating a contract. crearDetalle
' and crearImpresion copy lines into a sale using a connection the caller supplies.
Imports Npgsql


Public Class Contrato
	Implements IConImagen


	<Dal.Prop("id", "int4", True, True, "contratos_id_seq")>
	Public Property id() As Integer Implements IConImagen.id
		Get
			Return _id
		End Get
		Set(ByVal value As Integer)
			' Writing padmin before the backing field keeps the tracked column and the property
			' equal; every mapped property below follows the same pattern.
			padmin("id") = value
			_id = value
		End Set
	End Property
	Dim _id As Integer

	''' <summary>
	''' Created in the constructor; every instance load and write goes through it.
	''' </summary>
	Dim padmin As DORSANIA.Dal.Pg.PropAdmin
	''' <summary>
	''' One connection per instance, opened and closed around each operation; update(cn, ...) and
	''' the crearX methods use the caller's connection instead.
	''' </summary>
	Dim conexion As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

	Public ReadOnly Property labelText() As String Implements IConImagen.labelText
		Get
			' For example, numero "A-12" gives "Contrato A-12".
			Return String.Concat("Contrato ", Me.numero)
		End Get
	End Property

	Public ReadOnly Property tabla() As String Implements IConImagen.tabla
		Get
			Return "contratos"
		End Get
	End Property


	Public Sub insert()
		' The check uses the current proyecto value, so proyecto must be set before insert is
		' called.
		If New Proyecto(proyecto).cerrado Then
			Throw New ProyectoCerradoException("No se permite agregar porque el proyecto está cerrado.")
		End If
		Try
			conexion.Open()
			padmin.insert(conexion, True)
			' Reads the id back from padmin after the insert and stores it through the setter, so
			' the instance refers to the new row.
			Me.id = CInt(padmin("id"))
		Finally
			conexion.Close()
		End Try
	End Sub

	Public Sub update()
		' When nothing changed, update returns without loading the project or opening a
		' connection.
		If padmin.dirty Then
			If New Proyecto(proyecto).cerrado Then
				Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
			End If
			Try
				conexion.Open()
				padmin.update(conexion)
			Finally
				conexion.Close()
			End Try
		End If
	End Sub
	''' <summary>
	''' Runs on the caller's open connection and never opens or closes it, so the caller controls
	''' the connection; ignorarProyectoCerrado skips the closed-project check.
	''' </summary>
	Public Sub update(cn As NpgsqlConnection, ignorarProyectoCerrado As Boolean)
		If padmin.dirty Then
			If Not ignorarProyectoCerrado Then
				If New Proyecto(proyecto).cerrado Then
					Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
				End If
			End If
			padmin.update(cn)
		End If
	End Sub

	Public Sub delete()
		If New Proyecto(proyecto).cerrado Then
			Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
		End If
		Try
			conexion.Open()
			padmin.delete(conexion)
		Finally
			conexion.Close()
		End Try
	End Sub
	''' <summary>
	''' Only changes iva on the instance; it reaches the table on a later update.
	''' </summary>
	Public Sub lleva_iva(ByVal lleva As Boolean)
		If lleva Then
			Me.iva = Sesion.iva
		Else
			Me.iva = 0
		End If
	End Sub
	''' <summary>
	''' Returns the contract's venta column as an integer via nz_integer.
	''' </summary>
	Public Shared Function tieneVentaAsociada(idContrato As Integer) As Integer
		Return Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("select contratos.venta from contratos where id={0}", Utilidades.fix(idContrato, True, False))))
	End Function

	Public Shared Sub quitarVentaAsociada(idContrato As Integer)
		' Writes the table directly, so an instance loaded earlier still holds the old venta and
		' descuento_aplicado.
		Dal.Pg.Query.non_query(String.Format("update contratos set venta=null, descuento_aplicado=FALSE where id={0}", Utilidades.fix(idContrato, True, False)))
	End Sub
	Public Shared Sub asociarVenta(idContrato As Integer, idVenta As Integer)
		' Linking a sale also resets descuento_aplicado to FALSE.
		Dal.Pg.Query.non_query(String.Format("update contratos set venta={0}, descuento_aplicado=FALSE where id={1}", Utilidades.fix(idVenta, True, False), Utilidades.fix(idContrato, True, False)))
	End Sub

	Public Shared Function detalle(ByVal id As Integer) As DataTable
		' The left join keeps lines without a product: they show code '--' and take the name from
		' the line's own descripcion.
		Return Dal.Pg.Query.tabla(String.Format("select cd.id, cd.cantidad, COALESCE(p.codigo, '--') as codigo, COALESCE(p.nombre, cd.descripcion) AS nombre, cd.monto, cd.monto_descontado from contratos_detalle cd left join productos p on cd.producto=p.id where cd.contrato={0} order by cd.id", Utilidades.fix(id, True, False)), "tabla")
	End Function

	Public Shared Function impresion(ByVal id As Integer) As DataTable
		Return Dal.Pg.Query.tabla(String.Format("select id, orden, cantidad, codigo, descripcion, monto, monto_descontado from contratos_impresion where contrato={0} order by orden", Utilidades.fix(id, True, False)), "tabla")
	End Function

	Public Shared Function duplicar(ByVal actual As Integer) As Contrato
		' The database function duplicar_contrato_proyectos returns the new id, and the copy is
		' then loaded through the constructor.
		Dim nuevoId As Integer = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("select duplicar_contrato_proyectos({0})", Utilidades.fix(actual, True, False))))
		Return New Contrato(nuevoId)
	End Function

	<Dal.Prop("descripcion", "varchar", False, False, "")>
	Public Property descripcion As String
		Get
			Return _descripcion
		End Get
		Set(ByVal value As String)
			padmin("descripcion") = value
			_descripcion = value
		End Set
	End Property
	Dim _descripcion As String

	<Dal.Prop("descuento_aplicado", "bool", False, False, "")>
	Public Property descuento_aplicado As Boolean
		Get
			Return _descuento_aplicado
		End Get
		Set(ByVal value As Boolean)
			padmin("descuento_aplicado") = value
			_descuento_aplicado = value
		End Set
	End Property
	Dim _descuento_aplicado As Boolean

       <Dal.Prop("fecha_emision", "date", False, False, "")>
       Public Property fecha_emision As DateTime
		Get
			Return _fecha_emision
		End Get
		Set(ByVal value As DateTime)
			padmin("fecha_emision") = value
			_fecha_emision = value
		End Set
	End Property
	Dim _fecha_emision As DateTime

       <Dal.Prop("iva", "numeric", False, False, "")>
	Public Property iva As Decimal
		Get
			Return _iva
		End Get
		Set(ByVal value As Decimal)
			padmin("iva") = value
			_iva = value
		End Set
	End Property
	Dim _iva As Decimal

	<Dal.Prop("monto", "numeric", False, False, "")>
	Public Property monto As Decimal
		Get
			Return _monto
		End Get
		Set(ByVal value As Decimal)
			padmin("monto") = value
			_monto = value
		End Set
	End Property
	Dim _monto As Decimal

	<Dal.Prop("monto_descontado", "numeric", False, False, "")>
	Public Property monto_descontado As Decimal
		Get
			Return _monto_descontado
		End Get
		Set(ByVal value As Decimal)
			padmin("monto_descontado") = value
			_monto_descontado = value
		End Set
	End Property
	Dim _monto_descontado As Decimal

	<Dal.Prop("numero", "varchar", False, False, "")>
	Public Property numero As String
		Get
			Return _numero
		End Get
		Set(ByVal value As String)
			padmin("numero") = value
			_numero = value
		End Set
	End Property
	Dim _numero As String

	<Dal.Prop("proyecto", "int4", False, False, "")>
	Public Property proyecto As Integer
		Get
			Return _proyecto
		End Get
		Set(ByVal value As Integer)
			padmin("proyecto") = value
			_proyecto = value
		End Set
	End Property
	Dim _proyecto As Integer

	<Dal.Prop("venta", "int4", False, False, "")>
	Public Property venta As Integer
		Get
			Return _venta
		End Get
		Set(ByVal value As Integer)
			padmin("venta") = value
			_venta = value
		End Set
	End Property
	Dim _venta As Integer


	''' <summary>
	''' Integer.MinValue, the default, means a new unsaved contract; any other id loads that row.
	''' </summary>
	Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
		padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "contratos", "public")

		If id <> Integer.MinValue Then
			Try
				conexion.Open()
				' The id must be set before cargar so padmin knows which row to read.
				Me.id = id
				padmin.cargar(conexion)

				Me.descripcion = Convert.ToString(padmin("descripcion"))
				Me.descuento_aplicado = Convert.ToBoolean(padmin("descuento_aplicado"))
                   Me.fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
				Me.id = Convert.ToInt32(padmin("id"))
				Me.iva = Convert.ToDecimal(padmin("iva"))
				Me.monto = Convert.ToDecimal(padmin("monto"))
				Me.monto_descontado = Convert.ToDecimal(padmin("monto_descontado"))
				Me.numero = Convert.ToString(padmin("numero"))
				Me.proyecto = Convert.ToInt32(padmin("proyecto"))
				Me.venta = Convert.ToInt32(padmin("venta"))

				' Every setter above marks padmin as changed; clearing that here lets a freshly
				' loaded object start with no pending changes, so update does nothing until a
				' property is set.
				padmin.reset_modificado()
			Finally
				conexion.Close()
			End Try
		End If
	End Sub

	''' <summary>
	''' Adds one sale line per contract detail line, with the unit price rounded to two places and
	''' the discount set to zero; for example, monto 100 with cantidad 3 gives 33.33. Me.id must
	''' already be set.
	''' </summary>
	Public Sub crearDetalle(cn As NpgsqlConnection, venta As Integer)
		Using cmdDetalle = cn.CreateCommand
			cmdDetalle.CommandText = String.Format("insert into lineas_ventas (venta, cantidad, monto, descuento, producto, descripcion) select {0}, cd.cantidad, ROUND(cd.monto/cd.cantidad, 2), 0.00, cd.producto, cd.descripcion from contratos_detalle cd where contrato={1} order by cd.id", Utilidades.fix(venta, True, False), Utilidades.fix(Me.id, True, False))
			cmdDetalle.ExecuteNonQuery()
		End Using
	End Sub
	''' <summary>
	''' Same copy as crearDetalle, but for print lines: codigo and descripcion are taken as stored
	''' in contratos_impresion.
	''' </summary>
	Public Sub crearImpresion(cn As NpgsqlConnection, venta As Integer)
		Using cmdDetalle = cn.CreateCommand
			cmdDetalle.CommandText = String.Format("insert into lineas_ventas_impresion (venta, cantidad, monto, descuento, codigo, descripcion) select {0}, cd.cantidad, ROUND(cd.monto / cd.cantidad, 2), 0.00, cd.codigo, cd.descripcion from contratos_impresion cd where contrato={1} order by cd.id", Utilidades.fix(venta, True, False), Utilidades.fix(Me.id, True, False))
			cmdDetalle.ExecuteNonQuery()
		End Using
	End Sub

	Public Shared Sub impresionDesdeDetalle(idContrato As Integer)
		' Refuses when the contract has no detail lines; otherwise it builds print lines with the
		' same code and name fallbacks as detalle.
		If Contrato.detalle(idContrato).Rows.Count = 0 Then
			Throw New Exception("No hay líneas en el detalle.")
		Else
			Using cn As New NpgsqlConnection()
				' initialize the connection string and open the connection
				cn.ConnectionString = Dal.Pg.ConnString.ConString
				cn.Open()

				Using cmd = cn.CreateCommand()
					' Copies cantidad, monto and monto_descontado unchanged, and adds rows
					' alongside any print lines the contract already has.
					cmd.CommandText = String.Format("INSERT INTO contratos_impresion (contrato, codigo, descripcion, cantidad, monto, monto_descontado) SELECT contratos_detalle.contrato, COALESCE(productos.codigo, '--'), COALESCE(productos.nombre, contratos_detalle.descripcion), contratos_detalle.cantidad, contratos_detalle.monto, contratos_detalle.monto_descontado FROM contratos_detalle LEFT JOIN productos ON contratos_detalle.producto=productos.id WHERE contratos_detalle.contrato={0}", Utilidades.fix(idContrato, True, False))
					cmd.ExecuteNonQuery()
				End Using
			End Using
		End If
	End Sub



End Class
