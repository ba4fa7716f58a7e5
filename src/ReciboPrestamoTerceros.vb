' Models a receipt for loan installments, shown to users as a receipt of an employee loan, stored
' in prestamos_terceros_recibos through a PropAdmin that every setter feeds. Installment lines in
' lineas_prestamos_terceros belong to a receipt through their recibo column. asociarCuota and
' quitarCuota set or clear that column, cuotasPagadas and lineas read the lines back, and
' actualizarTotal recomputes monto from them. As an associable document it tracks how much of
' monto is linked to transactions in transacciones_prestamos_terceros_recibos. insert, delete and
' a dirty update reject a fecha_emision in a closed month before opening the instance's own
' connection.
Imports DORSANIA.Dal

Public Class ReciboPrestamoTerceros
    Implements IOperable, IAsociableConTransaccion, IPagoPrestamoTerceros

    Private padmin As DORSANIA.Dal.Pg.PropAdmin
    ''' <summary>
    ''' Connection owned by this instance, opened and closed in Finally around each operation.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Integer.MinValue means a new unsaved receipt; any other id loads that row and copies each
    ''' column in through the setters.
    ''' </summary>
    Public Sub New(Optional ID As Integer = Integer.MinValue)
        padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "prestamos_terceros_recibos", "public")

        If ID <> Integer.MinValue Then
            Try
                c.Open()

                ' The setter places the id in padmin.Item("id") before cargar reads the row.
                Me.id = ID
                padmin.cargar(c)

                Me.contacto = Convert.ToInt32(padmin.Item("contacto"))
                Me.fecha_emision = Convert.ToDateTime(padmin.Item("fecha_emision"))
                Me.fecha_operacion = Convert.ToDateTime(padmin.Item("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin.Item("id"))
                Me.monto = Convert.ToDecimal(padmin.Item("monto"))
                Me.numero = Convert.ToString(padmin.Item("numero"))
                Me.observaciones = Convert.ToString(padmin.Item("observaciones"))
                Me.usuario = Convert.ToString(padmin.Item("usuario"))

                ' Clears the modified marks that the setters just raised, so a loaded receipt is
                ' not dirty and update writes nothing until something changes.
                padmin.reset_modificado()

            Finally
                c.Close()
            End Try
        End If
    End Sub

    Private _contacto As Integer
    <Prop("contacto", "int4", False, False, "")> Public Property contacto As Integer
        Get
            Return _contacto
        End Get
        Set(value As Integer)
            padmin.Item("contacto") = value
            _contacto = value
        End Set
    End Property

    Private _fecha_operacion As Date
    <Prop("fecha_operacion", "date", False, False, "")> Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin.Item("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property

    Private _monto As Decimal
    <Prop("monto", "numeric", False, False, "")> Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin.Item("monto") = value
            _monto = value
        End Set
    End Property

    Private _observaciones As String
    <Prop("observaciones", "varchar", False, False, "")> Public Property observaciones As String
        Get
            Return _observaciones
        End Get
        Set(value As String)
            padmin.Item("observaciones") = value
            _observaciones = value
        End Set
    End Property

    Private _usuario As String
    <Prop("usuario", "varchar", False, False, "")> Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin.Item("usuario") = value
            _usuario = value
        End Set
    End Property

    Private _id As Integer
    <Prop("id", "int4", True, True, "prestamos_terceros_recibos_id_seq")>
    Public Property id As Integer Implements IOperable.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property

    Private _numero As String
    <Prop("numero", "varchar", False, False, "")>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin.Item("numero") = value
            _numero = value
        End Set
    End Property

    Private _fecha_emision As Date
    ''' <summary>
    ''' Serves both as the association date and as IPagoPrestamoTerceros.hasta; it is the date that
    ''' insert, update and delete test with MesAbierto.permitido.
    ''' </summary>
    <Prop("fecha_emision", "date", False, False, "")>
    Public Property fecha_emision As Date Implements IAsociableConTransaccion.fecha, IPagoPrestamoTerceros.hasta
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin.Item("fecha_emision") = value
            _fecha_emision = value
        End Set
    End Property

    ''' <summary>
    ''' With numero "0012", True gives "&lt; nuevo recibo de préstamo a empleado &gt;: 0012" and
    ''' False gives "Recibo de Préstamo a Empleado: 0012".
    ''' </summary>
    Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String Implements IPagoPrestamoTerceros.titulo
        Get
            If nuevo Then
                Return String.Format("< nuevo recibo de préstamo a empleado >: {0}", Me.numero)
            Else
                Return "Recibo de Préstamo a Empleado: " & Me.numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' A contacto of Integer.MinValue yields Nothing; otherwise a new Contacto is built from the id
    ''' on every read.
    ''' </summary>
    Public ReadOnly Property ref_contacto As Contacto Implements IPagoPrestamoTerceros.ref_contacto
        Get
            If contacto = Integer.MinValue Then
                Return Nothing
            Else
                Return New Contacto(contacto)
            End If
        End Get
    End Property

    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el recibo de préstamo a empleado"
        End Get
    End Property

    Public ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Recibo de Préstamo a Empleado"
        End Get
    End Property

    ''' <summary>
    ''' The association total is the stored monto, which actualizarTotal sets from the line sum.
    ''' </summary>
    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return Me.monto
        End Get
    End Property

    ''' <summary>
    ''' Sums this receipt's lines by their recibo column; when no line matches, the NULL result goes
    ''' through nz_decimal.
    ''' </summary>
    Public ReadOnly Property monto_lineas As Decimal
        Get
            Return Utilidades.nz_decimal(DORSANIA.Dal.Pg.Query.scalar(
                                        String.Format("SELECT SUM(monto) FROM lineas_prestamos_terceros WHERE recibo={0}",
                                                      Utilidades.fix(Me.id, True, False))))
        End Get
    End Property

    ''' <summary>
    ''' Amount already linked to transactions, summed from transacciones_prestamos_terceros_recibos.
    ''' </summary>
    Public ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            Return Utilidades.nz_decimal(DORSANIA.Dal.Pg.Query.scalar(
                String.Format("SELECT   SUM(monto) " & _
                              "FROM     transacciones_prestamos_terceros_recibos " & _
                              "WHERE    recibo = {0} ",
                              Utilidades.fix(Me.id, True, False))))
        End Get
    End Property

    ''' <summary>
    ''' Amount still to link: a monto of 400 with 150 associated leaves 250. asociado is queried
    ''' again on every read.
    ''' </summary>
    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            Return Me.monto - Me.asociado
        End Get
    End Property

    ''' <summary>
    ''' Joins the heading without the new marker, the contact's full name and observaciones as "{0}
    ''' {1} - {2}".
    ''' </summary>
    Private ReadOnly Property titulo_un_asociado As String Implements IAsociableConTransaccion.titulo
        Get
            Return String.Format("{0} {1} - {2}", Me.titulo(False), Me.ref_contacto.nombre_completo, Me.observaciones)
        End Get
    End Property

    ''' <summary>
    ''' LIMIT 1 stops at the first link found; the scalar is turned into the answer by nz_boolean.
    ''' </summary>
    Public ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            Return Utilidades.nz_boolean(DORSANIA.Dal.Pg.Query.scalar(
                                               String.Format("SELECT recibo FROM transacciones_prestamos_terceros_recibos WHERE recibo = {0} LIMIT 1", id)))
        End Get
    End Property

    Public ReadOnly Property transacciones_asociadas As System.Data.DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_transacciones_asociadas_prestamos_terceros_recibos,
                                             Utilidades.fix(id, True, False)), "tabla")
        End Get
    End Property

    ''' <summary>
    ''' Builds one CRLF-ended line per associated transaction: column 0 is the number and column 1
    ''' is parsed from text and shown as dd/MM/yyyy. The result is empty when there are no
    ''' transactions.
    ''' </summary>
    Public ReadOnly Property mensaje_transacciones_asociadas As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            Dim mensaje As String = String.Empty

            For Each dr As DataRow In transacciones_asociadas.Rows
                Dim numero As String = Utilidades.nz_string(dr(0))
                Dim fecha As Date = Date.Parse(CStr(dr(1)))
                mensaje += numero + " (" + fecha.ToString("dd/MM/yyyy") + ")" + vbCrLf
            Next

            Return mensaje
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

    ''' <summary>
    ''' The closed-month check comes before the connection opens, so nothing is written for a closed
    ''' month; id is then reread from padmin.
    ''' </summary>
    Public Sub insert()
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If

        Try
            c.Open()
            padmin.insert(c, True)
            Me.id = CInt(padmin.Item("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub [update]()
        ' Dirty is checked first, so an unchanged receipt in a closed month returns without
        ' throwing.
        If padmin.dirty Then
            If Not MesAbierto.permitido(fecha_emision) Then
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
    ''' <summary>
    ''' Uses the caller's connection and skips the dirty and closed-month checks of the other
    ''' overload.
    ''' </summary>
    Public Sub [update](c As Npgsql.NpgsqlConnection)
        padmin.update(c)
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Tests the fecha_emision held in memory before the row is removed.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Function total_lineas() As Integer
        ' Number of lines tied to this receipt; the id is concatenated into the SQL.
        Return Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_prestamos_terceros WHERE recibo=" & id))
    End Function

    ''' <summary>
    ''' Takes the highest numero compared as text; an empty table starts at "0001", otherwise
    ''' inc_correl advances the highest number.
    ''' </summary>
    Public Shared Function siguiente() As String
        Dim ultimo As String =
            Utilidades.nz_string(DORSANIA.Dal.Pg.Query.scalar("SELECT MAX(numero) FROM prestamos_terceros_recibos"))
        If String.IsNullOrEmpty(ultimo) Then
            Return "0001"
        Else
            Return Utilidades.inc_correl(ultimo)
        End If
    End Function

    Public Shared Function lineas(id As Integer) As DataTable
        ' Reads the receipt's installments from cuotas_prestamos by recibo, oldest first, with a
        ' descripcion built as 'Préstamo ' plus the loan text plus cuota/cuotas, such as "- 3/12".
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format("SELECT lp.id, lp.fecha, lp.monto, 'Préstamo ' || lp.descripcion || ' - ' || lp.cuota || '/' || lp.cuotas AS descripcion FROM cuotas_prestamos AS lp WHERE lp.recibo={0} ORDER BY lp.fecha", Utilidades.fix(id, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' Genera una nueva transacción asociada a este recibo.
    ''' </summary>
    ''' <param name="porAsociarTransaccion">Monto máximo por asociar a la nueva transacción.</param>
    ''' <param name="esCero">Indica si el monto por asociar a la transacción debe ser cera, porque ya es igual a cero.</param>
    Public Function nueva_linea(porAsociarTransaccion As Decimal, esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        ' The link is created unsaved and only filled in here. With por_asociar 250, a cap of 100
        ' gives 100 and a cap of 300 gives 250. When esCero is set, por_asociar is used whatever
        ' the cap.
        Dim ls As New TransaccionReciboPrestamoTerceros(Integer.MinValue)
        ls.recibo = id
        If esCero Then
            ls.monto = Me.por_asociar
            Return ls
        Else
            If Me.por_asociar > porAsociarTransaccion Then
                ls.monto = porAsociarTransaccion
            Else
                ls.monto = Me.por_asociar
            End If
            Return ls
        End If
    End Function

    Public Function linea(id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        ' Loads an existing receipt link by its id.
        Return New TransaccionReciboPrestamoTerceros(id)
    End Function

    Public Function impresion() As DataTable
        ' Print data comes from the qry_imprimir_recibo_prestamo resource query with this id
        ' filled in.
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_imprimir_recibo_prestamo, Utilidades.fix(id, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' Same query as the shared lineas, bound to this receipt's own id.
    ''' </summary>
    Public Function cuotasPagadas() As DataTable Implements IPagoPrestamoTerceros.cuotasPagadas
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(
                            "SELECT lp.id, lp.fecha, lp.monto, " +
                            "'Préstamo ' || lp.descripcion || ' - ' || lp.cuota || '/' || lp.cuotas AS descripcion " +
                            "FROM cuotas_prestamos AS lp WHERE lp.recibo={0} ORDER BY lp.fecha", Utilidades.fix(Me.id, True, False)), "tabla")
    End Function

    Public Sub asociarCuota(lista As List(Of Integer)) Implements IPagoPrestamoTerceros.asociarCuota
        ' Ties the listed lines to this receipt in a single UPDATE, with the IN list built from
        ' lista by build_criterio. monto is not touched here; actualizarTotal recomputes it.
        Dim criterio As String = DORSANIA.Utilidades.build_criterio("", lista, "")

        DORSANIA.Dal.Pg.Query.non_query(
            String.Format(
                "UPDATE lineas_prestamos_terceros SET recibo={0} WHERE id IN ({1})",
                Utilidades.fix(id, True, False), criterio))
    End Sub

    Public Sub quitarCuota(idCuota As Integer) Implements IPagoPrestamoTerceros.quitarCuota
        ' Detaches one line from whichever receipt holds it by clearing recibo; monto is left for
        ' actualizarTotal.
        DORSANIA.Dal.Pg.Query.non_query(
            String.Format("UPDATE lineas_prestamos_terceros SET recibo = NULL " + _
                            "WHERE id = {0}", Utilidades.fix(idCuota, True, False)))
    End Sub

    Public Sub actualizarTotal()
        ' One statement writes the line sum into the row, with COALESCE storing 0 when no lines
        ' remain, and RETURNING hands the sum back to set monto here. For example, lines of 150
        ' and 250 give 400 in both places. The setter also marks padmin modified, so a later
        ' update writes monto again. If the row is not yet inserted, no row matches and RETURNING
        ' yields nothing.
        Me.monto = Utilidades.nz_decimal(DORSANIA.Dal.Pg.Query.scalar(
                                String.Format("UPDATE prestamos_terceros_recibos " +
                                              "SET monto = COALESCE(totales.monto, 0) " +
                                              "FROM (SELECT SUM(monto) AS monto FROM lineas_prestamos_terceros WHERE recibo={0}) AS totales " +
                                              "WHERE prestamos_terceros_recibos.id={0} " +
                                              "RETURNING totales.monto",
                                        Utilidades.fix(Me.id, True, False))))
    End Sub

    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' Throws a plain Exception unless the session allows the ReciboPrestamoTerceros task; the
        ' form opens for the id passed in.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.ReciboPrestamoTerceros) Then
            Throw New Exception("No tiene permitido editar Recibos de Préstamos de Terceros.")
        End If

        Return New DORSANIA.Gui.EditarReciboPrestamoEmpleado(id)
    End Function

    ''' <summary>
    ''' Only al reaches the query; the categories, del and the ids are not used. It runs the same
    ''' query as PrestamoTerceros.reportePorDesembolsar.
    ''' </summary>
    Public Shared Function reportePorDesembolsar(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_prestamos_por_desembolsar, Utilidades.fix(al, True, False)), "tabla")
    End Function

    Public Shared Function reporteEstado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        ' As above, only al is filled into qry_prestamos_empleados.
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_prestamos_empleados, Utilidades.fix(al, True, False)), "tabla")
    End Function

End Class
