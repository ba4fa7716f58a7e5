''' <summary>
''' A supplier credit or debit note (tipos 12 and 13) in notas_compras. Its amount is the sum of
''' the purchases it is linked to (lineas_notas_compras), kept by actualizar_monto. Like every other
''' document it carries its journal entry (lineas_partidas_notas_compras), a split into projects
''' (notas_compras_proyectos) and an attached PDF.
''' </summary>
Public Class NotaCompra
    Implements IOperable, IPoliza, IRepartibleEnProyectos, IConImagen, IImportableXls

    ''' <summary>
    ''' padmin is keyed by property name, not by the column in the Prop attribute: emision holds
    ''' fecha_emision, idReferenciaContacto holds proveedor and rubro holds rubro_proyecto. Every
    ''' setter and the loading constructor use those same keys, so renaming a property means
    ''' changing its key in both places.
    ''' </summary>
    Private padmin As Dal.Pg.PropAdmin
    ''' <summary>
    ''' This private connection is opened and closed around each load, insert, update and delete.
    ''' actualizar_monto and guardar use the caller's connection instead, and the Dal.Pg.Query calls
    ''' do not touch it.
    ''' </summary>
    Private c As New NpgsqlConnection(Dal.Pg.ConnString.ConString)

    Private _id As Integer
    Private _serie As String
    Private _numero As String
    Private _fecha_emision As Date
    Private _fecha_contable As Date
    Private _fecha_operacion As Date
    Private _usuario As String
    Private _tipo_documento As Integer
    Private _fiscal As Boolean
    Private _iva As Decimal
    Private _nit As String
    Private _nombre As String
    Private _concepto As String
    Private _monto As Decimal
    Private _empresa As Integer
    Private _proveedor As Integer
    Private _rubro_proyecto As Integer

    ''' <summary>
    ''' insert draws the id from documentos_id_seq and copies the generated value back through this
    ''' setter, which also writes it into padmin.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "documentos_id_seq")>
    Public Property id As Integer Implements IOperable.id, IPoliza.id, IRepartibleEnProyectos.id, IConImagen.id, IImportableXls.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property

    <Dal.Prop("serie", "varchar", False, False, "")>
    Public Property serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property

    <Dal.Prop("numero", "varchar", False, False, "")>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property

    <Dal.Prop("fecha_emision", "date", False, False, "")>
    Public Property emision As Date Implements IRepartibleEnProyectos.emision
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            ' The key here is emision, not the fecha_emision column, and the constructor reads it
            ' back under the same key.
            padmin("emision") = value
            _fecha_emision = value
        End Set
    End Property

    <Dal.Prop("fecha_contable", "date", False, False, "")>
    Public Property fecha_contable As Date Implements IPoliza.fecha_contable
        Get
            Return _fecha_contable
        End Get
        Set(value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property

    <Dal.Prop("fecha_operacion", "date", False, False, "")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    <Dal.Prop("usuario", "varchar", False, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    ''' <summary>
    ''' fiscal follows the document type, as in Compra and NotaVenta.
    ''' </summary>
    <Dal.Prop("tipo_documento", "int4", False, False, "")>
    Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(value As Integer)
            ' fiscal is derived before the field is stored, so setting tipo_documento always
            ' overwrites any fiscal value set earlier.
            padmin("tipo_documento") = value
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
    End Property

    <Dal.Prop("fiscal", "bool", False, False, "")>
    Public Property fiscal As Boolean
        Get
            Return _fiscal
        End Get
        Set(value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property

    <Dal.Prop("iva", "numeric", False, False, "")>
    Public Property iva As Decimal
        Get
            Return _iva
        End Get
        Set(value As Decimal)
            padmin("iva") = value
            _iva = value
        End Set
    End Property

    <Dal.Prop("nit", "varchar", False, False, "")>
    Public Property nit As String
        Get
            Return _nit
        End Get
        Set(value As String)
            padmin("nit") = value
            _nit = value
        End Set
    End Property

    <Dal.Prop("nombre", "varchar", False, False, "")>
    Public Property nombre As String
        Get
            Return _nombre
        End Get
        Set(value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property

    <Dal.Prop("concepto", "varchar", False, False, "")>
    Public Property concepto As String
        Get
            Return _concepto
        End Get
        Set(value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property

    <Dal.Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal Implements IPoliza.monto, IRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    <Dal.Prop("empresa", "int4", False, False, "")>
    Public Property empresa As Integer
        Get
            Return _empresa
        End Get
        Set(value As Integer)
            padmin("empresa") = value
            _empresa = value
        End Set
    End Property

    <Dal.Prop("proveedor", "int4", False, False, "")>
    Public Property idReferenciaContacto As Integer Implements IImportableXls.idReferenciaContacto
        Get
            Return _proveedor
        End Get
        Set(value As Integer)
            ' The key is idReferenciaContacto, but the column it fills is proveedor.
            padmin("idReferenciaContacto") = value
            _proveedor = value
        End Set
    End Property

    <Dal.Prop("rubro_proyecto", "int4", False, False, "")>
    Public Property rubro As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(value As Integer)
            padmin("rubro") = value
            _rubro_proyecto = value
        End Set
    End Property

    ''' <summary>
    ''' Integer.MinValue builds a new, unsaved credit note (the import of the tax portal's NCRE rows
    ''' sets no type); any other id loads that row.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New Dal.Pg.PropAdmin(Me, "notas_compras", "public")
        ' A new note has no row to load. monto and tipo_documento go through their setters so
        ' padmin carries them into the insert, and fiscal is derived from the type.
        If id = Integer.MinValue Then
            monto = 0
            tipo_documento = TiposDocumento.NotaCreditoCompra
            Return
        End If
        Try
            c.Open()
            ' The id has to be in padmin before cargar, because cargar reads the row for that id.
            Me.id = id
            padmin.cargar(c)
            serie = Convert.ToString(padmin("serie"))
            numero = Convert.ToString(padmin("numero"))
            emision = Convert.ToDateTime(padmin("emision"))
            fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
            fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
            usuario = Convert.ToString(padmin("usuario"))
            tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
            ' fiscal is loaded after tipo_documento, so the stored flag replaces the value that
            ' the tipo_documento setter derived.
            fiscal = Convert.ToBoolean(padmin("fiscal"))
            iva = Convert.ToDecimal(padmin("iva"))
            nit = Convert.ToString(padmin("nit"))
            nombre = Convert.ToString(padmin("nombre"))
            concepto = Convert.ToString(padmin("concepto"))
            monto = Convert.ToDecimal(padmin("monto"))
            empresa = Convert.ToInt32(padmin("empresa"))
            idReferenciaContacto = Convert.ToInt32(padmin("idReferenciaContacto"))
            rubro = Convert.ToInt32(padmin("rubro"))
            ' Loading went through the setters, which mark every property as changed. Resetting
            ' here means update skips a note that was loaded and then left untouched.
            padmin.reset_modificado()
        Finally
            c.Close()
        End Try
    End Sub

    Public ReadOnly Property es_credito As Boolean
        Get
            ' Only NotaCreditoCompra counts as credit here. Every other type, debit or not, gives
            ' False, which decides the sides in generar_lineas.
            Return tipo_documento = TiposDocumento.NotaCreditoCompra
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            ' Only NotaDebitoCompra gets the debit label, so any other type is labelled a credit
            ' note.
            If tipo_documento = TiposDocumento.NotaDebitoCompra Then Return "Nota de Débito Proveedor"
            Return "Nota de Crédito Proveedor"
        End Get
    End Property

    ''' <summary>
    ''' Default indexer: with serie "A" and numero "45", nota(True) gives "&lt; nueva nota de
    ''' crédito proveedor &gt;: 45" and nota(False) gives "Nota de Crédito Proveedor A-45".
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then Return String.Format("< nueva {0} >: {1}", tipo.ToLower, numero)
            Return tipo & " " & serie & "-" & numero
        End Get
    End Property

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la " & tipo.ToLower
        End Get
    End Property

    Public ReadOnly Property titulo_detalle As String Implements IPoliza.titulo_detalle
        Get
            Return "Detalle " & titulo(False)
        End Get
    End Property

    Private ReadOnly Property titulo_proyectos As String Implements IRepartibleEnProyectos.titulo
        Get
            Return "Proyectos " & titulo(False)
        End Get
    End Property

    Public ReadOnly Property labelText As String Implements IConImagen.labelText
        Get
            Return titulo(False)
        End Get
    End Property

    Public ReadOnly Property tabla As String Implements IConImagen.tabla
        Get
            Return "notas_compras"
        End Get
    End Property

    ''' <summary>
    ''' The IVA contained in the amount, at the note's rate: monto 1120 at 0.12 holds 120.00.
    ''' </summary>
    Public ReadOnly Property total_iva As Decimal
        Get
            If iva = 0 Then Return 0
            ' iva is a fraction, not a percentage. For monto 100 at 0.12, 100/1.12 = 89.2857…, so
            ' the result is 10.7142… rounded to 10.71; banker's rounding only matters at an exact
            ' half cent.
            Return Math.Round(monto - monto / (1 + iva), 2, MidpointRounding.ToEven)
        End Get
    End Property

    Public Property impresa As Boolean Implements IPoliza.impresa
        Get
            Return False
        End Get
        Set(value As Boolean)
        End Set
    End Property

    Public ReadOnly Property total_debe As Decimal Implements IPoliza.total_debe
        Get
            ' Nothing is cached: each read of this or total_haber runs a new query for the saved
            ' id.
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(debe) FROM lineas_partidas_notas_compras WHERE padre=" & fix(id, True)))
        End Get
    End Property

    Public ReadOnly Property total_haber As Decimal Implements IPoliza.total_haber
        Get
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(haber) FROM lineas_partidas_notas_compras WHERE padre=" & fix(id, True)))
        End Get
    End Property

    Public ReadOnly Property saldo As Decimal Implements IPoliza.saldo
        Get
            ' Positive when debits exceed credits, negative when credits exceed debits.
            Return total_debe - total_haber
        End Get
    End Property

    Public ReadOnly Property diferencia_debe As Decimal Implements IPoliza.diferencia_debe
        Get
            ' This is the amount missing on the debit side: debe 500 and haber 620 give 120. Each
            ' call runs both sum queries.
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber
            If h > d Then Return h - d
            Return 0
        End Get
    End Property

    Public ReadOnly Property diferencia_haber As Decimal Implements IPoliza.diferencia_haber
        Get
            Dim d As Decimal = total_debe
            Dim h As Decimal = total_haber
            If d > h Then Return d - h
            Return 0
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas As Integer Implements IPoliza.cantidad_lineas
        Get
            ' Counts journal lines, unlike total_lineas, which counts linked purchases.
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_partidas_notas_compras WHERE padre=" & fix(id, True)))
        End Get
    End Property

    ''' <summary>
    ''' Number of purchases the note is linked to.
    ''' </summary>
    Public ReadOnly Property total_lineas As Integer
        Get
            ' Counts rows in lineas_notas_compras, the purchases whose sum actualizar_monto writes
            ' into monto.
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_notas_compras WHERE nota_compra=" & fix(id, True)))
        End Get
    End Property

    Public ReadOnly Property dolarizado As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property total_asignado_a_proyectos As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            Return nz_decimal(Dal.Pg.Query.scalar("SELECT SUM(monto) FROM notas_compras_proyectos WHERE nota_compra=" & fix(id, True)))
        End Get
    End Property

    Public ReadOnly Property por_asignar_a_proyectos As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' monto 1000 with 750 already assigned gives 250. If the projects hold more than
            ' monto, the result is negative.
            Return monto - total_asignado_a_proyectos
        End Get
    End Property

    Public ReadOnly Property cantidad_lineas_proyectos As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            Return nz_integer(Dal.Pg.Query.scalar("SELECT COUNT(id) FROM notas_compras_proyectos WHERE nota_compra=" & fix(id, True)))
        End Get
    End Property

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
            Return True
        End Get
    End Property

    Public Sub insert()
        ' The month is judged by fecha_contable, not by the emission date.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.insert(c, True)
            ' The generated id is copied back, so later journal and project lines can point at
            ' this note.
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements IRepartibleEnProyectos.update
        ' The dirty check comes first, so an unchanged note in a closed month returns quietly
        ' instead of throwing.
        If Not padmin.dirty Then Exit Sub
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' The check uses fecha_contable as it is held in memory, not a fresh read of the row.
        If Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Sets the note's monto to the sum of its linked purchases, on the caller's connection, so a
    ''' line and the total are written in one transaction.
    ''' </summary>
    Public Shared Sub actualizar_monto(ByVal id As Integer, ByVal conn As NpgsqlConnection)
        ' One @id parameter fills both places. COALESCE makes the amount 0 once the last linked
        ' purchase is removed. conn must already be open, because the command is run on it as
        ' given.
        Using cmd As New NpgsqlCommand("UPDATE notas_compras SET monto=(SELECT COALESCE(SUM(monto), 0) FROM lineas_notas_compras WHERE nota_compra=@id) WHERE id=@id", conn)
            cmd.Parameters.AddWithValue("id", id)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The purchases the note is linked to (EditarLineasNotaCompra's grid).
    ''' </summary>
    Public Function lineas() As DataTable
        ' The resource query takes the note id at its {0} placeholder.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_lineas_nota_compra, fix(id, True)), "tabla")
    End Function

    Public Function lineas_proyectos() As DataTable Implements IRepartibleEnProyectos.lineas
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.qry_notas_compras_proyectos, fix(id, True)), "tabla")
    End Function

    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        ' An unsaved project line; the caller fills it and saves it.
        Return New NotaCompraProyecto(Integer.MinValue)
    End Function

    Public Function linea(ByVal id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        Return New NotaCompraProyecto(id_linea)
    End Function

    Public Function reader_lineas() As NpgsqlDataReader Implements IPoliza.reader_lineas
        ' The caller gets an open reader and must close it.
        Return Dal.Pg.Query.reader(String.Format(My.Resources.qry_lineas_partida_nota_compra, fix(id, True)))
    End Function

    Public Function new_linea(Optional ByVal id As Integer = Integer.MinValue) As ILineaPoliza Implements IPoliza.new_linea
        Return New LineaPartidaNotaCompra(id)
    End Function

    ''' <summary>
    ''' A credit note lowers what is owed to the supplier: it debits accounts payable with the
    ''' amount and credits the IVA and the net to the account last used for the same NIT. A debit
    ''' note posts the same lines the other way round. Without an account for the NIT the net line
    ''' is left for the user.
    ''' </summary>
    Public Sub generar_lineas() Implements IPoliza.generar_lineas
        ' Worked credit note with monto 1120 at 0.12: total_iva is 120 and neto is 1000. Payables
        ' are debited 1120, IVA is credited 120 and the expense account 1000, so debe equals
        ' haber.
        Dim asociaciones As New AsociacionGeneral
        Dim neto As Decimal = monto - total_iva
        ' The account is the one last used with this NIT, found by the resource query. A result of
        ' 0 or less means none was found.
        Dim cuenta_gasto As Integer = nz_integer(Dal.Pg.Query.scalar(String.Format(My.Resources.qry_ultima_cuenta_contable_nit, fix(nit, True))))
        insertar_linea(asociaciones.cuentas_pagar, monto, es_credito)
        If total_iva <> 0 Then insertar_linea(asociaciones.iva_cobrar, total_iva, Not es_credito)
        ' Without an account the entry stays unbalanced by the net amount. In the example debe
        ' 1120 against haber 120 leaves diferencia_haber at 1000 for the user to post.
        If cuenta_gasto > 0 Then insertar_linea(cuenta_gasto, neto, Not es_credito)
    End Sub

    Private Sub insertar_linea(ByVal cuenta_contable As Integer, ByVal valor As Decimal, ByVal es_debe As Boolean)
        ' An account equal to Integer.MinValue is skipped silently, so that side of the entry
        ' simply doesn't appear.
        If cuenta_contable = Integer.MinValue Then Exit Sub
        Dim l As New LineaPartidaNotaCompra(Integer.MinValue)
        ' The note must already be saved, because each line points to it through its id.
        l.padre = id
        l.cuenta_contable = cuenta_contable
        If es_debe Then
            ' Amounts are rounded to cents with banker's rounding. total_iva is already rounded,
            ' so only monto and neto can change here.
            l.debe = Math.Round(valor, 2, MidpointRounding.ToEven)
            l.haber = 0
        Else
            l.debe = 0
            l.haber = Math.Round(valor, 2, MidpointRounding.ToEven)
        End If
        ' Each line is saved by its own insert call as soon as it is built.
        l.insert()
    End Sub

    Public Sub generar_lineas_banco(ByVal id_transaccion As Integer, ByVal id_asociacion As Integer) Implements IPoliza.generar_lineas_banco
        ' A note is never paid through a bank transaction.
    End Sub

#Region "IImportableXls"
    ''' <summary>
    ''' Filled by the import. guardar here inserts only the note row and never walks this list.
    ''' </summary>
    Private _hijos As List(Of IHijoImportableXls)
    Private _referenciaContacto As IReferenciaImportableXls
    Private _crearReferenciaContacto As Boolean

    Public Property hijos As List(Of IHijoImportableXls) Implements IImportableXls.hijos
        Get
            Return _hijos
        End Get
        Set(value As List(Of IHijoImportableXls))
            _hijos = value
        End Set
    End Property

    ''' <summary>
    ''' Held only for the import to read and set; nothing else in this class uses it.
    ''' </summary>
    Public Property referenciaContacto As IReferenciaImportableXls Implements IImportableXls.referenciaContacto
        Get
            Return _referenciaContacto
        End Get
        Set(value As IReferenciaImportableXls)
            _referenciaContacto = value
        End Set
    End Property

    ''' <summary>
    ''' Stored for the import; this class never reads it.
    ''' </summary>
    Public Property crearReferenciaContacto As Boolean Implements IImportableXls.crearReferenciaContacto
        Get
            Return _crearReferenciaContacto
        End Get
        Set(value As Boolean)
            _crearReferenciaContacto = value
        End Set
    End Property

    ''' <summary>
    ''' Saves on the import's connection; ignorarMes lets an import reach a closed month.
    ''' </summary>
    Public Sub guardar(ByVal conn As NpgsqlConnection, Optional ignorarMes As Boolean = False) Implements IImportableXls.guardar
        ' And evaluates both sides, so MesAbierto.permitido runs even when ignorarMes is True;
        ' only its result is ignored then.
        If Not ignorarMes And Not MesAbierto.permitido(fecha_contable) Then Throw New MesCerradoException
        ' The insert runs on the caller's connection, which guardar neither opens nor closes.
        padmin.insert(conn, False)
        ' The new id is read back so the imported note's children can be linked to it.
        id = padmin("id")
    End Sub
#End Region
End Class
