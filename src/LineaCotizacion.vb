' Maps one row of lineas_cotizaciones to an object whose setters write each value both to a
' backing field and to a PropAdmin, which loads, inserts, updates and deletes the row. Each
' instance has its own Npgsql connection, opened and closed around those calls. guardar and
' actualizarTasa instead use a connection the caller supplies. Shared members work over many rows:
' the units table, recomputing local or dollar amounts from the quote's rate, suggested prices,
' and moving a line up or down within its group.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.General.Controles
Imports Npgsql
Imports System.ComponentModel
''' <summary>
''' Representa las propiedades de la tabla lineas_cotizaciones
''' </summary>
Public Class LineaCotizacion : Implements IHijoImportableXls
  ''' <summary>
  ''' Columna cotizacion
  ''' </summary>
  <Prop("cotizacion", "int4", False, False, "")> _
  Public Property idRelacion() As Integer Implements IHijoImportableXls.idRelacion
		Get
			Return _cotizacion
		End Get
		Set(ByVal value As Integer)
			' PropAdmin is keyed by property name, not column: this key is idRelacion though the
			' column is cotizacion, and the constructor reads it back under the same key.
			padmin("idRelacion") = value
			_cotizacion = value
		End Set
	End Property
	Private _cotizacion As Integer
  ''' <summary>
  ''' Columna cantidad
  ''' </summary>
  <Prop("cantidad", "numeric", False, False, "")> _
  Public Property cantidad() As Decimal
    Get
      Return _cantidad
    End Get
    Set(ByVal value As Decimal)
      padmin("cantidad") = value
      _cantidad = value
    End Set
  End Property
  Private _cantidad As Decimal
  ''' <summary>
  ''' Columna descuento
  ''' </summary>
  <Prop("descuento", "numeric", False, False, "")> _
  Public Property descuento() As Decimal
    Get
      Return _descuento
    End Get
    Set(ByVal value As Decimal)
      padmin("descuento") = value
      _descuento = value
    End Set
  End Property
  Private _descuento As Decimal
  ''' <summary>
  ''' Columna descuento_dolares
  ''' </summary>
  <Prop("descuento_dolares", "numeric", False, False, "")> _
  Public Property descuento_dolares() As Decimal
		Get
			Return _descuento_dolares
		End Get
		Set(ByVal value As Decimal)
			padmin("descuento_dolares") = value
			_descuento_dolares = value
		End Set
	End Property
	Private _descuento_dolares As Decimal
  ''' <summary>
  ''' Columna grupo
  ''' </summary>
  <Prop("grupo", "varchar", False, False, "")> _
  Public Property grupo() As String
    Get
      Return _grupo
    End Get
    Set(ByVal value As String)
      padmin("grupo") = value
      _grupo = value
    End Set
  End Property
  Private _grupo As String
  ''' <summary>
  ''' Columna id
  ''' </summary>
  <Prop("id", "int4", True, True, "lineas_cotizaciones_id_seq")> _
  Public Property id() As Integer
    Get
      Return _id
    End Get
    Set(ByVal value As Integer)
      padmin("id") = value
      _id = value
    End Set
  End Property
  Private _id As Integer
  ''' <summary>
  ''' Columna monto
  ''' </summary>
  <Prop("monto", "numeric", False, False, "")> _
  Public Property monto() As Decimal
    Get
      Return _monto
    End Get
    Set(ByVal value As Decimal)
      padmin("monto") = value
      _monto = value
    End Set
  End Property
  Private _monto As Decimal
  ''' <summary>
  ''' Columna monto_dolares
  ''' </summary>
  <Prop("monto_dolares", "numeric", False, False, "")> _
  Public Property monto_dolares() As Decimal
		Get
			Return _monto_dolares
		End Get
		Set(ByVal value As Decimal)
			padmin("monto_dolares") = value
			_monto_dolares = value
		End Set
	End Property
	Private _monto_dolares As Decimal
  ''' <summary>
  ''' Columna presupuesto_fob
  ''' </summary>
  <Prop("presupuesto_fob", "numeric", False, False, "")> _
  Public Property presupuesto_fob() As Decimal
    Get
      Return _presupuesto_fob
    End Get
    Set(ByVal value As Decimal)
      padmin("presupuesto_fob") = value
      _presupuesto_fob = value
    End Set
  End Property
  Private _presupuesto_fob As Decimal
  ''' <summary>
  ''' Columna presupuesto_fob_dolares
  ''' </summary>
  <Prop("presupuesto_fob_dolares", "numeric", False, False, "")> _
  Public Property presupuesto_fob_dolares() As Decimal
		Get
			Return _presupuesto_fob_dolares
		End Get
		Set(ByVal value As Decimal)
			padmin("presupuesto_fob_dolares") = value
			_presupuesto_fob_dolares = value
		End Set
	End Property
	Private _presupuesto_fob_dolares As Decimal
  ''' <summary>
  ''' Columna producto
  ''' </summary>
  <Prop("producto", "int4", False, False, "")> _
  Public Property producto() As Integer
    Get
      Return _producto
    End Get
    Set(ByVal value As Integer)
      padmin("producto") = value
      _producto = value
    End Set
  End Property
  Private _producto As Integer
  ''' <summary>
  ''' Columna descripcion
  ''' </summary>
  <Prop("descripcion", "varchar", False, False, "")> _
  Public Property descripcion() As String
    Get
      Return _descripcion
    End Get
    Set(ByVal value As String)
      padmin("descripcion") = value
      _descripcion = value
    End Set
  End Property
  Private _descripcion As String
  ''' <summary>
  ''' Columna observaciones
  ''' </summary>
  <Prop("observaciones", "varchar", False, False, "")> _
  Public Property observaciones() As String
    Get
      Return _observaciones
    End Get
    Set(ByVal value As String)
      padmin("observaciones") = value
      _observaciones = value
    End Set
  End Property
  Private _observaciones As String
  ''' <summary>
  ''' Columna orden
  ''' </summary>
  <Prop("orden", "int4", False, False, "")> _
  Public Property orden() As Integer
    Get
      Return _orden
    End Get
    Set(ByVal value As Integer)
      padmin("orden") = value
      _orden = value
    End Set
  End Property
  Private _orden As Integer
	''' <summary>
	''' Holds each value by property name and does the SQL work; New creates it before any setter
	''' runs, since every setter writes into it.
	''' </summary>
	Private padmin As PropAdmin
	''' <summary>
	''' Belongs to this instance alone, built from the shared connection string and open only during
	''' insert, update, delete or the loading constructor.
	''' </summary>
	Private c As NpgsqlConnection = New NpgsqlConnection(Dal.Pg.ConnString.ConString)

	''' <summary>
	''' Monto less the per-unit discount, rounded to 2 places with banker's rounding. Example: monto
	''' 100, descuento 25, cantidad 4 gives 100 - 6.25 = 93.75. A per-unit discount of 0.125 rounds
	''' to 0.12. A cantidad of zero gives monto.
	''' </summary>
	Public ReadOnly Property precio_unitario() As Decimal
		Get
			If Me.cantidad = 0 Then Return monto
			Return monto - Decimal.Round((Me.descuento / Me.cantidad), 2, MidpointRounding.ToEven)
		End Get
	End Property
  Public ReadOnly Property codigo_abierto() As Boolean
    Get
      ' Zero or a negative producto marks a free-text line with no product behind it; ref_producto
      ' then returns Nothing.
      Return (Me.producto <= 0)
    End Get
  End Property
  Public ReadOnly Property insertSQL() As String
    Get
      Return Me.padmin._get_insert()
    End Get
  End Property
  Public Sub guardar(ByVal c As NpgsqlConnection) Implements IHijoImportableXls.guardar
    ' Uses the caller's connection, which this method neither opens nor closes, so several lines
    ' can be saved on one connection; the new id is then copied back from PropAdmin.
    Me.padmin.insert(c, False)
    Me.id = CInt(Me.padmin("id"))
  End Sub
  ''' <summary>
  ''' The units quotations count goods in (unidades_cotizaciones), by name. A unit is known by its
  ''' name, so column id holds the name as well as column nombre.
  ''' </summary>
  Public Shared Function listaUnidades() As DataTable
    Return Query.tabla("SELECT nombre AS id, nombre FROM unidades_cotizaciones ORDER BY nombre", "tabla")
  End Function
  ''' <summary>
  ''' A name already taken throws LlaveDuplicadaException.
  ''' </summary>
  Public Shared Sub insertarUnidad(ByVal nombre As String)
    nonQueryParametros("INSERT INTO unidades_cotizaciones (nombre) VALUES (@p0)", nombre)
  End Sub
  ''' <summary>
  ''' Renames the unit nombre to nuevo; a name already taken throws LlaveDuplicadaException.
  ''' </summary>
  Public Shared Sub actualizarUnidad(ByVal nombre As String, ByVal nuevo As String)
    ' @p0 takes the first argument and @p1 the second, so nombre picks the row and nuevo becomes
    ' its name.
    nonQueryParametros("UPDATE unidades_cotizaciones SET nombre = @p1 WHERE nombre = @p0", nombre, nuevo)
  End Sub
  ''' <summary>
  ''' A unit that other rows still refer to throws LlaveForaneaException.
  ''' </summary>
  Public Shared Sub eliminarUnidad(ByVal nombre As String)
    nonQueryParametros("DELETE FROM unidades_cotizaciones WHERE nombre = @p0", nombre)
  End Sub
  Public Shared Function reader_lineas(ByVal cotizacion As Integer) As NpgsqlDataReader
    ' Fills the resource query's first placeholder with the quote id and its second with an empty
    ' string; the returned reader is the caller's to close.
    Return Query.reader(String.Format(My.Resources.qry_lineas_cotizacion, Utilidades.fix(cotizacion, False, False), ""))
  End Function
  Public Function ref_producto() As Producto
    If Not Me.codigo_abierto Then
      Return New Producto(Me.producto)
    End If
    Return Nothing
  End Function
  Public Shared Sub actualizarTasa(ByVal cotizacion As Cotizacion, ByVal c As NpgsqlConnection)
    ' The caller's connection must already be open; nothing here opens or closes it.
    Using com As NpgsqlCommand = c.CreateCommand
      ' A dollarized quote treats dollar amounts as the source: monto_dolares 10 at tasa 7.5 gives
      ' monto 75. Otherwise local amounts are the source: monto 100 at tasa 8 gives monto_dolares
      ' 12.5. Both round to 5 places in the database.
      If cotizacion.es_dolarizada Then
        com.CommandText = String.Format("UPDATE lineas_cotizaciones SET monto=ROUND(monto_dolares * {0}, 5), descuento=ROUND(descuento_dolares * {0}, 5) WHERE cotizacion={1}", Utilidades.fix(cotizacion.tasa, True, False), Utilidades.fix(cotizacion.id, True, False))
      Else
        ' A tasa of zero makes this division fail in the database and ExecuteNonQuery throw.
        com.CommandText = String.Format("UPDATE lineas_cotizaciones SET monto_dolares=ROUND(monto / {0}, 5), descuento_dolares=ROUND(descuento / {0}, 5) WHERE cotizacion={1}", Utilidades.fix(cotizacion.tasa, True, False), Utilidades.fix(cotizacion.id, True, False))
      End If
      com.ExecuteNonQuery()
    End Using
  End Sub
  Public Shared Sub actualizarPreciosSugeridos(ByVal cotizacion As Cotizacion, ByVal redondear As Boolean)
    ' redondear asks for whole numbers (0 decimals), otherwise 2; the count fills the resource
    ' query's second placeholder, after the quote id.
    Dim decimales As Integer = 0

    If Not redondear Then
      decimales = 2
    End If

    Dal.Pg.Query.non_query(String.Format(My.Resources.qry_actualizar_cotizacion_precios_sugeridos, cotizacion.id, decimales))
  End Sub
	''' <summary>
	''' Swaps the line with the one just above it in the same quote and grupo, an empty grupo
	''' matching rows whose grupo IS NULL. Example: a line at orden 3 pushes the line at 2 down to 3
	''' and takes 2. Orden 1 is the top and does not move.
	''' </summary>
	Public Shared Sub subirOrden(ByVal idLinea As Integer)
		Dim l As LineaCotizacion = New LineaCotizacion(idLinea)
		If l.orden <> 1 Then
			Dim origen As Integer = l.orden - 1
			If Not String.IsNullOrEmpty(l.grupo) Then
				' Only the row at exactly orden - 1 shifts, so this relies on orden being
				' consecutive within the group; the two updates run as separate statements.
				Dal.Pg.Query.non_query(String.Format("UPDATE lineas_cotizaciones SET orden = orden + 1 WHERE orden = {0} AND cotizacion={1} AND grupo={2}", origen, l.idRelacion, Utilidades.fix(l.grupo, True, False)))
			Else
				Dal.Pg.Query.non_query(String.Format("UPDATE lineas_cotizaciones SET orden = orden + 1 WHERE orden = {0} AND cotizacion={1} AND grupo IS NULL", origen, l.idRelacion))
			End If
			l.orden = origen
			l.update()
		End If
	End Sub
	''' <summary>
	''' Mirror of subirOrden, swapping with the line just below. Example: in a group whose highest
	''' orden is 4, a line at 2 pulls the line at 3 up to 2 and takes 3.
	''' </summary>
	Public Shared Sub bajarOrden(ByVal idLinea As Integer)
		Dim l As LineaCotizacion = New LineaCotizacion(idLinea)
		Dim ultimo As Integer = 0
		If String.IsNullOrEmpty(l.grupo) Then
			' The group's highest orden is the bottom; a line already there stays put.
			ultimo = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT MAX(orden) FROM lineas_cotizaciones WHERE cotizacion={0} AND grupo IS NULL", l.idRelacion)))
		Else
			ultimo = Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT MAX(orden) FROM lineas_cotizaciones WHERE cotizacion={0} AND grupo={1}", l.idRelacion, Utilidades.fix(l.grupo, True, False))))
		End If
		If l.orden <> ultimo Then
			Dim destino As Integer = l.orden + 1
			If Not String.IsNullOrEmpty(l.grupo) Then
				Dal.Pg.Query.non_query(String.Format("UPDATE lineas_cotizaciones SET orden = orden - 1 WHERE orden = {0} AND cotizacion={1} AND grupo={2}", destino, l.idRelacion, Utilidades.fix(l.grupo, True, False)))
			Else
				Dal.Pg.Query.non_query(String.Format("UPDATE lineas_cotizaciones SET orden = orden - 1 WHERE orden = {0} AND cotizacion={1} AND grupo IS NULL", destino, l.idRelacion))
			End If
			l.orden = destino
			l.update()
		End If
	End Sub
  ''' <summary>
  ''' Opens this instance's connection only for the insert and closes it in Finally even when the
  ''' insert throws; the new id is copied back from PropAdmin.
  ''' </summary>
  Public Sub insert()
    Try
      Me.c.Open()

      Me.padmin.insert(Me.c, True)
      Me.id = CInt(Me.padmin("id"))
    Finally
      Me.c.Close()
    End Try
  End Sub
  Public Sub update()
    ' No connection is opened when PropAdmin reports no change.
    If Me.padmin.dirty Then
      Try
        Me.c.Open()

        Me.padmin.update(Me.c)
      Finally
        Me.c.Close()
      End Try
    End If
  End Sub
  Public Sub delete()
    Try
      Me.c.Open()

      Me.padmin.delete(Me.c)
    Finally
      Me.c.Close()
    End Try
  End Sub
	''' <summary>
	''' Integer.MinValue, the default, gives an empty unsaved line; any other value loads that row.
	''' </summary>
	Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
		padmin = New PropAdmin(Me, "lineas_cotizaciones", "public")
    If id <> Integer.MinValue Then
      Try
        Me.c.Open()

        ' The id is set before cargar so PropAdmin knows which row to read.
        Me.id = id

        Me.padmin.cargar(Me.c)

        ' Each loaded value goes back through its setter, which fills the backing field and
        ' rewrites the same PropAdmin entry.
        Me.idRelacion = Convert.ToInt32(padmin("idRelacion"))
        Me.id = Convert.ToInt32(padmin("id"))

        Me.cantidad = Convert.ToDecimal(padmin("cantidad"))
        Me.idRelacion = Convert.ToInt32(padmin("idRelacion"))
        Me.descripcion = Convert.ToString(padmin("descripcion"))
        Me.descuento = Convert.ToDecimal(padmin("descuento"))
        Me.descuento_dolares = Convert.ToDecimal(padmin("descuento_dolares"))
        Me.grupo = Convert.ToString(padmin("grupo"))
        Me.id = Convert.ToInt32(padmin("id"))
        Me.monto = Convert.ToDecimal(padmin("monto"))
        Me.monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
        Me.observaciones = Convert.ToString(padmin("observaciones"))
        Me.orden = Convert.ToInt32(padmin("orden"))
        Me.presupuesto_fob = Convert.ToDecimal(padmin("presupuesto_fob"))
        Me.presupuesto_fob_dolares = Convert.ToDecimal(padmin("presupuesto_fob_dolares"))
        Me.producto = Convert.ToInt32(padmin("producto"))
        Me.descripcion = Convert.ToString(padmin("descripcion"))

        ' Resets PropAdmin's change marks after loading, so the load itself does not count as an
        ' edit.
        Me.padmin.reset_modificado()
      Finally
        Me.c.Close()
      End Try
    End If
  End Sub
End Class
