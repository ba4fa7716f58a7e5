' Maps one row of the tipos_documento table to an object and, through shared functions, dispatches
' on document kinds for the rest of the program. An instance loads itself in New when given an id
' and records every property assignment in a PropAdmin. It writes back through insert, update or
' delete, each of which opens the instance's own Npgsql connection only for that call. The shared
' members work either on a TiposDocumento type id or on a document's kind name: they build id/name
' lists, translate kinds to display names and back, decide fiscal status and permissions, and
' build the business object or edit form for a kind. get_documento tries kind names before type
' ids, so documents without a type id of their own can still be opened.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports System.Windows.Forms
Public Class TipoDocumento
#Region " Variables generales para esta clase"
    ''' <summary>
    ''' Holds the column values and modified flags for this row; it must exist before any property
    ''' setter runs, which is why New creates it first.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' One connection per instance, built from the shared connection string when the object is
    ''' created; it is opened only inside insert, update, delete and the loading constructor.
    ''' </summary>
    Private c As Npgsql.NpgsqlConnection = New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)
    Private _orden As Integer
    Private _modulo As String
    Private _abreviatura As String
    Private _saldo As Integer
    Private _lleva_iva As Boolean
    Private _nombre As String
    Private _id As Integer
#End Region
#Region " Propiedades "
    ''' <summary>
    ''' Every setter writes into padmin before the backing field, so PropAdmin sees each assignment,
    ''' including the ones New makes while loading; this is what makes padmin.dirty true for update.
    ''' </summary>
    <Prop("orden", "int4", False, False, "")> Public Property orden() As Integer
        Get
            Return _orden
        End Get
        Set(ByVal value As Integer)
            padmin("orden") = value
            _orden = value
        End Set
    End Property

    <Prop("modulo", "varchar", False, False, "")> Public Property modulo() As String
        Get
            Return _modulo
        End Get
        Set(ByVal value As String)
            padmin("modulo") = value
            _modulo = value
        End Set
    End Property

    <Prop("abreviatura", "varchar", False, False, "")> Public Property abreviatura() As String
        Get
            Return _abreviatura
        End Get
        Set(ByVal value As String)
            padmin("abreviatura") = value
            _abreviatura = value
        End Set
    End Property

    <Prop("saldo", "int4", False, False, "")> Public Property saldo() As Integer
        Get
            Return _saldo
        End Get
        Set(ByVal value As Integer)
            padmin("saldo") = value
            _saldo = value
        End Set
    End Property

    <Prop("lleva_iva", "bool", False, False, "")> Public Property lleva_iva() As Boolean
        Get
            Return _lleva_iva
        End Get
        Set(ByVal value As Boolean)
            padmin("lleva_iva") = value
            _lleva_iva = value
        End Set
    End Property

    <Prop("nombre", "varchar", False, False, "")> Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    ''' <summary>
    ''' The key column; unlike the other properties it names a sequence, tipos_documento_id_seq, for
    ''' PropAdmin to use.
    ''' </summary>
    <Prop("id", "int4", True, True, "tipos_documento_id_seq")> Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

#End Region

#Region "Metodos Persistencia"
    ''' <summary>
    ''' Inserts the row, then copies the id PropAdmin holds after the insert into the property so
    ''' the object carries its new key. The Finally closes the connection even when the insert
    ''' throws, and the exception still reaches the caller.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Skips the database entirely when nothing changed since loading; an object just loaded by
        ' New is clean because New calls reset_modificado.
        If padmin.dirty = True Then
            Try
                c.Open()
                padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes by whatever key PropAdmin holds; unlike update, there is no dirty check.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue means no row: the object stays empty and no connection is opened. Any other
    ''' id loads the row, and any exception while loading reaches the caller after the connection is
    ''' closed.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "tipos_documento", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The key is set before cargar so PropAdmin knows which row to read.
                Me.id = id
                padmin.cargar(c)
                ' Each loaded column goes through its property setter, which also writes it back
                ' into padmin.
                orden = Convert.ToInt32(padmin("orden"))
                modulo = Convert.ToString(padmin("modulo"))
                abreviatura = Convert.ToString(padmin("abreviatura"))
                saldo = Convert.ToInt32(padmin("saldo"))
                lleva_iva = Convert.ToBoolean(padmin("lleva_iva"))
                nombre = Convert.ToString(padmin("nombre"))
                Me.id = Convert.ToInt32(padmin("id"))
                ' The assignments above marked every column modified; clearing the flags keeps a
                ' freshly loaded object from being written back by update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
#End Region
    ''' <summary>
    ''' Loads the type row from the database on every call. Example: a type whose lleva_iva is True
    ''' returns the session rate Sesion.iva, otherwise 0; Integer.MinValue loads nothing, lleva_iva
    ''' stays False and the result is 0.
    ''' </summary>
    Public Shared Function iva(ByVal id_tipo As Integer) As Decimal
        Dim t As TipoDocumento = New TipoDocumento(id_tipo)
        If t.lleva_iva = True Then
            Return Sesion.iva
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Process-wide cache for lista_ventas, kept with the change count of tipos_documento that was
    ''' current when it was filled.
    ''' </summary>
    Private Shared listaVentas As DataTable
    Private Shared cambiosListaVentas As Integer
    ''' <summary>
    ''' Returns the cached sales list unless the table's write statistics have moved. Only module
    ''' Ventas rows with id 1, 2, 30 or 31 are listed, sorted by orden.
    ''' </summary>
    Public Shared Function lista_ventas() As DataTable
        Dim sql As String = String.Format( _
            "SELECT	 id, " & _
            "		 nombre " & _
            "FROM	 tipos_documento " & _
            "WHERE   modulo= 'Ventas'" & _
            "  AND id IN (1,2,30,31) " & _
            "ORDER BY orden" _
        )
        ' Sums the inserts, updates and deletes PostgreSQL has counted for tipos_documento, with
        ' COALESCE turning a null sum into 0. Example: cached count 40, one row updated since, the
        ' query returns 41, so the list is read again and 41 is stored.
        Dim cambios As Integer = nz_integer(Query.scalar( _
            "select COALESCE(n_tup_ins + " & _
            "n_tup_upd + " & _
            "n_tup_del, 0) AS cambios " & _
            "FROM pg_stat_user_tables " & _
            "WHERE schemaname='public' " & _
            "AND relname='tipos_documento'"))
        ' While the cache is empty the list is always read; after that it is reused until the
        ' count differs.
        If IsNothing(listaVentas) Then
            listaVentas = Query.tabla(sql, "tabla")
            cambiosListaVentas = cambios
        Else
            If cambios <> cambiosListaVentas Then
                cambiosListaVentas = cambios
                listaVentas = Query.tabla(sql, "tabla")
            End If
        End If
        Return listaVentas
    End Function


    ''' <summary>
    ''' No module filter and no caching: ids 3, 4 and 14 are read from the database on every call.
    ''' </summary>
    Public Shared Function lista_compras() As DataTable
        Return Query.tabla("SELECT id, nombre FROM tipos_documento WHERE id IN (3,4,14) ORDER BY orden", "tabla")
    End Function

    Public Shared Function lista_notas_compras() As DataTable
        Return Query.tabla(sql_lista("Notas Proveedores"), "tabla")
    End Function

    ''' <summary>
    ''' Builds the id/name query for one module; the module name passes through fix before it takes
    ''' the place of {0} in the SQL text.
    ''' </summary>
    Private Shared Function sql_lista(modulo As String) As String
        Dim sql As String = String.Format( _
            "SELECT	 id, " & _
            "		 nombre " & _
            "FROM	 tipos_documento " & _
            "WHERE   modulo={0} " & _
            "ORDER BY orden", _
            fix(modulo, True, False))
        Return sql
    End Function

    ''' <summary>
    ''' Lists every type labelled with its module; for example a row nombre Factura, modulo Ventas
    ''' shows as 'Factura (Ventas)'. In PostgreSQL || gives NULL when either side is NULL, so a row
    ''' with no modulo gets a null label.
    ''' </summary>
    Public Shared Function lista() As DataTable
        Return Query.tabla("SELECT id, nombre || ' (' || modulo || ')' AS nombre FROM tipos_documento ORDER BY orden", "tabla")
    End Function

    ''' <summary>
    ''' The four sales kinds take their names from SerieVenta.Tipos so they match what desdeNombre
    ''' accepts; the rest are fixed Spanish labels. Any kind not listed, for example FacturaCompra,
    ''' gives String.Empty.
    ''' </summary>
    Public Shared Function nombre_tipo(ByVal tipo As TiposDocumento) As String
        Select Case tipo
            Case TiposDocumento.FacturaVenta
                Return SerieVenta.Tipos.Factura
            Case TiposDocumento.ReciboVenta
                Return SerieVenta.Tipos.Recibo
            Case TiposDocumento.FYDUCA
                Return SerieVenta.Tipos.FYDUCA
            Case TiposDocumento.DTO2989
                Return SerieVenta.Tipos.DTO2989
            Case TiposDocumento.Cheque
                Return "Cheque"
            Case TiposDocumento.CreditoBanco
                Return "Crédito"
            Case TiposDocumento.DebitoBanco
                Return "Débito"
            Case TiposDocumento.Deposito
                Return "Depósito"
            Case TiposDocumento.Poliza
                Return "Póliza"
            Case TiposDocumento.NotaCreditoCompra
                Return "Nota de Crédito"
            Case TiposDocumento.NotaDebitoCompra
                Return "Nota de Débito"
            Case TiposDocumento.Cotizacion
                Return "Cotización"
            Case TiposDocumento.VentaDolares
                Return "Venta en dólares"
            Case TiposDocumento.CompraDolares
                Return "Compra en dólares"
            Case TiposDocumento.FacturaEspecial
                Return "Factura Especial"
            Case TiposDocumento.OrdenCompra
                Return "Orden de Compra"
            Case Else
                Return String.Empty
        End Select
    End Function

    ''' <summary>
    ''' Reverse of the SerieVenta.Tipos names used by nombre_tipo, plus NotaCredito, which
    ''' nombre_tipo does not produce. An unknown name returns Nothing, which as an enum is the value
    ''' 0.
    ''' </summary>
    Public Shared Function desdeNombre(ByVal tipo As String) As TiposDocumento
        Select Case tipo
            Case SerieVenta.Tipos.Factura
                Return TiposDocumento.FacturaVenta
            Case SerieVenta.Tipos.Recibo
                Return TiposDocumento.ReciboVenta
            Case SerieVenta.Tipos.FYDUCA
                Return TiposDocumento.FYDUCA
            Case SerieVenta.Tipos.DTO2989
                Return TiposDocumento.DTO2989
            Case SerieVenta.Tipos.NotaCredito
                Return TiposDocumento.NotaCreditoVenta
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Takes a plain Integer and compares it with the enum values. A type not listed, such as
    ''' Cheque or Deposito, falls out of the Select and returns the Boolean default, False.
    ''' </summary>
    Public Shared Function es_fiscal(ByVal tipo As Integer) As Boolean
        Select Case tipo
            Case TiposDocumento.FacturaCompra
                Return True
            Case TiposDocumento.ReciboCompra
                Return False
            Case TiposDocumento.FacturaVenta
                Return True
            Case TiposDocumento.ReciboVenta
                Return False
            Case TiposDocumento.FYDUCA
                Return True
            Case TiposDocumento.DTO2989
                Return True
            Case TiposDocumento.NotaCreditoVenta
                Return True
            Case TiposDocumento.NotaCreditoCompra
                Return True
            Case TiposDocumento.NotaDebitoCompra
                Return True
            Case TiposDocumento.FacturaEspecial
                Return True
            Case TiposDocumento.RetencionIvaRecibida
                Return True
            Case TiposDocumento.PolizaImportacion
                Return True
            Case TiposDocumento.RetencionIvaEmitida
                Return True
            Case TiposDocumento.RetencionIsrRecibida
                Return True
            Case TiposDocumento.RetencionIsrEmitida
                Return True
            Case TiposDocumento.BoletaSueldo
                Return True
            Case TiposDocumento.OrdenCompra
                Return False
            Case TiposDocumento.CompraDolares
                Return False
            Case TiposDocumento.Cotizacion
                Return False
            Case TiposDocumento.VentaDolares
                Return False
            Case TiposDocumento.RetencionISRNoResidentes
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Both parameters are untyped and converted at use, so tipo_doc must convert to Integer.
    ''' Builds the accounting-side object for the id; kinds with no accounting object here, such as
    ''' Cotizacion, OrdenCompra or VentaDolares, return Nothing.
    ''' </summary>
    Public Shared Function get_documento_conta(ByVal id, ByVal tipo_doc) As IPoliza
        Select Case CInt(tipo_doc)
            Case TiposDocumento.FacturaCompra, TiposDocumento.ReciboCompra, _
            TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                Return New Compra(id)
            Case TiposDocumento.NotaCreditoVenta
                Return New NotaVenta(id)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, _
            TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                Return New Venta(id)
            Case TiposDocumento.Deposito, TiposDocumento.Cheque
                Return New Transaccion(id)
            Case TiposDocumento.CreditoBanco, TiposDocumento.DebitoBanco
                Return New Transaccion(id)
            Case TiposDocumento.Poliza
                Return New Poliza(id)
            Case TiposDocumento.RetencionIvaRecibida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIvaEmitida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIsrRecibida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIsrEmitida
                Return New Retencion(id)
            Case TiposDocumento.RetencionISRNoResidentes
                Return New Retencion(id)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                Return New NotaCompra(id)
            Case TiposDocumento.CompraDolares
                Return New CompraDolares(id)
            Case TiposDocumento.BoletaSueldo
                Return New BoletaSueldo(id)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' Two-stage lookup: the kind name first, then the type id. A name matching none of the named
    ''' kinds falls through the empty Case Else to the id-based Select, which covers the kinds of
    ''' get_documento_conta plus Cotizacion and OrdenCompra.
    ''' </summary>
    Public Shared Function get_documento(ByVal id, ByVal tipo, ByVal tipo_doc) As IOperable
        Select Case CStr(tipo)
            ' Each Case builds an instance with Integer.MinValue only to read its tipo string, so
            ' the names to match come from the classes themselves.
            Case New Ajuste(Integer.MinValue).tipo
                Return New Ajuste(id)
            Case New ReciboCaja(Integer.MinValue).tipo
                Return New ReciboCaja(id)
            Case New ReciboConsignacion(Integer.MinValue).tipo
                Return New ReciboConsignacion(id)
            Case New DevolucionConsignacion(Integer.MinValue).tipo
                Return New DevolucionConsignacion(id)
            Case New HojaTrabajo(Integer.MinValue).tipo
                Return New HojaTrabajo(id)
            Case New SalidaBodega(Integer.MinValue).tipo
                Return New SalidaBodega(id)
            Case New MovimientoBodega(Integer.MinValue).tipo
                Return New MovimientoBodega(id)
            Case New EntregaVenta(Integer.MinValue).tipo
                Return New EntregaVenta(id)
            Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                Return New BoletaSueldoAnticipo(id)
            Case New PrestamoTerceros(Integer.MinValue).tipo
                Return New PrestamoTerceros(id)
            ' These three kind names have no class of their own to read from, so they are matched
            ' as literals, and all three open a BoletaAusencia.
            Case "Boleta de Vacaciones", "Boleta de Licencia IGSS", _
            "Boleta de Suspensión IGSS"
                Return New BoletaAusencia(id)
            Case New ReciboPrestamoTerceros(Integer.MinValue).tipo
                Return New ReciboPrestamoTerceros(id)
            Case Else
        End Select
        Select Case CInt(tipo_doc)
            Case TiposDocumento.FacturaCompra, TiposDocumento.ReciboCompra, _
            TiposDocumento.PolizaImportacion, TiposDocumento.FacturaEspecial
                Return New Compra(id)
            Case TiposDocumento.NotaCreditoVenta
                Return New NotaVenta(id)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta, _
            TiposDocumento.FYDUCA, TiposDocumento.DTO2989
                Return New Venta(id)
            Case TiposDocumento.Deposito, TiposDocumento.Cheque
                Return New Transaccion(id)
            Case TiposDocumento.CreditoBanco, TiposDocumento.DebitoBanco
                Return New Transaccion(id)
            Case TiposDocumento.Poliza
                Return New Poliza(id)
            Case TiposDocumento.RetencionIvaRecibida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIvaEmitida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIsrRecibida
                Return New Retencion(id)
            Case TiposDocumento.RetencionIsrEmitida
                Return New Retencion(id)
            Case TiposDocumento.RetencionISRNoResidentes
                Return New Retencion(id)
            Case TiposDocumento.NotaCreditoCompra, TiposDocumento.NotaDebitoCompra
                Return New NotaCompra(id)
            Case TiposDocumento.Cotizacion
                Return New Cotizacion(id)
            Case TiposDocumento.CompraDolares
                Return New CompraDolares(id)
            Case TiposDocumento.OrdenCompra
                Return New OrdenCompra(id)
            Case TiposDocumento.BoletaSueldo
                Return New BoletaSueldo(id)
            Case Else
                Return Nothing
        End Select
    End Function

    ''' <summary>
    ''' The document of a row of the bank-link lists (doc, tipodoc, tipodoc_nombre), found as
    ''' get_documento finds it; Nothing for a kind that is not paid or collected through the bank.
    ''' </summary>
    Public Shared Function get_documento_asociable_transaccion(ByVal id, ByVal tipodoc, ByVal tipodoc_nombre) As IAsociableConTransaccion
        ' get_documento takes the name before the type id, so the last two arguments are passed in
        ' swapped order. TryCast turns a found document that lacks IAsociableConTransaccion into
        ' Nothing.
        Return TryCast(get_documento(id, tipodoc_nombre, tipodoc), IAsociableConTransaccion)
    End Function

    ''' <summary>
    ''' Checks the session's permitted tasks for a document given by type id; tipo must convert to
    ''' TiposDocumento, and any type not listed, FacturaEspecial included, is denied.
    ''' </summary>
    Public Shared Function permitido(ByVal tipo, ByVal id) As Boolean
        Select Case CType(tipo, TiposDocumento)
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion
                ' Purchases and expenses share these type ids, so the row is loaded to tell them
                ' apart: es_compra selects the Compras task, anything else the Gastos task.
                Dim tempCompra As New Compra(id)
                If tempCompra.es_compra = True Then
                    Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Compras)
                End If
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Gastos)
            Case TiposDocumento.NotaCreditoVenta
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.NotasVentas)
            Case TiposDocumento.Deposito, TiposDocumento.Cheque, _
            TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.TransaccionesBancos) _
                OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CuentasBancos)
            Case TiposDocumento.Poliza
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.PolizasContables)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) _
                OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral)
            Case TiposDocumento.RetencionIvaRecibida, TiposDocumento.RetencionIsrRecibida, TiposDocumento.RetencionISRNoResidentes
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesRecibidas)
            Case TiposDocumento.RetencionIsrEmitida, TiposDocumento.RetencionIvaEmitida
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.RetencionesEmitidas)
            Case TiposDocumento.CompraDolares
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.ComprasDolares)
            Case TiposDocumento.VentaDolares
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.VentasDolares)
            Case TiposDocumento.BoletaSueldo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)
            Case TiposDocumento.ReciboCaja
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) Or Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' For documents known by name alone (the names get_documento matches before the type id): the
    ''' task that handles that kind. Any other name is denied.
    ''' </summary>
    Public Shared Function permitidoNombre(ByVal nombre) As Boolean
        Select Case CStr(nombre)
            Case New Ajuste(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Ajustes)
            Case New ReciboCaja(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.Caja) _
                OrElse Sesion.permitidos.tareaPermitida(Tarea.Tareas.CajaGeneral)
            Case New ReciboConsignacion(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.RecibosConsignacion)
            Case New DevolucionConsignacion(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.DevolucionesConsignacion)
            Case New HojaTrabajo(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.HojasTrabajo)
            Case New SalidaBodega(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.SalidasBodega)
            Case New MovimientoBodega(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.MovimientosBodega)
            Case New BoletaSueldoAnticipo(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos)
            Case New PrestamoTerceros(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.PrestamosTerceros)
            ' Unlike get_documento, which sends all three absence kinds to BoletaAusencia,
            ' vacation slips are checked against their own task and the two IGSS slips against
            ' another.
            Case "Boleta de Vacaciones"
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasVacaciones)
            Case "Boleta de Licencia IGSS", "Boleta de Suspensión IGSS"
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasIGSS)
            Case New ReciboPrestamoTerceros(Integer.MinValue).tipo
                Return Sesion.permitidos.tareaPermitida(Tarea.Tareas.ReciboPrestamoTerceros)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' Builds the edit form for a document, or returns Nothing for a type with no form here, such
    ''' as RetencionIvaEmitida or Cotizacion. id is converted to Integer once and reused by every
    ''' branch.
    ''' </summary>
    Public Shared Function editar(ByVal tipo, ByVal id) As Gui.FormEdicion
        Dim idDoc As Integer = id
        Select Case CType(tipo, TiposDocumento)
            Case TiposDocumento.FacturaVenta, TiposDocumento.ReciboVenta
                Return New Gui.EditarVentaOperacion(idDoc, False)
            Case TiposDocumento.ReciboCompra, TiposDocumento.FacturaCompra, TiposDocumento.PolizaImportacion
                ' Same purchase/expense split as permitido: the row is loaded, and es_compra
                ' chooses EditarCompra over EditarGasto.
                Dim tempCompra As New Compra(idDoc)
                If tempCompra.es_compra = True Then
                    Return New Gui.EditarCompra(idDoc)
                End If
                Return New Gui.EditarGasto(idDoc)
            Case TiposDocumento.FacturaEspecial
                Return New Gui.EditarFacturaEspecial(idDoc)
            Case TiposDocumento.NotaCreditoVenta
                Return New Gui.EditarNotaVenta(idDoc)
            Case TiposDocumento.Deposito, TiposDocumento.Cheque, _
            TiposDocumento.DebitoBanco, TiposDocumento.CreditoBanco
                Return New Gui.EditarTransaccion(idDoc)
            Case TiposDocumento.Poliza
                Return New Gui.EditarPoliza(idDoc)
            Case TiposDocumento.RetencionIvaRecibida
                Return New Gui.EditarRetencion(idDoc, False)
            Case TiposDocumento.RetencionIsrRecibida
                Return New Gui.EditarRetencionIsr(idDoc)
            Case TiposDocumento.RetencionIsrEmitida
                Return New Gui.EditarRetencionIsrEmitida(idDoc)
            Case TiposDocumento.RetencionISRNoResidentes
                Return New Gui.EditarRetencionIsrNoResidentes(idDoc)
            Case TiposDocumento.CompraDolares
                Return New Gui.EditarCompraDolares(idDoc)
            Case TiposDocumento.BoletaSueldo
                Return New Gui.EditarBoletaSueldo(idDoc)
            Case TiposDocumento.ReciboCaja
                Return New Gui.EditarReciboCaja(idDoc)
            Case Else
                Return Nothing
        End Select
    End Function
End Class
