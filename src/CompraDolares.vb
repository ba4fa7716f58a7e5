' Represents a purchase in dollars stored in public.compras_dolares and lets it take part in the
' IPoliza, IAsociableConTransaccion and IOperable workflows. Every setter mirrors its value into a
' PropAdmin column map, and insert, update and delete push that map through a per-instance
' connection after checking MesAbierto for the relevant date. Totals, line counts and associated
' amounts are not cached: each read runs a fresh query against lineas_partidas_compras_dolares or
' a resource query, so repeated reads cost repeated round trips. Shared functions build search and
' payables report tables from resource queries.
Imports Npgsql
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class CompraDolares
    Implements IPoliza
    Implements IAsociableConTransaccion
    Implements IOperable

    Dim padmin As Pg.PropAdmin
    Dim c As New NpgsqlConnection(ConnString.ConString)

#Region "Definición de Propiedades"
    ''' <summary>
    ''' Key drawn from compras_dolares_id_seq. This single property backs id in all three
    ''' interfaces, so callers going through any of them see the same value.
    ''' </summary>
    <Prop("id", "int4", PrimaryKey:=True, Autoincrement:=True,
            Secuencia:="compras_dolares_id_seq")>
    Property id As Integer Implements IOperable.id, IPoliza.id, IAsociableConTransaccion.id
    Set(ByVal value As Integer)
        padmin("id") = value
        _id = value
    End Set
    Get
        Return _id
    End Get
    End Property

    <Prop("usuario", "varchar")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    <Prop("nombre", "varchar")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Prop("apertura", "bool")>
    Public Property apertura As Boolean
        Get
            Return _apertura
        End Get
        Set(ByVal value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property

    <Prop("fiscal", "bool")>
    Public Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(ByVal value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property

    <Prop("serie", "varchar")>
    Public Property serie As String
        Get
            Return _serie
        End Get
        Set(ByVal value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    <Prop("fecha_operacion", "date")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    <Prop("empresa", "int4")>
    Public Property empresa As Integer
        Get
            Return _empresa
        End Get
        Set(ByVal value As Integer)
            padmin("empresa") = value
            _empresa = value
        End Set
    End Property

    <Prop("tipo_documento", "int4")>
    Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(ByVal value As Integer)
            padmin("tipo_documento") = value
            _tipo_documento = value
        End Set
    End Property

    <Prop("vence", "int4")>
    Public Property vence As Integer
        Get
            Return _vence
        End Get
        Set(ByVal value As Integer)
            padmin("vence") = value
            _vence = value
        End Set
    End Property

    <Prop("retencion_isr", "int4")>
    Public Property retencion_isr As Integer
        Get
            Return _retencion_isr
        End Get
        Set(ByVal value As Integer)
            padmin("retencion_isr") = value
            _retencion_isr = value
        End Set
    End Property

    <Prop("concepto", "varchar")>
    Public Property concepto As String
        Get
            Return _concepto
        End Get
        Set(ByVal value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property

    <Prop("anulado", "bool")>
    Public Property anulado As Boolean
        Get
            Return _anulado
        End Get
        Set(ByVal value As Boolean)
            padmin("anulado") = value
            _anulado = value
        End Set
    End Property

#End Region
#Region "Operaciones"


#End Region

#Region "Implementación interface IPoliza"


    <Prop("monto", "numeric")>
    Property monto As Decimal Implements IPoliza.monto
        Set(ByVal Value As Decimal)
            padmin("monto") = Value
            _monto = Value
        End Set
        Get
            Return _monto
        End Get
    End Property

    Property impresa As Boolean Implements IPoliza.impresa
        Set(ByVal value As Boolean)

        End Set
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Setting fecha also moves fecha_contable to the same date, so the accounting date follows the
    ''' issue date unless fecha_contable is assigned afterwards.
    ''' </summary>
    <Prop("fecha_emision", "date")>
    Property fecha As Date Implements IAsociableConTransaccion.fecha
        Set(ByVal value As Date)
            padmin("fecha") = value
            fecha_contable = value
            _fecha_emision = value
        End Set
        Get
            Return _fecha_emision
        End Get
    End Property

    <Prop("fecha_contable", "date")>
    Property fecha_contable As Date Implements IPoliza.fecha_contable
        Set(ByVal value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
        Get
            Return _fecha_contable
        End Get
    End Property

    ''' <summary>
    ''' nuevo picks the placeholder wording used before the purchase is saved. Both forms append
    ''' numero as it stands, so a Nothing number leaves just the prefix.
    ''' </summary>
    ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva compra en dólares >: " & numero
            Else
                Return "Compra en Dólares No." & numero
            End If
        End Get
    End Property

    ReadOnly Property titulo As String Implements IAsociableConTransaccion.titulo
        Get
            Return titulo(False)
        End Get
    End Property

    ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la compra en dólares"
        End Get
    End Property

    ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Compra en dólares"
        End Get
    End Property

    <Prop("numero", "varchar")>
    Property numero As String Implements IOperable.numero
        Set(ByVal value As String)
            padmin("numero") = value
            _numero = value
        End Set
        Get
            Return _numero
        End Get
    End Property

    ''' <summary>
    ''' Loads the TipoDocumento row on every read, then joins its abbreviation, a space, and serie
    ''' directly followed by numero. For example, serie A and numero 15 give the abbreviation
    ''' followed by A15.
    ''' </summary>
    ReadOnly Property numero_completo As String
        Get
            Dim td As New TipoDocumento(tipo_documento)
            Return td.abreviatura & " " & serie & numero
        End Get
    End Property

    ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
        Get
            ' Sums the debit column of this purchase's lines on every read. id is concatenated
            ' into the SQL, so a purchase not yet inserted queries padre=0.
            Return nz_decimal(Query.scalar("SELECT SUM(debe) FROM lineas_partidas_compras_dolares WHERE padre=" & id))
        End Get
    End Property

    ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber
        Get
            Return nz_decimal(Query.scalar("SELECT SUM(haber) FROM lineas_partidas_compras_dolares WHERE padre=" & id))
        End Get
    End Property

    ReadOnly Property saldo As Decimal Implements IPoliza.saldo
        Get
            ' Each total runs its own query, so saldo costs two round trips. A positive result
            ' means debits exceed credits.
            Return total_debe - total_haber
        End Get
    End Property

    ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
        Get
            Return nz_integer(Query.scalar("SELECT COUNT(id) FROM lineas_partidas_compras_dolares WHERE padre=" & id))
        End Get
    End Property

    ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
        Get
            ' Totals are read once into locals, so the comparison costs two queries instead of up
            ' to four. The result is the shortfall on the debit side: debe 100 and haber 150 give
            ' 50, while debe 150 and haber 100, or equal totals, give 0.
            Dim tdeb As Decimal = total_debe
            Dim thab As Decimal = total_haber
            If tdeb = thab Then
                Return 0
            ElseIf tdeb > thab Then
                Return 0
            Else
                Return thab - tdeb
            End If
        End Get
    End Property


    ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
        Get
            ' Mirror of diferencia_debe for the credit side: debe 150 and haber 100 give 50, while
            ' equal totals or a credit surplus give 0.
            Dim tdeb As Decimal = total_debe
            Dim thab As Decimal = total_haber
            If thab = tdeb Then
                Return 0
            ElseIf thab > tdeb Then
                Return 0
            Else
                Return tdeb - thab
            End If
        End Get
    End Property

    ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property

    ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            ' The id is passed through fix before being formatted into the resource query, and the
            ' scalar result is read as a Boolean via nz_boolean.
            Return nz_boolean(Query.scalar(String.Format(My.Resources.Resources.qry_compra_dolares_tiene_transacciones, fix(Me.id, True, False))))
        End Get
    End Property

    ReadOnly Property transacciones_asociadas As DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            Return Query.tabla(String.Format(My.Resources.Resources.qry_transacciones_asociadas_compra_dolares, fix(Me.id, True, False)), "tabla")
        End Get
    End Property

    ReadOnly Property mensaje_transacciones_asociadas As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            Dim msg As String = String.Empty
            ' Expects each associated-transaction row to carry a description in column 0 and a
            ' date in column 1. The date is parsed from its string form, so a value Date.Parse
            ' cannot read throws here. Each transaction becomes one line with its date shown
            ' day/month/year in parentheses.
            For Each mrow As DataRow In transacciones_asociadas.Rows
                Dim tx As String = nz_string(mrow(0))
                Dim fe As Date = Date.Parse(CStr(mrow(1)))
                msg &= tx & " (" & fe.ToString("dd/MM/yyyy") & ")" & vbCrLf
            Next
            Return msg
        End Get
    End Property

    ''' <summary>
    ''' The tipos_documento id under which asociar_con_transaccion knows this document (Nothing
    ''' where the kind has none and it is found by its name, IAsociableConTransaccion.tipodoc_nombre).
    ''' </summary>
    Private ReadOnly Property tipodoc_asociable As Integer? Implements IAsociableConTransaccion.tipodoc
        Get
            ' Widens tipo_documento to Integer?, so this class always supplies a number, never
            ' Nothing.
            Return tipo_documento
        End Get
    End Property

    ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            ' Amount already tied to bank transactions, recomputed by query on every read.
            Return nz_decimal(Query.scalar(String.Format(My.Resources.Resources.qry_total_abonado_compra_dolares, id)))
        End Get
    End Property

    ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            ' Remaining amount to associate, re-running the asociado query on each read. For
            ' example, monto 1000 with 400 associated gives 600.
            Return monto - asociado
        End Get
    End Property

    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return monto
        End Get
    End Property

    Sub delete() Implements IOperable.delete
        ' delete checks the month of fecha_contable, whereas insert and update check fecha. The
        ' two differ once fecha_contable has been set on its own after fecha.
        If Not MesAbierto.permitido(fecha_contable) Then
            Throw New MesCerradoException
        End If
        ' A purchase with associated bank transactions cannot be removed. The exception text lists
        ' each one with its date so the user can see what blocks the deletion.
        If tiene_transacciones Then
            Throw New Exception(String.Format("No se puede eliminar {0} " & _
                              "porque tiene las siguientes transacciones bancarias asociadas: " & vbCrLf & _
                              mensaje_transacciones_asociadas, singular & " " & numero))
        End If
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try

    End Sub

    Sub insert()
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads the sequence-generated key back, so later update and delete address the new
            ' row.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Variant for a caller that already holds an open connection: it neither opens nor closes cn,
    ''' so the caller decides the connection's lifetime and can share it with other statements.
    ''' </summary>
    Sub insert(ByVal cn As NpgsqlConnection)
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        padmin.insert(cn, False)
        id = padmin("id")
    End Sub

    Sub update()
        ' When nothing has changed, neither the month check nor the round trip happens.
        If padmin.dirty Then
            If Not MesAbierto.permitido(fecha) Then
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

    Public Shared Function busqueda(ByVal buscar As String) As DataTable
        ' A Nothing search becomes empty, and single quotes are doubled so the text stays inside
        ' the SQL string literal; d'agua becomes d''agua.
        Return Query.tabla(String.Format(My.Resources.Resources.qry_busqueda_compras_dolares, If(buscar, "").Replace("'", "''")), "tabla")
    End Function
    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' Permission is checked before the edit form is built, so a user without the
        ' ComprasDolares task never receives the form.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ComprasDolares) Then Throw New Exception("No tiene permitido editar Compras en Dólares.")
        Return New Gui.EditarCompraDolares(id)
    End Function
#End Region
    Public Shared Function cuentas_por_pagar(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format(My.Resources.Resources.qry_cuentas_por_pagar_dolares, fix(al, True, False)), "tabla")
    End Function

    Public Shared Function cuentas_por_pagar_detallado(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Query.tabla(String.Format(My.Resources.Resources.qry_cuentas_por_pagar_detallado_dolares, fix(al, True, False)), "tabla")
    End Function
    Public Shared Function cuentas_por_pagar_integrado(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataSet
        ' Builds a two-table DataSet for a master-detail report, naming the first result
        ' Encabezado and the second Detalle. Both queries are formatted with the al date.
        Dim ds As New DataSet("Encabezado")
        Dim tabla As DataTable = Query.tabla(String.Format(My.Resources.Resources.qry_cuentas_por_pagar_integrado_dolares, fix(al, True, False)), "tabla")
        tabla.TableName = "Encabezado"
        ds.Tables.Add(tabla)
        Dim tabla2 As DataTable = Query.tabla(String.Format(My.Resources.Resources.qry_cuentas_por_pagar_integrado_detalle_dolares, fix(al, True, False)), "tabla")
        tabla2.TableName = "Detalle"
        ds.Tables.Add(tabla2)
        ' Add relationship between these two tables. 
        Dim dtEncabezado As DataTable = ds.Tables("Encabezado")
        Dim dtDetalle As DataTable = ds.Tables("Detalle")
        ' Links the tables on their compra columns. Passing False creates no constraints, so
        ' detail rows whose compra is absent from Encabezado are kept rather than rejected.
        ds.Relations.Add(New DataRelation("PagosCompras", dtEncabezado.Columns("compra"), dtDetalle.Columns("compra"), False))
        Return ds
    End Function


    Public Shared Function detalle_por_proveedor(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Unlike the payables reports, this query is formatted with both the del and al dates.
        Return Query.tabla(String.Format(My.Resources.Resources.qry_compras_dolares_por_proveedor, fix(del, True, False), fix(al, True, False)), "tabla")
    End Function

#Region "Operaciones de Lineas de Compra"

    Public Function reader_lineas() As NpgsqlDataReader Implements IPoliza.reader_lineas
        Return Query.reader(String.Format(My.Resources.Resources.qry_lineas_partida_compra_dolares, fix(id, True, False)))
    End Function

    Public Function new_linea(Optional ByVal id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        ' The id goes straight to LineaPartidaComprasDolares, keeping Integer.MinValue as the
        ' default for a line not yet stored.
        Return New LineaPartidaComprasDolares(id)
    End Function

    Public Sub generar_lineas() Implements IPoliza.generar_lineas
        ' No aplica por el momento.
    End Sub

    Sub generar_lineas_banco(ByVal id_transaccion As Integer, id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
        ' No aplica por el momento.
    End Sub

    Private Sub generar_contra_partida(ByVal linea As ILineaPoliza)
        ' No aplica por el momento.
    End Sub
#End Region

#Region "Constructores"
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.new()
        padmin = New Pg.PropAdmin(Me, "compras_dolares", "public")
        ' Integer.MinValue marks a new purchase. It gets the CompraDolares document type, fiscal
        ' True, vence 0 and anulado False, and id stays 0 until insert.
        If id = Integer.MinValue Then
            tipo_documento = TiposDocumento.CompraDolares
            fiscal = True
            vence = 0
            anulado = False
        Else
            Try
                c.Open()
                ' The key goes into padmin before cargar, so padmin holds the row being requested.
                Me.id = id
                padmin.cargar(c)
                'Generado
                Me.id = Convert.ToInt32(padmin("id"))
                usuario = Convert.ToString(padmin("usuario"))
                nombre = Convert.ToString(padmin("nombre"))
                ' fecha is copied before fecha_contable because its setter also overwrites
                ' fecha_contable. The later fecha_contable assignment then restores the stored
                ' accounting date; reversing the order would leave the accounting date equal to
                ' the issue date.
                fecha = Convert.ToDateTime(padmin("fecha"))
                apertura = Convert.ToBoolean(padmin("apertura"))
                fiscal = Convert.ToBoolean(padmin("fiscal"))
                serie = Convert.ToString(padmin("serie"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                empresa = Convert.ToInt32(padmin("empresa"))
                tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                monto = Convert.ToDecimal(padmin("monto"))
                vence = Convert.ToInt32(padmin("vence"))
                numero = Convert.ToString(padmin("numero"))
                concepto = Convert.ToString(padmin("concepto"))
                fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                anulado = Convert.ToBoolean(padmin("anulado"))
                retencion_isr = Convert.ToInt32(padmin("retencion_isr"))
                'FinGenerado
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If

    End Sub
#End Region


    Function nueva_linea(porAsociarTransaccion As Decimal, esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        ' Builds an unsaved association row pointing at this purchase.
        Dim objLinea As New TransaccionCompraDolares(Integer.MinValue)
        objLinea.compra = id
        ' With esCero, the whole remaining amount is assigned. Otherwise the smaller of what is
        ' left here and porAsociarTransaccion is used: 500 left here with 300 offered gives 300,
        ' and with 800 offered gives 500. Each read of por_asociar re-queries asociado.
        If esCero Then
            objLinea.monto = por_asociar
        Else
            If por_asociar > porAsociarTransaccion Then
                objLinea.monto = porAsociarTransaccion
            Else
                objLinea.monto = por_asociar
            End If
        End If
        Return objLinea
    End Function

    Function linea(id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionCompraDolares(id)
    End Function

    Private Sub insertar_linea(ByVal linea As ILineaPoliza, ByVal cuenta_contable As Integer, _
                               Optional ByVal debe As Decimal = 0, Optional ByVal haber As Decimal = 0)
        ' Integer.MinValue as the account means no account, and the line is not inserted at all.
        If cuenta_contable <> Integer.MinValue Then
            ' Amounts are rounded to cents with banker's rounding before saving: 2.345 becomes
            ' 2.34 and 2.355 becomes 2.36.
            linea.debe = Decimal.Round(debe, 2, System.MidpointRounding.ToEven)
            linea.haber = Decimal.Round(haber, 2, System.MidpointRounding.ToEven)
            linea.cuenta_contable = cuenta_contable
            linea.insert()
        End If
    End Sub

    Private _id As Integer
    Private _numero As String
    Private _fecha_emision As Date
    Private _fecha_contable As Date
    Private _monto As Decimal
    Private _usuario As String
    Private _nombre As String
    Private _apertura As Boolean
    Private _fiscal As Boolean
    Private _serie As String
    Private _fecha_operacion As Date
    Private _empresa As Integer
    Private _tipo_documento As Integer
    Private _vence As Integer
    Private _retencion_isr As Integer
    Private _concepto As String
    Private _anulado As Boolean
End Class
