''' <summary>
''' Clase para el manejo de hojas de trabajo
''' </summary>
Public Class HojaTrabajo
    Implements IOperable, IConImagen

#Region "Propiedades"

#Region "Propiedades que hacen referencia al registro de la BD"

#Region "Representantes de campos de la tabla"

    ''' <summary>
    ''' One connection per sheet instance. insert, update, delete and the loading constructor each
    ''' open it and close it in a Finally block, so it stays closed between calls.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _id As Integer
    Private _numero As String
    Private _cerrada As Boolean
    Private _cliente As Integer
    Private _cobrada As Boolean
    Private _costo_servicio As Decimal
    Private _cotizacion As Integer
    Private _cotizar As Boolean
    Private _descripcion As String
    Private _encargado As Integer
    Private _fecha_emision As Date
    Private _fecha_fin As Date
    Private _fecha_operacion As Date
    Private _hora_fin As TimeSpan
    Private _hora_inicio As TimeSpan
    Private _horas As Decimal
    Private _notas As String
    Private _precio_servicio As Decimal
    Private _proyecto As Integer
    Private _rubro_proyecto As Integer
    Private _servicio As Integer
    Private _tipo_documento As Integer
    Private _usuario As String
    Private _venta As Integer
    ''' <summary>
    ''' Holds the column values for the hojas_trabajo row and does the actual insert, update, delete
    ''' and load. Every property setter below writes into it, so it must exist before any property
    ''' is assigned; the constructor creates it first for that reason.
    ''' </summary>
    Public padmin As Dal.Pg.PropAdmin

    ''' <summary>
    ''' Every mapped property follows the same pattern: the setter first stores the value in padmin
    ''' under the column name, then in the backing field. Assigning a property therefore also marks
    ''' that column for the next padmin.insert or padmin.update.
    ''' </summary>
    <Dal.Prop("cerrada", "boolean", False, False, "")>
    Public Property cerrada As Boolean
        Get
            Return _cerrada
        End Get
        Set(ByVal value As Boolean)
            padmin("cerrada") = value
            _cerrada = value
        End Set
    End Property

    <Dal.Prop("cliente", "integer", False, False, "")>
    Public Property cliente As Integer
        Get
            Return _cliente
        End Get
        Set(ByVal value As Integer)
            padmin("cliente") = value
            _cliente = value
        End Set
    End Property

    <Dal.Prop("cobrada", "boolean", False, False, "")>
    Public Property cobrada As Boolean
        Get
            Return _cobrada
        End Get
        Set(ByVal value As Boolean)
            padmin("cobrada") = value
            _cobrada = value
        End Set
    End Property

    <Dal.Prop("costo_servicio", "numeric", False, False, "")>
    Public Property costo_servicio As Decimal
        Get
            Return _costo_servicio
        End Get
        Set(ByVal value As Decimal)
            padmin("costo_servicio") = value
            _costo_servicio = value
        End Set
    End Property

    <Dal.Prop("cotizacion", "integer", False, False, "")>
    Public Property cotizacion As Integer
        Get
            Return _cotizacion
        End Get
        Set(ByVal value As Integer)
            padmin("cotizacion") = value
            _cotizacion = value
        End Set
    End Property

    <Dal.Prop("cotizar", "boolean", False, False, "")>
    Public Property cotizar As Boolean
        Get
            Return _cotizar
        End Get
        Set(ByVal value As Boolean)
            padmin("cotizar") = value
            _cotizar = value
        End Set
    End Property

    <Dal.Prop("descripcion", "text", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(ByVal value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property

    <Dal.Prop("encargado", "integer", False, False, "")>
    Public Property encargado As Integer
        Get
            Return _encargado
        End Get
        Set(ByVal value As Integer)
            padmin("encargado") = value
            _encargado = value
        End Set
    End Property

    <Dal.Prop("fecha_emision", "date", False, False, "")>
    Public Property fecha_emision As Date
        Get
            Return _fecha_emision
        End Get
        Set(ByVal value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property

    <Dal.Prop("fecha_fin", "date", False, False, "")>
    Public Property fecha_fin As Date
        Get
            Return _fecha_fin
        End Get
        Set(ByVal value As Date)
            padmin("fecha_fin") = value
            _fecha_fin = value
        End Set
    End Property

    <Dal.Prop("fecha_operacion", "date", False, False, "")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    <Dal.Prop("hora_fin", "time without time zone", False, False, "")>
    Public Property hora_fin As TimeSpan
        Get
            Return _hora_fin
        End Get
        Set(ByVal value As TimeSpan)
            padmin("hora_fin") = value
            _hora_fin = value
        End Set
    End Property

    <Dal.Prop("hora_inicio", "time without time zone", False, False, "")>
    Public Property hora_inicio As TimeSpan
        Get
            Return _hora_inicio
        End Get
        Set(ByVal value As TimeSpan)
            padmin("hora_inicio") = value
            _hora_inicio = value
        End Set
    End Property

    <Dal.Prop("horas", "numeric", False, False, "")>
    Public Property horas As Decimal
        Get
            Return _horas
        End Get
        Set(ByVal value As Decimal)
            padmin("horas") = value
            _horas = value
        End Set
    End Property

    ''' <summary>
    ''' The key column differs from the rest in having both flags set to True and a sequence name.
    ''' After an insert, the generated value is read back from padmin.item("id").
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "hojas_trabajo_id_seq")>
    Public Property id As Integer Implements IOperable.id, IConImagen.id
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin("id") = Value
            _id = Value
        End Set
    End Property

    <Dal.Prop("notas", "text", False, False, "")>
    Public Property notas As String
        Get
            Return _notas
        End Get
        Set(ByVal value As String)
            padmin("notas") = value
            _notas = value
        End Set
    End Property

    <Dal.Prop("numero", "varchar", False, False, "")>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal Value As String)
            padmin("numero") = Value
            _numero = Value
        End Set
    End Property

    <Dal.Prop("precio_servicio", "numeric", False, False, "")>
    Public Property precio_servicio As Decimal
        Get
            Return _precio_servicio
        End Get
        Set(ByVal value As Decimal)
            padmin("precio_servicio") = value
            _precio_servicio = value
        End Set
    End Property

    <Dal.Prop("proyecto", "integer", False, False, "")>
    Public Property proyecto As Integer
        Get
            Return _proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property

    <Dal.Prop("rubro_proyecto", "integer", False, False, "")>
    Public Property rubro_proyecto As Integer
        Get
            Return _rubro_proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("rubro_proyecto") = value
            _rubro_proyecto = value
        End Set
    End Property

    <Dal.Prop("servicio", "integer", False, False, "")>
    Public Property servicio As Integer
        Get
            Return _servicio
        End Get
        Set(ByVal value As Integer)
            padmin("servicio") = value
            _servicio = value
        End Set
    End Property

    <Dal.Prop("tipo_documento", "integer", False, False, "")>
    Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(ByVal value As Integer)
            padmin("tipo_documento") = value
            _tipo_documento = value
        End Set
    End Property

    <Dal.Prop("usuario", "character varying", False, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    <Dal.Prop("venta", "integer", False, False, "")>
    Public Property venta As Integer
        Get
            Return _venta
        End Get
        Set(ByVal value As Integer)
            padmin("venta") = value
            _venta = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Default indexed property, so a sheet can be read as hoja(True) or hoja(False). True gives
    ''' the caption for an unsaved sheet, False the one for a saved sheet; both end with the current
    ''' numero.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Return String.Concat("< nueva hoja >: ", Me.numero)
            Else
                Return String.Concat("Hoja de Trabajo No.", Me.numero)
            End If
        End Get
    End Property

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la hoja de trabajo"
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            Return "Hoja de Trabajo"
        End Get
    End Property

#Region "Referencias cruzadas"

    Public ReadOnly Property ref_cliente As DORSANIA.Contacto
        Get
            ' The lookup is not cached. Every read of ref_cliente builds a new Contacto from the
            ' stored id, and any id below 1, including 0 and Integer.MinValue, gives Nothing.
            If Me.cliente < 1 Then
                Return Nothing
            Else
                Return New DORSANIA.Contacto(Me.cliente)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_proyecto As DORSANIA.Proyecto
        Get
            ' Same rule as ref_cliente: ids below 1 give Nothing, and each read builds a fresh
            ' Proyecto.
            If Me.proyecto < 1 Then
                Return Nothing
            Else
                Return New DORSANIA.Proyecto(Me.proyecto)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_venta As DORSANIA.Venta
        Get
            ' Each read builds a new Venta for any id of 1 or more.
            If Me.venta < 1 Then
                Return Nothing
            Else
                Return New DORSANIA.Venta(Me.venta)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_cotizacion As DORSANIA.Cotizacion
        Get
            ' Each read builds a new Cotizacion for any id of 1 or more.
            If Me.cotizacion < 1 Then
                Return Nothing
            Else
                Return New DORSANIA.Cotizacion(Me.cotizacion)
            End If
        End Get
    End Property

#End Region

#Region "Otras"

    ''' <summary>
    ''' The tests run in order, and the first field that differs from Integer.MinValue decides the
    ''' result. Because cliente comes first, proyecto and venta are only consulted when cliente is
    ''' exactly Integer.MinValue. For example, cliente 0 with cobrada False gives NoCobrada.
    ''' </summary>
    Public ReadOnly Property tipo_cobro As TipoCobro
        Get
            If Me.cliente > Integer.MinValue Then
                If Me.cobrada Then
                    Return TipoCobro.PorCobrar
                Else
                    Return TipoCobro.NoCobrada
                End If
            ElseIf Me.proyecto > Integer.MinValue Then
                Return TipoCobro.Proyecto
            ElseIf Me.venta > Integer.MinValue Then
                Return TipoCobro.Cobrada
            Else
                Return TipoCobro.Ignorado
            End If
        End Get
    End Property

    ''' <summary>
    ''' The numeric values are what lista_tipos_cobros stores in its id column. The alias names at
    ''' the end share the values of the four main members instead of adding new ones.
    ''' </summary>
    Public Enum TipoCobro
        Ignorado = 0
        PorCobrar = 1
        NoCobrada = 2
        Cobrada = 3
        Proyecto = 4
        ' The names EditarHojaTrabajo gives the same kinds: a sheet charged to the client on its
        ' own, one under the client's contract, one already in a sale, and no kind chosen yet.
        Cliente = PorCobrar
        Contrato = NoCobrada
        Venta = Cobrada
        Todos = Ignorado
    End Enum

    ''' <summary>
    ''' Returns 0 when either date is unset, meaning equal to the default Date. Otherwise it returns
    ''' the count of calendar-day boundaries from emission to end. For example, the 1st to the 4th
    ''' of the same month gives 3, and an end before the emission gives a negative number.
    ''' </summary>
    Public ReadOnly Property dias As Long
        Get
            If IsDBNull(fecha_emision) Then Return 0
            If fecha_emision = Nothing Then Return 0
            If IsDBNull(fecha_fin) Then Return 0
            If fecha_fin = Nothing Then Return 0
            Return DateDiff(DateInterval.Day, fecha_emision, fecha_fin)
        End Get
    End Property

    Public ReadOnly Property tabla As String Implements IConImagen.tabla
        Get
            Return "hojas"
        End Get
    End Property

    Public ReadOnly Property labelText As String Implements IConImagen.labelText
        Get
            ' The Integer id is returned through an implicit conversion to String, so a sheet with
            ' id 42 is labelled "42".
            Return id
        End Get
    End Property

#End Region

#End Region

#Region "Propiedades que no hacen referencia al registro de la BD"

    Public ReadOnly Property estaCerrada As Boolean
        Get
            ' Reads the closed flag saved in the database for this id, not the in-memory cerrada
            ' field. A change to cerrada that has not been saved yet does not affect this value.
            Return Utilidades.nz_boolean(Dal.Pg.Query.scalar(String.Format("select cerrada from hojas_trabajo where id={0}", id)))
        End Get
    End Property

#End Region

#End Region

#Region "Métodos"

#Region "Individuales"

    Public Sub insert()
        ' The month check runs on fecha_emision before anything is written. A closed month stops
        ' the insert with MesCerradoException.
        If Not MesAbierto.permitido(Me.fecha_emision) Then Throw New MesCerradoException
        ' ref_proyecto is read twice on this line, and each read builds a separate Proyecto from
        ' the stored id. A sheet without a project (id below 1) skips the closed-project test.
        If Not IsNothing(ref_proyecto) AndAlso ref_proyecto.cerrado Then Throw New ProyectoCerradoException("No se puede guardar porque el proyecto está cerrado.")
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the key that padmin holds after the insert back into the id property. Going
            ' through the setter keeps the field and padmin in agreement.
            id = padmin.item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Does nothing when padmin reports no pending changes, so none of the checks below and no
        ' database work happen for an unchanged sheet.
        If padmin.dirty Then
            ' Short-circuit order matters here. The database query in estaCerrada only runs for
            ' users who lack the AbrirHojasTrabajo task, and users who have that task may edit
            ' closed sheets.
            If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.AbrirHojasTrabajo) AndAlso estaCerrada Then Throw New Exception("No tiene permiso de modificar hojas de trabajo cerradas.")
            ' The month is judged from the current fecha_emision, which may be the newly edited
            ' value rather than the saved one.
            If Not MesAbierto.permitido(Me.fecha_emision) Then Throw New MesCerradoException
            If Not IsNothing(ref_proyecto) AndAlso ref_proyecto.cerrado Then Throw New ProyectoCerradoException("No se puede guardar porque el proyecto está cerrado.")
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Applies the same three checks as update, in the same order, but there is no dirty test,
        ' so a delete always reaches the database when the checks pass.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.AbrirHojasTrabajo) AndAlso estaCerrada Then Throw New Exception("No tiene permiso de eliminar hojas de trabajo cerradas.")
        If Not MesAbierto.permitido(Me.fecha_emision) Then Throw New MesCerradoException
        If Not IsNothing(ref_proyecto) AndAlso ref_proyecto.cerrado Then Throw New ProyectoCerradoException("No se puede eliminar porque el proyecto está cerrado.")
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub insert(cn As Npgsql.NpgsqlConnection)
        ' Works on a connection the caller supplies and leaves it open. Unlike the parameterless
        ' insert, it performs no closed-month or closed-project check, so the caller must make
        ' them if they are needed.
        padmin.insert(cn, False)
        id = padmin.item("id")
    End Sub

#End Region

#Region "Escalares"

    Public Shared Function siguiente() As String
        ' MAX on the numero text column compares as text. Numbers of equal width, such as 0009 and
        ' 0010, therefore sort the same as their numeric values.
        Dim ultimo As String = nz_string(Dal.Pg.Query.scalar("SELECT MAX(numero) FROM hojas_trabajo"))

        ' An empty table, or a null maximum, starts the sequence at "0001". Otherwise the highest
        ' existing number is passed to inc_correl to obtain the next one.
        If String.IsNullOrEmpty(ultimo) Then
            Return "0001"
        Else
            Return Utilidades.inc_correl(ultimo)
        End If
    End Function

    Public Shared Function por_numero(ByVal numero As String) As DORSANIA.HojaTrabajo
        ' The number is passed through fix before being placed in the WHERE clause.
        Dim id As Integer = nz_integer(Dal.Pg.Query.scalar("SELECT id FROM hojas_trabajo WHERE numero = " & Utilidades.fix(numero, True, False)))

        ' An id of 0 is taken to mean no matching sheet, so the caller gets Nothing instead of an
        ' empty HojaTrabajo.
        If id = 0 Then Return Nothing
        Return New DORSANIA.HojaTrabajo(id)

    End Function

    ''' <summary>
    ''' Returns False when the query finds no rows to add or when Npgsql raises an error during the
    ''' writes. It returns True after committing all lines. Any other exception type propagates
    ''' after the reader and connection are closed.
    ''' </summary>
    Public Function insertar_lineas_venta(id_venta As Integer) As Boolean
        'arma una cadena que incluye todos los renglones de la hoja de trabajo
        'que aún no se han cobrado Y que no se han agregado a la misma venta
        'varias veces
        Dim rs As Npgsql.NpgsqlDataReader = Dal.Pg.Query.reader(String.Format(My.Resources.Resources.qry_productos_por_cobrar_hojas, Utilidades.fix(id, True, False)))
        Dim linea_venta As DORSANIA.LineaVenta
        ' With no rows, the method returns before the sale is loaded or a connection is opened;
        ' the reader is closed here because the Finally below is never reached.
        If Not rs.HasRows Then
            rs.Close()
            Return False
        End If

        ' This local connection hides the class field c. Writes for the sale lines go through a
        ' new connection and transaction, separate from the one the reader uses.
        Dim c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        Dim t As Npgsql.NpgsqlTransaction = Nothing

        'obtiene la lista de precios del cliente
        Dim lista_precios As Integer = 0
        ' The price list comes from the client of the target sale, not from the sheet's own
        ' client. It stays 0 when the sale has no client.
        Dim v As New Venta(id_venta)
        If Not IsNothing(v.ref_cliente) Then
            lista_precios = v.ref_cliente.lista_precios
        End If

        Try
            c.Open()
            t = c.BeginTransaction
            ' Each row supplies a product id in column 0 and a quantity in column 1. Each becomes
            ' a new sale line tied to both the sale and this sheet.
            While rs.Read
                linea_venta = New DORSANIA.LineaVenta(Integer.MinValue) With {.producto = rs.GetInt32(0), _
                                                      .cantidad = rs.GetDecimal(1), _
                                                      .idRelacion = id_venta, _
                                                      .hoja_trabajo = Me.id}
                ' Both the local price and the dollar price are looked up at the current rate for
                ' the chosen list, and both discounts are set to zero.
                linea_venta.monto = Producto.precio_actual(linea_venta.producto, lista_precios)
                linea_venta.descuento = 0
                linea_venta.monto_dolares = Producto.precio_actual_dolares(linea_venta.producto, lista_precios)
                linea_venta.descuento_dolares = 0
                ' Each line is saved on the local connection c, inside the loop, before the
                ' transaction commits.
                linea_venta.guardar(c)
            End While
            t.Commit()
        Catch npe As Npgsql.NpgsqlException
            ' t is Nothing only if the failure happened before BeginTransaction returned.
            If t IsNot Nothing Then t.Rollback()
            Return False
        Finally
            ' Runs on every path out of the Try, including the Return in the Catch, so the reader
            ' and connection are closed whether the writes succeed or fail.
            rs.Close()
            c.Close()
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Devuelve la cantidad de unidades de un producto solicitadas en una hoja de trabajo.
    ''' </summary>
    ''' <param name="producto">El id del producto.</param>
    ''' <param name="hoja">El id de la hoja de trabajo.</param>
    ''' <returns>La cantidad solicitada.</returns>
    Public Shared Function cantidad(producto As Integer, hoja As Integer) As Decimal
        Return nz_decimal(Dal.Pg.Query.scalar(String.Format(My.Resources.Resources.qry_cantidad_producto_hoja, fix(producto, True, False), fix(hoja, True, False))))
    End Function

    Public Function unidadesServidas() As List(Of Integer)
        Dim q As String
        Dim dr As Npgsql.NpgsqlDataReader
        Dim ids As New List(Of Integer)

        ' Lists the unit ids linked to this sheet in referencias.unidades_hojas. The result is an
        ' empty list when there are none, and the order is whatever the database returns.
        q = String.Format("select unidad from referencias.unidades_hojas where hoja_trabajo={0}", fix(Me.id, True, False))
        dr = Dal.Pg.Query.reader(q)

        While dr.Read
            ids.Add(dr.GetInt32(0))
        End While
        dr.Close()

        Return ids

    End Function

    Public Sub agregarUnidades(ids As HashSet(Of Integer))
        Dim q As String
        q = "insert into referencias.unidades_hojas (hoja_trabajo, unidad) values"
        For Each id_unidad In ids
            ' Builds one multi-row VALUES list. For example, ids {3, 5} on sheet 7 give "(7,
            ' 3),(7, 5)," before the trailing comma is cut.
            q &= String.Format("({0}, {1}),", Me.id, id_unidad)
        Next
        ' The final character is removed to drop the last comma. ids must hold at least one
        ' element, because otherwise the last letter of the statement text is cut instead. The
        ' conflict clause makes pairs that are already linked count as no-ops instead of errors.
        q = q.Substring(0, q.Length - 1) & " on conflict do nothing"
        DORSANIA.Dal.Pg.Query.non_query(q)

    End Sub

    Public Sub quitarUnidades(ids As HashSet(Of Integer))
        Dim q As String
        Dim cadena_ids As String = ""
        For Each id_unidad In ids
            cadena_ids &= String.Format("{0},", id_unidad)
        Next
        ' Builds the IN list from the set, for example "3,5". An empty set makes Substring receive
        ' length -1, which throws ArgumentOutOfRangeException before any query runs.
        q = String.Format("delete from referencias.unidades_hojas where hoja_trabajo={0} and unidad in ({1})", Me.id, cadena_ids.Substring(0, cadena_ids.Length - 1))
        Dal.Pg.Query.non_query(q)
    End Sub

#End Region

#Region "Tablas"

    Public Shared Function hojas_por_cobrar(id_cliente As Integer) As DataTable
        ' The client id fills the single placeholder of the stored query
        ' qry_hojas_trabajo_por_cobrar.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_hojas_trabajo_por_cobrar, fix(id_cliente, True, False)), "tabla")
    End Function

    Public Shared Function hojas_por_asociar_cotizaciones(id_cliente As Integer) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_hojas_trabajo_por_asociar_cotizaciones, fix(id_cliente, True, False)), "tabla")
    End Function

#End Region

    ''' <summary>
    ''' Builds a two-column table of charge kinds for selection lists. Each row's id is the integer
    ''' value of a TipoCobro member; Ignorado and the alias names have no row.
    ''' </summary>
    Public Shared Function lista_tipos_cobros() As DataTable
        Dim tabla As New DataTable
        With tabla
            .Columns.Add("id", Type.GetType("System.Int32"))
            .Columns.Add("nombre", Type.GetType("System.String"))
            With .Rows
                .Add(TipoCobro.NoCobrada, "No Cobrada")
                .Add(TipoCobro.PorCobrar, "Por Cobrar")
                .Add(TipoCobro.Cobrada, "Cobrada")
                .Add(TipoCobro.Proyecto, "Proyecto")
            End With
        End With
        Return tabla
    End Function

    Public Shared Function reporte_por_encargado(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Dim q, criterio_ids As String
        criterio_ids = String.Empty
        ' With an empty selection, criterio_ids stays empty, so the third placeholder adds no
        ' encargado filter to the query.
        If seleccion_ids.Count > 0 Then criterio_ids = Utilidades.build_criterio(" AND hojas.encargado IN (", seleccion_ids, ") ")

        ' The two dates fill the first two placeholders of the stored query, and the optional IN
        ' clause fills the third.
        q = String.Format(My.Resources.Resources.qry_hojas_por_encargado, fix(del, True, False), fix(al, True, False), criterio_ids)

        Return DORSANIA.Dal.Pg.Query.tabla(q, "tabla")

    End Function

    ''' <summary>
    ''' Same date and encargado handling as reporte_por_encargado, applied to the
    ''' qry_hojas_por_encargado_fin_proyecto query.
    ''' </summary>
    Public Shared Function reporte_por_encargado_fin_proyecto(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Dim q, criterio_ids As String
        criterio_ids = String.Empty
        If seleccion_ids.Count > 0 Then criterio_ids = Utilidades.build_criterio(" AND hojas.encargado IN (", seleccion_ids, ") ")

        q = String.Format(My.Resources.Resources.qry_hojas_por_encargado_fin_proyecto, fix(del, True, False), fix(al, True, False), criterio_ids)

        Return DORSANIA.Dal.Pg.Query.tabla(q, "tabla")

    End Function

    Public Shared Function reporte_por_cliente(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Dim q, criterio_ids As String
        criterio_ids = String.Empty
        ' The optional IN clause here filters on hojas.cliente instead of hojas.encargado.
        If seleccion_ids.Count > 0 Then criterio_ids = Utilidades.build_criterio(" AND hojas.cliente IN (", seleccion_ids, ") ")

        q = String.Format(My.Resources.Resources.qry_hojas_por_cliente, fix(del, True, False), fix(al, True, False), criterio_ids)

        Return DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
    End Function

    Public Shared Function hojas_productividad(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Only the two dates are formatted into the query; seleccion_ids does not reach the SQL.
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_hojas_productividad, fix(del, True, False), fix(al, True, False)), "tabla")
    End Function

    Public Shared Function reporte_servicios_por_encargado(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Dim q, criterio_ids As String
        criterio_ids = String.Empty
        ' Same optional encargado filter, placed in the third placeholder of
        ' qry_servicios_por_encargado.
        If seleccion_ids.Count > 0 Then criterio_ids = Utilidades.build_criterio(" AND hojas.encargado IN (", seleccion_ids, ") ")

        q = String.Format(My.Resources.Resources.qry_servicios_por_encargado, fix(del, True, False), fix(al, True, False), criterio_ids)

        Return DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
    End Function

    Public Function impresion() As DataTable
        ' Fills the print query with this sheet's id.
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_hojas_trabajo_impresion, fix(Me.id, True, False)), "tabla")
    End Function

    Public Shared Function estado_cotizaciones(seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' Only the date range is passed into the query string.
        Dim q As String = String.Format(My.Resources.Resources.qry_hojas_estado_cotizacion, fix(del, True, False), fix(al, True, False))
        Return DORSANIA.Dal.Pg.Query.tabla(q, "tabla")

    End Function

#End Region

#Region "New"

    ''' <summary>
    ''' Obtiene una nueva hoja de trabajo o una hoja de trabajo existente por su id. Si no se especifica el id,
    ''' retorna una hoja nueva.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)

        ' Must come before any property assignment, because every setter writes through padmin.
        padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "hojas_trabajo", "public")

        ' Integer.MinValue, the default argument, marks a new sheet. Any other value, including 0,
        ' triggers a load from the database.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The requested id is placed into padmin through the setter before cargar runs on
                ' the open connection.
                Me.id = id
                Me.padmin.cargar(c)

                ' Each column value read by cargar is copied into its property. Because these
                ' assignments go through the setters, padmin also receives every value again.
                Me.cerrada = Convert.ToBoolean(Me.padmin.item("cerrada"))
                Me.cliente = Convert.ToInt32(Me.padmin.item("cliente"))
                Me.cobrada = Convert.ToBoolean(Me.padmin.item("cobrada"))
                Me.costo_servicio = Convert.ToDecimal(Me.padmin.item("costo_servicio"))
                Me.cotizacion = Convert.ToInt32(Me.padmin.item("cotizacion"))
                Me.cotizar = Convert.ToBoolean(Me.padmin.item("cotizar"))
                Me.descripcion = Convert.ToString(Me.padmin.item("descripcion"))
                Me.encargado = Convert.ToInt32(Me.padmin.item("encargado"))
                Me.fecha_emision = Convert.ToDateTime(Me.padmin.item("fecha_emision"))
                Me.fecha_fin = Convert.ToDateTime(Me.padmin.item("fecha_fin"))
                Me.fecha_operacion = Convert.ToDateTime(Me.padmin.item("fecha_operacion"))
                ' The two time columns go through nz_time instead of Convert, unlike the other
                ' columns.
                Me.hora_fin = Utilidades.nz_time(Me.padmin.item("hora_fin"))
                Me.hora_inicio = Utilidades.nz_time(Me.padmin.item("hora_inicio"))
                Me.horas = Convert.ToDecimal(Me.padmin.item("horas"))
                Me.id = Convert.ToInt32(Me.padmin.item("id"))
                Me.notas = Convert.ToString(Me.padmin.item("notas"))
                Me.numero = Convert.ToString(Me.padmin.item("numero"))
                Me.precio_servicio = Convert.ToDecimal(Me.padmin.item("precio_servicio"))
                Me.proyecto = Convert.ToInt32(Me.padmin.item("proyecto"))
                Me.rubro_proyecto = Convert.ToInt32(Me.padmin.item("rubro_proyecto"))
                Me.servicio = Convert.ToInt32(Me.padmin.item("servicio"))
                Me.tipo_documento = Convert.ToInt32(Me.padmin.item("tipo_documento"))
                Me.usuario = Convert.ToString(Me.padmin.item("usuario"))
                Me.venta = Convert.ToInt32(Me.padmin.item("venta"))

                ' Runs after every property has been assigned from the loaded row, so those
                ' assignments are not left recorded as changes. update tests padmin.dirty before
                ' writing.
                Me.padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        Else
            'Constructor de nueva hoja de trabajo
            Me.tipo_documento = TiposDocumento.HojaTrabajo
        End If

    End Sub

#End Region

End Class

''' <summary>
''' Maps one row of public.lineas_notas_ventas, the amount of a sale linked to a sales note. Its
''' writes follow the same PropAdmin pattern as HojaTrabajo, with the closed-month test taken from
''' the parent note.
''' </summary>
Public Class LineaNotaVenta

#Region "Declaraciones"

    ''' <summary>
    ''' Unlike in HojaTrabajo, the column store is private here. It is created in the constructor
    ''' before any setter runs.
    ''' </summary>
    Private padmin As DORSANIA.Dal.Pg.PropAdmin
    ''' <summary>
    ''' The field initializer runs before the constructor body, so the connection object already
    ''' exists when the load below opens it.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

#End Region

#Region "Propiedades"

    Private _id As Integer
    ''' <summary>
    ''' The property is declared next to its backing field. The setter writes padmin first, then the
    ''' field, like every other property in this class.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "lineas_notas_ventas_id_seq")>
    Public Property id As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _venta As Integer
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

    Private _nota_venta As Integer
    <Dal.Prop("nota_venta", "int4", False, False, "")>
    Public Property nota_venta As Integer
        Get
            Return _nota_venta
        End Get
        Set(ByVal value As Integer)
            padmin("nota_venta") = value
            _nota_venta = value
        End Set
    End Property

    Private _monto As Decimal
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

#End Region

#Region "Métodos"

#Region "Individuales"

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "lineas_notas_ventas", "public")

        ' The default Integer.MinValue leaves a new, empty line; any other id loads that row.
        If id <> Integer.MinValue Then 'carga
            Try
                c.Open()
                ' The requested id is set before cargar so that padmin holds it when the row is
                ' read. The loaded id then overwrites it.
                Me.id = id
                padmin.cargar(c)
                Me.id = Convert.ToInt32(padmin.item("id"))
                Me.venta = Convert.ToInt32(padmin.item("venta"))
                Me.nota_venta = Convert.ToInt32(padmin.item("nota_venta"))
                Me.monto = Convert.ToDecimal(padmin.item("monto"))
                ' Clears padmin's change record after the copy, so the next update only writes
                ' fields edited afterwards.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub insert(c As Npgsql.NpgsqlConnection)
        ' Uses the caller's open connection and skips the closed-month test that the parameterless
        ' insert makes.
        padmin.insert(c, False)
        Me.id = padmin.item("id")
    End Sub

    Public Sub insert()
        ' Loads the parent NotaVenta on each call, only to read its accounting date. nota_venta
        ' must therefore be set before inserting.
        Dim n As New NotaVenta(Me.nota_venta)
        ' A line is blocked when its note's accounting month is closed, regardless of any date on
        ' the line itself.
        If Not MesAbierto.permitido(n.fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = padmin.item("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' With no pending changes, the parent note is not loaded and the database is not touched.
        If padmin.dirty Then
            Dim n As New NotaVenta(Me.nota_venta)
            If Not MesAbierto.permitido(n.fecha_contable) Then Throw New MesCerradoException
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete()
        ' Deletion applies the same month test through the parent note. There is no dirty check,
        ' so a permitted delete always runs.
        Dim n As New NotaVenta(Me.nota_venta)
        If Not MesAbierto.permitido(n.fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

#End Region

    Public Shared Function impresion(nota As Integer) As DataTable
        ' Returns the printable lines of one sales note, identified by the note id passed in, not
        ' by a line id.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_lineas_impresion_nota_venta, fix(nota, True, False)), "tabla")
    End Function

#End Region

End Class
