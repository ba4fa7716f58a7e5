''' <summary>
''' Models one cash receipt stored in the recibos_caja table. The constructor loads a receipt, and
''' insert, update and delete write it back; each of those three first checks that the receipt's
''' month is still open. Property setters feed a shared PropAdmin, which padmin.cargar, insert,
''' update and delete then use, and the single connection field is opened and closed around each of
''' those calls. The amounts build on each other: subtotal comes from an advance's monto or from a
''' query over the receipt's lines, total subtracts descuento, and por_asociar subtracts what bank
''' transactions already cover, which nueva_linea uses to size a new TransaccionRecibo.
''' Integer.MinValue marks an unset id, sale or project throughout, and the class also numbers new
''' receipts, fills a one-row table for printed reports and prints a ticket on a serial printer.
''' </summary>
Public Class ReciboCaja
    Implements IOperable
    Implements IBusinessObject
    Implements IAsociableConTransaccion
    ''' <summary>
    ''' Created in the constructor and bound to the recibos_caja table. It holds the column values
    ''' that the setters write, and the database calls below read them from it.
    ''' </summary>
    Private padmin As DORSANIA.Dal.Pg.PropAdmin
    ''' <summary>
    ''' One connection is shared by the constructor, insert, update and delete. Each of them opens
    ''' it and closes it in a Finally block, so it is never left open between calls.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(DORSANIA.Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Every mapped property follows the same pattern. The setter writes the value into padmin
    ''' under its column name and then into the backing field, and the getter reads only the field.
    ''' padmin therefore sees every change, which is what update checks through padmin.dirty.
    ''' </summary>
    <Dal.Prop("pago_tarjeta", "numeric", False)>
    Public Property pago_tarjeta As Decimal
        Get
            Return _pago_tarjeta
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_tarjeta") = value
            _pago_tarjeta = value
        End Set
    End Property

    Private _pago_tarjeta As Decimal

    <Dal.Prop("detalle_cheque", "varchar", False)>
    Public Property detalle_cheque As String
        Get
            Return _detalle_cheque
        End Get
        Set(ByVal value As String)
            padmin("detalle_cheque") = value
            _detalle_cheque = value
        End Set
    End Property

    Private _detalle_cheque As String

    <Dal.Prop("impresa", "bool", False)>
    Public Property impresa As Boolean
        Get
            Return _impresa
        End Get
        Set(ByVal value As Boolean)
            padmin("impresa") = value
            _impresa = value
        End Set
    End Property

    Private _impresa As Boolean

    <Dal.Prop("pago_efectivo", "numeric", False)>
    Public Property pago_efectivo As Decimal
        Get
            Return _pago_efectivo
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_efectivo") = value
            _pago_efectivo = value
        End Set
    End Property

    Private _pago_efectivo As Decimal

    <Dal.Prop("usuario", "varchar", False)>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(ByVal value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property

    Private _usuario As String

    <Dal.Prop("pago_cheque", "numeric", False)>
    Public Property pago_cheque As Decimal
        Get
            Return _pago_cheque
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_cheque") = value
            _pago_cheque = value
        End Set
    End Property

    Private _pago_cheque As Decimal

    <Dal.Prop("detalle_tarjeta", "varchar", False)>
    Public Property detalle_tarjeta As String
        Get
            Return _detalle_tarjeta
        End Get
        Set(ByVal value As String)
            padmin("detalle_tarjeta") = value
            _detalle_tarjeta = value
        End Set
    End Property

    Private _detalle_tarjeta As String

    <Dal.Prop("pago_dolares", "numeric", False)>
    Public Property pago_dolares As Decimal
        Get
            Return _pago_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("pago_dolares") = value
            _pago_dolares = value
        End Set
    End Property

    Private _pago_dolares As Decimal

    <Dal.Prop("observaciones", "varchar", False)>
    Public Property observaciones As String
        Get
            Return _observaciones
        End Get
        Set(ByVal value As String)
            padmin("observaciones") = value
            _observaciones = value
        End Set
    End Property

    Private _observaciones As String

    <Dal.Prop("descuento", "numeric", False)>
    Public Property descuento As Decimal
        Get
            Return _descuento
        End Get
        Set(ByVal value As Decimal)
            padmin("descuento") = value
            _descuento = value
        End Set
    End Property

    Private _descuento As Decimal

    <Dal.Prop("fecha_operacion", "date", False)>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(ByVal value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    Private _fecha_operacion As Date

    <Dal.Prop("monto", "numeric", False)>
    Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set(ByVal value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property

    Private _monto As Decimal

    <Dal.Prop("comision_tarjeta", "numeric", False)>
    Public Property comision_tarjeta As Decimal
        Get
            Return _comision_tarjeta
        End Get
        Set(ByVal value As Decimal)
            padmin("comision_tarjeta") = value
            _comision_tarjeta = value
        End Set
    End Property

    Private _comision_tarjeta As Decimal

    <Dal.Prop("tasa_dolares", "numeric", False)>
    Public Property tasa_dolares As Decimal
        Get
            Return _tasa_dolares
        End Get
        Set(ByVal value As Decimal)
            padmin("tasa_dolares") = value
            _tasa_dolares = value
        End Set
    End Property

    Private _tasa_dolares As Decimal

    ''' <summary>
    ''' Integer.MinValue here means no project; quitar_asociaciones sets it and proyecto_asociado
    ''' tests for it.
    ''' </summary>
    <Dal.Prop("proyecto", "int4", False)>
    Public Property proyecto As Integer
        Get
            Return _proyecto
        End Get
        Set(ByVal value As Integer)
            padmin("proyecto") = value
            _proyecto = value
        End Set
    End Property

    Private _proyecto As Integer

    <Dal.Prop("cliente", "int4", False)>
    Public Property cliente As Integer
        Get
            Return _cliente
        End Get
        Set(ByVal value As Integer)
            padmin("cliente") = value
            _cliente = value
        End Set
    End Property

    Private _cliente As Integer

    <Dal.Prop("proveedor_tarjeta", "varchar", False)>
    Public Property proveedor_tarjeta As String
        Get
            Return _proveedor_tarjeta
        End Get
        Set(ByVal value As String)
            padmin("proveedor_tarjeta") = value
            _proveedor_tarjeta = value
        End Set
    End Property

    Private _proveedor_tarjeta As String

    ''' <summary>
    ''' Integer.MinValue here means no linked sale. descripcion_asociacion and venta_asociada test
    ''' for it, and es_anticipo and quitar_asociaciones set it.
    ''' </summary>
    <Dal.Prop("venta", "int4", False)> Property venta As Integer
        Get
            Return _venta
        End Get
        Set(ByVal value As Integer)
            padmin("venta") = value
            _venta = value
        End Set
    End Property

    Private _venta As Integer

    <Dal.Prop("numero", "varchar", False)>
    Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property

    Private _numero As String

    ''' <summary>
    ''' This is the key column, tied to the recibos_caja_id_seq sequence. insert reads the generated
    ''' value back out of padmin.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "recibos_caja_id_seq")>
    Property id As Integer Implements IOperable.id, IAsociableConTransaccion.id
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
    ''' Maps to the emision column. This date is the one that insert, update, delete and
    ''' borrar_detalle pass to MesAbierto.permitido.
    ''' </summary>
    <Dal.Prop("emision", "date", False)>
    Property fecha As DateTime Implements IAsociableConTransaccion.fecha
        Get
            Return _emision
        End Get
        Set(value As DateTime)
            padmin("fecha") = value
            _emision = value
        End Set
    End Property

    Dim _emision As DateTime

    <Dal.Prop("es_anticipo", "bool", False)>
    Public Property es_anticipo As Boolean
        Get
            Return _es_anticipo
        End Get
        Set(ByVal value As Boolean)
            padmin("es_anticipo") = value
            _es_anticipo = value
            ' Clearing the advance flag also drops any sale link, so a receipt that is not an
            ' advance keeps no venta. Setting the flag to True leaves venta as it was.
            If Not _es_anticipo Then
                venta = Integer.MinValue

            End If
        End Set
    End Property

    Private _es_anticipo As Boolean

    ''' <summary>
    ''' This default indexed property builds the window title. For numero "0005" it gives "&lt;
    ''' nuevo recibo &gt;: 0005" when nuevo is True and "Recibo No.0005" otherwise.
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return "< nuevo recibo >: " & numero
            End If
            Return "Recibo No." & numero
        End Get

    End Property

    ''' <summary>
    ''' The window title, as titulo.
    ''' </summary>
    Public Function Texto(ByVal nuevo As Boolean) As String
        Return titulo(nuevo)
    End Function

    ''' <summary>
    ''' Called with no argument, this builds an empty, unsaved receipt whose id stays at its
    ''' default; any other id loads that row from the database.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "recibos_caja")
        If id <> Integer.MinValue Then

            Try
                c.Open()
                ' id must be set before cargar, because its setter puts the key into padmin and
                ' cargar needs that key to find the row.
                Me.id = id
                padmin.cargar(c)
                Me.pago_tarjeta = Convert.ToDecimal(padmin.Item("pago_tarjeta"))
                Me.detalle_cheque = Convert.ToString(padmin.Item("detalle_cheque"))
                Me.id = Convert.ToInt32(padmin.Item("id"))
                Me.impresa = Convert.ToBoolean(padmin.Item("impresa"))
                Me.pago_efectivo = Convert.ToDecimal(padmin.Item("pago_efectivo"))
                Me.usuario = Convert.ToString(padmin.Item("usuario"))
                Me.pago_cheque = Convert.ToDecimal(padmin.Item("pago_cheque"))
                Me.detalle_tarjeta = Convert.ToString(padmin.Item("detalle_tarjeta"))
                Me.pago_dolares = Convert.ToDecimal(padmin.Item("pago_dolares"))
                Me.observaciones = Convert.ToString(padmin.Item("observaciones"))
                Me.descuento = Convert.ToDecimal(padmin.Item("descuento"))
                Me.fecha_operacion = Convert.ToDateTime(padmin.Item("fecha_operacion"))
                Me.monto = Convert.ToDecimal(padmin.Item("monto"))
                Me.comision_tarjeta = Convert.ToDecimal(padmin.Item("comision_tarjeta"))
                Me.numero = Convert.ToString(padmin.Item("numero"))
                Me.tasa_dolares = Convert.ToDecimal(padmin.Item("tasa_dolares"))
                Me.proyecto = Convert.ToInt32(padmin.Item("proyecto"))
                Me.cliente = Convert.ToInt32(padmin.Item("cliente"))
                Me.proveedor_tarjeta = Convert.ToString(padmin.Item("proveedor_tarjeta"))
                ' es_anticipo is assigned before venta on purpose. Its setter clears venta when
                ' the flag is False, and the next line then restores the stored sale id.
                Me.es_anticipo = Convert.ToBoolean(padmin.Item("es_anticipo"))
                Me.venta = Convert.ToInt32(padmin("venta"))

                fecha = Convert.ToDateTime(padmin("fecha"))

                ' Every setter call above also wrote into padmin, so the change marks are reset
                ' last. Otherwise a receipt that was loaded and left untouched would count as
                ' dirty in update.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try

        End If

    End Sub

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el recibo de caja"
        End Get
    End Property

    Public ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Recibo de Caja"
        End Get
    End Property

    ''' <summary>
    ''' For an advance with monto 500 and descuento 20, the total is 480.
    ''' </summary>
    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return subtotal - descuento
        End Get
    End Property

    Public ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            ' Adds up the amounts of all transacciones_recibos rows pointing at this receipt. SUM
            ' returns NULL when there are no rows, and nz_decimal converts that NULL into the
            ' decimal result.
            Return nz_decimal(Dal.Pg.Query.scalar(String.Format("SELECT   SUM(monto) " & _
                    "FROM     transacciones_recibos " & _
                    "WHERE    recibo = {0} ", fix(Me.id, True, False))))
        End Get
    End Property

    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            ' What is still free to link to bank transactions. With total 480 and 300 already
            ' linked, this returns 180.
            Return total - asociado
        End Get
    End Property

    Private ReadOnly Property titulo_asociacion As String Implements IAsociableConTransaccion.titulo
        Get
            ' A Contacto is built from cliente on every read so the label can show the client's
            ' full name.
            Dim cli As New Contacto(cliente)
            Return String.Format("Recibo de Caja No.{0} - {1}", numero, cli.nombre_completo)
        End Get
    End Property
    Public ReadOnly Property concepto_con_leyenda As String
        Get
            Dim concep As String = concepto
            ' An empty concepto is returned unchanged, so the printed legend appears only when
            ' there are sale numbers.
            If String.IsNullOrEmpty(concep) Then
                Return concep
            Else
                Return "POR VENTAS NÚMERO: " & concep

            End If
        End Get
    End Property
    Public ReadOnly Property concepto As String
        Get
            Dim s As String = String.Empty
            ' Column 1 of each line row holds the sale id. A Venta is built from it to get the
            ' sale's full number.
            Dim dt As DataTable = LineaReciboCaja.lineas_recibos(id)
            If dt.Rows.Count = 0 Then
                Return s
            End If

            For Each r As DataRow In dt.Rows
                Dim v As New Venta(CInt(r(1)))

                s &= v.get_numero_completo(False) & ", "

            Next

            ' This cuts off the trailing ", " separator; for example "F-1, F-2, " becomes "F-1,
            ' F-2". The early return above guarantees at least one row, so the string is never
            ' shorter than two characters here.
            s = s.Remove(s.Length - 2, 2)
            Return s
        End Get
    End Property
    Public ReadOnly Property numero_interno As String
        Get
            Dim s As String = String.Empty
            ' Works like concepto, but joins each sale's numero_interno instead of its full
            ' number.
            Dim dt As DataTable = LineaReciboCaja.lineas_recibos(id)
            If dt.Rows.Count = 0 Then
                Return s
            End If

            For Each r As DataRow In dt.Rows
                Dim v As New Venta(CInt(r(1)))

                s &= v.numero_interno & ", "

            Next

            s = s.Remove(s.Length - 2, 2)
            Return s
        End Get
    End Property
    Public ReadOnly Property subtotal As Decimal
        Get

            'Leer las transacciones en la base de datos
            If es_anticipo Then
                Return Me.monto
            End If
            Dim sql As String = String.Format(My.Resources.qry_total_recibo, fix(Me.id, False, False))
            Return nz_decimal(Dal.Pg.Query.scalar(sql))

        End Get
    End Property
    Public ReadOnly Property total_pagos As Decimal
        Get
            ' Adds cash, card and cheque only; pago_dolares is not part of this sum. The result is
            ' rounded to 2 places with banker's rounding, so 10.005 becomes 10.00 and 10.015
            ' becomes 10.02.
            Return Decimal.Round((pago_efectivo + pago_tarjeta + pago_cheque), 2, MidpointRounding.ToEven)
        End Get
    End Property
    Public ReadOnly Property descripcion_asociacion As String
        Get
            ' Returns an empty string when no sale is linked. Otherwise it returns the linked
            ' sale's number and date.
            If venta = Integer.MinValue Then
                Return String.Empty
            End If
            Return New Venta(venta).numero_y_fecha
        End Get
    End Property
    Public ReadOnly Property asociado_como_anticipo As Boolean
        Get
            ' True only when the receipt is an advance and venta_asociada also holds.
            If (Not es_anticipo) Then
                Return False
            End If
            Return venta_asociada
        End Get
    End Property
    Public ReadOnly Property venta_asociada As Boolean
        Get
            If (Not es_anticipo) Then
                Return False
            End If
            ' Any value above Integer.MinValue counts as a linked sale.
            Return (venta > Integer.MinValue)
        End Get

    End Property
    Public ReadOnly Property proyecto_asociado As Boolean
        Get
            Return (proyecto > Integer.MinValue)

        End Get
    End Property
    Public ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            Return tiene_transacciones_asociadas(id)
        End Get
    End Property
    Public ReadOnly Property transacciones_asociadas As DataTable Implements IAsociableConTransaccion.transacciones_asociadas

        Get
            ' Loads the transactions linked to this receipt. mensaje_transacciones_asociadas reads
            ' column 0 as the number and column 1 as the date.
            Dim sql As String = String.Format(My.Resources.qry_transacciones_asociadas_recibo, fix(Me.id, True, False))
            Return Dal.Pg.Query.tabla(sql, "tabla")
        End Get
    End Property
    Public ReadOnly Property mensaje_transacciones_asociadas As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas

        Get
            Dim s As String = String.Empty
            For Each r As DataRow In transacciones_asociadas.Rows
                Dim numero As String = nz_string(r(0))
                ' The date column is read as text and parsed with Date.Parse, which uses the
                ' current culture, and is then written out as dd/MM/yyyy. Each transaction gets
                ' one line.
                Dim fecha As Date = Date.Parse(CStr(r(1)))
                s &= numero & " (" & fecha.ToString("dd/MM/yyyy") & ")" & vbNewLine
            Next
            Return s
        End Get
    End Property

    ''' <summary>
    ''' The tipos_documento id under which asociar_con_transaccion knows this document (Nothing
    ''' where the kind has none and it is found by its name, IAsociableConTransaccion.tipodoc_nombre).
    ''' </summary>
    Private ReadOnly Property tipodoc_asociable As Integer? Implements IAsociableConTransaccion.tipodoc
        Get
            Return Nothing
        End Get
    End Property

    Public Sub insert()
        ' A receipt dated in a closed month cannot be inserted, and MesCerradoException is thrown
        ' before any connection is opened.
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.insert(c, True)
            ' After the insert, padmin holds the key taken from the sequence, and it is copied
            ' into id so later update and delete calls target the new row.
            id = CInt(padmin.Item("id"))
        Finally
            c.Close()
        End Try
    End Sub
    Public Sub update()
        ' The month check runs before the dirty check, so a receipt in a closed month throws even
        ' when nothing has changed.
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        ' When no setter has run since the load, nothing is sent to the database.
        If padmin.dirty Then

            Try
                c.Open()
                padmin.update(c)

            Finally
                c.Close()
            End Try
        End If
    End Sub
    Public Sub delete() Implements IOperable.delete, IBusinessObject.delete
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        ' A receipt already marked as printed cannot be deleted, whatever its month.
        If impresa Then
            Throw New ImpresoException
        End If

        Try
            c.Open()
            padmin.delete(c)
        Catch ex As DORSANIA.Dal.LlaveForaneaException
            Throw New Exception("No se puede eliminar porque ya fue asociado a transacciones bancarias.")
        Finally
            c.Close()
        End Try
    End Sub
    Private Shared Function siguiente_general() As String
        ' Takes the highest numero over all receipts, regardless of date.
        Dim sql As String = "SELECT Max(numero) FROM recibos_caja"

        Dim correlative As String = nz_string(Dal.Pg.Query.scalar(sql))

        Return correlative

    End Function
    Private Shared Function siguiente_hoy() As String
        ' Takes the highest numero among receipts issued on the database's current date.
        Dim sql As String = "SELECT Max(numero) FROM recibos_caja " &
                            "WHERE recibos_caja.emision = current_date"
        Dim correlativo As String = nz_string(Dal.Pg.Query.scalar(sql))

        Return correlativo
    End Function
    Public Shared Function siguiente(ByVal fecha As Date) As String
        Dim res As String = String.Empty
        ' For today's date it first tries the highest number issued today. If that is empty, or
        ' the date is not today, it falls back to the highest number overall. With no receipts at
        ' all it starts at "0001"; otherwise the number found is passed to Utilidades.inc_correl.
        If fecha = Date.Today Then
            res = siguiente_hoy()
        End If
        If String.IsNullOrEmpty(res) Then
            res = siguiente_general()
        End If
        If String.IsNullOrEmpty(res) Then
            Return "0001"
        Else
            res = Utilidades.inc_correl(res)
            Return res

        End If
    End Function
    Public Function total_lineas() As Integer

        ' Because of GROUP BY, a receipt with no lines returns no row at all rather than a zero,
        ' and nz_integer turns that into the integer result.
        Dim sql As String = "SELECT COUNT(id) FROM lineas_recibos_caja " & _
                            "WHERE recibo_caja = " & fix(Me.id, True, False) &
                            " GROUP BY recibo_caja"
        Return nz_integer(Dal.Pg.Query.scalar(sql))


    End Function
    Public Function nueva_linea(ByVal porAsociarTransaccion As Decimal, ByVal esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        ' The new link is created unsaved (Integer.MinValue id) and points at this receipt.
        Dim l As TransaccionRecibo = New TransaccionRecibo(Integer.MinValue)
        l.recibo = id
        ' With esCero the link takes everything this receipt still has open. Otherwise it takes
        ' the smaller of that and what the transaction has left: with 180 open here and 100 left
        ' on the transaction, the link gets 100; with 250 left, it gets 180.
        If esCero Then
            l.monto = por_asociar
            Return l
        Else
            If por_asociar > porAsociarTransaccion Then
                l.monto = porAsociarTransaccion
            Else
                l.monto = por_asociar
            End If
            Return l
        End If
    End Function
    Public Function linea(ByVal id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        ' Loads an existing link by its own id. The id parameter here shadows the receipt's id
        ' property.
        Return New TransaccionRecibo(id)
    End Function
    Public Function impresion_encabezado() As DataTable
        Dim t_string As Type = Type.GetType("System.String")
        Dim t_decimal As Type = Type.GetType("System.Decimal")
        ' Builds a one-row table for printing. Values are added by position, so the column list
        ' and the object array below must stay in the same order.
        Dim dt As New DataTable
        dt.Columns.Add("numero", t_string)
        dt.Columns.Add("nombre", t_string)
        dt.Columns.Add("nombre_factura", t_string)
        dt.Columns.Add("direccion", t_string)
        dt.Columns.Add("fecha", Type.GetType("System.DateTime"))
        dt.Columns.Add("total", t_decimal)
        dt.Columns.Add("total_letras", t_string)
        dt.Columns.Add("descuento", t_decimal)
        dt.Columns.Add("numero_interno", t_string)
        dt.Columns.Add("concepto", t_string)
        dt.Columns.Add("concepto_con_leyenda", t_string)
        dt.Columns.Add("detalle_cheque", t_string)
        dt.Columns.Add("monto_cheque", t_decimal)
        dt.Columns.Add("detalle_tarjeta", t_string)
        dt.Columns.Add("monto_tarjeta", t_decimal)
        dt.Columns.Add("monto_efectivo", t_decimal)
        dt.Columns.Add("monto_dolares", t_decimal)
        dt.Columns.Add("monto_total", t_decimal)
        dt.Columns.Add("observaciones", t_string)
        dt.Columns.Add("nombre_comercial_empresa", t_string)
        dt.Columns.Add("nombre_fiscal_empresa", t_string)
        dt.Columns.Add("direccion_empresa", t_string)

        Dim cli As New Contacto(cliente)

        ' total_letras spells out total using the singular and plural currency words. The
        ' monto_total column carries monto, while total carries subtotal minus descuento.
        dt.Rows.Add(New Object() {numero,
                      cli.nombre_completo,
                      cli.nombre_factura,
                      cli.direccion_factura,
                      fecha,
                      total,
                      spell_numero(total, "QUETZAL", "QUETZALES"),
                      descuento,
                      numero_interno,
                      concepto,
                      concepto_con_leyenda,
                      detalle_cheque,
                      pago_cheque,
                      detalle_tarjeta,
                      pago_tarjeta,
                      pago_efectivo,
                      _pago_dolares,
                      monto,
                      observaciones,
                      Sesion.empresa.nombre,
                      Sesion.empresa.razon,
                      Sesion.empresa.direccion_fiscal})
        Return dt
    End Function
    Public Sub borrar_detalle()
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        ' Deletes the receipt's lines straight away, without going through padmin.
        Dal.Pg.Query.non_query("DELETE FROM lineas_recibos_caja WHERE recibo_caja = " & fix(Me.id, True, False))
        ' monto is reset through its setter, so padmin records the change. It reaches the database
        ' only when update is called later.
        monto = 0
    End Sub
    Public Sub imprimir_ticket()
        'Abrir el puerto
        Dim p As IO.Ports.SerialPort = Nothing
        Try
            ' COM1 is fixed. Code page 437 is the encoding used for the text sent to the printer.
            p = My.Computer.Ports.OpenSerialPort("COM1")
            p.Encoding = Text.Encoding.GetEncoding(437)

            'Poner las opciones iniciales
            p.Write(ComandosEpson.INICIALIZAR)
            p.Write(ComandosEpson.CENTRO)

            p.WriteLine("-- ESTE NO ES UN DOCUMENTO CONTABLE --")

            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)

            'Escribir el nombre de la empresa
            p.WriteLine(Sesion.empresa.razon)

            p.Write(ComandosEpson.LINEA_BLANCO)
            'Escribir el recibo y la fecha
            p.Write(ComandosEpson.IZQUIERDA)

            p.WriteLine("Recibo de Caja: " & numero)
            p.WriteLine("Fecha: " & fecha.ToString("dd/MM/yyyy"))
            p.WriteLine("Nombre: " & New Contacto(cliente).nombre_completo)
            p.WriteLine(ComandosEpson.DIVISION)

            ' In ESC/POS, ESC a with "0" sets justification to left.
            p.Write(ComandosEpson.ESC & "a" & "0")

            'Escribir cada línea con su monto
            Dim dt As DataTable = LineaReciboCaja.lineas_recibos_impresion(id)

            For Each r As DataRow In dt.Rows
                p.Write(ComandosEpson.DERECHA)
                p.WriteLine(nz_string(r("venta")) & "    " & nz_decimal(r("monto")).ToString(Constantes.FMoneda))
            Next

            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.DERECHA)
            ' SUBTOTAL and DESCUENTO are printed only when there is a discount; otherwise only
            ' TOTAL appears.
            If descuento > 0 Then
                p.WriteLine("SUBTOTAL   " & subtotal.ToString(Constantes.FMoneda))
                p.WriteLine("DESCUENTO  " & descuento.ToString(Constantes.FMoneda))

            End If
            p.Write(ComandosEpson.NEGRITA)
            p.WriteLine("TOTAL      " & total.ToString(Constantes.FMoneda))
            p.Write(ComandosEpson.SIN_NEGRITA)
            p.Write(ComandosEpson.IZQUIERDA)

            p.Write(ComandosEpson.LINEA_BLANCO)
            ' Only cash, cheque and card are printed here; pago_dolares is not listed on the
            ' ticket.
            p.WriteLine("Efectivo: " & pago_efectivo.ToString(Constantes.FMoneda))
            p.WriteLine("Cheque:   " & pago_cheque.ToString(Constantes.FMoneda))
            p.WriteLine("Tarjeta:  " & pago_tarjeta.ToString(Constantes.FMoneda))

            p.WriteLine(ComandosEpson.DIVISION)
            p.WriteLine("Hecho por: " & usuario)

            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)
            p.Write(ComandosEpson.LINEA_BLANCO)

            ' The drawer opens only after every earlier write has succeeded. If any write throws,
            ' the Finally block still closes the port, but the drawer stays shut.
            ' The pulse times are raw bytes, so each character is sent as its own byte, not through
            ' code page 437.
            Dim gaveta As Byte() = Array.ConvertAll(ComandosEpson.ABRIR_GAVETA.ToCharArray(), Function(ch) CByte(AscW(ch)))
            p.Write(gaveta, 0, gaveta.Length)

        Finally
            ' p is still Nothing if opening the port failed, so Close is called only on a port
            ' that was actually opened.
            If p IsNot Nothing Then
                p.Close()
            End If
        End Try


    End Sub
    ''' <summary>
    ''' Works on the database directly by receipt id, which is converted with CInt, and does not
    ''' change any loaded ReciboCaja object.
    ''' </summary>
    Public Shared Sub quitar_asociacion_venta(recibo As Object)
        Dim sql As String = String.Format(My.Resources.qry_quitar_asociacion_anticipo_venta, fix(CInt(recibo), True, False))
        Dal.Pg.Query.non_query(sql)
    End Sub

    ''' <summary>
    ''' Clears both links in memory through the setters; they are saved only by a later update.
    ''' </summary>
    Public Sub quitar_asociaciones()
        venta = Integer.MinValue
        proyecto = Integer.MinValue

    End Sub
    Public Shared Function tiene_transacciones_asociadas(ByVal recibo As Integer) As Boolean
        ' Runs the qry_recibo_tiene_transacciones query; nz_boolean turns its scalar result into
        ' the answer.
        Dim sql As String = String.Format(My.Resources.qry_recibo_tiene_transacciones, fix(recibo, True, False))
        Return nz_boolean(Dal.Pg.Query.scalar(sql))
    End Function

    Public Function editar(ByVal id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' The user needs either the Caja task or the CajaGeneral task. Both checks are always
        ' evaluated because Or does not short-circuit.
        If Not (Sesion.permitidos().tareaPermitida(Tarea.Tareas.Caja) Or Sesion.permitidos().tareaPermitida(Tarea.Tareas.CajaGeneral)) Then
            Throw New Exception("No tiene permitido editar Recibos de Caja (permiso de Caja o Caja General).")
        End If
        Return New Gui.EditarReciboCaja(id)

    End Function
    Public Function descripcion() As String Implements IBusinessObject.descripcion
        Return "el recibo No." & numero
    End Function
    Public Shared Function reporte(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Builds the cut query for the del–al range and loads it as a table named "tabla".
        Return Dal.Pg.Query.tabla(corte_recibos_caja(del, al), "tabla")
    End Function
    Public Shared Function corte_recibos_caja(ByVal del As Date, ByVal al As Date) As String
        ' Both dates are inserted into the qry_corte_recibos_caja template, in the order del, al.
        Return String.Format(My.Resources.qry_corte_recibos_caja, fix(del, True, False), fix(al, True, False))
    End Function
    Public Shared Function anticipos_pendientes(ByVal seleccion_categorias As List(Of String), ByVal del As Date, ByVal al As Date, ByVal seleccion_ids As List(Of Integer)) As DataTable
        ' Runs the qry_anticipos_pendientes query as written and returns it as a table named
        ' "tabla".
        Return Dal.Pg.Query.tabla(My.Resources.qry_anticipos_pendientes, "tabla")
    End Function
End Class
