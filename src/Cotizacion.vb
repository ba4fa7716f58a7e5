' Loads, edits and stores one quotation row of the PostgreSQL table cotizaciones, and turns it
' into a sale, a duplicate quotation or a warehouse movement. Each property setter writes its
' value into padmin as well as its backing field, and padmin reads, inserts, updates and deletes
' the row over the instance connection c, which each operation opens and closes itself. The
' constructor runs first: with an id it loads every column and then clears padmin's change marks,
' so update only writes once a property is set afterwards. Shared methods build SQL strings,
' mostly from resource queries, and run them for lists, reports and line totals.
Imports DORSANIA.My.Resources
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal.Pg.Servidor
Imports DORSANIA.Dal.Pg.Query
Imports Npgsql

Public Class Cotizacion
    Implements IOperable,IDuplicable

#Region "PropAdmin"
    ''' <summary>
    ''' padmin binds this object to table cotizaciones in schema public; every setter below writes
    ''' into it, and delete, insert, update and the constructor hand it the connection c to run
    ''' their SQL.
    ''' </summary>
    Private padmin As New Pg.PropAdmin(Me, "cotizaciones", "public")
    ''' <summary>
    ''' One connection per instance, shared by the constructor, delete, insert and update; each
    ''' opens it and closes it in a Finally block, so it is not left open between calls. Shared
    ''' methods and insertar_lineas_venta open connections of their own.
    ''' </summary>
    Private c As New NpgsqlConnection(ConnString.ConString)
#End Region

#Region "Propiedades"
    ''' <summary>
    ''' Every property in this region follows one shape: the Prop attribute names the column and its
    ''' PostgreSQL type, and the setter writes the value into padmin before storing it in the
    ''' backing field, so padmin holds what update will save.
    ''' </summary>
    <Prop("apertura", "boolean", False, False, "")> _
    Public Property apertura() As Boolean
        Get
            Return _apertura
        End Get
        Set(ByVal value As Boolean)
            padmin("apertura") = value
            _apertura = value
        End Set
    End Property
    Private _apertura As Boolean

    <Prop("cliente", "integer", False, False, "")> _
    Public Property cliente() As Integer
        Get
            Return _cliente
        End Get
        Set(ByVal value As Integer)
            padmin("cliente") = value
            _cliente = value
        End Set
    End Property
    Private _cliente As Integer

    <Prop("concepto", "text", False, False, "")> _
    Public Property concepto() As String
        Get
            Return _concepto
        End Get
        Set(ByVal value As String)
            padmin("concepto") = value
            _concepto = value
        End Set
    End Property
    Private _concepto As String

    <Prop("dirigida_a", "character varying", False, False, "")> _
    Public Property dirigida_a() As String
        Get
            Return _dirigida_a
        End Get
        Set(ByVal value As String)
            padmin("dirigida_a") = value
            _dirigida_a = value
        End Set
    End Property
    Private _dirigida_a As String

    <Prop("entrega", "character varying", False, False, "")> _
    Public Property entrega() As String
        Get
            Return _entrega
        End Get
        Set(ByVal value As String)
            padmin("entrega") = value
            _entrega = value
        End Set
    End Property
    Private _entrega As String

    <Prop("es_dolarizada", "boolean", False, False, "")> _
    Public Property es_dolarizada() As Boolean
        Get
            Return _es_dolarizada
        End Get
        Set(ByVal value As Boolean)
            padmin("es_dolarizada") = value
            _es_dolarizada = value
        End Set
    End Property
    Private _es_dolarizada As Boolean

    ''' <summary>
    ''' anulado reads this date: any value other than the default Date makes the quotation count as
    ''' annulled.
    ''' </summary>
    <Prop("fecha_anulada", "date", False, False, "")> _
    Public Property fecha_anulada() As Date
        Get
            Return _fecha_anulada
        End Get
        Set(ByVal value As Date)
            padmin("fecha_anulada") = value
            _fecha_anulada = value
        End Set
    End Property
    Private _fecha_anulada As Date

    <Prop("fecha_aprobada", "date", False, False, "")> _
    Public Property fecha_aprobada() As Date
        Get
            Return _fecha_aprobada
        End Get
        Set(ByVal value As Date)
            padmin("fecha_aprobada") = value
            _fecha_aprobada = value
        End Set
    End Property
    Private _fecha_aprobada As Date

    <Prop("fecha_contable", "date", False, False, "")> _
    Public Property fecha_contable() As Date
        Get
            Return _fecha_contable
        End Get
        Set(ByVal value As Date)
            padmin("fecha_contable") = value
            _fecha_contable = value
        End Set
    End Property
    Private _fecha_contable As Date

    <Prop("fecha_costeada", "date", False, False, "")> _
    Public Property fecha_costeada() As Date
        Get
            Return _fecha_costeada
        End Get
        Set(ByVal value As Date)
            padmin("fecha_costeada") = value
            _fecha_costeada = value
        End Set
    End Property
    Private _fecha_costeada As Date

    <Prop("fecha_emision", "date", False, False, "")> _
    Public Property fecha_emision() As Date
        Get
            Return _fecha_emision
        End Get
        Set(ByVal value As Date)
            padmin("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property
    Private _fecha_emision As Date

    <Prop("fecha_entrega", "date", False, False, "")> _
    Public Property fecha_entrega() As Date
        Get
            Return _fecha_entrega
        End Get
        Set(ByVal value As Date)
            padmin("fecha_entrega") = value
            _fecha_entrega = value
        End Set
    End Property
    Private _fecha_entrega As Date

    <Prop("fecha_enviada", "date", False, False, "")> _
    Public Property fecha_enviada() As Date
        Get
            Return _fecha_enviada
        End Get
        Set(ByVal value As Date)
            padmin("fecha_enviada") = value
            _fecha_enviada = value
        End Set
    End Property
    Private _fecha_enviada As Date

    <Prop("fecha_operacion", "date", False, False, "")> _
    Public Property fecha_operacion() As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property
    Private _fecha_operacion As Date

    <Prop("fecha_rechazada", "date", False, False, "")> _
    Public Property fecha_rechazada() As Date
        Get
            Return _fecha_rechazada
        End Get
        Set(ByVal value As Date)
            padmin("fecha_rechazada") = value
            _fecha_rechazada = value
        End Set
    End Property
    Private _fecha_rechazada As Date

    <Prop("fiscal", "boolean", False, False, "")> _
    Public Property fiscal() As Boolean
        Get
            Return _fiscal
        End Get
        Set(ByVal value As Boolean)
            padmin("fiscal") = value
            _fiscal = value
        End Set
    End Property
    Private _fiscal As Boolean

    <Prop("forma_pago", "text", False, False, "")> _
    Public Property forma_pago() As String
        Get
            Return _forma_pago
        End Get
        Set(ByVal value As String)
            padmin("forma_pago") = value
            _forma_pago = value
        End Set
    End Property
    Private _forma_pago As String

    <Prop("imprimir_tasa", "boolean", False, False, "")> _
    Public Property imprimir_tasa() As Boolean
        Get
            Return _imprimir_tasa
        End Get
        Set(ByVal value As Boolean)
            padmin("imprimir_tasa") = value
            _imprimir_tasa = value
        End Set
    End Property
    Private _imprimir_tasa As Boolean

    ''' <summary>
    ''' monto and monto_dolares hold the quotation total in each currency; actualizarMonto rereads
    ''' both from the stored row, while subtotal and total_descuento compute from the lines instead.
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

    <Prop("nombre", "character varying", False, False, "")> _
    Public Property nombre() As String
        Get
            Return _nombre
        End Get
        Set(ByVal value As String)
            padmin("nombre") = value
            _nombre = value
        End Set
    End Property
    Private _nombre As String

    <Prop("notas", "text", False, False, "")> _
    Public Property notas() As String
        Get
            Return _notas
        End Get
        Set(ByVal value As String)
            padmin("notas") = value
            _notas = value
        End Set
    End Property
    Private _notas As String

    <Prop("observaciones_entrega", "text", False, False, "")> _
    Public Property observaciones_entrega() As String
        Get
            Return _observaciones_entrega
        End Get
        Set(ByVal value As String)
            padmin("observaciones_entrega") = value
            _observaciones_entrega = value
        End Set
    End Property
    Private _observaciones_entrega As String

    <Prop("plazo_entrega", "text", False, False, "")> _
    Public Property plazo_entrega() As String
        Get
            Return _plazo_entrega
        End Get
        Set(ByVal value As String)
            padmin("plazo_entrega") = value
            _plazo_entrega = value
        End Set
    End Property
    Private _plazo_entrega As String

    <Prop("presupuesto_aduanales", "numeric", False, False, "")> _
    Public Property presupuesto_aduanales() As Decimal
        Get
            Return _presupuesto_aduanales
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_aduanales") = value
            _presupuesto_aduanales = value
        End Set
    End Property
    Private _presupuesto_aduanales As Decimal

    <Prop("presupuesto_arancel", "numeric", False, False, "")> _
    Public Property presupuesto_arancel() As Decimal
        Get
            Return _presupuesto_arancel
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_arancel") = value
            _presupuesto_arancel = value
        End Set
    End Property
    Private _presupuesto_arancel As Decimal

    <Prop("presupuesto_cop", "numeric", False, False, "")> _
    Public Property presupuesto_cop() As Decimal
        Get
            Return _presupuesto_cop
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_cop") = value
            _presupuesto_cop = value
        End Set
    End Property
    Private _presupuesto_cop As Decimal

    <Prop("presupuesto_descuento", "numeric", False, False, "")> _
    Public Property presupuesto_descuento() As Decimal
        Get
            Return _presupuesto_descuento
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_descuento") = value
            _presupuesto_descuento = value
        End Set
    End Property
    Private _presupuesto_descuento As Decimal

    <Prop("presupuesto_envio", "numeric", False, False, "")> _
    Public Property presupuesto_envio() As Decimal
        Get
            Return _presupuesto_envio
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_envio") = value
            _presupuesto_envio = value
        End Set
    End Property
    Private _presupuesto_envio As Decimal

    <Prop("presupuesto_iva", "numeric", False, False, "")> _
    Public Property presupuesto_iva() As Decimal
        Get
            Return _presupuesto_iva
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_iva") = value
            _presupuesto_iva = value
        End Set
    End Property
    Private _presupuesto_iva As Decimal

    <Prop("presupuesto_margen", "numeric", False, False, "")> _
    Public Property presupuesto_margen() As Decimal
        Get
            Return _presupuesto_margen
        End Get
        Set(ByVal value As Decimal)
            padmin("presupuesto_margen") = value
            _presupuesto_margen = value
        End Set
    End Property
    Private _presupuesto_margen As Decimal

    <Prop("proyecto", "integer", False, False, "")> _
    Public Property proyecto() As Integer
        Get
            Return _proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property
    Private _proyecto As Integer

    <Prop("referencia", "text", False, False, "")> _
    Public Property referencia() As String
        Get
            Return _referencia
        End Get
        Set(ByVal value As String)
            padmin("referencia") = value
            _referencia = value
        End Set
    End Property
    Private _referencia As String

    <Prop("serie", "character varying", False, False, "")> _
    Public Property serie() As String
        Get
            Return _serie
        End Get
        Set(ByVal value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property
    Private _serie As String

    <Prop("serie_id", "integer", False, False, "")> _
    Public Property serie_id() As Integer
        Get
            Return _serie_id
        End Get
        Set(ByVal value As Integer)
            padmin("serie_id") = value
            _serie_id = value
        End Set
    End Property
    Private _serie_id As Integer

    ''' <summary>
    ''' update watches this column: when it changed, LineaCotizacion.actualizarTasa runs on the
    ''' lines in the same transaction before the header is saved. aplicar_descuento also uses it to
    ''' convert between currencies.
    ''' </summary>
    <Prop("tasa", "numeric", False, False, "")> _
    Public Property tasa() As Decimal
        Get
            Return _tasa
        End Get
        Set(ByVal value As Decimal)
            padmin("tasa") = value
            _tasa = value
        End Set
    End Property
    Private _tasa As Decimal

    <Prop("usuario", "character varying", False, False, "")> _
    Public Property usuario() As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    Private _usuario As String

    <Prop("validez", "text", False, False, "")> _
    Public Property validez() As String
        Get
            Return _validez
        End Get
        Set(ByVal value As String)
            padmin("validez") = value
            _validez = value
        End Set
    End Property
    Private _validez As String

    <Prop("vendedor", "integer", False, False, "")> _
    Public Property vendedor() As Integer
        Get
            Return _vendedor
        End Get
        Set(ByVal value As Integer)
            padmin("vendedor") = value
            _vendedor = value
        End Set
    End Property
    Private _vendedor As Integer

    <Prop("venta", "integer", False, False, "")> _
    Public Property venta() As Integer
        Get
            Return _venta
        End Get
        Set(ByVal value As Integer)
            padmin("venta") = value
            _venta = value
        End Set
    End Property
    Private _venta As Integer

    ''' <summary>
    ''' id carries two True flags and the sequence cotizaciones_id_seq; insert reads the generated
    ''' key back from padmin("id") after padmin.insert. It also implements IOperable.id.
    ''' </summary>
    <Prop("id", "integer", True, True, "cotizaciones_id_seq")> _
    Public Property id As Integer Implements IOperable.id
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
    ''' The value comes from siguiente for new and duplicated quotations and is shown by titulo,
    ''' lista and numero_con_fecha.
    ''' </summary>
    <Prop("numero", "character varying")> _
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property
    Private _numero As String

    <Prop("tipo_documento", "int4", False, False, "")> _
    Public Property tipo_documento As Integer
        Get
            Return _tipo_documento
        End Get
        Set(ByVal value As Integer)
            padmin("tipo_documento") = value
            ' Setting the document type also overwrites fiscal with TipoDocumento.es_fiscal of
            ' that type, so whichever of the two is assigned last wins; the constructor and
            ' duplicar both assign fiscal before tipo_documento, leaving fiscal derived from the
            ' type.
            fiscal = TipoDocumento.es_fiscal(value)
            _tipo_documento = value
        End Set
    End Property
    Private _tipo_documento As Integer

    Public ReadOnly Property anulado As Boolean
        Get
            ' A Date compared with Nothing means the default DateTime value, so any fecha_anulada
            ' holding a real date counts as annulled.
            Return fecha_anulada <> Nothing
        End Get
    End Property

    ''' <summary>
    ''' nuevo picks the heading for an unsaved quotation; both forms end with numero, for example
    ''' "Cotización No.00012".
    ''' </summary>
    Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nueva cotización >: " & numero
            Else
                Return "Cotización No." & numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Overloads Function ToString(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "la cotización"
        End Get
    End Property

    Public ReadOnly Property tipo As String
        Get
            Return "Cotización"
        End Get
    End Property

    Public ReadOnly Property tipo_dolares As String
        Get
            Return "Cotización en dólares"
        End Get
    End Property


    'Referencias cruzadas
    Public ReadOnly Property ref_cliente() As Contacto
        Get
            ' The constructor leaves cliente at Integer.MinValue for a new quotation, so this
            ' returns Nothing until a client is assigned; any non-negative id, including 0, builds
            ' a Contacto.
            If cliente < 0 Then
                Return Nothing
            Else
                Return New Contacto(cliente)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_proyecto() As Proyecto
        Get
            ' Here and in ref_venta and numero_venta the test is below 1, so both 0 and the
            ' Integer.MinValue a new quotation starts with count as no link.
            If proyecto < 1 Then
                Return Nothing
            Else
                Return New Proyecto(proyecto)
            End If
        End Get
    End Property

    Public ReadOnly Property ref_serie() As SerieVenta
        Get
            ' The editor keeps the series by its text (serie); serie_id is never set.
            Return SerieVenta.por_serie(serie, TiposDocumento.Cotizacion)
        End Get
    End Property

    Public ReadOnly Property ref_vendedor() As Vendedor
        Get
            ' No guard here: a Vendedor is built for any value, including
            ' DORSANIA.Vendedor.Ninguno, which the constructor assigns to new quotations.
            Return New Vendedor(vendedor)
        End Get
    End Property
    Public ReadOnly Property ref_venta() As Venta
        Get
            If venta < 1 Then
                Return Nothing
            Else
                Return New Venta(venta)
            End If
        End Get
    End Property

    Public ReadOnly Property numero_venta() As String
        Get
            ' An unlinked quotation yields an empty string instead of a sale number.
            If venta < 1 Then
                Return ""
            Else
                Return New Venta(venta).get_numero_completo(False)
            End If
        End Get
    End Property
    Public ReadOnly Property numero_con_fecha As String
        Get
            ' Joins series, number and emission date, e.g. serie "A" and numero "00012" give
            ' "A-00012 " followed by the date as day/month/four-digit year; an empty serie still
            ' leaves the leading hyphen.
            Return String.Format("{0}-{1} {2}", serie, numero, fecha_emision.ToString("dd/MM/yyyy"))
        End Get
    End Property

#End Region


#Region "Métodos de instancia"
    Public Sub delete() Implements IOperable.delete
        ' A quotation dated in a closed month cannot be removed; the check runs before the
        ' connection opens, so nothing reaches the database.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            ' padmin.delete runs on c, and the Finally closes c even when the delete throws.
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub


    Public Sub insert()
        ' New quotations follow the same closed-month rule as delete, judged by fecha_emision.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' The generated key is copied back through the id property, which also writes
            ' padmin("id") again, so lines and later updates can refer to the new row.
            Me.id = CInt(padmin("id"))
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Actualiza la información en el servidor de datos.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub update(Optional ignorarMesCerrado As Boolean = False)
        'Checar si está modificado...
        If Not padmin.dirty Then
            ' With no changed property update returns before any check, so an unchanged quotation
            ' in a closed month or in an inactive series does not raise.
            Exit Sub
        End If

        'Si no se está ignorando la verificación de mes cerrado, y se está 
        'tratando de modificar el documento en un mes cerrado, entonces...

        If Not ignorarMesCerrado AndAlso Not MesAbierto.permitido(fecha_emision) Then
            ' ignorarMesCerrado lets callers save in a closed month; the inactive-series check
            ' below still applies either way.
            Throw New MesCerradoException
        End If

        ' ref_serie loads the series by its text each time it is read.
        If Me.ref_serie.inactiva Then
            Throw New Exception("No se puede modificar la cotización porque la serie está inactiva.")
        End If

        'Primera grabación...
        Dim trans As NpgsqlTransaction = Nothing

        Try
            ' The rate update on the lines and the header update share c and this transaction, so
            ' both commit together or neither does.
            c.Open()
            trans = c.BeginTransaction
            ' Lines are recalculated only when tasa itself changed since the load; changes to
            ' other columns save the header alone.
            If padmin.modificado("tasa") Then
                LineaCotizacion.actualizarTasa(Me, c)
            End If
            padmin.update(c)
            trans.Commit()
        Catch Chk As CheckException
            ' Database CHECK violations are turned into user messages by matching the constraint
            ' name inside the PostgreSQL message, after rolling back. A new constraint needs its
            ' own branch here, or its raw exception passes through.
            trans.Rollback()
            Dim mensaje As String = Chk.PgException.Message
            If mensaje.Contains("revisar_fecha_costeada") Then
                Throw New Exception("La fecha de costeada debe ser igual o posterior a la fecha de emisión.")
            ElseIf mensaje.Contains("revisar_fecha_enviada") Then
                Throw New Exception("La fecha de enviada debe ser igual o posterior a la fecha de emisión y de costeada.")
            ElseIf mensaje.Contains("revisar_fecha_aprobada") Then
                Throw New Exception("La fecha de aprobada debe ser igual o posterior a las fechas de emisión, costeada y enviada.")
            ElseIf mensaje.Contains("revisar_fecha_rechazada") Then
                Throw New Exception("La fecha de rechazada debe ser igual o posterior a las fechas de emisión, costeada y enviada.")
            ElseIf mensaje.Contains("revisar_fecha_anulada") Then
                Throw New Exception("La fecha de costeada debe ser igual o posterior a la fecha de emisión.")
            ElseIf mensaje.Contains("aprobada_o_rechazada") Then
                Throw New Exception("Debe ingresar fecha de aprobada o de rechazada.")
            Else

                ' Unknown constraints rethrow the original CheckException. Exceptions thrown from
                ' this Catch block are not caught by the Catch below, which only handles errors
                ' raised in the Try block.
                Throw Chk
            End If
        Catch ex As Exception
            ' trans is still Nothing when c.Open or BeginTransaction fails, hence the guard before
            ' rolling back.
            If trans IsNot Nothing Then trans.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try

    End Sub

#End Region

#Region "Métodos de clase"
    ''' <summary>
    ''' Returns the next number for a series from the highest numero already stored: a series with
    ''' no quotations starts at "00001", otherwise the last number goes to inc_correl. Max over a
    ''' character varying column compares text, so it finds the highest while numbers keep one
    ''' width: "00010" sorts after "00009", while unpadded "9" would sort after "10".
    ''' </summary>
    Public Shared Function siguiente(ByVal serie As String) As String
        Dim ultima As String
        ultima = nz_string(Pg.Query.scalar("SELECT Max(numero) FROM cotizaciones WHERE serie=" & fix(serie, True, False)))
        If String.IsNullOrEmpty(ultima) Then
            Return "00001"
        Else
            Return inc_correl(ultima)
        End If
    End Function

    'Obtiene el texto de la última cotización para la serie indicada.
    Public Shared Function ultimoConcepto(ByVal serie As String) As String
        ' Picks the concepto of the highest-id quotation in the series that has one, skipping rows
        ' whose concepto is NULL.
        Return nz_string(Pg.Query.scalar("SELECT concepto FROM cotizaciones WHERE serie=" & fix(serie, True, False) & " AND concepto IS NOT NULL ORDER BY id DESC limit 1"))
    End Function

    Public Function total_lineas() As Integer
        ' COUNT with GROUP BY cotizacion yields no row at all, not a row with 0, for a quotation
        ' without lines, so the result comes from nz_integer over an empty query. crear_venta uses
        ' this count to tell a failed line copy from a quotation that has no lines.
        Return nz_integer(Pg.Query.scalar( _
            "SELECT COUNT(id) FROM lineas_cotizaciones " & _
            "WHERE cotizacion = " & fix(Me.id, True, False) & _
            " GROUP BY cotizacion"))
    End Function


    ''' <summary>
    ''' Aplica un descuento a todas las líneas de una cotización.
    ''' </summary>
    ''' <param name="cotizacion">Cotización que se desea aplicar el descuento.</param>
    ''' <param name="descuento">Factor que representa el descuento. Ej: si se 
    ''' desea aplicar un descuento d 20%, el valor debe ser 0.20</param>
    ''' <remarks></remarks>
    Public Shared Sub aplicar_descuento(ByVal cotizacion As Cotizacion, ByVal descuento As Decimal)
        ' Writes the discount into the stored discount columns of every line in both currencies,
        ' converting through the quotation's tasa.
        Dim trans As NpgsqlTransaction = Nothing
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim cmd As New NpgsqlCommand
        cmd.Connection = c
        If cotizacion.es_dolarizada Then
            ' Each call replaces the lines' previous discounts rather than adding to them. Dollar
            ' quotations compute the dollar discount directly and derive the local one from the
            ' price times tasa rounded to 5 places: monto_dolares 10, cantidad 2, tasa 7.8 and
            ' descuento 0.10 give descuento_dolares 2.00 and descuento ROUND(78.00000 × 2 × 0.10,
            ' 2) = 15.60.
            cmd.CommandText = _
                "UPDATE lineas_cotizaciones SET " & _
                    "descuento_dolares = ROUND((monto_dolares * cantidad) * " & fix(descuento, True, False) & ", 2), " & _
                    "descuento = ROUND((ROUND(monto_dolares * " & fix(cotizacion.tasa, True, False) & ", 5) * cantidad) * " & fix(descuento, True, False) & ", 2) " & _
                "WHERE cotizacion = " & fix(cotizacion.id, True, False)
        Else
            ' Local-currency quotations divide by tasa instead: monto 100, cantidad 3, tasa 7.8
            ' and descuento 0.20 give descuento 60.00 and descuento_dolares ROUND(12.82051 × 3 ×
            ' 0.20, 2) = 7.69. A tasa of 0 makes the division fail in the database, and the catch
            ' below rolls back.
            cmd.CommandText = _
                "UPDATE lineas_cotizaciones SET " & _
                    "descuento = ROUND((monto * cantidad) * " & fix(descuento, True, False) & ", 2), " & _
                    "descuento_dolares = ROUND((ROUND(monto / " & fix(cotizacion.tasa, True, False) & ", 5) * cantidad) * " & fix(descuento, True, False) & ", 2) " & _
                "WHERE cotizacion = " & fix(cotizacion.id, True, False)
        End If
        Try
            c.Open()
            trans = c.BeginTransaction
            cmd.ExecuteNonQuery()
            trans.Commit()
        Catch ex As Exception
            If trans IsNot Nothing Then trans.Rollback()
            Throw ex
        Finally
            c.Close()
        End Try
    End Sub


    'Crea una venta a partir de una cotización
    Public Function crear_venta() As Venta
        ' Builds and inserts a sale from this quotation's header, then copies its lines; the sale
        ' takes the server date, the configured sales document type and settings, and the client's
        ' billing data.
        Dim v As New Venta(Integer.MinValue)
        With v
            Dim cfg As New ParametroGeneral
            .tipo_documento = cfg.tipodoc_ventas
            ' Only fiscal document types get the configured VAT book; others get
            ' LibroIVA.Tipos.Ninguno.
            If TipoDocumento.es_fiscal(.tipo_documento) Then
                .libro_iva = cfg.libro_iva_ventas
            Else
                .libro_iva = LibroIVA.Tipos.Ninguno
            End If
            .iva = TipoDocumento.iva(.tipo_documento)
            ' The session's last sale series wins; 0 means none was used, so the type's default
            ' series text is taken and its id looked up, otherwise the text comes from that series
            ' record, so the sale's serie and serie_id name the same series.
            .serie_id = Sesion.ultimaSerieVenta
            If .serie_id = 0 Then
                .serie = SerieVenta.serie_default(.tipo_documento)
                .serie_id = SerieVenta.por_serie(.serie, .tipo_documento).id
            Else
                .serie = .ref_serie.serie
            End If
            .numero = DORSANIA.Venta.siguiente(.fecha_emision, .tipo_documento, .serie)
            .fecha_emision = Servidor.fecha
            ' Emission, operation and accounting dates all share the server date read just above.
            .fecha_operacion = .fecha_emision
            .fecha_contable = .fecha_emision
            .vence = cfg.vencimiento
            .pago_efectivo = 0D
            .pago_tarjeta = 0D
            .pago_cheque = 0D
            .pago_dolares = 0D
            .proveedor_tarjeta = String.Empty
            .detalle_cheque = String.Empty
            .descuento = 0D
            .impresa = False
            .usuario = ConnString.usuario

            ' Immediate delivery is on only when the configured delivery type is 1.
            .entrega_inmediata = (cfg.tipo_entrega = 1)

            'Si se desea traer los datos del cliente de la cotización vez,
            .idReferenciaContacto = Me.cliente

            'Si se desea traer los datos de cobro de la ficha del cliente entonces,
            Dim cli As Contacto = ref_cliente
            'Si el cliente tiene datos de cobro entonces...
            If cli.tiene_datos_de_cobro Then
                ' With billing data the sale uses the client's invoice name, tax id and address;
                ' otherwise the full name is used with "C/F" and "CIUDAD" as fixed tax id and
                ' address.
                .nombre = cli.nombre_factura
                .nit = cli.nit
                .direccion = cli.direccion_factura
            Else
                .nombre = cli.nombre_completo
                .nit = "C/F"
                .direccion = "CIUDAD"
            End If


            .detalle_tarjeta = String.Empty
            ' The sale's concepto points back to this quotation, e.g. "COTIZACIÓN A-00012"; a null
            ' serie still leaves the hyphen.
            .concepto = "COTIZACIÓN " & nz_string(serie) & "-" & numero
            .vendedor = vendedor
            .comision = New Vendedor(vendedor).comision
            .origen = cfg.origen_venta

            .empresa = Sesion.empresa.id

            ' The exchange rate and the dollar flag are copied unchanged from the quotation.
            .tasa_dolares = Me.tasa
            .es_dolarizada = Me.es_dolarizada

            ' The sale is inserted before its lines because insertar_lineas_venta needs v.id as
            ' the parent of each line.
            .insert(False)
        End With

        'Insertar las líneas de la compra
        If Not insertar_lineas_venta(v.id) AndAlso total_lineas() > 0 Then
            ' The sale was saved without its lines: remove it so no empty sale is left.
            v.deleteIgnorandoMes()
            Throw New Exception("No se pudieron copiar las líneas de la cotización a la venta.")
        End If
        ' When the quotation has no lines, insertar_lineas_venta returns False but total_lineas is
        ' 0, so the sale is kept without lines and still returned.
        Return v
    End Function

    ''' <summary>
    ''' Copies the quotation's lines into sale id_venta inside one transaction, returning False when
    ''' there are no lines or a database error rolls the copy back; stock checks may show messages
    ''' and ask the user per line.
    ''' </summary>
    Public Function insertar_lineas_venta(ByVal id_venta As Integer) As Boolean
        'Los datos que insertamos en una venta desde una cotización son:
        'precio_quetzales
        'precio_dolares
        'descripcion
        'cantidad
        'producto


        Dim dr As NpgsqlDataReader = Query.reader(String.Format(My.Resources.qry_lineas_cotizacion, fix(Me.id, True, False), ""))


        ' No lines means no transaction is opened; crear_venta then decides from total_lineas
        ' whether that is an error.
        If Not dr.HasRows Then
            dr.Close()
            Return False
        End If

        ' This local c shadows the instance field, so the copy runs on its own connection; the
        ' reader dr comes from Query.reader and is closed in the Finally below.
        Dim c As New NpgsqlConnection(ConnString.ConString)
        Dim trans As NpgsqlTransaction = Nothing
        Dim v As Venta = New Venta(id_venta)
        ' Read once before the loop; when False, inventoried products are copied at the quoted
        ' quantity without looking at stock.
        Dim requerirExistencias As Boolean = New ParametroGeneral().requerir_existencias_al_vender
        Dim lv As LineaVenta

        Try
            c.Open()
            trans = c.BeginTransaction

            While dr.Read
                'Creamos la linea
                lv = New LineaVenta(Integer.MinValue)
                ' Each line points to the sale through idRelacion and is saved with guardar on the
                ' local connection.
                lv.idRelacion = id_venta
                lv.monto = nz_decimal(dr("precio_quetzales"))
                lv.descuento = nz_decimal(dr("descuento_quetzales"))

                lv.monto_dolares = nz_decimal(dr("precio_dolares"))
                lv.descuento_dolares = nz_decimal(dr("descuento_dolares"))

                ' Column positions matter: 3 is read as the description here and 1 as the quoted
                ' quantity in the stock branch, so qry_lineas_cotizacion must keep those columns
                ' in place.
                lv.descripcion = dr.GetString(3)

                'Verificar si es producto o una línea genérica... 
                If nz_integer(dr("id_producto")) = 0 Then
                    lv.cantidad = nz_decimal(dr("cantidad"))
                    lv.guardar(c)
                Else
                    lv.producto = nz_integer(dr("id_producto"))

                    'Si el producto no lleva inventario no revisamos existencias, de lo contrario:
                    Dim prod As New Producto(lv.producto)
                    If Not prod.lleva_inventario Then
                        lv.cantidad = nz_decimal(dr("cantidad"))
                        lv.guardar(c)
                    ElseIf Not requerirExistencias Then
                        'Verificar si piden que no se exceda de las existencias...
                        lv.cantidad = nz_decimal(dr("cantidad"))
                        lv.guardar(c)
                    Else
                        'Verificamos que haya existencias para la venta:
                        Dim exis As Decimal = prod.disponibleActual(v.bodega)
                        If exis = 0 Then
                            ' With no stock the product is left out after a notice, and the loop
                            ' goes on with the next line.
                            MessageBox.Show(String.Format("No se incluirá el producto: {0} {1} porque no hay existencias para la venta.", prod.codigo, prod.nombre))
                        Else
                            ' Example: 10 quoted and 4 available; answering Yes puts 4 on the
                            ' sale, any other answer skips the line through Continue While. With
                            ' enough stock the quoted quantity is used.
                            If exis < dr.GetDecimal(1) Then
                                If MessageBox.Show(String.Format("La cotización requiere de '{0}' {1}, pero hay '{2}' disponibles. ¿Desea agregar los disponibles a la venta?", dr.GetDecimal(1), prod.nombre, exis), Application.ProductName, MessageBoxButtons.YesNo) <> DialogResult.Yes Then
                                    Continue While
                                End If
                                lv.cantidad = exis
                            Else
                                lv.cantidad = dr.GetDecimal(1)
                            End If
                            lv.guardar(c)
                            lv = Nothing
                        End If
                    End If
                End If
            End While
            trans.Commit()
        Catch ex As NpgsqlException
            If trans IsNot Nothing Then trans.Rollback()
            Return False
        Finally
            c.Close()
            dr.Close()
        End Try


        ' True even when stock checks skipped every line, so crear_venta keeps a sale that may end
        ' up empty.
        Return True
    End Function

    Public Shared Sub quitar_asociacion_venta(ByVal cotizacion As Integer)
        ' Clears the sale link through the resource query qry_quitar_asociacion_cotizacion_venta,
        ' formatted with the quotation id.
        Pg.Query.non_query( _
            String.Format(My.Resources.qry_quitar_asociacion_cotizacion_venta, _
            fix(cotizacion, False, False), True))
    End Sub

    Public Shared Function readerLineas(id As Integer) As NpgsqlDataReader
        ' Returns an open reader; the caller owns it and must close it, as the methods here that
        ' call Query.reader close theirs.
        Return query.reader( _
            String.Format(My.Resources.qry_lineas_cotizacion_presupuesto, _
            fix(id, True, False), ""))
    End Function

    Public Function duplicar() As IOperable Implements IDuplicable.duplicar
        ' Creates and inserts a copy dated today with a fresh number in the same series, then
        ' copies each line. Annulment, approval, costing, sending and rejection dates, the project
        ' and the sale link are not copied, so they keep the defaults of a new quotation.
        Dim nueva As New Cotizacion(Integer.MinValue)
        With nueva
            .apertura = apertura
            .cliente = cliente
            .concepto = concepto
            .dirigida_a = dirigida_a
            .entrega = entrega
            .es_dolarizada = es_dolarizada
            .fecha_contable = Servidor.fecha
            .fecha_emision = .fecha_contable
            .fecha_entrega = .fecha_contable
            .fecha_operacion = .fecha_contable
            .fiscal = fiscal
            .imprimir_tasa = imprimir_tasa
            .monto = monto
            .monto_dolares = monto_dolares
            .serie = serie
            .serie_id = serie_id
            .forma_pago = forma_pago
            .notas = notas
            .plazo_entrega = plazo_entrega
            ' The copy gets the next number of the source's series, read from the database just
            ' before insert.
            .numero = Cotizacion.siguiente(.serie)
            .nombre = nombre
            .observaciones_entrega = observaciones_entrega

            .referencia = referencia
            .tasa = tasa
            ' Assigned after fiscal, so the type recomputes fiscal whatever value was copied
            ' above.
            .tipo_documento = tipo_documento
            .usuario = ConnString.usuario
            .validez = validez
            .vendedor = vendedor

            .presupuesto_aduanales = presupuesto_aduanales
            .presupuesto_arancel = presupuesto_arancel
            .presupuesto_cop = presupuesto_cop
            .presupuesto_descuento = presupuesto_descuento
            .presupuesto_envio = presupuesto_envio
            .presupuesto_iva = presupuesto_iva
            .presupuesto_margen = presupuesto_margen

            ' insert applies the closed-month rule to today's date and sets nueva.id, which the
            ' lines below need as their parent.
            .insert()
        End With

        'Duplicar detalle
        For Each dr As DataRow In lineas(id).Rows
            ' Lines come from lineas(id) of the source and each one is inserted on its own with
            ' LineaCotizacion.insert, outside any shared transaction.
            Dim lin As New LineaCotizacion(Integer.MinValue)
            With lin
                .cantidad = nz_decimal(dr("cantidad"))
                .idRelacion = nueva.id
                .monto = nz_decimal(dr("precio_quetzales"))
                .monto_dolares = nz_decimal(dr("precio_dolares"))

                .descuento = nz_decimal(dr("descuento_quetzales"))
                .descuento_dolares = nz_decimal(dr("descuento_dolares"))

                .grupo = nz_string(dr("grupo"))
                .observaciones = nz_string(dr("observaciones"))
                .orden = nz_integer(dr("orden"))
                .presupuesto_fob = nz_decimal(dr("presupuesto_fob"))
                .presupuesto_fob_dolares = nz_decimal(dr("presupuesto_fob_dolares"))

                ' Generic lines keep their text in descripcion, taken from the nombre column;
                ' product lines only set producto.
                If nz_integer(dr("id_producto")) = 0 Then
                    .descripcion = nz_string(dr("nombre"))
                Else
                    .producto = nz_integer(dr("id_producto"))
                End If

                .insert()
            End With
        Next
        Return nueva
    End Function

    ''' <summary>
    ''' Crea un movimiento de bodega con las líneas de la cotización.
    ''' </summary>
    ''' <param name="bodegaOrigen">Identificador de la bodega de origen.</param>
    ''' <param name="bodegaDestino">Identificador de la bodega de destino.</param>
    ''' <param name="descripcionCotizacion">Descripción que tendrá el movimiento.</param>
    ''' <returns>El movimiento de bodega creado y la lista de faltantes. </returns>
    ''' <exception cref="System.Exception">En caso la cotización no tenga líneas.</exception>
    ''' <remarks></remarks>
    Public Function crearMovimiento(ByVal bodegaOrigen As Integer, _
                                    ByVal bodegaDestino As Integer, _
                                    ByVal descripcionCotizacion As String) _
                                    As Tuple(Of MovimientoBodega, List(Of faltanteMovimiento))
        'Query para obtener las líneas de la cotización
        Dim dr As NpgsqlDataReader = query.reader(String.Format(My.Resources.qry_lineas_cotizacion_para_movimiento, Utilidades.fix(Me.id, True, False)))

        'Obtenemos la configuración de inventarios libres:
        Dim invLibres As Boolean = New ParametroGeneral().requerir_existencias_al_vender

        ' The movement is built in memory and returned with the shortages; it is not inserted
        ' here.
        Dim mov As New MovimientoBodega(Integer.MinValue)
        Dim faltantesMovimiento As New List(Of faltanteMovimiento)
        If Not dr.HasRows Then
            dr.Close()
            ' A quotation without lines raises after closing the reader.
            Throw New Exception("La cotización no tiene líneas.")
        Else

            With mov
                ' The number and dates are taken when the movement is built, from
                ' MovimientoBodega.siguiente and the server date.
                .numero = MovimientoBodega.siguiente()
                .usuario = Me.usuario
                .fecha_operacion = Servidor.fecha
                .fecha_emision = .fecha_operacion
                .impreso = False
                .bodega_origen = bodegaOrigen
                .bodega_destino = bodegaDestino
                .descripcion = descripcionCotizacion
                'Aquí es donde agregaremos las líneas
                .lineasDetalle = New List(Of LineaMovimientoBodega)

                While dr.Read
                    Dim lin As New LineaMovimientoBodega(Integer.MinValue)
                    With lin
                        .idRelacion = mov.id
                        Dim id_producto As Integer = nz_integer(dr("id"))
                        ' Rows whose id column is 0 are generic lines; they, and products without
                        ' inventory, are skipped, so neither reaches the movement or the shortage
                        ' list.
                        If Not id_producto = 0 Then
                            .producto = id_producto
                            Dim p As New Producto(.producto)
                            If p.lleva_inventario Then
                                Dim req As Decimal = nz_decimal(dr("cantidad"))

                                .cantidad = req

                                ' invLibres holds requerir_existencias_al_vender: when False every
                                ' inventoried line is added at the quoted quantity; when True, a
                                ' line short of stock in bodegaOrigen goes to the shortage list
                                ' instead, e.g. 5 required and 3 available record a faltante of 2
                                ' and leave the line out.
                                If Not invLibres Then
                                    'Sin inventario libre se debe de agregar la línea
                                    mov.lineasDetalle.Add(lin)
                                Else
                                    Dim disp As Decimal = p.disponibleActual(bodegaOrigen)

                                    ' Available stock equal to the requirement counts as enough.
                                    If disp < req Then
                                        'Si no hay existencias
                                        faltantesMovimiento.Add(New faltanteMovimiento(p.codigo, p.nombre, req, disp))
                                    Else
                                        'Si hay existencias...
                                        mov.lineasDetalle.Add(lin)
                                    End If
                                End If
                            End If
                        End If
                    End With
                End While
            End With
        End If


        dr.Close()
        ' Item1 is the movement and Item2 the shortages; the list is empty when nothing was short
        ' or stock was not required.
        Return New Tuple(Of MovimientoBodega, List(Of faltanteMovimiento))(mov, faltantesMovimiento)
    End Function

    Public Sub actualizarMonto()
        ' Two separate reads refresh both totals from the stored row; assigning through the
        ' properties also writes them into padmin.
        Me.monto = nz_decimal(scalar(String.Format("SELECT monto FROM cotizaciones WHERE id={0}", Me.id)))
        Me.monto_dolares = nz_decimal(scalar(String.Format("SELECT monto_dolares FROM cotizaciones WHERE id={0}", Me.id)))
    End Sub

    Public Sub quitar_asociacion_hoja(ByVal hoja As Integer)
        ' The extra condition on cotizacion means a hoja linked to another quotation is left
        ' alone.
        non_query( _
            String.Format("UPDATE hojas_trabajo SET cotizacion=NULL WHERE id={0} AND cotizacion={1}", _
                          fix(hoja, True, False), fix(Me.id, False, False), True))
    End Sub

    Public Sub asociar_hojas(ByVal lista As List(Of Integer))
        ' build_criterio turns the id list into the text placed inside IN(...); every listed hoja
        ' is relinked to this quotation, even one linked to another before.
        Dim filtro As String = build_criterio("", lista, "")
        non_query( _
            String.Format("UPDATE hojas_trabajo SET cotizacion={0} WHERE id IN({1})", _
                          fix(Me.id, True, False), filtro))
    End Sub

    Public Function lista_hojas() As DataTable
        Return tabla( _
            String.Format(My.Resources.qry_hojas_cotizacion, fix(Me.id, True, False)), "tabla")
    End Function

    Public Function subtotal() As Decimal
        If Me.es_dolarizada Then
            Return nz_decimal(scalar("SELECT SUM(monto_dolares*cantidad) FROM lineas_cotizaciones WHERE cotizacion=" & fix(Me.id, True, False)))
        Else
            Return nz_decimal(scalar("SELECT SUM(monto*cantidad) FROM lineas_cotizaciones WHERE cotizacion=" & fix(Me.id, True, False)))
        End If

    End Function

    Public Function total_descuento() As Decimal
        If Me.es_dolarizada Then
            ' Sums the stored per-line discounts, such as those aplicar_descuento writes, in the
            ' same currency subtotal uses.
            Return nz_decimal(scalar("SELECT SUM(descuento_dolares) FROM lineas_cotizaciones WHERE cotizacion=" & fix(Me.id, True, False)))
        Else
            Return nz_decimal(scalar("SELECT SUM(descuento) FROM lineas_cotizaciones WHERE cotizacion=" & fix(Me.id, True, False)))
        End If

    End Function

    Public Shared Function lineas(ByVal cotizacion As Integer) As DataTable
        ' The empty second argument leaves the query's extra-filter slot {1} blank; etiquetas
        ' fills it to narrow the lines.
        Return Pg.Query.tabla(String.Format(My.Resources.qry_lineas_cotizacion, fix(cotizacion, False, False), ""), "tabla")
    End Function
    Public Shared Function etiquetas(ByVal cotizacion As Integer, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Dim filtro As String = ""
        ' An empty selection leaves the filter blank and returns every line; otherwise only lines
        ' whose id is listed.
        If seleccion_ids.Count > 0 Then
            filtro = build_criterio(" AND lineas_cotizaciones.id IN (", seleccion_ids, ") ")
        End If
        Return Pg.Query.tabla(String.Format(My.Resources.qry_lineas_cotizacion, fix(cotizacion, False, False), filtro), "tabla")
    End Function

    Public Shared Function lineas_impresion(ByVal cotizacion As Integer) As DataTable
        Return Query.tabla(String.Format(My.Resources.qry_lineas_cotizacion, fix(cotizacion, False, False), ""), "tabla")
    End Function


    Public Shared Function por_liquidar(ByVal cliente As Integer) As DataTable
        Return tabla(String.Format(My.Resources.qry_cotizaciones_por_liquidar, fix(cliente, False, False)), "tabla")
    End Function

    Public Shared Function cotizaciones_por_fecha( _
            ByVal seleccion_categorias As List(Of String), _
            ByVal del As Date, _
            ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' del and al fill {0} and {1} of qry_cotizaciones_por_fecha; the next method does the same
        ' with the delivery-date query.
        Return Pg.Query.tabla(String.Format(My.Resources.qry_cotizaciones_por_fecha, fix(del, True, False), fix(al, True, False)), "tabla")
    End Function

    Public Shared Function cotizaciones_por_fecha_entrega( _
                ByVal seleccion_categorias As List(Of String), _
                ByVal del As Date, _
                ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        Return Pg.Query.tabla(String.Format(My.Resources.qry_cotizaciones_por_fecha_entrega, fix(del, True, False), fix(al, True, False)), "tabla")
    End Function

    Public Shared Function lista() As DataTable
        ' serie || '-' is NULL when serie is NULL, so COALESCE drops the hyphen: "A-00012" with a
        ' series, "00012" without. The inner JOIN lists only quotations whose cliente matches a
        ' contact.
        Return query.tabla( _
            "SELECT cotizaciones.id, " & _
            "fecha_emision AS fecha, " & _
            "COALESCE(serie || '-', '') || numero AS numero, " & _
            "descripcion_transaccion(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), concepto) AS concepto " & _
            "FROM cotizaciones JOIN contactos ON cotizaciones.cliente = contactos.id " & _
            "ORDER BY fecha DESC, serie, numero", "tabla")
    End Function

    Public Shared Function listaPorAsociarHojas() As DataTable
        ' The LEFT JOIN with hojas_trabajo.id IS NULL keeps only quotations that no work sheet
        ' points to.
        Return query.tabla( _
            "SELECT cotizaciones.id, " & _
            "cotizaciones.fecha_emision AS fecha, " & _
            "COALESCE(cotizaciones.serie || '-', '') || cotizaciones.numero AS numero, " & _
            "descripcion_transaccion(nombre_cliente(contactos.nombres, contactos.apellidos, contactos.empresa), concepto) AS concepto " & _
            "FROM cotizaciones " & _
            "JOIN contactos ON cotizaciones.cliente = contactos.id " & _
            "LEFT JOIN hojas_trabajo ON cotizaciones.id=hojas_trabajo.cotizacion " & _
            "WHERE hojas_trabajo.id IS NULL " & _
            "ORDER BY cotizaciones.fecha_emision DESC, cotizaciones.serie, cotizaciones.numero", "tabla")
    End Function

    Public Shared Function presupuesto(ByVal cotizacion As Integer) As DataTable
        Return tabla( _
            String.Format(My.Resources.qry_lineas_cotizacion_presupuesto, fix(cotizacion, False, False)), "tabla")
    End Function

    Public Function totalPresupuesto() As Decimal
        Return nz_decimal(scalar( _
            String.Format(My.Resources.qry_total_cotizacion_presupuesto, fix(Me.id, True, False))))
    End Function

    ''' <summary>
    ''' The import budget of the quotation's lines, one row a line (database function
    ''' importacion_cotizacion): per unit and in the quotation's currency, fob, envio, arancel, iva,
    ''' aduanales and cop make the landed costo; margen and descuento lead to the suggested total;
    ''' gran_total is total times cantidad and precio the line's current price.
    ''' </summary>
    Public Shared Function importacion(ByVal cotizacion As Integer) As DataTable
        Return tablaParametros(My.Resources.qry_lineas_cotizacion_importacion, cotizacion)
    End Function

    ''' <summary>
    ''' The landed cost of the whole import budget: each line's costo times its quantity.
    ''' </summary>
    Public Function totalImportacion() As Decimal
        Return nz_decimal(scalarParametros(My.Resources.qry_total_cotizacion_importacion, Me.id))
    End Function

#End Region


    'Constructur
    Public Sub New(Optional id As Integer = Integer.MinValue)

        ' Integer.MinValue, the default, means a new unsaved quotation; any other value loads that
        ' row.
        If Not id = Integer.MinValue Then
            Try
                c.Open()
                ' id is set first, through the property that writes padmin("id"), before
                ' padmin.cargar reads the row.
                Me.id = id
                padmin.cargar(c)

                ' Each column is copied from padmin through its property, whose setter writes it
                ' back into padmin as well.
                apertura = Convert.ToBoolean(padmin("apertura"))
                cliente = Convert.ToInt32(padmin("cliente"))
                concepto = Convert.ToString(padmin("concepto"))
                dirigida_a = Convert.ToString(padmin("dirigida_a"))
                entrega = Convert.ToString(padmin("entrega"))
                es_dolarizada = Convert.ToBoolean(padmin("es_dolarizada"))
                fecha_anulada = Convert.ToDateTime(padmin("fecha_anulada"))
                fecha_aprobada = Convert.ToDateTime(padmin("fecha_aprobada"))
                fecha_contable = Convert.ToDateTime(padmin("fecha_contable"))
                fecha_costeada = Convert.ToDateTime(padmin("fecha_costeada"))
                fecha_emision = Convert.ToDateTime(padmin("fecha_emision"))
                fecha_entrega = Convert.ToDateTime(padmin("fecha_entrega"))
                fecha_enviada = Convert.ToDateTime(padmin("fecha_enviada"))
                fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                fecha_rechazada = Convert.ToDateTime(padmin("fecha_rechazada"))
                fiscal = Convert.ToBoolean(padmin("fiscal"))
                forma_pago = Convert.ToString(padmin("forma_pago"))
                Me.id = Convert.ToInt32(padmin("id"))
                imprimir_tasa = Convert.ToBoolean(padmin("imprimir_tasa"))
                monto = Convert.ToDecimal(padmin("monto"))
                monto_dolares = Convert.ToDecimal(padmin("monto_dolares"))
                nombre = Convert.ToString(padmin("nombre"))
                notas = Convert.ToString(padmin("notas"))
                numero = Convert.ToString(padmin("numero"))
                observaciones_entrega = Convert.ToString(padmin("observaciones_entrega"))
                plazo_entrega = Convert.ToString(padmin("plazo_entrega"))
                presupuesto_aduanales = Convert.ToDecimal(padmin("presupuesto_aduanales"))
                presupuesto_arancel = Convert.ToDecimal(padmin("presupuesto_arancel"))
                presupuesto_cop = Convert.ToDecimal(padmin("presupuesto_cop"))
                presupuesto_descuento = Convert.ToDecimal(padmin("presupuesto_descuento"))
                presupuesto_envio = Convert.ToDecimal(padmin("presupuesto_envio"))
                presupuesto_iva = Convert.ToDecimal(padmin("presupuesto_iva"))
                presupuesto_margen = Convert.ToDecimal(padmin("presupuesto_margen"))
                proyecto = Convert.ToInt32(padmin("proyecto"))
                referencia = Convert.ToString(padmin("referencia"))
                serie = Convert.ToString(padmin("serie"))
                serie_id = Convert.ToInt32(padmin("serie_id"))
                tasa = Convert.ToDecimal(padmin("tasa"))
                ' tipo_documento comes after fiscal, so fiscal ends up as TipoDocumento.es_fiscal
                ' of the loaded type rather than the stored column.
                tipo_documento = Convert.ToInt32(padmin("tipo_documento"))
                usuario = Convert.ToString(padmin("usuario"))
                validez = Convert.ToString(padmin("validez"))
                vendedor = Convert.ToInt32(padmin("vendedor"))
                venta = Convert.ToInt32(padmin("venta"))

                ' Clears the change marks the assignments above left, so update treats the freshly
                ' loaded quotation as unchanged.
                padmin.reset_modificado()
            Finally
                ' Closes c even when loading or one of the conversions throws.
                c.Close()
            End Try
        Else
            ' New quotations start as the Cotizacion document type, which also sets fiscal, with a
            ' zero total and no seller.
            tipo_documento = TiposDocumento.Cotizacion
            monto = 0D
            vendedor = DORSANIA.Vendedor.Ninguno
            ' No client, project or sale yet: the editor checks these against Integer.MinValue.
            cliente = Integer.MinValue
            proyecto = Integer.MinValue
            venta = Integer.MinValue
        End If

    End Sub


    ''' <summary>
    ''' One shortage found by crearMovimiento: the product's code and name with the required and
    ''' available quantities.
    ''' </summary>
    Public Class faltanteMovimiento
        Public Property codigo As String
        Public Property nombre As String
        Public Property requerido As Decimal
        Public Property disponible As Decimal

        Public ReadOnly Property faltante As Decimal
            Get
                ' Never negative: 10 required and 4 available give 6, while 3 required and 5
                ' available give 0.
                If Me.requerido <= Me.disponible Then
                    Return 0D
                Else
                    Return Me.requerido - Me.disponible
                End If
            End Get
        End Property

        Public Property eliminar As Boolean

        Public Sub New(codigo As String, nombre As String, requerido As Decimal, disponible As Decimal)
            Me.codigo = codigo
            Me.nombre = nombre
            Me.requerido = requerido
            Me.disponible = disponible
            Me.eliminar = False
        End Sub
    End Class

End Class
