' Maps one row of the proyectos table to an object and adds project listings, reports and budget
' arithmetic. Each mapped property setter writes its value into a PropAdmin under the column name
' and also into a private field. The id constructor loads a row through that PropAdmin. insert,
' update and delete first run their checks, then hand the PropAdmin an open connection. The
' display properties build labels from the code, description, client and, when vehicles are
' enabled, the vehicle. The shared functions fill DataTables from SQL text, mostly resource
' queries formatted with values passed through fix, and DatosPresupuesto turns budget lines and
' rates into price, tax and profit figures.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports System.ComponentModel

''' <summary>
''' Integer.MinValue marks an absent key here: it is the constructor's default id, ref_siguiente
''' tests siguiente against it, and lista_abiertos uses it to mean no exclusion.
''' </summary>
Public Class Proyecto
    ''' <summary>
    ''' Holds the column values keyed by column name; it is created in the constructor for table
    ''' proyectos in schema public, and every insert, update, delete and load goes through it.
    ''' </summary>
    Dim padmin As Pg.PropAdmin
    ''' <summary>
    ''' One connection per instance, built from ConnString.ConString; each database operation opens
    ''' it and closes it in a Finally, so it is never left open between calls.
    ''' </summary>
    Dim c As New NpgsqlConnection(ConnString.ConString)

    ''' <summary>
    ''' Every mapped property follows this shape: the setter stores into padmin under the name given
    ''' first in Prop, then into the backing field, and the getter reads only the field. A new
    ''' property needs both writes, and the Prop name must match the padmin key.
    ''' </summary>
    <Prop("cliente", "int4", False, False, "")> Public Property cliente As Integer
        Set(ByVal value As Integer)
            padmin("cliente") = value
            Me._cliente = value
        End Set
        Get
            Return _cliente
        End Get
    End Property
    <Prop("codigo", "varchar", False, False, "")> Public Property codigo As String
        Set(ByVal value As String)
            padmin("codigo") = value
            Me._codigo = value
        End Set
        Get
            Return _codigo
        End Get
    End Property
    <Prop("comision_presupuesto", "numeric", False, False, "")> Public Property comision_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("comision_presupuesto") = value
            Me._comision_presupuesto = value
        End Set
        Get
            Return _comision_presupuesto
        End Get
    End Property
    <Prop("comision_supervisor", "numeric", False, False, "")> Public Property comision_supervisor As Decimal
        Set(ByVal value As Decimal)
            padmin("comision_supervisor") = value
            Me._comision_supervisor = value
        End Set
        Get
            Return _comision_supervisor
        End Get
    End Property
    <Prop("comision_vendedor", "numeric", False, False, "")> Public Property comision_vendedor As Decimal
        Set(ByVal value As Decimal)
            padmin("comision_vendedor") = value
            Me._comision_vendedor = value
        End Set
        Get
            Return _comision_vendedor
        End Get
    End Property
    <Prop("datos_aseguradora", "text", False, False, "")> Public Property datos_aseguradora As String
        Set(ByVal value As String)
            padmin("datos_aseguradora") = value
            Me._datos_aseguradora = value
        End Set
        Get
            Return _datos_aseguradora
        End Get
    End Property
    <Prop("datos_contacto", "text", False, False, "")> Public Property datos_contacto As String
        Set(ByVal value As String)
            padmin("datos_contacto") = value
            Me._datos_contacto = value
        End Set
        Get
            Return _datos_contacto
        End Get
    End Property
    <Prop("descripcion", "varchar", False, False, "")> Public Property descripcion As String
        Set(ByVal value As String)
            padmin("descripcion") = value
            Me._descripcion = value
        End Set
        Get
            Return _descripcion
        End Get
    End Property
    <Prop("fecha_estimada_fin", "date", False, False, "")> Public Property fecha_estimada_fin As Date
        Set(ByVal value As Date)
            padmin("fecha_estimada_fin") = value
            Me._fecha_estimada_fin = value
        End Set
        Get
            Return _fecha_estimada_fin
        End Get
    End Property
    <Prop("fecha_fin", "date", False, False, "")> Public Property fecha_fin As Date
        Set(ByVal value As Date)
            padmin("fecha_fin") = value
            Me._fecha_fin = value
        End Set
        Get
            Return _fecha_fin
        End Get
    End Property
    <Prop("fecha_fin_trabajo", "date", False, False, "")> Public Property fecha_fin_trabajo As Date
        Set(ByVal value As Date)
            padmin("fecha_fin_trabajo") = value
            Me._fecha_fin_trabajo = value
        End Set
        Get
            Return _fecha_fin_trabajo
        End Get
    End Property
    <Prop("fecha_inicio", "date", False, False, "")> Public Property fecha_inicio As Date
        Set(ByVal value As Date)
            padmin("fecha_inicio") = value
            Me._fecha_inicio = value
        End Set
        Get
            Return _fecha_inicio
        End Get
    End Property
    <Prop("fecha_vence", "date", False, False, "")> Public Property fecha_vence As Date
        Set(ByVal value As Date)
            padmin("fecha_vence") = value
            Me._fecha_vence = value
        End Set
        Get
            Return _fecha_vence
        End Get
    End Property
    <Prop("fijos_presupuesto", "numeric", False, False, "")> Public Property fijos_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("fijos_presupuesto") = value
            Me._fijos_presupuesto = value
        End Set
        Get
            Return _fijos_presupuesto
        End Get
    End Property
    ''' <summary>
    ''' Unlike the other properties, id carries True, True and a sequence name in Prop; insert reads
    ''' the new value back from padmin("id") after writing the row.
    ''' </summary>
    <Prop("id", "int4", True, True, "proyectos_id_seq")> Public Property id As Integer
        Set(ByVal value As Integer)
            padmin("id") = value
            Me._id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    <Prop("isr_presupuesto", "numeric", False, False, "")> Public Property isr_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("isr_presupuesto") = value
            Me._isr_presupuesto = value
        End Set
        Get
            Return _isr_presupuesto
        End Get
    End Property
    <Prop("iva_presupuesto", "numeric", False, False, "")> Public Property iva_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("iva_presupuesto") = value
            Me._iva_presupuesto = value
        End Set
        Get
            Return _iva_presupuesto
        End Get
    End Property
    <Prop("nombre_contacto", "varchar", False, False, "")> Public Property nombre_contacto As String
        Set(ByVal value As String)
            padmin("nombre_contacto") = value
            Me._nombre_contacto = value
        End Set
        Get
            Return _nombre_contacto
        End Get
    End Property
    <Prop("notas", "text", False, False, "")> Public Property notas As String
        Set(ByVal value As String)
            padmin("notas") = value
            Me._notas = value
        End Set
        Get
            Return _notas
        End Get
    End Property
    <Prop("precio_presupuesto", "numeric", False, False, "")> Public Property precio_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("precio_presupuesto") = value
            Me._precio_presupuesto = value
        End Set
        Get
            Return _precio_presupuesto
        End Get
    End Property
    <Prop("recorrido", "varchar", False, False, "")> Public Property recorrido As String
        Set(ByVal value As String)
            padmin("recorrido") = value
            Me._recorrido = value
        End Set
        Get
            Return _recorrido
        End Get
    End Property
    ''' <summary>
    ''' ref_siguiente treats only Integer.MinValue as no next project, so a value of 0 still builds
    ''' a Proyecto for id 0.
    ''' </summary>
    <Prop("siguiente", "int4", False, False, "")> Public Property siguiente As Integer
        Set(ByVal value As Integer)
            padmin("siguiente") = value
            Me._siguiente = value
        End Set
        Get
            Return _siguiente
        End Get
    End Property
    <Prop("supervisor", "int4", False, False, "")> Public Property supervisor As Integer
        Set(ByVal value As Integer)
            padmin("supervisor") = value
            Me._supervisor = value
        End Set
        Get
            Return _supervisor
        End Get
    End Property
    <Prop("utilidad_presupuesto", "numeric", False, False, "")> Public Property utilidad_presupuesto As Decimal
        Set(ByVal value As Decimal)
            padmin("utilidad_presupuesto") = value
            Me._utilidad_presupuesto = value
        End Set
        Get
            Return _utilidad_presupuesto
        End Get
    End Property
    <Prop("vehiculo", "int4", False, False, "")> Public Property vehiculo As Integer
        Set(ByVal value As Integer)
            padmin("vehiculo") = value
            Me._vehiculo = value
        End Set
        Get
            Return _vehiculo
        End Get
    End Property
    <Prop("vendedor", "int4", False, False, "")> Public Property vendedor As Integer
        Set(ByVal value As Integer)
            padmin("vendedor") = value
            Me._vendedor = value
        End Set
        Get
            Return _vendedor
        End Get
    End Property

    'referencias
    Default Public ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
        Get
            ' As the class's Default property this is read as p(True) or p(False); True gives the
            ' placeholder title for a record not yet saved, which needs no client lookup.
            If nuevo_registro Then
                Return "< nuevo proyecto >: " & Me.codigo
            Else
                Return Me.codigo & " " & Me.descripcion & " " & Me.ref_cliente.nombre_completo
            End If
        End Get
    End Property
    ''' <summary>
    ''' Builds a new Contacto from cliente on every read, so callers that use it twice construct two
    ''' objects.
    ''' </summary>
    Public ReadOnly Property ref_cliente() As Contacto
        Get
            Return New Contacto(Me.cliente)
        End Get
    End Property
    Public ReadOnly Property ref_vehiculo() As Vehiculo
        Get
            ' Zero and negative ids, including the Integer.MinValue sentinel, give Nothing instead
            ' of a Vehiculo.
            If Me.vehiculo <= 0 Then Return Nothing
            Return New Vehiculo(Me.vehiculo)
        End Get
    End Property

    Public ReadOnly Property ref_siguiente() As Proyecto
        Get
            ' Only the sentinel counts as empty here; any other value, even 0, is loaded as a
            ' project.
            If Me.siguiente = Integer.MinValue Then
                Return Nothing
            Else
                Return New Proyecto(Me.siguiente)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Este nombre completo se usa solamente dentro del sistema
    ''' </summary>
    Public ReadOnly Property nombre_completo() As String
        Get
            ' With vehicles disabled the label is code, description and client. With vehicles
            ' enabled and a vehicle set it becomes the vehicle's name plus nombre_contacto, with
            ' no project code. ref_vehiculo is read twice on that path, building two Vehiculo
            ' objects.
            If Not Sesion.parametros.activar_vehiculos Then
                Return Me.codigo & " - " & Me.descripcion & ",  " & Me.ref_cliente.nombre_completo
            Else
                If IsNothing(Me.ref_vehiculo) Then
                    Return Me.codigo & " - " & Me.descripcion & ",  " & Me.ref_cliente.nombre_completo
                Else
                    Return Me.ref_vehiculo.nombre_completo & " " & Me.nombre_contacto
                End If

            End If

        End Get
    End Property

    Public ReadOnly Property codigo_y_nombre() As String
        Get
            ' Same branching as nombre_completo, but the vehicle case returns only the vehicle's
            ' name and never looks up the client.
            If Not Sesion.parametros.activar_vehiculos Then
                Return Me.codigo & " - " & Me.descripcion
            Else
                If IsNothing(Ref_vehiculo) Then
                    Return Me.codigo & " - " & Me.descripcion
                Else
                    Return Me.ref_vehiculo.nombre_completo
                End If

            End If

        End Get
    End Property


    ''' <summary>
    ''' filtro defaults to Nothing, which is 0 for Integer, so the rubro clause is added only for a
    ''' positive filter. For example, filtro 7 adds " AND rubro=7 " as {1} of the resource query,
    ''' with the project id as {0}.
    ''' </summary>
    Public ReadOnly Property egresos_presupuesto(Optional ByVal filtro As Integer = Nothing) As Decimal
        Get
            Dim rubro As String = ""
            If filtro > 0 Then
                rubro = String.Format(" AND rubro={0} ", Utilidades.fix(filtro))
            End If

            ' nz_decimal turns the scalar result, which can be empty when nothing matches, into a
            ' Decimal.
            Return nz_decimal(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_total_egresos_presupuesto_proyecto, Utilidades.fix(id), rubro)))
        End Get
    End Property

    Public ReadOnly Property nombre_reportes() As String
        Get

            ' Unlike nombre_completo, the report label always keeps the code and the client; with
            ' a vehicle the vehicle name only takes the description's place.
            If Not Sesion.parametros.activar_vehiculos Then
                Return Me.codigo & " - " & Me.descripcion & " - " & Me.ref_cliente.nombre_completo
            Else
                If IsNothing(Me.ref_vehiculo) Then
                    Return Me.codigo & " - " & Me.descripcion & " - " & Me.ref_cliente.nombre_completo
                Else
                    Return Me.codigo & " - " & Me.ref_vehiculo.nombre_completo & " - " & Me.ref_cliente.nombre_completo
                End If

            End If

        End Get
    End Property

    ''' <summary>
    ''' fecha_fin as it stood when last loaded or successfully updated, so edits to fecha_fin in
    ''' memory do not change cerrado until they are saved.
    ''' </summary>
    Private fecha_fin_anterior As Date
    Public ReadOnly Property cerrado() As Boolean
        Get
            ' Nothing for a Date is Date.MinValue, so any stored end date makes the project
            ' closed. A project whose fecha_fin is set and saved by update becomes closed for
            ' later saves.
            Return fecha_fin_anterior > Nothing
        End Get
    End Property

    ''' <summary>
    ''' Backing fields start at the type defaults: 0 for numbers, Nothing for strings, Date.MinValue
    ''' for dates, which the date checks in validar read as unset.
    ''' </summary>
    Private _id As Integer
    Private _codigo As String
    Private _fecha_inicio As Date
    Private _fecha_estimada_fin As Date
    Private _fecha_fin As Date
    Private _fecha_vence As Date
    Private _cliente, _vendedor, _vehiculo, _supervisor As Integer
    Private _nombre_contacto, _datos_contacto, _descripcion, _notas, _datos_aseguradora As String
    Private _comision_presupuesto, _utilidad_presupuesto, _iva_presupuesto, _isr_presupuesto As Decimal
    Private _precio_presupuesto, _fijos_presupuesto As Decimal
    Private _comision_vendedor, _comision_supervisor As Decimal
    Private _siguiente As Integer
    Private _recorrido As String
    Private _fecha_fin_trabajo As Date

    ''' <summary>
    ''' Throws on the first rule broken, so callers see one error at a time. The second argument of
    ''' each CampoRequeridoException names the field at fault.
    ''' </summary>
    Private Sub validar(ByVal nuevo_registro As Boolean)
        If fecha_inicio = Nothing Then
            Throw New Dal.CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Inicio"), "fecha_inicio")
        End If

        ' A new project needs fecha_inicio in an open month. An existing one is judged by the
        ' stored closing state, so the save that first sets fecha_fin still passes this check.
        If nuevo_registro Then ' Mes abierto
            If Not MesAbierto.permitido(fecha_inicio) Then Throw New MesCerradoException
        Else
            ' A closed project can be saved again only by users holding the AbrirProyectos
            ' permission.
            If cerrado And Not Permiso.permitido(Tarea.Tareas.AbrirProyectos) Then
                Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
            End If
        End If

        If String.IsNullOrEmpty(codigo) Then
            Throw New Dal.CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Código"), "codigo")
        End If

        ' Each date rule applies only when its date is set. For example, a work end on day 5 with
        ' a start on day 10 fails, while an unset work end is skipped.
        If fecha_fin_trabajo > Nothing And fecha_fin_trabajo < Me.fecha_inicio Then
            Throw New Dal.CampoRequeridoException("La fecha fin de trabajos no puede ser anterior a la fecha de inicio.", "fecha_trabajo")
        End If

        ' Orders the end dates: the work end may not fall after the project end when the project
        ' end is set.
        If fecha_fin > Nothing And fecha_fin_trabajo > fecha_fin Then
            Throw New Dal.CampoRequeridoException("La fecha fin de trabajos no puede ser posterior a la fecha fin.", "fecha_trabajo")
        End If

        ' The project end may be on the start day but not before it.
        If fecha_fin > Nothing And fecha_inicio > fecha_fin Then
            Throw New Dal.CampoRequeridoException("La fecha fin no puede ser anterior a la de inicio.", "fecha_fin")
        End If


        ' fecha_vence must sit between fecha_inicio and, when set, fecha_fin, both ends inclusive.
        If fecha_vence > Nothing And fecha_vence < fecha_inicio Then
            Throw New Dal.CampoRequeridoException("La fecha de vencimiento no puede ser anterior a la fecha de inicio.", "fecha_vence")
        End If

        If fecha_vence > Nothing And fecha_fin > Nothing And fecha_vence > fecha_fin Then
            Throw New Dal.CampoRequeridoException("La fecha de vencimiento no puede ser posterior a la fecha fin.", "fecha_vence")
        End If


        ' Both 0 and the sentinel count as no client.
        If cliente = Integer.MinValue Or cliente = 0 Then
            Throw New Dal.CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Cliente"), "cliente")
        End If

        ' Besides the start month for new records, a set end date must also fall in an open month,
        ' on every save.
        If fecha_fin > Nothing And Not MesAbierto.permitido(fecha_fin) Then
            Throw New MesCerradoException
        End If

        ' The vehicle becomes required only while vehicles are enabled in the session parameters;
        ' 0 and the sentinel both count as missing.
        If Sesion.parametros.activar_vehiculos Then
            If vehiculo = Integer.MinValue Or vehiculo = 0 Then
                Throw New Dal.CampoRequeridoException(String.Format(My.Resources.CampoVacio, "Vehículo"), "vehiculo")
            End If
        End If

    End Sub

    Public Sub insert()
        ' Validation runs before the connection opens, so rejected data never reaches the
        ' database.
        Me.validar(True)
        Try
            c.Open()
            padmin.insert(c, True)
            ' Copies the id written by the insert back into the property, and so also into _id.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Nothing is checked or written when padmin reports no change.
        If padmin.dirty Then
            Me.validar(False)
            Try
                c.Open()
                padmin.update(c)
                ' Runs only after padmin.update returns, so a failed update leaves cerrado as it
                ' was.
                fecha_fin_anterior = fecha_fin
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete()

        ' Unlike validar, no permission lets a closed project be deleted. The start month must
        ' also still be open.
        If cerrado Then
            Throw New DORSANIA.ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
        End If
        If Not MesAbierto.permitido(fecha_inicio) Then Throw New MesCerradoException

        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Function contratosTienenVentas() As Boolean
        ' A single count(*) > 0 query says whether any of the project's contracts has a venta
        ' linked.
        Return nz_boolean(Query.scalar(String.Format("select count(*) > 0 from contratos where proyecto={0} and venta is not null", fix(id))))
    End Function

    Public Function contratosEntreFechas(ByVal desde As Date, ByVal hasta As Date) As List(Of Integer)
        Dim r As New List(Of Integer)

        ' between includes both ends. Ids come back ordered by issue date and then by numero, so
        ' the list keeps document order.
        Using dr = Query.reader(String.Format("select id from contratos where proyecto={0} and fecha_emision between {1} and {2} order by fecha_emision, numero", id, fix(desde), fix(hasta)))
            Do While dr.read
                r.Add(dr.GetInt32(0))
            Loop
        End Using

        Return r
    End Function

    ''' <summary>
    ''' By default only contracts with no venta are deleted; passing True removes every contract of
    ''' the project.
    ''' </summary>
    Public Sub borrarContratos(Optional ByVal tambienLosQueTenganVentas As Boolean = False)
        If tambienLosQueTenganVentas Then
            Query.non_query(String.Format("delete from contratos where proyecto={0}", fix(id)))
        Else
            Query.non_query(String.Format("delete from contratos where proyecto={0} and venta is null", fix(id)))
        End If
    End Sub

    ''' <summary>
    ''' Rows in this order: 0 meaning no discount, 30 labelled as the last day of the month, then
    ''' days 1 to 29 labelled by their own number, 31 rows in all.
    ''' </summary>
    Public Shared Function diasLimiteDescuentos() As DataTable
        Dim t As New DataTable
        t.Columns.Add(New DataColumn("id", GetType(Integer)))
        t.Columns.Add(New DataColumn("nombre", GetType(String)))
        t.Rows.Add({0, "Sin descuento"})
        t.Rows.Add({30, "Último día del mes"})
        For i = 1 To 29
            t.Rows.Add({i, i.ToString})
        Next

        Return t
    End Function

    Public Shared Function siguiente_codigo() As String
        ' MAX compares the codes as text, so it picks the last code in character order, for
        ' example "0012" over "0009" when both have the same width.
        Dim ultimo As String = nz_string(Dal.Pg.Query.scalar("SELECT MAX(codigo) FROM proyectos"))

        ' An empty table, or a null maximum, starts numbering at "0001"; otherwise the next code
        ' comes from inc_correl.
        If String.IsNullOrEmpty(ultimo) Then Return "0001"
        Return inc_correl(ultimo)
    End Function

    Public Function total_lineas_presupuesto() As Integer
        ' With GROUP BY the query returns no row, not a 0 count, when the project has no lines, so
        ' the scalar goes through nz_integer.
        Dim sql As String = "SELECT COUNT(id) FROM lineas_presupuestos_proyecto " & _
            "WHERE proyecto = " & Utilidades.fix(Me.id) & " GROUP BY proyecto"
        Return nz_integer(Dal.Pg.Query.scalar(sql))
    End Function

    Public Function nombresUnidadesAsociadas() As List(Of String)
        Dim r As New List(Of String)
        ' Distinct, non-null unit names from the codes tied to the project, sorted by the first
        ' column.
        Using dr = Query.reader(String.Format("select distinct plural_unidades from referencias.codigos_proyecto({0}) where plural_unidades is not null order by 1", fix(id)))
            Do While dr.read
                r.Add(dr.GetString(0))
            Loop
        End Using

        Return r
    End Function

    Public Function codigosAsociados() As List(Of CodigoReferencia)
        Dim r As New List(Of CodigoReferencia)
        ' Columns are read by position in this SELECT's order. The typed getters throw on a null
        ' value, so every column read must be non-null in the function's output.
        Using _dr = Query.reader(String.Format("select id, codigo, descripcion, desactivado, encargado, id_tipo from referencias.codigos_proyecto({0})", fix(id)))
            Do While _dr.read
                Dim o As New CodigoReferencia()
                o.id = _dr.GetInt32(0)
                o.codigo = _dr.GetString(1)
                o.descripcion = _dr.GetString(2)
                o.desactivado = _dr.GetBoolean(3)
                o.encargado = _dr.GetInt32(4)
                o.tipo = _dr.GetInt32(5)
                r.Add(o)
            Loop
        End Using

        Return r
    End Function

    Public Shared Function lista_completa() As DataTable
        ' lista_completa passes TRUE to lista_proyectos, where lista_abiertos passes FALSE.
        Return Query.tabla("SELECT * FROM lista_proyectos(TRUE)", "tabla")
    End Function

    Public Shared Function lista_abiertos(Optional ByVal excluir As Integer = Integer.MinValue) As DataTable
        ' The default argument means no exclusion; any other id is dropped with id <> so a project
        ' can be left out of its own choice list.
        If excluir = Integer.MinValue Then
            Return Query.tabla("SELECT * FROM lista_proyectos(FALSE)", "tabla")
        Else
            Return Query.tabla(String.Format("SELECT * FROM lista_proyectos(FALSE) WHERE id <> {0}", fix(excluir)), "tabla")
        End If
    End Function

    Public Shared Function lista_cerrados() As DataTable
        ' Of the projects from lista_proyectos(TRUE), keeps only those with fecha_fin set.
        Return Query.tabla("SELECT * FROM lista_proyectos(TRUE) WHERE fecha_fin IS NOT NULL", "tabla")
    End Function

    Public Shared Function lista_vigentes(al As Date) As DataTable
        ' Vigente means fecha_vence strictly after al. A project expiring on al itself is listed
        ' by lista_vencidos instead. The LEFT JOIN adds the next project's code and description,
        ' or null when there is none.
        Return Query.tabla(String.Format("SELECT p.*, s.codigo || ' ' || s.descripcion AS siguiente_proyecto FROM lista_proyectos(TRUE) p LEFT JOIN proyectos s ON p.siguiente=s.id WHERE p.fecha_vence IS NOT NULL AND p.fecha_vence > {0}", fix(al)), "tabla")
    End Function

    Public Shared Function lista_vencidos(al As Date) As DataTable
        ' Expired means fecha_vence on or before al, and only projects not yet linked to a
        ' following project are listed.
        Return Query.tabla(String.Format("SELECT p.*, s.codigo || ' ' || s.descripcion AS siguiente_proyecto FROM lista_proyectos(TRUE) p LEFT JOIN proyectos s ON p.siguiente=s.id WHERE p.fecha_vence IS NOT NULL AND p.fecha_vence <= {0} AND p.siguiente IS NULL", fix(al)), "tabla")
    End Function

    Public Shared Function lista_combo_gastos() As DataTable
        ' Calls lista_proyectos with FALSE and a fixed start date through today, and labels each
        ' row by code plus descripcion_transaccion of client and description.
        Return Query.tabla("SELECT id, codigo || ' ' || descripcion_transaccion(cliente, descripcion) AS label FROM lista_proyectos(FALSE, '2000-01-01', NOW()::DATE)", "tabla")
    End Function

    Public Shared Function balance(ByVal proyecto As Integer, al As Date) As DataTable
        ' Reads the costing mode from a new ParametroGeneral, not from Sesion.parametros as
        ' balance_general does; each mode has its own resource query with the project as {0} and
        ' the date as {1}.
        Dim parms As New ParametroGeneral
        If parms.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_balance_proyecto_costeo_ultima_compra, fix(proyecto), fix(al)), "tabla")
        Else
            Return Query.tabla(String.Format(My.Resources.qry_balance_proyecto, fix(proyecto), fix(al)), "tabla")
        End If

    End Function

    Public Shared Function balance_detallado(ByVal proyecto As Integer, al As Date) As DataTable
        ' Same choice of query by costing mode as balance, for the detailed variant.
        Dim parms As New ParametroGeneral
        If parms.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_balance_proyecto_detallado_costeo_ultima_compra, fix(proyecto), fix(al)), "tabla")
        Else
            Return Query.tabla(String.Format(My.Resources.qry_balance_proyecto_detallado, fix(proyecto), fix(al)), "tabla")
        End If

    End Function

    Public Shared Function estado(ByVal proyecto As Integer, al As Date) As DataTable
        ' The resource query takes the project as {0} and the cut-off date as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_estado_proyecto, fix(proyecto), fix(al)), "tabla")
    End Function

    ''' <summary>
    ''' The documents split into this project and dated from del to al, with their own amount and
    ''' the part assigned to the project. Pay slips only when incluirBoletas is True.
    ''' </summary>
    Public Shared Function documentos_asociados(ByVal proyecto As Integer, ByVal del As Date, ByVal al As Date, ByVal incluirBoletas As Boolean) As DataTable
        ' .Date drops any time part, so only the calendar days reach the query.
        Return tablaParametros(My.Resources.qry_historial_proyecto, proyecto, del.Date, al.Date, incluirBoletas)
    End Function

    ''' <summary>
    ''' The document types found in the project's history for the range, one row each (column tipo),
    ''' and last "&lt; todos &gt;", which the history treats as no type filter.
    ''' </summary>
    Public Shared Function documentos_asociables(ByVal proyecto As Integer, ByVal del As Date, ByVal al As Date) As DataTable
        ' Passes True so that pay slip types are listed too, matching what the history can show.
        Dim tipos As DataTable = tablaParametros(My.Resources.qry_documentos_historial_proyecto, proyecto, del.Date, al.Date, True)
        ' A single value fills the first column, so tipo must stay the first column of that query.
        tipos.Rows.Add("< todos >")
        Return tipos
    End Function

    Public Shared Function lista_rubros() As DataTable
        ' Runs the resource query unchanged; it takes no parameters.
        Return Query.tabla(My.Resources.qry_rubros_presupuestos, "tabla")
    End Function

    Public Shared Function lineas(ByVal id_proyecto As Integer) As DataTable
        ' {0} is the project id; the rows are the budget lines that DatosPresupuesto also sums by
        ' type.
        Return Query.tabla(String.Format(My.Resources.qry_lineas_presupuesto_proyecto, Utilidades.fix(id_proyecto)), "tabla")
    End Function

    Public Shared Function contratos(ByVal id_proyecto As Integer) As DataTable
        ' {0} is the project id.
        Return Query.tabla(String.Format(My.Resources.qry_contratos_proyecto, Utilidades.fix(id_proyecto)), "tabla")
    End Function

    Public Function total_contratos() As Integer
        ' Counts through a resource query, with nz_integer covering an empty result.
        Return nz_integer(Query.scalar(String.Format(My.Resources.qry_total_contratos_proyecto, fix(Me.id))))
    End Function

    ''' <summary>
    ''' Budget figures for one project. As a Structure it is copied on assignment, so cargarDatos
    ''' must be called on the variable that will be read, not on a copy.
    ''' </summary>
    Public Structure DatosPresupuesto
        Dim precio As Decimal
        Dim iva As Decimal
        Dim isr As Decimal
        Dim manoDeObra, gastos, materiales As Decimal
        Dim porcentajeComision, porcentajeFijos, porcentajeUtilidad As Decimal
        Public Sub cargarDatos(ByVal proyecto As Proyecto)
            ' The three totals are cleared first, so a cost type with no lines reads 0 instead of
            ' a value left from an earlier load.
            materiales = 0
            manoDeObra = 0
            gastos = 0

            ' Sums costo * cantidad per rubro type; each type yields one row and sets one total.
            Using dr = Query.reader(String.Format("SELECT rubros_proyectos.tipo, COALESCE(SUM(costo * cantidad), 0) AS monto FROM lineas_presupuestos_proyecto JOIN rubros_proyectos ON lineas_presupuestos_proyecto.rubro=rubros_proyectos.id WHERE proyecto = {0} GROUP BY proyecto, rubros_proyectos.tipo", proyecto.id))
                While dr.Read
                    ' Only these three type names set a total; rows of any other type are ignored.
                    Select Case dr.GetString(0)
                        Case "MANO DE OBRA"
                            manoDeObra = dr.GetDecimal(1)
                        Case "MATERIALES"
                            materiales = dr.GetDecimal(1)
                        Case "GASTOS"
                            gastos = dr.GetDecimal(1)
                    End Select
                End While
            End Using

            ' The rates are copied from the project as stored, with the same scale for all of them
            ' (iva 0.12 means 12%).
            precio = proyecto.precio_presupuesto
            iva = proyecto.iva_presupuesto
            isr = proyecto.isr_presupuesto
            porcentajeComision = proyecto.comision_presupuesto
            porcentajeFijos = proyecto.fijos_presupuesto
            porcentajeUtilidad = proyecto.utilidad_presupuesto
        End Sub


        Public ReadOnly Property precioMinimo() As Decimal
            Get
                ' Price, with IVA, that still leaves the target margin over direct costs. For
                ' example, directos 900 with utilidad 0.1 gives 900 / 0.9 = 1000 before tax, and
                ' 1120 with iva 0.12. A utilidad of 1 divides by zero and throws.
                Return Me.directos / (1 - porcentajeUtilidad) * (1 + iva)
            End Get
        End Property


        Public ReadOnly Property montoISR() As Decimal
            Get
                ' With a price, ISR is charged on the price net of IVA: 1120 with iva 0.12 gives
                ' 1000, times isr 0.05 gives 50. Both branches come to bruta * isr, since bruta
                ' splits the price the same way.
                If precio > 0 Then
                    Return precio / (1D + iva) * isr
                End If
                Return bruta * isr
            End Get

        End Property
        Public ReadOnly Property montoIVA() As Decimal
            Get
                ' The IVA contained in the price: 1120 / 1.12 * 0.12 = 120. Without a price it is
                ' IVA on the estimated bruta.
                If precio > 0 Then
                    Return precio / (1D + iva) * iva
                End If
                Return bruta * iva
            End Get
        End Property

        Public ReadOnly Property fijos() As Decimal
            Get
                ' Fixed costs as a share of the net-of-IVA amount, on the same base as montoISR.
                If precio > 0 Then
                    Return precio / (1D + iva) * porcentajeFijos
                End If
                Return bruta * porcentajeFijos
            End Get
        End Property

        Public ReadOnly Property comision() As Decimal
            Get
                ' Commission as a share of the net-of-IVA amount, on the same base as montoISR.
                If precio > 0 Then
                    Return precio / (1D + iva) * porcentajeComision
                End If
                Return bruta * porcentajeComision
            End Get
        End Property

        Public ReadOnly Property directos() As Decimal
            Get
                ' Direct costs are the three line-type totals set by cargarDatos.
                Return materiales + gastos + manoDeObra
            End Get
        End Property

        Public ReadOnly Property indirectos() As Decimal
            Get
                ' Indirect costs are ISR, fixed costs and commission. IVA is left out because
                ' bruta already excludes it.
                Return montoISR + fijos + comision
            End Get
        End Property

        Public ReadOnly Property bruta() As Decimal
            Get
                ' With a price, bruta is the price without IVA. Without one it is the revenue
                ' needed for the target margin, for example 900 / (1 - 0.1) = 1000.
                If precio > 0 Then
                    Return precio / (1D + iva)
                End If
                Return directos / (1 - porcentajeUtilidad)
            End Get
        End Property
        Public ReadOnly Property neta() As Decimal
            Get
                ' For example, bruta 1000, directos 700, ISR 50, fijos 0 and commission 0 give
                ' neta 250.
                Return bruta - directos - indirectos
            End Get
        End Property

        Public ReadOnly Property margen() As Decimal
            Get
                ' Passes revenue and total costs, direct plus indirect, to Utilidades.margen.
                Return Utilidades.margen(bruta, directos + indirectos)
            End Get
        End Property


    End Structure

    Public Function total_rubro_presupuesto(ByVal rubro As Integer, ByVal al As Date) As Decimal
        ' Lines with no date always count; dated lines count up to and including al. Only costo is
        ' summed here, and an empty sum becomes 0 through nz_decimal.
        Return nz_decimal(Query.scalar(String.Format("select sum(costo) from lineas_presupuestos_proyecto where proyecto={0} and rubro={1} and (fecha is null or fecha <={2})", fix(Me.id), fix(rubro), fix(al))))
    End Function

    Public Function total_rubro_ejecutado(ByVal rubro As Integer, ByVal al As Date) As Decimal
        ' The resource query takes the project as {0}, the date as {1} and the rubro as {2}.
        Return nz_decimal(Query.scalar(String.Format(My.Resources.qry_totales_rubros_proyecto, fix(Me.id), fix(al), fix(rubro))))
    End Function
    Public Shared Function imprimir_materiales(ByVal proyecto As Integer, al As Date) As DataTable
        ' Loads the project only to read its fecha_fin.
        Dim p As New Proyecto(proyecto)
        Dim a As Date = al
        ' The cut-off is capped at the project's end. For example, an al ten days after fecha_fin
        ' is replaced by fecha_fin, so nothing after closing is counted. The imprimir_ queries
        ' take the date as {0} and the project as {1}.
        If p.fecha_fin <> Nothing And p.fecha_fin <= al Then a = p.fecha_fin

        Dim parms As New ParametroGeneral
        If parms.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_materiales_proyecto_costeo_ultima_compra, fix(a), fix(proyecto)), "tabla")
        Else
            Return Query.tabla(String.Format(My.Resources.qry_materiales_proyecto, fix(a), fix(proyecto)), "tabla")
        End If
    End Function

    Public Shared Function imprimir_mano_de_obra(ByVal proyecto As Integer, al As Date) As DataTable
        ' The date goes in as {0} and the project as {1}, as in the other imprimir_ queries.
        Return Query.tabla(String.Format(My.Resources.qry_mano_de_obra_proyecto, fix(al), fix(proyecto)), "tabla")
    End Function

    Public Shared Function imprimir_gastos(ByVal proyecto As Integer, al As Date) As DataTable
        ' The date goes in as {0} and the project as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_gastos_proyecto, fix(al), fix(proyecto)), "tabla")
    End Function

    Public Shared Function imprimir_gastos_por_fondo(ByVal proyecto As Integer, al As Date) As DataTable
        ' The date goes in as {0} and the project as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_gastos_proyecto_por_fondo, fix(al), fix(proyecto)), "tabla")
    End Function

    Public Shared Function imprimir_transacciones_por_fondo(ByVal proyecto As Integer, al As Date) As DataTable
        ' The date goes in as {0} and the project as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_transacciones_proyecto_por_fondo, fix(al), fix(proyecto)), "tabla")
    End Function

    Public Shared Function imprimir_impuestos(ByVal proyecto As Integer, al As Date) As DataTable
        ' The date goes in as {0} and the project as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_impuestos_proyecto, fix(al), fix(proyecto)), "tabla")
    End Function

    Public Shared Function control_proyectos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' The query receives del as {0} and al as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_control_proyectos, fix(del), fix(al)), "tabla")
    End Function

    Public Shared Function impresion(ByVal lista As List(Of Integer)) As DataSet
        ' build_criterio turns the ids into one parenthesized criterion, which is placed as {0}
        ' into each of the three queries.
        Dim criterio As String = Utilidades.build_criterio("(", lista, ")")
        Dim ds As New DataSet("Datos")

        ' Query.tabla names each table "tabla", and a DataSet cannot hold two tables with the same
        ' name. So each table is renamed before it is added.
        Dim dt1 As DataTable = Query.tabla(String.Format(My.Resources.qry_proyecto_impresion, criterio), "tabla")
        dt1.TableName = "Proyecto"
        ' The key makes id_proyecto unique in Proyecto; a duplicate row from the query throws
        ' here.
        dt1.PrimaryKey = New DataColumn() {dt1.Columns("id_proyecto")}
        ds.Tables.Add(dt1)

        Dim dt2 As DataTable = Query.tabla(String.Format(My.Resources.qry_proyecto_impresion_contratos, criterio), "tabla")
        dt2.TableName = "Contratos"
        ds.Tables.Add(dt2)

        Dim dt3 As DataTable = Query.tabla(String.Format(My.Resources.qry_proyecto_impresion_presupuesto, criterio), "tabla")
        dt3.TableName = "Presupuesto"
        ds.Tables.Add(dt3)

        ' Adding a relation also adds constraints, so every id_proyecto in Contratos and
        ' Presupuesto must match a Proyecto row, or the Add throws.
        ds.Relations.Add(New DataRelation("ContratosProyecto", ds.Tables("Proyecto").Columns("id_proyecto"), ds.Tables("Contratos").Columns("id_proyecto")))
        ds.Relations.Add(New DataRelation("PresupuestoProyecto", ds.Tables("Proyecto").Columns("id_proyecto"), ds.Tables("Presupuesto").Columns("id_proyecto")))

        Return ds
    End Function

    Public Shared Function balance_general(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Reads the costing mode from Sesion.parametros, and only del is passed into either query,
        ' as {0}.
        If Sesion.parametros.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_balance_general_proyectos_costeo_ultima_compra, fix(del)), "tabla")
        End If

        Return Query.tabla(String.Format(My.Resources.qry_balance_general_proyectos, fix(del)), "tabla")
    End Function

    Public Shared Function imprimir_presupuesto(ByVal id As Integer) As DataTable
        ' {0} is the project id.
        Return Query.tabla(String.Format(My.Resources.qry_impresion_presupuesto_proyecto, fix(id)), "tabla")
    End Function

    Public Shared Function proyectos_cerrados_cliente(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Chooses the query by costing mode; both take del as {0} and al as {1}.
        If Sesion.parametros.costeo_ultima_compra Then
            Return Query.tabla(String.Format(My.Resources.qry_proyectos_cerrados_cliente_costeo_ultima_compra, fix(del), fix(al)), "tabla")
        Else
            Return Query.tabla(String.Format(My.Resources.qry_proyectos_cerrados_cliente, fix(del), fix(al)), "tabla")
        End If

    End Function

    Public Shared Function pagos_contratos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' The query receives del as {0} and al as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_cobros_contratos_proyectos, fix(del), fix(al)), "tabla")
    End Function

    Public Shared Function cuentas_por_cobrar(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Only del is formatted into the query, as {0}.
        Return Query.tabla(String.Format(My.Resources.qry_cuentas_por_cobrar_proyecto, fix(del)), "tabla")
    End Function

    Public Shared Function documentosRepartidosEnProyectos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' The query receives del as {0} and al as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_documentos_repartidos_proyectos, fix(del), fix(al)), "tabla")
    End Function

    Public Shared Function documentosNoRepartidosEnProyectos(ByVal seleccion_categorias As List(Of String), ByVal del As Date, al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' The query receives del as {0} and al as {1}.
        Return Query.tabla(String.Format(My.Resources.qry_documentos_no_repartidos_en_proyectos, fix(del), fix(al)), "tabla")
    End Function


    Public Shared Function desdeCodigo(ByVal codigo As String) As Proyecto
        ' A code with no match gives a null scalar, which nz_integer turns into the value tested
        ' below.
        Dim id_ As Integer = nz_integer(Query.scalar(String.Format("SELECT id FROM proyectos WHERE codigo={0}", fix(codigo))))
        ' Non-positive ids are taken as not found, and the error message carries the code searched
        ' for.
        If id_ <= 0 Then
            Throw New Exception(String.Format("No se encontró el proyecto con código {0}.", codigo))
        Else
            Return New Proyecto(id_)
        End If
    End Function

    ''' <summary>
    ''' A budget rate as the editor works with it: a row written without one (by a plain insert,
    ''' an import) holds no rate, which counts as 0 instead of Decimal.MinValue.
    ''' </summary>
    Private Shared Function tasa(valor As Object) As Decimal
        Dim d As Decimal = [Convert].ToDecimal(valor)
        If d = Decimal.MinValue Then Return 0D
        Return d
    End Function

    ''' <summary>
    ''' Called without an id it builds a new record with budget defaults; with an id it loads that
    ''' row.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' padmin must exist before any property is set, since every setter writes into it.
        Me.padmin = New Pg.PropAdmin(Me, "proyectos", "public")

        If id = Integer.MinValue Then
            ' Defaults go through the setters, so padmin holds them as well: IVA from the session,
            ' ISR 0.05, utilidad 0.1, fijos and comision 0.
            Me.iva_presupuesto = Sesion.iva
            Me.isr_presupuesto = 0.05D
            Me.fijos_presupuesto = 0
            Me.comision_presupuesto = 0
            Me.utilidad_presupuesto = 0.1D
        Else
            Try
                c.Open()
                ' The id goes in through its setter before cargar, so padmin has the key of the
                ' row to load.
                Me.id = id
                padmin.cargar(c)
                Me.cliente = [Convert].ToInt32(padmin("cliente"))
                Me.codigo = [Convert].ToString(padmin("codigo"))
                ' The five budget rates go through tasa. The other fields are converted directly
                ' with Convert.
                Me.comision_presupuesto = tasa(padmin("comision_presupuesto"))
                Me.comision_supervisor = [Convert].ToDecimal(padmin("comision_supervisor"))
                Me.comision_vendedor = [Convert].ToDecimal(padmin("comision_vendedor"))
                Me.datos_aseguradora = [Convert].ToString(padmin("datos_aseguradora"))
                Me.datos_contacto = [Convert].ToString(padmin("datos_contacto"))
                Me.descripcion = [Convert].ToString(padmin("descripcion"))
                Me.fecha_estimada_fin = [Convert].ToDateTime(padmin("fecha_estimada_fin"))
                Me.fecha_fin = [Convert].ToDateTime(padmin("fecha_fin"))
                Me.fecha_fin_trabajo = [Convert].ToDateTime(padmin("fecha_fin_trabajo"))
                Me.fecha_inicio = [Convert].ToDateTime(padmin("fecha_inicio"))
                Me.fecha_vence = [Convert].ToDateTime(padmin("fecha_vence"))
                Me.fijos_presupuesto = tasa(padmin("fijos_presupuesto"))
                Me.id = [Convert].ToInt32(padmin("id"))
                Me.isr_presupuesto = tasa(padmin("isr_presupuesto"))
                Me.iva_presupuesto = tasa(padmin("iva_presupuesto"))
                Me.nombre_contacto = [Convert].ToString(padmin("nombre_contacto"))
                Me.notas = [Convert].ToString(padmin("notas"))
                Me.precio_presupuesto = [Convert].ToDecimal(padmin("precio_presupuesto"))
                Me.recorrido = [Convert].ToString(padmin("recorrido"))
                Me.siguiente = [Convert].ToInt32(padmin("siguiente"))
                Me.supervisor = [Convert].ToInt32(padmin("supervisor"))
                Me.utilidad_presupuesto = tasa(padmin("utilidad_presupuesto"))
                Me.vehiculo = [Convert].ToInt32(padmin("vehiculo"))
                Me.vendedor = [Convert].ToInt32(padmin("vendedor"))
                ' Records the stored end date, so cerrado reflects the database from the moment of
                ' loading.
                fecha_fin_anterior = fecha_fin
                ' Called last, after every setter above has written back into padmin; moving it
                ' earlier would leave those writes after the reset.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
