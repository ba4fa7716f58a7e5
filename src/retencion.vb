''' <summary>
''' Maps one row of public.retenciones and exposes it through the IOperable, IPoliza, IConImagen and
''' IRepartibleEnProyectos contracts. Column setters write both a private field and the PropAdmin
''' store. The constructor loads a row by id, and insert, update and delete persist it, each guarded
''' by MesAbierto.permitido on fecha_contable. Accounting totals, project allocations and linked
''' compras or ventas are not cached: each read runs a fresh query keyed by id. tipo_documento picks
''' which tables and query resources apply, and its setter also recomputes fiscal.
''' </summary>
Public Class Retencion
    Implements IOperable
    Implements IPoliza
    Implements IConImagen
    Implements IRepartibleEnProyectos

    ''' <summary>
    ''' The withholding types under the names their editors use.
    ''' </summary>
    Public Enum tipos_documento
        ''' <summary>
        ''' Maps the editor-facing name onto the shared TiposDocumento value.
        ''' </summary>
        isr_no_residente = TiposDocumento.RetencionISRNoResidentes
    End Enum

    ''' <summary>
    ''' Column store keyed by name; every column setter writes here too, and persistence and the
    ''' dirty check go through it.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' Own connection, opened and closed by the constructor, insert, update() and delete; update(c)
    ''' and actualizarMonto use a connection passed in by the caller instead.
    ''' </summary>
    Private c As Npgsql.NpgsqlConnection
    Private _numero As String
    Private _id As Integer
    Private _monto As Decimal
    Private _fecha_emision As Date
    Private _tipo_documento As Integer
    Private _fecha_contable As Date
    Private _rubro_proyecto As Integer

    <Dal.Prop("fecha_emision", "date")> Public Shadows Property emision As Date Implements IRepartibleEnProyectos.emision
        Get
            Return _fecha_emision
        End Get
        Set(ByVal value As Date)
            padmin("emision") = value
            _fecha_emision = value
        End Set
    End Property

    <Dal.Prop("tipo_documento", "int4")> Public Shadows Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(ByVal value As Integer)
            padmin("tipo_documento") = value
            ' fiscal follows the type; the constructor loads tipo_documento after fiscal, so the
            ' stored fiscal flag is replaced by TipoDocumento.es_fiscal of the loaded type.
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
    End Property

    <Dal.Prop("fecha_contable", "date")> Public Shadows Property fecha_contable As Date Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(ByVal value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property

    ''' <summary>
    ''' Always reads False and discards assignments.
    ''' </summary>
    Public Property impresa As Boolean Implements IPoliza.impresa
        Get
            Return False
        End Get
        Set(ByVal value As Boolean)
        End Set
    End Property

    <Dal.Prop("rubro_proyecto", "int4")> Public Shadows Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property

    Public ReadOnly Property dolarizado() As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Default property: r(True) gives "&lt; nueva TIPO &gt;: NUMERO" and r(False) gives "TIPO
    ''' NUMERO", with TIPO taken from tipo.
    ''' </summary>
    Default Public ReadOnly Property titulo(nuevo As Boolean) As String
        Get
            If nuevo Then
                Return String.Concat("< nueva ", Me.tipo, " >: ", Me.numero)
            Else
                Return String.Concat(Me.tipo, " ", Me.numero)
            End If
        End Get
    End Property

    Public ReadOnly Property labelText() As String Implements IConImagen.labelText
        Get
            Return Me.titulo(False)
        End Get
    End Property

    Public ReadOnly Property tabla() As String Implements IConImagen.tabla
        Get
            Return "retenciones"
        End Get
    End Property


    Public ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return String.Concat("la ", Me.tipo)
        End Get
    End Property

    Public ReadOnly Property tipo() As String

        Get
            ' A fresh instance holds 0 here, which passes this test; only an explicit
            ' Integer.MinValue falls back to the RetencionIvaRecibida name.
            If Me._tipo_documento > Integer.MinValue Then
                Return New TipoDocumento(_tipo_documento).nombre
            Else
                Return New TipoDocumento(TiposDocumento.RetencionIvaRecibida).nombre
            End If
        End Get

    End Property

    Public ReadOnly Property total_debe() As Decimal Implements IPoliza.total_debe
        Get
            ' Sums debe over the lineas_partidas_retenciones rows whose padre is this id, running
            ' the query on each read.
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar(String.Concat("SELECT SUM(debe) FROM lineas_partidas_retenciones WHERE padre=", Me.id)))
        End Get
    End Property

    Public ReadOnly Property total_haber() As Decimal Implements IPoliza.total_haber
        Get
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar(String.Concat("SELECT SUM(haber) FROM lineas_partidas_retenciones WHERE padre=", Me.id)))
        End Get
    End Property

    ''' <summary>
    ''' Runs both sum queries on each read; e.g. debe 300 and haber 250 give 50.
    ''' </summary>
    Public ReadOnly Property saldo() As Decimal Implements IPoliza.saldo
        Get
            Return Me.total_debe - Me.total_haber
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas() As Integer Implements IPoliza.cantidad_lineas
        Get
            Return Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Concat("SELECT COUNT(id) FROM lineas_partidas_retenciones WHERE padre=", Me.id)))
        End Get
    End Property

    ''' <summary>
    ''' Amount by which haber exceeds debe, else 0; e.g. debe 100 and haber 150 give 50, while debe
    ''' 150 and haber 100 give 0.
    ''' </summary>
    Public ReadOnly Property diferencia_debe() As Decimal Implements IPoliza.diferencia_debe
        Get
            Dim debe As Decimal = Me.total_debe
            Dim haber As Decimal = Me.total_haber
            If debe = haber Then
                Return 0
            ElseIf debe > haber Then
                Return 0
            Else
                Return haber - debe
            End If
        End Get
    End Property

    ''' <summary>
    ''' Mirror of diferencia_debe: debe 150 and haber 100 give 50, so at most one of the two is
    ''' nonzero.
    ''' </summary>
    Public ReadOnly Property diferencia_haber() As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim debe As Decimal = Me.total_debe
            Dim haber As Decimal = Me.total_haber
            If haber = debe Then
                Return 0
            ElseIf haber > debe Then
                Return 0
            Else
                Return debe - haber
            End If
        End Get
    End Property

    Public ReadOnly Property titulo_detalle() As String Implements IPoliza.titulo_detalle
        Get
            Return String.Concat("Detalle ", Me.titulo(False))
        End Get
    End Property

    Public ReadOnly Property numero_completo() As String
        Get
            ' The type abbreviation is followed directly by numero with no separator.
            Return String.Concat(New TipoDocumento(Me.tipo_documento).abreviatura, Me.numero)
        End Get
    End Property

    Public ReadOnly Property lleva_iva() As Boolean
        Get
            Return New TipoDocumento(tipo_documento).lleva_iva
        End Get
    End Property

    Public ReadOnly Property tiene_contacto() As Boolean
        Get
            ' True only for a positive contacto id; 0 and Integer.MinValue both count as no
            ' contact.
            Return contacto > 0
        End Get
    End Property

    Public ReadOnly Property es_isr() As Boolean
        Get
            Return Me.tipo_documento = TiposDocumento.RetencionIsrRecibida
        End Get
    End Property

    ReadOnly Property titulo_proyectos As String Implements IRepartibleEnProyectos.titulo
        Get
            Return String.Concat("Proyectos Retención ", numero_completo)
        End Get
    End Property

    ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            ' Every project figure runs its own query against retenciones_proyectos keyed by this
            ' id.
            Return Utilidades.nz_decimal(Dal.Pg.Query.scalar(String.Format("SELECT SUM(monto) FROM retenciones_proyectos WHERE retencion = {0}", Me.id)))
        End Get
    End Property

    ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' monto less the allocated sum; e.g. monto 500 with 320 already allocated leaves 180.
            Return Me.monto - Me.total_asignado_a_proyectos
        End Get
    End Property

    ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return Utilidades.nz_integer(Dal.Pg.Query.scalar(String.Concat("SELECT COUNT(id) FROM retenciones_proyectos WHERE retencion =", Me.id)))
        End Get
    End Property

    ReadOnly Property rubro_proyecto_default As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            ' Comes from the session parameters, not from this row's rubro.
            Return Sesion.parametros.rubro_retenciones
        End Get
    End Property

    ReadOnly Property mostrar_rubros As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return True
        End Get
    End Property

    ReadOnly Property validar_contra_total As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property

    Public Sub insert()

        ' The month check runs before the connection opens, so a closed month stops the insert
        ' without touching the database.
        If Not MesAbierto.permitido(Me.fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.insert(c, True)
            ' The key generated on insert is copied into id so later update, delete and the per-id
            ' queries address the new row.
            Me.id = padmin("id")
        Finally
            c.Close()
        End Try

    End Sub

    Public Sub update() Implements IRepartibleEnProyectos.update
        ' With no pending change nothing is written and the month check is skipped.
        If padmin.dirty Then
            If Not MesAbierto.permitido(Me.fecha_contable) Then Throw New MesCerradoException
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Uses the caller's connection as given, without opening or closing it and without the dirty
    ''' check, so it runs inside whatever the caller has open on c.
    ''' </summary>
    Public Sub update(c As Npgsql.NpgsqlConnection)
        If Not MesAbierto.permitido(Me.fecha_contable) Then Throw New MesCerradoException
        padmin.update(c)
    End Sub

    Public Sub delete() Implements IOperable.delete

        If Not MesAbierto.permitido(Me.fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.delete(c)
        Catch ex As Dal.LlaveForaneaException
            Throw New Dal.Exception("No se puede eliminar porque tiene ventas asociadas.")
        Finally
            c.Close()
        End Try

    End Sub

    Public Function ref_compra() As Compra
        ' Finds the compra whose retencion_isr points at this id; Nothing comes back when the
        ' query yields no value.
        Dim id_compra = Dal.Pg.Query.scalar(String.Format("SELECT id FROM compras WHERE retencion_isr={0}", Utilidades.fix(Me.id, True, False)))
        If id_compra Is Nothing Then
            Return Nothing
        Else
            Return New Compra(id_compra)
        End If
    End Function

    Public Function ref_venta() As Venta
        ' Voided ventas are excluded, so a retention linked only to anulado sales yields Nothing.
        Dim id_venta = Dal.Pg.Query.scalar(String.Format("SELECT id FROM ventas WHERE retencion_isr={0} AND NOT ventas.anulado", Utilidades.fix(Me.id, True, False)))
        If id_venta Is Nothing Then
            Return Nothing
        Else
            Return New Venta(id_venta)
        End If
    End Function

    Public Function ref_compra_dolares() As CompraDolares
        Dim id_compra_extranjera = Dal.Pg.Query.scalar(String.Format("SELECT id FROM compras_dolares WHERE retencion_isr={0}", Utilidades.fix(Me.id, True, False)))
        If id_compra_extranjera Is Nothing Then
            Return Nothing
        Else
            Return New CompraDolares(id_compra_extranjera)
        End If
    End Function

    ''' <summary>
    ''' Recomputes monto as the SUM of retenido over the rows referencing this retention: compras
    ''' for RetencionIvaEmitida, ventas for any other type. The parameter c is the caller's
    ''' connection and must already be open, since this method does not open it. The table row and
    ''' the in-memory monto both take the RETURNING value, and monto goes through its setter so
    ''' padmin holds it too.
    ''' </summary>
    Public Sub actualizarMonto(c As Npgsql.NpgsqlConnection)
        Dim tabla_ = "ventas"
        If Me.tipo_documento = TiposDocumento.RetencionIvaEmitida Then tabla_ = "compras"
        Using cmd = c.CreateCommand
            ' When no row references this id the subquery is empty, no retenciones row is updated
            ' and ExecuteScalar returns Nothing, which is handed to nz_decimal.
            cmd.CommandText = String.Format("UPDATE retenciones SET monto = lineas.retenido FROM (SELECT retencion, SUM(retenido) AS retenido FROM {0} WHERE retencion={1} GROUP BY retencion) AS lineas WHERE retenciones.id=lineas.retencion RETURNING lineas.retenido", tabla_, Me.id)
            Me.monto = Utilidades.nz_decimal(cmd.ExecuteScalar)
        End Using
    End Sub

    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        ' An unsaved allocation line, built with the same Integer.MinValue marker the constructors
        ' here treat as "do not load".
        Return New RetencionProyecto(Integer.MinValue)
    End Function

    Public Function linea(id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return New RetencionProyecto(id_linea)
    End Function


    Public Function reader_lineas() As Npgsql.NpgsqlDataReader Implements IPoliza.reader_lineas
        ' The query text comes from a resource template with this id filled into its placeholder.
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_partida_retencion, Utilidades.fix(Me.id, True, False)))
    End Function

    Public Function new_linea(Optional id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaRetencion(id)
    End Function

    Public Sub generar_lineas() Implements IPoliza.generar_lineas

    End Sub

    Public Sub generar_lineas_banco(id As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco

    End Sub

    ''' <summary>
    ''' Counts ventas linked through retencion for RetencionIvaRecibida, compras linked through
    ''' retencion for RetencionIvaEmitida, and ventas linked through retencion_isr for
    ''' RetencionIsrRecibida.
    ''' </summary>
    Public Function total_lineas() As Integer

        Dim qry As String = ""

        If Me.tipo_documento = TiposDocumento.RetencionIvaRecibida Then
            qry = String.Concat("SELECT COUNT(id) FROM ventas ", "WHERE retencion = ", Utilidades.fix(Me.id, True, False), " GROUP BY retencion")
        ElseIf Me.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            qry = String.Concat("SELECT COUNT(id) FROM compras ", "WHERE retencion = ", Utilidades.fix(Me.id, True, False), " GROUP BY retencion")
        ElseIf Me.tipo_documento = TiposDocumento.RetencionIsrRecibida Then
            qry = String.Concat("SELECT COUNT(id) FROM ventas ", "WHERE retencion_isr = ", Utilidades.fix(Me.id, True, False), " GROUP BY retencion_isr")
        End If


        Return Utilidades.nz_integer(Dal.Pg.Query.scalar(qry))

    End Function

    ''' <summary>
    ''' Returns Nothing for any type other than the two IVA types.
    ''' </summary>
    Public Function lineas() As DataTable
        If Me.tipo_documento = TiposDocumento.RetencionIvaRecibida Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_retencion, Utilidades.fix(Me.id, True, False)), "tabla")
        ElseIf Me.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_retencion_emitida, Utilidades.fix(Me.id, True, False)), "tabla")
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Candidate documents are selected by this retention's nit: the ventas template for
    ''' RetencionIvaRecibida, the compras template for RetencionIvaEmitida, Nothing otherwise.
    ''' </summary>
    Public Function documentos_por_asociar() As DataTable
        If Me.tipo_documento = TiposDocumento.RetencionIvaRecibida Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_ventas_retenciones, Utilidades.fix(Me.nit, True, False)), "tabla")
        ElseIf Me.tipo_documento = TiposDocumento.RetencionIvaEmitida Then
            Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_compras_retenciones, Utilidades.fix(Me.nit, True, False)), "tabla")
        Else
            Return Nothing
        End If
    End Function


    Function lineas_proyectos() As DataTable Implements IRepartibleEnProyectos.lineas
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_retenciones_proyectos, id), "tabla")
    End Function

    ''' <summary>
    ''' Fills the qry_retenciones template with del, al and tipodoc, in that placeholder order.
    ''' </summary>
    Public Shared Function reporte(tipodoc As Integer, del As Date, al As Date) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_retenciones, Utilidades.fix(del, True, False), Utilidades.fix(al, True, False), Utilidades.fix(tipodoc, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' Each of these four wrappers calls reporte with its own fixed document type plus del and al.
    ''' </summary>
    Public Shared Function retenciones_recibidas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return reporte(TiposDocumento.RetencionIvaRecibida, del, al)
    End Function

    Public Shared Function retenciones_emitidas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return reporte(TiposDocumento.RetencionIvaEmitida, del, al)
    End Function

    Public Shared Function retenciones_isr_recibidas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return reporte(TiposDocumento.RetencionIsrRecibida, del, al)
    End Function

    Public Shared Function retenciones_isr_emitidas(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return reporte(TiposDocumento.RetencionIsrEmitida, del, al)
    End Function


#Region "GENERADO AUTOMATICAMENTE"
    Private _serie, _nit, _nombre, _concepto, _usuario As String
    Private _contacto, _empresa As Integer
    Private _fecha_operacion As Date
    Private _fiscal, _anulado, _apertura As Boolean
    <Dal.Prop("anulado", "bool")> Public Shadows Property anulado As Boolean
        Set(ByVal value As Boolean)
            padmin("anulado") = value
            _anulado = value
        End Set
        Get
            Return _anulado
        End Get
    End Property
    <Dal.Prop("apertura", "bool")> Public Shadows Property apertura As Boolean
        Set(ByVal value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
        Get
            Return _apertura
        End Get
    End Property
    <Dal.Prop("concepto", "varchar")> Public Shadows Property concepto As String
        Set(ByVal value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
        Get
            Return _concepto
        End Get
    End Property
    <Dal.Prop("contacto", "int4")> Public Shadows Property contacto As Integer
        Set(ByVal value As Integer)
            padmin("contacto") = value
            _contacto = value
        End Set
        Get
            Return _contacto
        End Get
    End Property
    <Dal.Prop("empresa", "int4")> Public Shadows Property empresa As Integer
        Set(ByVal value As Integer)
            padmin("empresa") = value
            _empresa = value
        End Set
        Get
            Return _empresa
        End Get
    End Property
    <Dal.Prop("fecha_operacion", "date")> Public Shadows Property fecha_operacion As Date
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
        Get
            Return _fecha_operacion
        End Get
    End Property
    <Dal.Prop("fiscal", "bool")> Public Shadows Property fiscal As Boolean
        Set(ByVal value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
        Get
            Return _fiscal
        End Get
    End Property
    <Dal.Prop("nit", "varchar")> Public Shadows Property nit As String
        Set(ByVal value As String)
            padmin("nit") = value
            _nit = value
        End Set
        Get
            Return _nit
        End Get
    End Property
    <Dal.Prop("nombre", "varchar")> Public Shadows Property nombre As String
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
        Get
            Return _nombre
        End Get
    End Property
    <Dal.Prop("numero", "varchar")> Public Shadows Property numero As String Implements IOperable.numero
        Set(ByVal value As String)
            padmin("numero") = value
            _numero = value
        End Set
        Get
            Return _numero
        End Get
    End Property
    <Dal.Prop("serie", "varchar")> Public Shadows Property serie As String
        Set(ByVal value As String)
            padmin("serie") = value
            _serie = value
        End Set
        Get
            Return _serie
        End Get
    End Property
    <Dal.Prop("id", "int4", True, True, "documentos_id_seq")> Public Shadows Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IConImagen.id
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
        Get
            Return _id
        End Get
    End Property
    <Dal.Prop("monto", "numeric")> Public Shadows Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Set(ByVal value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
        Get
            Return _monto
        End Get
    End Property
    <Dal.Prop("usuario", "varchar")> Public Shadows Property usuario As String
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
        Get
            Return _usuario
        End Get
    End Property

    ''' <summary>
    ''' Integer.MinValue means a new document and skips loading; any other value loads that row on
    ''' this instance's connection.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)

        c = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
        padmin = New Dal.Pg.PropAdmin(Me, "retenciones", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()

                Me.id = id
                padmin.cargar(c)

                ' Each loaded value passes through its setter so field and padmin agree; order
                ' matters for fiscal, which the tipo_documento setter overwrites further down.
                anulado = Convert.ToBoolean(padmin("anulado"))
                apertura = Convert.ToBoolean(padmin("apertura"))
                concepto = Convert.ToString(padmin("concepto"))
                contacto = Convert.ToInt32(padmin("contacto"))
                empresa = Convert.ToInt32(padmin("empresa"))
                fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                emision = Convert.ToDateTime(padmin("emision"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                fiscal = Convert.ToBoolean(padmin("fiscal"))
                Me.id = Convert.ToInt32(padmin("id"))
                monto = Convert.ToDecimal(padmin("monto"))
                nit = Convert.ToString(padmin("nit"))
                nombre = Convert.ToString(padmin("nombre"))
                numero = Convert.ToString(padmin("numero"))
                rubro = Convert.ToInt32(padmin("rubro"))
                serie = Convert.ToString(padmin("serie"))
                tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                usuario = Convert.ToString(padmin("usuario"))

                ' Runs only after every setter, as each of them wrote to padmin.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If


    End Sub
#End Region
End Class
''' <summary>
''' Inside namespace DORSANIA the bare name Exception means this class. The exceptions below derive
''' from it, and a Catch ex As Exception written in this namespace catches only this class and its
''' subclasses.
''' </summary>
Public Class Exception
    Inherits System.Exception

    Public Sub New()
        ' Without a message the base receives the generic text "Error en DORSANIA".
        MyBase.New("Error en DORSANIA")
    End Sub
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
    ''' <summary>
    ''' inner is typed as this class, so only DORSANIA exceptions can be wrapped through this
    ''' constructor.
    ''' </summary>
    Public Sub New(ByVal message As String,
               ByVal inner As Exception)
        MyBase.New(message, inner)
    End Sub

End Class
''' <summary>
''' LineaPresupuestoProyecto throws this from insert, update and delete when its Proyecto is closed.
''' </summary>
Public Class ProyectoCerradoException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
Public Class ImportarXlsException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
Public Class LimiteDescuentoException
    Inherits Exception
    Public Sub New(message As String, indexLinea As Integer)
        MyBase.New(message)
    End Sub
End Class

Public Class PerfilImportacionException
    Inherits Exception
    Public Sub New(message As String)
        MyBase.New(message)
    End Sub
End Class
