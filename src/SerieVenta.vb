' Maps one row of the PostgreSQL table public.series to an object and adds shared queries over
' that table and the sales tables. Each property setter writes its value both to a backing field
' and to the PropAdmin store padmin. insert, update and delete each open the single connection c,
' hand it to padmin and close it again in a Finally block. The constructor either loads a row by
' id or leaves a new object whose id is Integer.MinValue, which tieneFormato and
' tieneFormatoDetalle treat as not yet saved. The shared functions build SQL text, turning a
' TiposDocumento or integer type code into the text stored in series.tipo through
' TipoDocumento.nombre, and return tables, views for combos or single values.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports Npgsql
Public Class SerieVenta

    ''' <summary>
    ''' Holds the column values read from or written to public.series for this instance, and tracks
    ''' changes; insert, update, delete and the constructor all work through it.
    ''' </summary>
    Private padmin As DORSANIA.Dal.Pg.PropAdmin
    ''' <summary>
    ''' Created once per instance from ConnString.ConString; every database method opens it and
    ''' closes it in a Finally block, so between calls it stays closed.
    ''' </summary>
    Private c As NpgsqlConnection


#Region "Propiedades"

    Private _bodega As Integer
    ''' <summary>
    ''' Every property in this region follows the same pattern: the setter writes padmin first and
    ''' then the field. A value assigned through a property therefore goes into the row on the next
    ''' insert or update, while the getter only reads the field.
    ''' </summary>
    <Prop("bodega", "int4", False, False, "")>
    Public Property bodega As Integer
        Get
            Return Me._bodega
        End Get
        Set(value As Integer)
            Me.padmin("bodega") = value
            Me._bodega = value
        End Set
    End Property

    Private _cambiaria As Boolean
    <Prop("cambiaria", "bool", False, False, "")>
    Public Property cambiaria As Boolean
        Get
            Return Me._cambiaria
        End Get
        Set(value As Boolean)
            Me.padmin("cambiaria") = value
            Me._cambiaria = value
        End Set
    End Property

    Private _direccion_fiscal As String
    <Prop("direccion_fiscal", "text", False, False, "")>
    Public Property direccion_fiscal As String
        Get
            Return Me._direccion_fiscal
        End Get
        Set(value As String)
            Me.padmin("direccion_fiscal") = value
            Me._direccion_fiscal = value
        End Set
    End Property

    Private _donacion As Boolean
    <Prop("donacion", "bool", False, False, "")>
    Public Property donacion As Boolean
        Get
            Return Me._donacion
        End Get
        Set(value As Boolean)
            Me.padmin("donacion") = value
            Me._donacion = value
        End Set
    End Property

    Private _es_electronica As Boolean
    <Prop("es_electronica", "bool", False, False, "")>
    Public Property es_electronica As Boolean
        Get
            Return Me._es_electronica
        End Get
        Set(value As Boolean)
            Me.padmin("es_electronica") = value
            Me._es_electronica = value
        End Set
    End Property

    Private _establecimiento As Integer
    <Prop("establecimiento", "int4", False, False, "")>
    Public Property establecimiento As Integer
        Get
            Return Me._establecimiento
        End Get
        Set(value As Integer)
            Me.padmin("establecimiento") = value
            Me._establecimiento = value
        End Set
    End Property

    Private _formato As String
    <Prop("formato", "text", False, False, "")>
    Public Property formato As String
        Get
            Return Me._formato
        End Get
        Set(value As String)
            Me.padmin("formato") = value
            Me._formato = value
        End Set
    End Property

    Private _formato_detalle As String
    <Prop("formato_detalle", "text", False, False, "")>
    Public Property formato_detalle As String
        Get
            Return Me._formato_detalle
        End Get
        Set(value As String)
            Me.padmin("formato_detalle") = value
            Me._formato_detalle = value
        End Set
    End Property

    Private _formato_detalle_original As String
    <Prop("formato_detalle_original", "text", False, False, "")>
    Public Property formato_detalle_original As String
        Get
            Return Me._formato_detalle_original
        End Get
        Set(value As String)
            Me.padmin("formato_detalle_original") = value
            Me._formato_detalle_original = value
        End Set
    End Property

    Private _formato_original As String
    <Prop("formato_original", "text", False, False, "")>
    Public Property formato_original As String
        Get
            Return Me._formato_original
        End Get
        Set(value As String)
            Me.padmin("formato_original") = value
            Me._formato_original = value
        End Set
    End Property

    Private _frase_recibo As String
    <Prop("frase_recibo", "text", False, False, "")>
    Public Property frase_recibo As String
        Get
            Return Me._frase_recibo
        End Get
        Set(value As String)
            Me.padmin("frase_recibo") = value
            Me._frase_recibo = value
        End Set
    End Property

    Private _id As Integer
    ''' <summary>
    ''' The only property whose attribute sets both flags to True and names the sequence
    ''' series_id_seq; insert relies on padmin handing back the generated value under the key "id".
    ''' </summary>
    <Prop("id", "int4", True, True, "series_id_seq")>
    Public Property id As Integer
        Get
            Return Me._id
        End Get
        Set(value As Integer)
            Me.padmin("id") = value
            Me._id = value
        End Set
    End Property

    Private _imprimir_ticket As Boolean
    <Prop("imprimir_ticket", "bool", False, False, "")>
    Public Property imprimir_ticket As Boolean
        Get
            Return Me._imprimir_ticket
        End Get
        Set(value As Boolean)
            Me.padmin("imprimir_ticket") = value
            Me._imprimir_ticket = value
        End Set
    End Property

    Private _inactiva As Boolean
    <Prop("inactiva", "bool", False, False, "")>
    Public Property inactiva As Boolean
        Get
            Return Me._inactiva
        End Get
        Set(value As Boolean)
            Me.padmin("inactiva") = value
            Me._inactiva = value
        End Set
    End Property

    Private _lineas As Integer
    <Prop("lineas", "int4", False, False, "")>
    Public Property lineas As Integer
        Get
            Return Me._lineas
        End Get
        Set(value As Integer)
            Me.padmin("lineas") = value
            Me._lineas = value
        End Set
    End Property

    Private _nombre As String
    <Prop("nombre", "text", False, False, "")>
    Public Property nombre As String
        Get
            Return Me._nombre
        End Get
        Set(value As String)
            Me.padmin("nombre") = value
            Me._nombre = value
        End Set
    End Property

    Private _serie As String
    <Prop("serie", "varchar", False, False, "")>
    Public Property serie As String
        Get
            Return Me._serie
        End Get
        Set(value As String)
            Me.padmin("serie") = value
            Me._serie = value
        End Set
    End Property

    Private _tipo As String
    <Prop("tipo", "varchar", False, False, "")>
    Public Property tipo As String
        Get
            Return Me._tipo
        End Get
        Set(value As String)
            Me.padmin("tipo") = value
            Me._tipo = value
        End Set
    End Property

    Private _tipo_documento As Integer
    <Prop("tipo_documento", "int4", False, False, "")>
    Public Property tipo_documento As Integer
        Get
            Return Me._tipo_documento
        End Get
        Set(value As Integer)
            Me.padmin("tipo_documento") = value
            Me._tipo_documento = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Opens c, has padmin insert the row, then copies the id padmin holds into id so the object
    ''' points to the new row. Because the setter also writes padmin, later update and delete calls
    ''' use that id. c is closed even when the insert throws.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            Me.padmin.insert(c, True)
            Me.id = CInt(Me.padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Touches the database only when padmin reports changes. A freshly loaded object is clean
    ''' because the constructor calls reset_modificado, so calling update on it with no edits opens
    ''' no connection.
    ''' </summary>
    Public Sub update()
        If Me.padmin.dirty Then
            Try
                c.Open()
                Me.padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Deletes through padmin the row identified by the id it currently holds; c is closed whether
    ''' or not the delete succeeds.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            Me.padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Integer.MinValue means a new, unsaved series: nothing is read, id keeps Integer.MinValue
    ''' and the other properties keep their type defaults. Any other value, 0 included, is loaded.
    ''' </summary>
    Public Sub New(Optional id As Integer = Integer.MinValue)
        Me.c = New NpgsqlConnection(ConnString.ConString)
        Me.padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "series", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id must reach padmin, through the setter, before cargar, because cargar is
                ' the step that fills padmin's values from the table.
                Me.id = id
                Me.padmin.cargar(c)

                ' Copies each loaded column back into the properties. Since each setter also
                ' writes padmin, every column counts as modified after this block.
                Me.bodega = Convert.ToInt32(Me.padmin("bodega"))
                Me.cambiaria = Convert.ToBoolean(Me.padmin("cambiaria"))
                Me.direccion_fiscal = Convert.ToString(Me.padmin("direccion_fiscal"))
                Me.donacion = Convert.ToBoolean(Me.padmin("donacion"))
                Me.es_electronica = Convert.ToBoolean(Me.padmin("es_electronica"))
                Me.establecimiento = Convert.ToInt32(Me.padmin("establecimiento"))
                Me.formato = Convert.ToString(Me.padmin("formato"))
                Me.formato_detalle = Convert.ToString(Me.padmin("formato_detalle"))
                Me.formato_detalle_original = Convert.ToString(Me.padmin("formato_detalle_original"))
                Me.formato_original = Convert.ToString(Me.padmin("formato_original"))
                Me.frase_recibo = Convert.ToString(Me.padmin("frase_recibo"))
                Me.id = Convert.ToInt32(Me.padmin("id"))
                Me.imprimir_ticket = Convert.ToBoolean(Me.padmin("imprimir_ticket"))
                Me.inactiva = Convert.ToBoolean(Me.padmin("inactiva"))
                Me.lineas = Convert.ToInt32(Me.padmin("lineas"))
                Me.nombre = Convert.ToString(Me.padmin("nombre"))
                Me.serie = Convert.ToString(Me.padmin("serie"))
                Me.tipo = Convert.ToString(Me.padmin("tipo"))
                Me.tipo_documento = Convert.ToInt32(Me.padmin("tipo_documento"))

                ' Clears the changes recorded by the assignments above, so a later update with no
                ' user edits does nothing.
                Me.padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        Else
            ' Sets only the field and skips padmin, so padmin gets no id value here; insert
            ' provides the real id later.
            Me._id = id
        End If
    End Sub

    ''' <summary>
    ''' Builds the window title. donacion sets the suffix " Donación", but cambiaria, tested after
    ''' it, overwrites it; es_electronica then appends " DTE". Example: tipo "Factura", cambiaria
    ''' and es_electronica True, serie "A" gives "Serie Factura Cambiaria DTE: A" when nuevo is
    ''' False and "&lt; nueva serie factura cambiaria dte &gt;: A" when it is True. Because of the
    ''' ToLower calls, tipo must not be Nothing when nuevo is True.
    ''' </summary>
    Public Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            Dim r As String
            Dim comp As String = ""
            If Me.donacion Then comp = " Donación"
            If Me.cambiaria Then comp = " Cambiaria"
            If Me.es_electronica Then comp = comp + " DTE"
            If nuevo Then
                r = String.Format("< nueva serie {0}{1} >: {2}", Me.tipo.ToLower, comp.ToLower, Me.serie)
            Else
                r = String.Format("Serie {0}{1}: {2}", Me.tipo, comp, Me.serie)
            End If
            Return r
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    ''' <summary>
    ''' Display names of the document types, matching the text stored in series.tipo; tipodocDe,
    ''' lista_tipos and lista_combo_ventas depend on these exact strings.
    ''' </summary>
    Structure Tipos
        Public Shared Recibo As String = "Recibo"
        Public Shared Factura As String = "Factura"
        Public Shared FYDUCA As String = "FYDUCA"
        Public Shared DTO2989 As String = "DTO. 29-89"
        Public Shared FacturaEspecial As String = "Factura Especial"
        Public Shared NotaCredito As String = "Nota de Crédito Venta"
        Public Shared Cotizacion As String = "Cotización"
    End Structure

    ''' <summary>
    ''' Labels offered by listaCombo; besides the type names it adds the Donación and Cambiaria
    ''' variants.
    ''' </summary>
    Structure Series
        Public Shared Recibo As String = "Recibo"
        Public Shared ReciboDonacion As String = "Recibo Donación"
        Public Shared Factura As String = "Factura"
        Public Shared FacturaCambiaria As String = "Factura Cambiaria"
        Public Shared FacturaEspecial As String = "Factura Especial"
        Public Shared NotaCredito As String = "Nota de Crédito Venta"
        Public Shared FYDUCA As String = "FYDUCA"
        Public Shared DTO2989 As String = "DTO. 29-89"
        Public Shared ReciboVenta As String = "Recibo"
        Public Shared Cotizacion As String = "Cotización"
    End Structure

    Public Const NO_ASIGNADA As Integer = 0
    Public Const FRASE_RECIBO_DEFAULT As String = "6"
    Public Const FRASE_2989 As String = "11"

    ''' <summary>
    ''' An unsaved object (id Integer.MinValue) returns False without a query. Otherwise the result
    ''' reflects what is stored in the table, not the value in formato, so unsaved edits to formato
    ''' do not change it.
    ''' </summary>
    Public ReadOnly Property tieneFormato As Boolean
        Get
            If Me.id = Integer.MinValue Then
                Return False
            Else
                Return Utilidades.nz_boolean(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT formato IS NOT NULL FROM series WHERE id={0}", Me.id)))
            End If
        End Get
    End Property

    Public ReadOnly Property tieneFormatoDetalle As Boolean
        Get
            If Me.id = Integer.MinValue Then
                Return False
            Else
                ' Electronic series always report no detail format, even when formato_detalle is
                ' set in the row.
                If Me.es_electronica Then Return False
                Return Utilidades.nz_boolean(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT formato_detalle IS NOT NULL FROM series WHERE id={0}", Me.id)))
            End If
        End Get
    End Property

    ''' <summary>
    ''' An empty or Nothing serie returns Nothing instead of throwing. Otherwise the row is found by
    ''' serie text and type name; an id of Integer.MinValue from nz_integer is treated as no match
    ''' and raises KeyNotFoundException. A match costs a second query, because the constructor loads
    ''' the full row.
    ''' </summary>
    Public Shared Function por_serie(ByVal serie As String, ByVal tipo As TiposDocumento) As SerieVenta
        If String.IsNullOrEmpty(serie) Then Return Nothing
        Dim tipo_documento As TipoDocumento
        Dim id As Integer
        tipo_documento = New TipoDocumento(tipo)
        id = Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT id FROM series WHERE serie={0} AND tipo={1}", DORSANIA.Utilidades.fix(serie, True, False), DORSANIA.Utilidades.fix(tipo_documento.nombre, True, False))))
        If id = Integer.MinValue Then
            Throw New KeyNotFoundException(String.Format("No se encontró la serie {0} de {1}.", serie, tipo))
        Else
            Return New SerieVenta(id)
        End If
    End Function

    ''' <summary>
    ''' Builds the dictionary on every call and looks the text up by exact key, so any string that
    ''' is not one of the seven Tipos values makes the indexer throw KeyNotFoundException.
    ''' </summary>
    Public Shared Function tipodocDe(tipo As String) As TiposDocumento
        Dim d As New Dictionary(Of String, TiposDocumento)
        d.Add(Tipos.Recibo, TiposDocumento.ReciboVenta)
        d.Add(Tipos.Factura, TiposDocumento.FacturaVenta)
        d.Add(Tipos.FYDUCA, TiposDocumento.FYDUCA)
        d.Add(Tipos.DTO2989, TiposDocumento.DTO2989)
        d.Add(Tipos.FacturaEspecial, TiposDocumento.FacturaEspecial)
        d.Add(Tipos.NotaCredito, TiposDocumento.NotaCreditoVenta)
        d.Add(Tipos.Cotizacion, TiposDocumento.Cotizacion)
        Return d(tipo)
    End Function

    ''' <summary>
    ''' Aliases the columns to id and nombre so the table binds like the other id/name lists; rows
    ''' are limited to the class 'sat.frases.tipo4' and sorted by codigo.
    ''' </summary>
    Public Shared Function frasesDonacion() As DataTable
        Dim t As DataTable
        Dim q As String
        q = String.Format("SELECT codigo AS id, descripcion AS nombre FROM clases WHERE clase='sat.frases.tipo4' ORDER BY codigo")
        t = DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
        Return t
    End Function

    ''' <summary>
    ''' Finds the series of the sale behind the most recently inserted project line (highest
    ''' lineas_ventas_proyectos.id) for that project; when there is no row, the result is whatever
    ''' nz_integer returns for an empty scalar.
    ''' </summary>
    Public Shared Function ultimaDelProyecto(ByVal proyecto As Integer) As Integer
        Dim serie As Integer
        Dim q As String
        q = String.Format("select v.serie_id from lineas_ventas_proyectos lvp join ventas v on lvp.venta=v.id where lvp.proyecto={0} order by lvp.id desc limit 1;", DORSANIA.Utilidades.fix(proyecto, True, False))
        serie = Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar(q))
        Return serie
    End Function

    ''' <summary>
    ''' Series of the client's sale with the highest id, taken as the most recent; the empty case
    ''' goes through nz_integer as in ultimaDelProyecto.
    ''' </summary>
    Public Shared Function ultimaDelCliente(ByVal cliente As Integer) As Integer
        Dim serie As Integer
        Dim q As String
        q = String.Format("select v.serie_id from ventas v where v.cliente={0} order by v.id desc limit 1;", DORSANIA.Utilidades.fix(cliente, True, False))
        serie = Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar(q))
        Return serie
    End Function

    ''' <summary>
    ''' Same as ultimaDelCliente but across all sales, with no filter.
    ''' </summary>
    Public Shared Function ultimaUtilizada() As Integer
        Dim serie As Integer
        Dim q As String
        q = "select v.serie_id from ventas v order by v.id desc limit 1;"
        serie = Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar(q))
        Return serie
    End Function

    ''' <summary>
    ''' Returns a new array on each call, in the order shown, so callers may change it freely.
    ''' </summary>
    Public Shared Function listaCombo() As String()
        Dim lista As New List(Of String)
        lista.Add(Series.Factura)
        lista.Add(Series.Recibo)
        lista.Add(Series.ReciboDonacion)
        lista.Add(Series.NotaCredito)
        lista.Add(Series.FacturaEspecial)
        lista.Add(Series.Cotizacion)
        lista.Add(Series.ReciboVenta)
        lista.Add(Series.FYDUCA)
        lista.Add(Series.DTO2989)
        Return lista.ToArray()
    End Function

    ''' <summary>
    ''' The seven Tipos values in display order; every entry is a valid key for tipodocDe.
    ''' </summary>
    Public Shared Function lista_tipos() As String()
        Dim lista As New List(Of String)
        lista.Add(Tipos.Factura)
        lista.Add(Tipos.Recibo)
        lista.Add(Tipos.NotaCredito)
        lista.Add(Tipos.FacturaEspecial)
        lista.Add(Tipos.Cotizacion)
        lista.Add(Tipos.FYDUCA)
        lista.Add(Tipos.DTO2989)
        Return lista.ToArray()
    End Function

    ''' <summary>
    ''' series.tipo stores the type name, so the enum is turned into text through TipoDocumento
    ''' before both values go through fix. The result holds one row per matching series, or none.
    ''' </summary>
    Public Shared Function formatos(ByVal serie As String, tipo As TiposDocumento) As DataTable
        Dim t As DataTable
        Dim q As String
        Dim tipo_documento As TipoDocumento
        tipo_documento = New TipoDocumento(tipo)
        q = String.Format("SELECT formato, formato_detalle, lineas FROM series WHERE tipo={0} AND serie={1} ORDER BY serie", DORSANIA.Utilidades.fix(tipo_documento.nombre, True, False), DORSANIA.Utilidades.fix(serie, True, False))
        t = DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
        Return t
    End Function

    Public Shared Function lista_combo_ventas() As DataView
        Dim t As DataTable = Nothing
        Dim q As String
        ' Type names are literal here rather than taken from Tipos. The conditions id > 0 and
        ' inactiva = FALSE keep rows with non-positive ids and inactive series out of the list.
        q = "SELECT id, serie FROM series WHERE tipo IN ('Factura', 'Recibo') AND id > 0 AND inactiva = FALSE ORDER BY serie"
        t = DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
        Dim d As New DataView(t)
        Return d
    End Function

    Public Shared Function combo(ByVal tipo As Integer, ByVal soloActivos As Boolean) As DataView
        Dim d As DataView
        Dim t As DataTable = Nothing
        Dim q As String
        ' The activity test works through Not soloActivos. With soloActivos True it becomes
        ' inactiva=FALSE or inactiva=FALSE, so only active series appear; with False it becomes
        ' inactiva=FALSE or inactiva=TRUE, so both active and inactive series appear.
        q = String.Format("SELECT id, serie FROM series WHERE tipo={0} AND id > 0 AND (inactiva=FALSE or inactiva={1}) ORDER BY serie", DORSANIA.Utilidades.fix(New TipoDocumento(tipo).nombre, True, False), DORSANIA.Utilidades.fix(Not soloActivos, True, False))
        t = DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
        d = New DataView(t)
        Return d
    End Function

    Private Shared Function lista_combo(ByVal tipo As Integer, ByVal es_dte As Boolean) As DataView
        Dim d As DataView
        Dim t As DataTable = Nothing
        Dim q As String
        ' The fragment is added to the WHERE clause unquoted. es_dte True keeps only electronic
        ' series; False gives "AND NOT es_electronica" and keeps only non-electronic ones.
        Dim incluye_dte As String = "AND es_electronica"
        If es_dte = False Then incluye_dte = "AND NOT es_electronica"
        q = String.Format("SELECT id, serie FROM series WHERE tipo={0} AND id > 0 {1} ORDER BY serie", DORSANIA.Utilidades.fix(New TipoDocumento(tipo).nombre, True, False), incluye_dte)
        t = DORSANIA.Dal.Pg.Query.tabla(q, "tabla")
        d = New DataView(t)
        Return d
    End Function

    Public Shared Function lista_combo_dte(ByVal tipo As Integer) As DataView
        Return DORSANIA.SerieVenta.lista_combo(tipo, True)
    End Function

    Public Shared Function lista_combo_sin_dte(ByVal tipo As Integer) As DataView
        Return DORSANIA.SerieVenta.lista_combo(tipo, False)
    End Function

    ''' <summary>
    ''' Picks the alphabetically first active series with id &gt; 0 for the type; when there is
    ''' none, the result is whatever nz_string gives for an empty scalar.
    ''' </summary>
    Public Shared Function serie_default(ByVal tipo As Integer) As String
        Dim s As String
        Dim q As String
        q = String.Format("SELECT serie FROM series WHERE tipo={0} AND id>0 AND NOT inactiva ORDER BY serie LIMIT 1", DORSANIA.Utilidades.fix(New TipoDocumento(tipo).nombre, True, False))
        s = Utilidades.nz_string(DORSANIA.Dal.Pg.Query.scalar(q))
        Return s
    End Function

    Public Shared Function lista() As DataView
        Dim t As DataTable
        ' The SQL comes from the project resource qry_series_ventas, so the columns of this view
        ' are defined there.
        t = DORSANIA.Dal.Pg.Query.tabla(My.Resources.qry_series_ventas, "tabla")
        Dim d As New DataView(t)
        Return d
    End Function

    Public Shared Function max_lineas(ByVal serie As String, ByVal tipo As TiposDocumento) As Integer
        Dim r As Integer
        Dim q As String
        q = String.Format("SELECT lineas FROM series WHERE serie={0} AND tipo={1}", DORSANIA.Utilidades.fix(serie, True, False), DORSANIA.Utilidades.fix(New TipoDocumento(tipo).nombre, True, False))
        ' Unlike the other single-value queries, this result goes straight into CInt without an nz
        ' helper. If more than one series shares the same serie and tipo, the value comes from the
        ' first row the database returns.
        r = CInt(DORSANIA.Dal.Pg.Query.scalar(q))
        Return r
    End Function
End Class
