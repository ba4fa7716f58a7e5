' Maps a row of the polizas table to an object persisted through PropAdmin, with its debe and
' haber lines kept in lineas_polizas. The object serves the IOperable, IPoliza, IDuplicable,
' IImportableXls and IRepartibleEnProyectos contracts. Totals, balance and line counts are not
' stored but queried on each read, using id as the parent key. Insert, update and delete refuse to
' act when MesAbierto rejects fecha_contable, and insert and update first copy the debe total into
' monto. Project allocations live in polizas_proyectos, and guardar saves on a caller's connection
' for spreadsheet imports.
Imports DORSANIA.Dal

Public Class Poliza

    Implements IOperable, IPoliza, IDuplicable,IImportableXls, IRepartibleEnProyectos

    Private _anulado As Boolean
    Private _apertura As Boolean
    Private _concepto As String
    Private _empresa As Integer
    Private _escenario As String
    Private _es_presupuesto As Boolean
    Private _fecha_operacion As Date
    Private _fiscal As Boolean
    Private _nombre As String
    Private _serie As String
    Private _tipo_documento As Integer
    Private _usuario As String

    <Prop("anulado", "bool")> Public Property anulado As Boolean
        Get
            Return _anulado
        End Get
        Set(value As Boolean)
            padmin("anulado") = value
            _anulado = value
        End Set
    End Property

    <Prop("apertura", "bool")> Public Property apertura As Boolean
        Get
            Return _apertura
        End Get
        Set(value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property

    <Prop("concepto", "varchar")> Public Property concepto As String
        Get
            Return _concepto
        End Get
        Set(value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property

    <Prop("empresa", "int4")> Public Property empresa As Integer
        Get
            Return _empresa
        End Get
        Set(value As Integer)
            padmin("empresa") = value
            _empresa = value
        End Set
    End Property

    <Prop("escenario", "varchar")> Public Property escenario As String
        Get
            Return _escenario
        End Get
        Set(value As String)
            padmin("escenario") = value
            _escenario = value
        End Set
    End Property

    <Prop("es_presupuesto", "bool")> Public Property es_presupuesto As Boolean
        Get
            Return _es_presupuesto
        End Get
        Set(value As Boolean)
            padmin("es_presupuesto") = value
            _es_presupuesto = value
        End Set
    End Property

    <Prop("fecha_operacion", "date")> Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    <Prop("fiscal", "bool")> Public Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property

    <Prop("nombre", "varchar")> Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("serie", "varchar")> Public Property serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    <Prop("tipo_documento", "int4")> Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(value As Integer)
            padmin("tipo_documento") = value
            _tipo_documento = value
        End Set
    End Property

    <Prop("usuario", "varchar")> Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private padmin As New Dal.Pg.PropAdmin(Me, "polizas", "public")

    ''' <summary>
    ''' The default Integer.MinValue gives an empty unsaved póliza. Any other id is written into
    ''' padmin before cargar, and every loaded column then passes through its setter.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                padmin.cargar(c)
                anulado = Convert.ToBoolean(padmin("anulado"))
                apertura = Convert.ToBoolean(padmin("apertura"))
                concepto = Convert.ToString(padmin("concepto"))
                empresa = Convert.ToInt32(padmin("empresa"))
                escenario = Convert.ToString(padmin("escenario"))
                es_presupuesto = Convert.ToBoolean(padmin("es_presupuesto"))
                fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                ' The emision setter also sets fecha_contable, so the loaded date goes into its
                ' field alone and the fecha_contable loaded on the previous line stays.
                _fecha_emision = Convert.ToDateTime(padmin("emision"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                fiscal = Convert.ToBoolean(padmin("fiscal"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                nombre = Convert.ToString(padmin("nombre"))
                numero = Convert.ToString(padmin("numero"))
                rubro = Convert.ToInt32(padmin("rubro"))
                serie = Convert.ToString(padmin("serie"))
                tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                usuario = Convert.ToString(padmin("usuario"))
                ' Clearing the modified marks left by the setters above means update does nothing
                ' until a property is assigned again.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _id As Integer
    ''' <summary>
    ''' id is also the padre key for lineas_polizas and the poliza key for polizas_proyectos in the
    ''' queries below.
    ''' </summary>
    <Prop("id", "int4", True, True, "documentos_id_seq")>
    Public Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IImportableXls.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    Private _monto As Decimal
    ''' <summary>
    ''' Stored amount. Insert and update overwrite it with total_debe, so a value set by hand lasts
    ''' only until the next save.
    ''' </summary>
    <Prop("monto", "numeric")>
    Public Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set
            padmin("monto") = Value
            _monto = Value
        End Set
    End Property

    Private _numero As String
    <Prop("numero", "varchar")>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set
            padmin("numero") = Value
            _numero = Value
        End Set
    End Property

    Private _fecha_emision As Date
    ''' <summary>
    ''' Setting emision also sets fecha_contable to the same date, so assign fecha_contable after
    ''' emision when the two must differ.
    ''' </summary>
    <Prop("fecha_emision", "date")>Public Property emision As Date Implements IRepartibleEnProyectos.emision
        Get
            Return _fecha_emision
        End Get
        Set
            padmin("emision") = Value
            fecha_contable = Value
            _fecha_emision = Value
        End Set
    End Property

    Private _fecha_contable As Date
    ''' <summary>
    ''' This is the date that MesAbierto.permitido checks before insert, update, delete and guardar.
    ''' </summary>
    <Prop("fecha_contable", "date")> Public Property fecha_contable As Date Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property

    Private _rubro_proyecto As Integer
    <Prop("rubro_proyecto", "int4")> Public Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property

    ''' <summary>
    ''' Not backed by a column; the value lives only in this instance.
    ''' </summary>
    Public Property impresa As Boolean Implements IPoliza.impresa

    ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la póliza"
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property, so p(True) works on an instance p. With numero 'A-005', p(True)
    ''' gives '&lt; nueva póliza &gt;: A-005' and p(False) gives 'Póliza No.A-005'.
    ''' </summary>
    Default ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva póliza >: " & numero
            Else
                Return "Póliza No." & numero
            End If
        End Get
    End Property

    ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
        Get
            ' Each read runs its own query. A póliza without lines makes SUM return NULL, which
            ' goes through nz_decimal.
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(debe) FROM lineas_polizas WHERE padre=" & id))
        End Get
    End Property

    ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber
        Get
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(haber) FROM lineas_polizas WHERE padre=" & id))
        End Get
    End Property

    ReadOnly Property saldo As Decimal Implements IPoliza.saldo
        Get
            ' Two queries per read; positive when debe exceeds haber.
            Return total_debe - total_haber
        End Get
    End Property

    ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
        Get
            Return Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_polizas WHERE padre=" & id))
        End Get
    End Property

    ''' <summary>
    ''' Amount missing on the debe side to balance. Debe 100 and haber 150 give 50, and whenever
    ''' debe is equal or larger the result is 0.
    ''' </summary>
    ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim d = total_debe, h = total_haber
            If d = h Then Return 0
            If d > h Then Return 0
            Return h - d
        End Get
    End Property

    ''' <summary>
    ''' Mirror of diferencia_debe: debe 150 and haber 100 give 50 missing on the haber side.
    ''' </summary>
    ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim d = total_debe, h = total_haber
            If h = d Then Return 0
            If h > d Then Return 0
            Return d - h
        End Get
    End Property

    ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle Póliza No." & numero
        End Get
    End Property

    ReadOnly Property tipo As String
        Get
            Return "Póliza"
        End Get
    End Property

    ''' <summary>
    ''' Constant values required by IRepartibleEnProyectos; these four properties never vary per
    ''' póliza.
    ''' </summary>
    ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            Return 0
        End Get
    End Property

    ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return False
        End Get
    End Property

    ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return False
        End Get
    End Property

    ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get
    End Property

    Public Sub insert()

        ' The month check comes first, so a closed month throws MesCerradoException before
        ' anything is queried or written.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException

        ' monto takes the sum of debe over the lines whose padre equals the current id.
        monto = total_debe
        Try
            c.Open()
            padmin.insert(c, True)
            id = Me.padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements IRepartibleEnProyectos.update
        ' Only changed properties trigger a write. monto is recomputed inside this branch, so
        ' adding or editing lines alone does not refresh it here.
        If padmin.dirty Then
            If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
            monto = total_debe

            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Unlike update, the month is checked even when nothing changed. The date checked is the
        ' one currently held, which differs from the stored one if it was reassigned.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Function duplicar() As IOperable Implements IDuplicable.duplicar
        ' The database function duplicar_poliza receives this id and the next numero for the same
        ' escenario, and the id it returns is loaded into a new Poliza.
        Return New Poliza(Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Format("SELECT duplicar_poliza({0}, {1})", id, Utilidades.fix(Poliza.siguiente(Me.escenario), True, False)))))
    End Function

    ''' <summary>
    ''' Next numero within one escenario. A blank escenario matches rows whose escenario IS NULL;
    ''' otherwise it matches rows equal to it.
    ''' </summary>
    Public Shared Function siguiente(escenario As String) As String

        Dim s_escenario As String = "escenario IS NULL"

        If Not String.IsNullOrEmpty(escenario) Then
            s_escenario = "escenario = " & Utilidades.fix(escenario, True, False)
        End If

        ' MAX compares numero as text, so '010' sorts after '009' only because both have the same
        ' width.
        Dim ultimo As String = Utilidades.nz_string(Dal.Pg.Query.scalar(String.Format("SELECT MAX(numero) FROM polizas WHERE {0}", s_escenario)))

        ' The first póliza of a named escenario takes its initial in upper case: escenario 'real'
        ' gives 'R-001'. With no escenario the first number is '001'.
        If Not String.IsNullOrEmpty(escenario) And String.IsNullOrEmpty(ultimo) Then
            Return (escenario.Substring(0, 1).ToUpper & "-" & "001")
        ElseIf String.IsNullOrEmpty(ultimo) Then
            Return "001"
        Else
            Return Utilidades.inc_correl(ultimo)
        End If
    End Function

    Public Function reader_lineas() As Npgsql.NpgsqlDataReader Implements IPoliza.reader_lineas
        ' The returned reader is open, and the caller must close it.
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_partida_poliza, Utilidades.fix(id, False, False)))
    End Function

    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPoliza(id)
    End Function

    Public Sub generar_lineas() Implements IPoliza.generar_lineas

    End Sub

    Public Sub generar_lineas_banco(id As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco

    End Sub

    ReadOnly Property titulo_proyectos As String Implements IRepartibleEnProyectos.titulo
        Get
            Return "Proyectos Póliza " & numero
        End Get
    End Property

    ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar(String.Format("SELECT SUM(monto) FROM polizas_proyectos WHERE poliza = {0}", id)))
        End Get
    End Property

    ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' Uses the stored monto, not a fresh total_debe: monto 1000 with 600 assigned leaves
            ' 400.
            Return monto - total_asignado_a_proyectos
        End Get
    End Property


    ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return Utilidades.nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM polizas_proyectos WHERE poliza =" & id))
        End Get
    End Property


    ''' <summary>
    ''' nueva_linea returns an unsaved PolizaProyecto, linea loads one by id, and lineas lists them
    ''' through the qry_polizas_proyectos resource formatted with this id.
    ''' </summary>
    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        Return New PolizaProyecto
    End Function

    Public Function linea(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return New PolizaProyecto(id_linea)
    End Function

    Public Function lineas() As DataTable Implements IRepartibleEnProyectos.lineas
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_polizas_proyectos, id), "tabla")
    End Function


    Dim idRefContacto As Integer

    ''' <summary>
    ''' idReferenciaContacto, hijos, crearReferenciaContacto and referenciaContacto only hold values
    ''' for IImportableXls; nothing in this class reads them.
    ''' </summary>
    Public Property idReferenciaContacto As Integer Implements IImportableXls.idReferenciaContacto
        Set(value As Integer)
            idRefContacto = value
        End Set
        Get
            Return idRefContacto
        End Get

    End Property

    ''' <summary>
    ''' Uses the caller's connection and neither opens nor closes it, so the caller owns its
    ''' lifetime. monto is not recomputed here.
    ''' </summary>
    Public Sub guardar(cn As Npgsql.NpgsqlConnection, Optional ignorarMes As Boolean = False) Implements IImportableXls.guardar

        ' Not binds tighter than And, so the throw needs ignorarMes False and a closed month. And
        ' does not short-circuit, so MesAbierto.permitido is still called when ignorarMes is True.
        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException

        padmin.insert(cn, False)
        ' Copies back the key padmin holds after the insert.
        id = Me.padmin("id")

    End Sub

    Private _hijosImportar As List(Of IHijoImportableXls)
    Property hijos As List(Of IHijoImportableXls) Implements IImportableXls.hijos
        Get
            Return _hijosImportar
        End Get
        Set
            _hijosImportar = Value
        End Set
    End Property

    Private _crearReferenciaContacto As Boolean
    Public Property crearReferenciaContacto As Boolean Implements IImportableXls.crearReferenciaContacto
        Get
            Return _crearReferenciaContacto
        End Get
        Set
            _crearReferenciaContacto = Value
        End Set
    End Property

    Private _referenciaContacto As IReferenciaImportableXls
    Public Property referenciaContacto As IReferenciaImportableXls Implements IImportableXls.referenciaContacto
        Get
            Return _referenciaContacto
        End Get
        Set
            _referenciaContacto = Value
        End Set
    End Property

End Class
