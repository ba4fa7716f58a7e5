' Models one bank transaction stored in the "transacciones" table, which titulo names as a cheque,
' deposit, debit or credit. Each mapped property setter writes the value to the PropAdmin in
' padmin as well as to its field. The constructor loads a row and then clears the modified state,
' and insert, update and delete push padmin's values through the connection in c, checking
' MesAbierto.permitido against fecha_contable before each write. Totals are computed by querying
' related tables on every read, and generar_lineas turns the transaction and its associated
' purchase and sale documents into accounting lines. The shared functions feed lists and reports,
' and the nested Categorias class edits the categorias_transacciones table.
Imports DORSANIA.Dal.Pg
Imports System.Data
Imports Q3.Utilidades
Imports DORSANIA.Dal

Public Class Transaccion
	Implements IOperable
	Implements IPoliza
	Implements IConImagen
	Implements IRepartibleEnProyectos

	''' <summary>
	''' The string values stored in categorias_transacciones.tipo. lista_tipos_categorias and
	''' eliminar_y_marcar_no_asignada compare against these exact lowercase strings.
	''' </summary>
	Structure CategoriaTipo
		Public Shared Ingresos As String = "ingresos"
		Public Shared Egresos As String = "egresos"
	End Structure

	''' <summary>
	''' Negative category ids written into transacciones.categoria when a category is removed.
	''' Ingresos categories map to -1, and every other tipo maps to -2.
	''' </summary>
	Public Enum CategoriaNoAsociada As Integer
		Ingresos = -1
		Egresos = -2
	End Enum

	''' <summary>
	''' Holds the column values and the dirty state for this row. It is built in the constructor
	''' over "transacciones" in schema "public", and each setter mirrors its value here so that
	''' insert and update send the current values.
	''' </summary>
	Private padmin As PropAdmin
	''' <summary>
	''' One connection per instance, opened and closed around each padmin database call. The Query
	''' helpers used by the computed totals run separately from it.
	''' </summary>
	Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)
	Private _categoria As Integer
	Private _fiscal As Boolean
	Private _usuario As String
	Private _fecha_operacion As Date
	Private _concepto As String
	Private _numero As String
	Private _conciliada As Boolean
	Private _serie As String
	Private _anulado As Boolean
	Private _nombre As String
	Private _impresa As Boolean
	Private _tipo_documento As Integer
	Private _tasa_dolares As Decimal
	Private _fecha_contable As Date
	Private _id As Integer
	Private _monto As Decimal
	Private _fecha_emision As Date
	Private _cuenta_bancaria As Integer
	Private _rubro_proyecto As Integer

	''' <summary>
	''' Every mapped property follows this pattern: the setter writes padmin under the column key
	''' and then the field, and the getter returns only the field, so reading a property never
	''' touches the database.
	''' </summary>
	<Prop("categoria", "int4", False, False, "")>
	Public Property categoria As Integer
		Get
			Return _categoria
		End Get
		Set(ByVal value As Integer)
			padmin("categoria") = value
			_categoria = value
		End Set
	End Property

	<Prop("fiscal", "bool", False, False, "")>
	Public Property fiscal As Boolean
		Get
			Return _fiscal
		End Get
		Set(ByVal value As Boolean)
			padmin("fiscal") = value
			_fiscal = value
		End Set
	End Property

	<Prop("usuario", "varchar", False, False, "")>
	Public Property usuario As String
		Get
			Return _usuario
		End Get
		Set(ByVal value As String)
			padmin("usuario") = value
			_usuario = value
		End Set
	End Property

	<Prop("fecha_operacion", "date", False, False, "")>
	Public Property fecha_operacion() As Date
		Get
			Return _fecha_operacion
		End Get
		Set(ByVal value As Date)
			padmin("fecha_operacion") = value
			_fecha_operacion = value
		End Set
	End Property

	<Prop("concepto", "varchar", False, False, "")>
	Public Property concepto() As String
		Get
			Return _concepto
		End Get
		Set(ByVal value As String)
			padmin("concepto") = value
			_concepto = value
		End Set
	End Property

	<Prop("numero", "varchar", False, False, "")>
	Public Property numero() As String
		Get
			Return _numero
		End Get
		Set(ByVal value As String)
			padmin("numero") = value
			_numero = value
		End Set
	End Property

	<Prop("conciliada", "bool", False, False, "")>
	Public Property conciliada() As Boolean
		Get
			Return _conciliada
		End Get
		Set(ByVal value As Boolean)
			padmin("conciliada") = value
			_conciliada = value
		End Set
	End Property

	<Prop("serie", "varchar", False, False, "")>
	Public Property serie() As String
		Get
			Return _serie
		End Get
		Set(ByVal value As String)
			padmin("serie") = value
			_serie = value
		End Set
	End Property

	<Prop("anulado", "bool", False, False, "")>
	Public Property anulado() As Boolean
		Get
			Return _anulado
		End Get
		Set(ByVal value As Boolean)
			padmin("anulado") = value
			_anulado = value
		End Set
	End Property

	<Prop("nombre", "varchar", False, False, "")>
	Public Property nombre() As String
		Get
			Return _nombre
		End Get
		Set(ByVal value As String)
			padmin("nombre") = value
			_nombre = value
		End Set
	End Property

	<Prop("impresa", "bool", False, False, "")>
	Public Property impresa() As Boolean
		Get
			Return _impresa
		End Get
		Set(ByVal value As Boolean)
			padmin("impresa") = value
			_impresa = value
		End Set
	End Property

	<Prop("tipo_documento", "int4", False, False, "")>
	Public Property tipo_documento() As Integer
		Get
			Return _tipo_documento
		End Get
		Set(ByVal value As Integer)
			padmin("tipo_documento") = value
			_tipo_documento = value
		End Set
	End Property

	<Prop("tasa_dolares", "numeric", False, False, "")>
	Public Property tasa_dolares() As Decimal
		Get
			Return _tasa_dolares
		End Get
		Set(ByVal value As Decimal)
			padmin("tasa_dolares") = value
			_tasa_dolares = value
		End Set
	End Property

	''' <summary>
	''' With the default Integer.MinValue the object is a new, unsaved transaction and no database
	''' access happens. Otherwise id is set before padmin.cargar so that cargar knows which row to
	''' read.
	''' </summary>
	Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
		padmin = New PropAdmin(Me, "transacciones", "public")
		If id <> Integer.MinValue Then
			Try
				c.Open()
				Me.id = id
				padmin.cargar(c)

				' Values are copied back through the setters, which mark padmin modified again.
				' reset_modificado at the end clears that, so update stays a no-op until the
				' caller changes something.
				anulado = Convert.ToBoolean(padmin("anulado"))
				concepto = Convert.ToString(padmin("concepto"))
				conciliada = Convert.ToBoolean(padmin("conciliada"))
				' The cuenta_bancaria setter also overwrites fiscal from the bank account. The
				' fiscal assignment further down runs after it, so the stored fiscal value is the
				' one that remains.
				cuenta_bancaria = Convert.ToInt32(padmin("cuenta_bancaria"))
				fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
				' The emision setter also sets fecha_contable, so the loaded date goes into its
				' field alone and the fecha_contable loaded on the previous line stays.
				_fecha_emision = Convert.ToDateTime(padmin("emision"))
				fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
				fiscal = Convert.ToBoolean(padmin("fiscal"))
				Me.id = Convert.ToInt32(padmin("id"))
				impresa = Convert.ToBoolean(padmin("impresa"))
				nombre = Convert.ToString(padmin("nombre"))
				numero = Convert.ToString(padmin("numero"))
				serie = Convert.ToString(padmin("serie"))
				tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
				usuario = Convert.ToString(padmin("usuario"))
				categoria = Convert.ToInt32(padmin("categoria"))
				monto = Convert.ToDecimal(padmin("monto"))
				rubro = Convert.ToInt32(padmin("rubro"))
				tasa_dolares = Convert.ToDecimal(padmin("tasa_dolares"))

				padmin.reset_modificado()
			Finally
				c.Close()
			End Try
		End If
	End Sub

	<Prop("fecha_contable", "date", False, False, "")>
	Public Property fecha_contable() As Date Implements IPoliza.fecha_contable
		Get
			Return _fecha_contable
		End Get
		Set(ByVal value As Date)
			padmin("fecha_contable") = value
			_fecha_contable = value
		End Set
	End Property

	<Prop("id", "int4", True, True, "documentos_id_seq")>
	Public Property id() As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IConImagen.id
		Get
			Return _id
		End Get
		Set(ByVal value As Integer)
			padmin("id") = value
			_id = value
		End Set
	End Property

	<Prop("monto", "numeric")>
	Public Property monto() As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
		Get
			Return _monto
		End Get
		Set(ByVal value As Decimal)
			padmin("monto") = value
			_monto = value
		End Set
	End Property

	''' <summary>
	''' Gives IOperable a number built as the document type's abbreviation, a space and numero. For
	''' example, abbreviation "X" and numero "00012" give "X 00012". Each read constructs a
	''' TipoDocumento, and writes are ignored.
	''' </summary>
	Private Property numero_doc As String Implements IOperable.numero
		Get
			Return New TipoDocumento(tipo_documento).abreviatura & " " & numero
		End Get
		Set(value As String)

		End Set
	End Property

	''' <summary>
	''' Setting the emission date also moves fecha_contable, which is the date MesAbierto checks on
	''' save. To store a different accounting date, set fecha_contable after emision.
	''' </summary>
	<Prop("fecha_emision", "date", False, False, "")> Public Property emision() As Date Implements IRepartibleEnProyectos.emision
		Set(ByVal value As Date)
			padmin("emision") = value
			fecha_contable = value
			_fecha_emision = value
		End Set
		Get
			Return _fecha_emision
		End Get
	End Property

	''' <summary>
	''' Each assignment loads CuentaBancaria(value) and copies its fiscal flag, so fiscal follows
	''' the account unless fiscal is set afterwards.
	''' </summary>
	<Prop("cuenta_bancaria", "int4", False, False, "")> Public Property cuenta_bancaria() As Integer
		Get
			Return _cuenta_bancaria
		End Get
		Set(ByVal value As Integer)
			padmin("cuenta_bancaria") = value

			Dim cb As New CuentaBancaria(value)
			fiscal = cb.fiscal

			_cuenta_bancaria = value
		End Set
	End Property

	''' <summary>
	''' IPoliza.impresa always reports False and discards writes. The public impresa property is a
	''' separate column.
	''' </summary>
	Private Property impresa1 As Boolean Implements IPoliza.impresa
		Get
			Return False
		End Get
		Set(value As Boolean)

		End Set
	End Property

	<Prop("rubro_proyecto", "int4", False, False, "")>
	Public Property rubro As Integer Implements IRepartibleEnProyectos.rubro
		Get
			Return _rubro_proyecto
		End Get
		Set(ByVal value As Integer)
			padmin("rubro") = value
			_rubro_proyecto = value
		End Set
	End Property

	''' <summary>
	''' Loads the bank account on every read and is true only for accounts in Monedas.Dolares.
	''' total_asignado_a_fondos uses it to choose which amount column to sum.
	''' </summary>
	Public ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
		Get
			Dim cb As New CuentaBancaria(cuenta_bancaria)
			Return cb.moneda = Monedas.Dolares
		End Get
	End Property

	''' <summary>
	''' Default indexed property. nuevo chooses the placeholder wording, and tipo_documento 5 to 8
	''' map to cheque, deposit, debit and credit. For example, type 6 with numero "00012" gives
	''' "Depósito No.00012" (no space) when nuevo is False and "&lt; nuevo depósito &gt;: 00012"
	''' when it is True. Any other type gives an empty string.
	''' </summary>
	Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
		Get
			Dim s As String

			If nuevo Then
				Select Case tipo_documento
					Case 5 : s = "< nuevo cheque >: " + numero
					Case 6 : s = "< nuevo depósito >: " + numero
					Case 7 : s = "< nuevo débito >: " + numero
					Case 8 : s = "< nuevo crédito >: " + numero
					Case Else : s = String.Empty
				End Select
			Else
				Select Case tipo_documento
					Case 5 : s = "Cheque No." + numero
					Case 6 : s = "Depósito No." + numero
					Case 7 : s = "Débito No." + numero
					Case 8 : s = "Crédito No." + numero
					Case Else : s = String.Empty
				End Select
			End If

			Return s
		End Get
	End Property

	''' <summary>
	''' Reuses titulo(False), so a transaction of an unlisted type gets an empty label.
	''' </summary>
	Public ReadOnly Property labelText() As String Implements IConImagen.labelText
		Get
			Return titulo(False)
		End Get
	End Property

	Public ReadOnly Property tabla() As String Implements IConImagen.tabla
		Get
			Return "transacciones"
		End Get
	End Property

	Public ReadOnly Property tipo() As String
		Get
			Return String.Empty
		End Get
	End Property

	Public ReadOnly Property singular() As String Implements IOperable.singular
		Get
			Return "la transacción"
		End Get
	End Property

	''' <summary>
	''' The sign comes from the document type. generar_lineas treats a value above zero as putting
	''' the bank line on the debit side.
	''' </summary>
	Public ReadOnly Property saldo As Integer
		Get
			Return New TipoDocumento(tipo_documento).saldo
		End Get
	End Property

	''' <summary>
	''' Runs the association query on each read. For example, monto 1000 with 750 associated leaves
	''' 250, and the result goes negative when more than monto is associated.
	''' </summary>
	Public ReadOnly Property total_por_asociar As Decimal
		Get
			Return monto - total_asociado
		End Get
	End Property

	Public ReadOnly Property total_asociado As Decimal
		Get
			Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_total_asociado_transaccion, id)))
		End Get
	End Property

	Public ReadOnly Property total_lineas As Integer
		Get
			Return nz_integer(Query.scalar(String.Format(My.Resources.qry_total_lineas_transacciones, fix(id, True, False))))
		End Get
	End Property

	''' <summary>
	''' total_debe and total_haber each run their own SUM over lineas_partidas_transacciones for
	''' padre = id, so saldo_poliza costs two queries.
	''' </summary>
	Public ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
		Get
			Return nz_decimal(DORSANIA.Dal.Pg.Query.scalar("SELECT SUM(debe) FROM lineas_partidas_transacciones WHERE padre=" & id))
		End Get
	End Property

	Public ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber
		Get
			Return nz_decimal(DORSANIA.Dal.Pg.Query.scalar("SELECT SUM(haber) FROM lineas_partidas_transacciones WHERE padre=" & id))
		End Get
	End Property

	Private ReadOnly Property saldo_poliza As Decimal Implements IPoliza.saldo
		Get
			Return total_debe - total_haber
		End Get
	End Property

	Public ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
		Get
			Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_partidas_transacciones WHERE padre=" & id))
		End Get
	End Property

	''' <summary>
	''' Debit still missing to balance. It is zero when debe is equal to or above haber, and
	''' otherwise haber minus debe. For example, debe 100 and haber 130 give 30.
	''' </summary>
	Public ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
		Get
			Dim debe As Decimal = total_debe
			Dim haber As Decimal = total_haber
			Select Case debe
				Case haber
					Return 0
				Case Is > haber
					Return 0
				Case Else
					Return haber - debe
			End Select
		End Get
	End Property

	''' <summary>
	''' Mirror of diferencia_debe. For example, debe 130 and haber 100 give 30 here and 0 there, so
	''' at most one of the two is ever non-zero.
	''' </summary>
	Public ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
		Get
			Dim debe As Decimal = total_debe
			Dim haber As Decimal = total_haber
			Select Case haber
				Case debe
					Return 0
				Case Is > debe
					Return 0
				Case Else
					Return debe - haber
			End Select
		End Get
	End Property

	Public ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle
		Get
			Return "Detalle " + titulo(False)
		End Get
	End Property

	Private ReadOnly Property titulo_repartible As String Implements IRepartibleEnProyectos.titulo
		Get
			Return "Proyectos Transacción " & numero
		End Get
	End Property

	''' <summary>
	''' Sums transacciones_proyectos.monto for this transaction. por_asignar_a_proyectos subtracts
	''' this sum from monto, giving a negative value when projects exceed the amount.
	''' </summary>
	Public ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
		Get
			Return nz_decimal(Query.scalar(String.Format("SELECT SUM(monto) FROM transacciones_proyectos WHERE transaccion = {0}", id)))
		End Get
	End Property

	Public ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
		Get
			Return monto - Me.total_asignado_a_proyectos
		End Get
	End Property

	Public ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
		Get
			Return nz_integer(Query.scalar("SELECT COUNT(id) FROM transacciones_proyectos WHERE transaccion =" & id))
		End Get
	End Property

	''' <summary>
	''' Dollar accounts sum monto_dolares and all other accounts sum monto, so por_asignar_a_fondos
	''' subtracts a sum taken from the column that matches the account's currency.
	''' </summary>
	Public ReadOnly Property total_asignado_a_fondos As Decimal
		Get
			If dolarizado Then
				Return nz_decimal(Query.scalar(String.Format("SELECT SUM(monto_dolares) FROM fondos_bancos_lineas WHERE transaccion = {0}", id)))
			Else
				Return nz_decimal(Query.scalar(String.Format("SELECT SUM(monto) FROM fondos_bancos_lineas WHERE transaccion = {0}", id)))
			End If
		End Get
	End Property

	Public ReadOnly Property por_asignar_a_fondos As Decimal
		Get
			Return monto - total_asignado_a_fondos
		End Get
	End Property

	Public ReadOnly Property cantidad_lineas_fondos As Integer
		Get
			Return nz_integer(Query.scalar("SELECT COUNT(id) FROM fondos_bancos_lineas WHERE transaccion =" & id))
		End Get
	End Property

	''' <summary>
	''' Fixed answers for IRepartibleEnProyectos: default rubro 0, rubros hidden, and no validation
	''' against the total.
	''' </summary>
	Public ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
		Get
			Return 0
		End Get
	End Property

	Public ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
		Get
			Return False
		End Get
	End Property

	Public ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
		Get
			Return False
		End Get
	End Property

	''' <summary>
	''' conciliada is always set in memory. The row is written immediately unless desde_edicion is
	''' true and the month of fecha_contable is open, so a call from outside editing saves even in a
	''' closed month. padmin.update sends every modified column, not only conciliada.
	''' </summary>
	Public Sub conciliar(marcar As Boolean, desde_edicion As Boolean)
		conciliada = marcar

		If Not (desde_edicion And MesAbierto.permitido(fecha_contable)) Then
			Try
				c.Open()
				padmin.update(c)
			Finally
				c.Close()
			End Try
		End If

	End Sub

	''' <summary>
	''' Refuses closed months before opening the connection. After padmin.insert the id is read back
	''' from padmin, so the object can then be updated or receive lines.
	''' </summary>
	Public Sub insert()
		If Not MesAbierto.permitido(fecha_contable) Then
			Throw New MesCerradoException
		End If

		Try
			c.Open()
			padmin.insert(c, True)
			Me.id = padmin("id")
		Finally
			c.Close()
		End Try
	End Sub

	''' <summary>
	''' Does nothing when padmin has no changes, so the closed-month check applies only when there
	''' is something to save.
	''' </summary>
	Public Sub update() Implements IRepartibleEnProyectos.update
		If padmin.dirty Then
			If Not MesAbierto.permitido(fecha_contable) Then
				Throw New MesCerradoException
			End If

			Try
				c.Open()
				padmin.update(c)
			Finally
				c.Close()
			End Try
		End If
	End Sub

	''' <summary>
	''' Uses the same closed-month rule as insert and update, checked against the current
	''' fecha_contable.
	''' </summary>
	Public Sub delete() Implements IOperable.delete
		If Not MesAbierto.permitido(fecha_contable) Then
			Throw New MesCerradoException
		End If

		Try
			c.Open()
			padmin.delete(c)
		Finally
			c.Close()
		End Try
	End Sub

	Public Function reader_lineas() As Npgsql.NpgsqlDataReader Implements IPoliza.reader_lineas
		Return DORSANIA.Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_partida_transaccion, fix(id, True, False)))
	End Function

	''' <summary>
	''' Integer.MinValue yields a new line. Any other id is passed to LineaPartidaTransaccion to
	''' load that line.
	''' </summary>
	Public Function new_linea(Optional ByVal id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
		Return New LineaPartidaTransaccion(id)
	End Function

	''' <summary>
	''' Each call inserts one line immediately. The amount is rounded to two decimals with banker's
	''' rounding (10.125 becomes 10.12 and 10.135 becomes 10.14), and the opposite side is set to 0.
	''' </summary>
	Private Sub insertar_linea(ByVal cuenta_contable As Integer, ByVal total As Decimal, Optional ByVal es_debe As Boolean = True)
		' An account of Integer.MinValue produces no line, and nothing is reported. So does 0, what
		' AsociacionCuentaBancaria.cuenta_contable_de gives for a bank account without one.
		If cuenta_contable = Integer.MinValue OrElse cuenta_contable = 0 Then
			Exit Sub
		End If

		With New LineaPartidaTransaccion(Integer.MinValue)
			.padre = id
			.cuenta_contable = cuenta_contable
			If es_debe Then
				.debe = Math.Round(total, 2, MidpointRounding.ToEven)
				.haber = 0
			Else
				.haber = Math.Round(total, 2, MidpointRounding.ToEven)
				.debe = 0
			End If
			.insert()
		End With
	End Sub

	''' <summary>
	''' Writes the bank line for the full monto first, as a debit when saldo is above zero and as a
	''' credit otherwise. For each associated document, every line of the document that has a
	''' positive amount on the bank line's side produces a line on the other side to that line's
	''' account, for the row's asociado amount rather than the document line's own amount. For
	''' example, a deposit of 500 gives a debit to the bank of 500 and then a credit of 500 to each
	''' matching account.
	''' </summary>
	Public Sub generar_lineas() Implements IPoliza.generar_lineas
		Dim cb As Integer = AsociacionCuentaBancaria.cuenta_contable_de(cuenta_bancaria)
		Dim debe As Boolean = saldo > 0

		'Línea del banco
		insertar_linea(cb, monto, debe)

		' Rows come sorted by fecha and numero, so generated lines follow that order.
		Dim docs As DataView = lineas()
		If docs.Count = 0 Then
			Exit Sub
		End If

		For Each dr As DataRowView In docs
			'Detalle de lo que se presentará
			Dim total As Decimal = nz_decimal(dr("total"))
			Dim por_mover As Decimal = nz_decimal(dr("asociado"))

			' Only rows of type Compra or Venta produce lines, and other rows are skipped.
			Dim o As IPoliza = get_doc(nz_integer(dr("id_doc")), nz_string(dr("tipo_linea")))
			If IsNothing(o) Then
				Continue For
			End If
			Dim dr1 As Npgsql.NpgsqlDataReader = o.reader_lineas
			If dr1.HasRows Then
				While dr1.Read
					' Columns 4, 5 and 6 of the document's reader_lineas are read as debe, haber
					' and the account id.
					Dim debe_ As Decimal = nz_decimal(dr1.GetValue(4))
					Dim haber_ As Decimal = nz_decimal(dr1.GetValue(5))
					Dim cc As New CuentaContable(dr1.GetInt32(6))

					Dim val As Decimal = 0
					If debe Then
						val = debe_
					Else
						val = haber_
					End If

					If val > 0 Then
						insertar_linea(cc.id, por_mover, Not debe)
					End If

				End While
			Else
				'Generar lineas automáticas desde transacciones
				o.generar_lineas_banco(id, dr("id"))
			End If
		Next
	End Sub

	''' <summary>
	''' Maps the tipo_linea text to a loaded document. Any other text returns Nothing, which
	''' generar_lineas skips.
	''' </summary>
	Private Function get_doc(ByVal id As Integer, ByVal tipo As String) As IPoliza
		Select Case tipo
			Case "Compra" : Return New Compra(id)
			Case "Venta" : Return New Venta(id)
			Case Else
				Return Nothing
		End Select
	End Function

	''' <summary>
	''' Required by IPoliza. A Transaccion does nothing when another document asks it for bank
	''' lines.
	''' </summary>
	Public Sub generar_lineas_banco(ByVal id As Integer, ByVal id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
		'No hay que hacer nada
	End Sub

	Public Function lineas() As DataView
		Return New DataView(Query.tabla(String.Format(My.Resources.qry_lineas_transacciones, id), "tabla")) With {.Sort = "fecha, numero"}
	End Function

	''' <summary>
	''' Both functions fill a resource query with the bank account and the cut-off date, each passed
	''' through fix.
	''' </summary>
	Public Shared Function documentos_en_transito(ByVal cuenta_bancaria As Integer, ByVal al As Date) As DataTable
		Return Query.tabla(String.Format(My.Resources.qry_transacciones_en_transito, fix(cuenta_bancaria, True, False),
			fix(al, True, False)), "tabla")
	End Function

	Public Shared Function lista_conciliacion(ByVal cuenta_bancaria As Integer, ByVal al As Date) As DataTable
		Return Query.tabla(String.Format(My.Resources.qry_lista_conciliacion_bancaria, fix(cuenta_bancaria, True, False),
				fix(al, True, False)), "tabla")
	End Function

	''' <summary>
	''' Collects the first column of every row as autocomplete text and closes the reader before
	''' returning.
	''' </summary>
	Public Shared Function lista_nombres() As AutoCompleteStringCollection
		Dim s As New AutoCompleteStringCollection
		With DORSANIA.Dal.Pg.Query.reader(My.Resources.qry_nombres_transacciones)
			While .Read
				s.Add(nz_string(.GetValue(0)))
			End While
			.Close()
		End With
		Return s
	End Function

	Public Shared Function lista_categorias(ByVal tipo As String) As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_categorias_transacciones, fix(tipo, True, False)), "tabla")
	End Function

	Public Shared Function lista_categorias_todas() As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(My.Resources.qry_categorias_transacciones_mantenimiento, "tabla")
	End Function

	''' <summary>
	''' Builds a two-row table in SQL. id is the stored string and nombre is its initcap form, for
	''' example "ingresos" and "Ingresos".
	''' </summary>
	Public Shared Function lista_tipos_categorias() As DataTable
		Return Query.tabla(String.Format("SELECT {0} as id, initcap({0}) as nombre " +
				 "union all select {1} as id, initcap({1}) as nombre;",
				 fix(CategoriaTipo.Ingresos, True, False), fix(CategoriaTipo.Egresos, True, False)), "tabla")
	End Function

	''' <summary>
	''' The del and al dates fill the query's first two placeholders, formatted with fix.
	''' </summary>
	Public Shared Function transacciones_sin_documentos(ByVal seleccion_categorias As _
			List(Of String), ByVal del As Date, ByVal al As Date,
			ByVal seleccion_ids As List(Of Integer)) As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_transacciones_sin_asociaciones,
				fix(del, True, False), fix(al, True, False)), "tabla")
	End Function

	Public Shared Function transacciones_descuadradas_con_asociados(ByVal seleccion_categorias As _
			List(Of String), ByVal del As Date, ByVal al As Date,
			ByVal seleccion_ids As List(Of Integer)) As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_transacciones_descuadradas_con_asociados,
				fix(del, True, False), fix(al, True, False)), "tabla")
	End Function

	Public Shared Function documentos_sin_transaccion(ByVal seleccion_categorias As _
			List(Of String), ByVal del As Date, ByVal al As Date,
			ByVal seleccion_ids As List(Of Integer)) As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_documentos_sin_transaccion,
				fix(del, True, False), fix(al, True, False)), "tabla")
	End Function

	Public Function lineas_proyectos() As DataTable Implements IRepartibleEnProyectos.lineas
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_transacciones_proyectos, id), "tabla")
	End Function

	Public Function lineas_fondos() As DataTable
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_transacciones_fondos, id), "tabla")
	End Function

	''' <summary>
	''' Returns "00001" when the query finds no previous number for this type and account. Otherwise
	''' it returns inc_correl of the number found. tipo and cuenta are converted with CType to
	''' Integer before formatting.
	''' </summary>
	Public Shared Function siguiente(ByVal tipo As Object, ByVal cuenta As Object) As String
		Dim s As String = nz_string(DORSANIA.Dal.Pg.Query.scalar(String.Format(My.Resources.qry_siguiente_transaccion,
			fix(CType(tipo, Integer), True, False), fix(CType(cuenta, Integer), True, False))))

		If String.IsNullOrEmpty(s) Then
			Return "00001"
		Else
			Return inc_correl(s)
		End If
	End Function

	''' <summary>
	''' An empty or Nothing name returns an empty string without querying.
	''' </summary>
	Public Shared Function ultimo_concepto(ByVal nombre As String) As String
		If String.IsNullOrEmpty(nombre) Then
			Return String.Empty
		Else
			Return nz_string(Query.scalar(String.Format(My.Resources.qry_ultimo_concepto_transaccion,
				fix(nombre, True, False))))
		End If
	End Function

	''' <summary>
	''' Rejects a zero monto before touching ReportManager. It then chooses formato_cheques for
	''' cheques and formato_otros for every other type, throws when the chosen format is empty, and
	''' binds datos as the "Datos" source.
	''' </summary>
	Sub templateImpresion(ByVal ReportManager As PerpetuumSoft.Reporting.Components.ReportManager,
					ByVal Reporte As PerpetuumSoft.Reporting.Components.InlineReportSlot,
					ByVal datos As DataTable)
		If monto = 0 Then
			Throw New Exception("No se pueden imprimir transacciones con monto 0.00.")
		End If
		ReportManager.Reports.Clear()

		'Buscar el nombre del archivo del template
		Dim cb As New CuentaBancaria(cuenta_bancaria)
		Dim archivo As String = cb.formato_cheques

		If tipo_documento = TiposDocumento.Cheque Then
			archivo = cb.formato_cheques
		Else
			archivo = cb.formato_otros
		End If

		If String.IsNullOrEmpty(archivo) Then
			'No hay formato
			Throw New Exception("No se encontró formato para la cuenta " + cb.nombre_completo)
		End If

		'Imprimir el template indicado
		Reporte.DocumentStream = archivo
		ReportManager.Reports.Add(Reporte)

		'Limpiar la collection
		ReportManager.DataSources.Clear()
		ReportManager.DataSources("Datos") = datos
	End Sub

	Public Shared Function reporte_asociados(ByVal cuentas As List(Of Integer),
			ByVal del As Date, ByVal al As Date) As DataTable
		' build_criterio wraps the account list between "(" and ")" to form the criterion placed
		' first in the query.
		Dim cq As String = build_criterio("(", cuentas, ")")
		Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.qry_asociados_transacciones,
				cq, fix(del, True, False), fix(al, True, False)), "tabla")
	End Function

	''' <summary>
	''' nueva_linea returns an unsaved TransaccionProyecto, and linea loads the one with the given
	''' id.
	''' </summary>
	Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
		Return New TransaccionProyecto(Integer.MinValue)
	End Function

	Public Function linea(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
		Return New TransaccionProyecto(id_linea)
	End Function

	''' <summary>
	''' Joins the bank's abbreviation and the account number with a hyphen, for example "ABC-123".
	''' Nothing is returned through nz_string when the account id has no row.
	''' </summary>
	Public Shared Function numeroCuentaParaSerie(idcuenta As Integer) As String
		Return nz_string(DORSANIA.Dal.Pg.Query.scalar($"select bancos.abreviatura || '-' || cuentas_bancarias.numero from cuentas_bancarias join bancos on cuentas_bancarias.banco=bancos.id where cuentas_bancarias.id={idcuenta}"))
	End Function

	''' <summary>
	''' Category editor over categorias_transacciones, built on plain public fields instead of
	''' PropAdmin. An id of Integer.MinValue means the category is not yet stored.
	''' </summary>
	Public Class Categorias
		Public id As Integer = Integer.MinValue
		Public nombre As String = String.Empty
		Public tipo As String = CategoriaTipo.Ingresos

		Sub New(Optional id As Integer = Integer.MinValue)
			Me.id = id
			If id <> Integer.MinValue Then
				cargar()
			End If
		End Sub

		''' <summary>
		''' Throws when no row matches. Otherwise it reads the single row's nombre and tipo and
		''' closes the reader.
		''' </summary>
		Private Sub cargar()
			Dim r As Npgsql.NpgsqlDataReader = Query.reader(String.Format("SELECT nombre, tipo " +
				"FROM categorias_transacciones WHERE " +
					"id={0}", fix(Me.id, True, False)))

			If Not r.HasRows Then
				Throw New Exception("No se encontró el id especificado: " & Me.id.ToString)
			End If

			r.Read()
			Me.nombre = nz_string(r.GetValue(0))
			Me.tipo = nz_string(r.GetValue(1))

			r.Close()

		End Sub

		'Guardar de los datos actuales
		Public Sub guardar(nombre As String, tipo As String)
			' tipo is checked before nombre, so with both empty the tipo message is raised. On
			' insert, the RETURNING id is stored so that the next guardar updates the same row.
			If String.IsNullOrEmpty(tipo) Then
				Throw New CampoRequeridoException("Por favor ingrese un tipo (ingresos o egresos)", "tipo")
			End If

			If String.IsNullOrEmpty(nombre) Then
				Throw New CampoRequeridoException("Por favor ingrese un nombre", "nombre")
			End If

			Me.nombre = nombre
			Me.tipo = tipo

			If Me.id = Integer.MinValue Then
				Me.id = nz_integer(Query.scalar(String.Format("INSERT INTO categorias_transacciones " +
					"(nombre, tipo) VALUES({0}, {1}) RETURNING id", fix(Me.nombre, True, False), fix(Me.tipo, True, False))))
			Else
				Query.non_query(String.Format("UPDATE categorias_transacciones SET " +
					"(nombre, tipo)=({0},{1}) WHERE id={2}", fix(Me.nombre, True, False), fix(Me.tipo, True, False), fix(Me.id, True, False)))
			End If
		End Sub

		''' <summary>
		''' id arrives as Object and goes through nz_integer before formatting.
		''' </summary>
		Public Shared Sub eliminar(id As Object)
			Query.non_query(String.Format("DELETE FROM categorias_transacciones WHERE id={0}", fix(nz_integer(id), True, False)))
		End Sub

		''' <summary>
		''' Reads the category's tipo and reassigns its transactions to -1 for ingresos or to -2 for
		''' anything else, including a missing row. Only after that does it delete the category, so
		''' no transaction is left pointing at a removed id.
		''' </summary>
		Public Shared Sub eliminar_y_marcar_no_asignada(id As Object)
			'Averiguar el tipo
			Dim tipo As String = nz_string(Query.scalar(String.Format("SELECT tipo FROM " +
					"categorias_transacciones WHERE id={0}", fix(nz_integer(id), True, False))))

			Dim id_cat_no_asociada As Integer = CategoriaNoAsociada.Egresos
			If tipo = CategoriaTipo.Ingresos Then
				id_cat_no_asociada = CategoriaNoAsociada.Ingresos
			End If

			Query.non_query(String.Format("UPDATE transacciones SET categoria={0} WHERE " +
					"categoria={1}", fix(id_cat_no_asociada, True, False), fix(nz_integer(id), True, False)))
			eliminar(nz_integer(id))
		End Sub

	End Class

End Class
