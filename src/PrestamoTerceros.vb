' Models a loan to a third party, shown to users as a loan to an employee, stored in
' prestamos_terceros through a PropAdmin that every property setter feeds so it can track changes.
' As an associable document it works out how much of monto is already tied to transactions
' (asociado, from transacciones_prestamos_terceros) and how much remains (por_asociar).
' nueva_linea builds new TransaccionPrestamoTerceros links capped by that remainder. insert,
' delete and a dirty update first reject a fecha in a closed month through MesAbierto.permitido,
' then open the instance's own connection and close it in Finally. Shared members number new loans
' and query pending installments and reports.
Imports DORSANIA.Dal

Public Class PrestamoTerceros
    Implements IOperable, IAsociableConTransaccion

    Private padmin As DORSANIA.Dal.Pg.PropAdmin
    ''' <summary>
    ''' Connection owned by this instance; each operation opens it and closes it in Finally, so it
    ''' stays closed between calls.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(Dal.Pg.ConnString.ConString)

    ''' <summary>
    ''' Integer.MinValue means no id and gives a new unsaved loan; any other id loads that row
    ''' through padmin and copies each column in through the setters.
    ''' </summary>
    Public Sub New(Optional ID As Integer = Integer.MinValue)
        padmin = New DORSANIA.Dal.Pg.PropAdmin(Me, "prestamos_terceros", "public")

        If ID <> Integer.MinValue Then
            Try
                c.Open()

                ' The setter puts the id into padmin.Item("id") before cargar reads the row.
                Me.id = ID
                padmin.cargar(c)

                Me.contacto = Convert.ToInt32(padmin.Item("contacto"))
                Me.cuotas = Convert.ToInt32(padmin.Item("cuotas"))
                Me.descontar_nomina = Convert.ToBoolean(padmin.Item("descontar_nomina"))
                Me.descripcion = Convert.ToString(padmin.Item("descripcion"))
                Me.fecha = Convert.ToDateTime(padmin.Item("fecha"))
                Me.fecha_operacion = Convert.ToDateTime(padmin.Item("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin.Item("id"))
                Me.monto = Convert.ToDecimal(padmin.Item("monto"))
                Me.numero = Convert.ToString(padmin.Item("numero"))
                Me.primera_cuota = Convert.ToDateTime(padmin.Item("primera_cuota"))
                Me.usuario = Convert.ToString(padmin.Item("usuario"))

                ' The setters above marked every column as modified; resetting here keeps a
                ' freshly loaded loan clean, so update writes nothing until something changes.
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

    Private _cuotas As Integer
    <Prop("cuotas", "int4", False, False, "")> Public Property cuotas As Integer
        Get
            Return _cuotas
        End Get
        Set(value As Integer)
            padmin.Item("cuotas") = value
            _cuotas = value
        End Set
    End Property

    Private _descontar_nomina As Boolean
    <Prop("descontar_nomina", "bool", False, False, "")> Public Property descontar_nomina As Boolean
        Get
            Return _descontar_nomina
        End Get
        Set(value As Boolean)
            padmin.Item("descontar_nomina") = value
            _descontar_nomina = value
        End Set
    End Property

    Private _descripcion As String
    <Prop("descripcion", "text", False, False, "")> Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin.Item("descripcion") = value
            _descripcion = value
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

    Private _primera_cuota As Date
    <Prop("primera_cuota", "date", False, False, "")> Public Property primera_cuota As Date
        Get
            Return _primera_cuota
        End Get
        Set(value As Date)
            padmin.Item("primera_cuota") = value
            _primera_cuota = value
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
    <Prop("id", "int4", True, True, "prestamos_terceros_id_seq")>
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
    ''' This is the date that insert, update and delete pass to MesAbierto.permitido; the setter and
    ''' the constructor both use the padmin key "fecha".
    ''' </summary>
    <Prop("fecha_emision", "date", False, False, "")> Public Property fecha As Date Implements IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin.Item("fecha") = value
            _fecha_emision = value
        End Set
    End Property

    ''' <summary>
    ''' Default property keyed by nuevo: with numero "0005", True gives "&lt; nuevo préstamo a
    ''' empleado &gt;: 0005" and False gives "Préstamo a Empleado: 0005".
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return String.Format("< nuevo préstamo a empleado >: {0}", Me.numero)
            Else
                Return "Préstamo a Empleado: " & Me.numero
            End If
        End Get
    End Property

    ''' <summary>
    ''' A contacto of Integer.MinValue stands for no employee and yields Nothing; otherwise a new
    ''' Contacto is built from the id on every read.
    ''' </summary>
    Public ReadOnly Property ref_empleado As Contacto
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
            Return "el préstamo a empleado"
        End Get
    End Property

    Public ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Préstamo a Empleado"
        End Get
    End Property

    ''' <summary>
    ''' The association total is the loan's own monto, not the sum of its lines.
    ''' </summary>
    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return Me.monto
        End Get
    End Property

    ''' <summary>
    ''' Sums monto over the lineas_prestamos_terceros rows of this loan; SUM gives NULL when no row
    ''' matches, so the scalar goes through nz_decimal.
    ''' </summary>
    Public ReadOnly Property monto_lineas As Decimal
        Get
            Return Utilidades.nz_decimal(DORSANIA.Dal.Pg.Query.scalar(
                                        String.Format("SELECT SUM(monto) FROM lineas_prestamos_terceros WHERE prestamo_terceros={0}",
                                                      Utilidades.fix(id, True, False))))
        End Get
    End Property

    ''' <summary>
    ''' Amount of this loan already linked to transactions, summed from
    ''' transacciones_prestamos_terceros, with NULL passed through nz_decimal.
    ''' </summary>
    Public ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            Return Utilidades.nz_decimal(DORSANIA.Dal.Pg.Query.scalar(
                String.Format("SELECT   SUM(monto) " & _
                              "FROM     transacciones_prestamos_terceros " & _
                              "WHERE    prestamo_terceros = {0} ",
                              Utilidades.fix(Me.id, True, False))))
        End Get
    End Property

    ''' <summary>
    ''' Amount still free to link: with monto 1000 and 600 already associated, 400 remains. Each
    ''' read runs the asociado query again.
    ''' </summary>
    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            Return Me.monto - Me.asociado
        End Get
    End Property

    ''' <summary>
    ''' Built for the association interface from the heading without the new marker, the employee's
    ''' full name and descripcion, in the form "{0} {1} - {2}".
    ''' </summary>
    Private ReadOnly Property titulo_un_asociado As String Implements IAsociableConTransaccion.titulo
        Get
            Return String.Format("{0} {1} - {2}", Me.titulo(False), Me.ref_empleado.nombre_completo, Me.descripcion)
        End Get
    End Property

    ''' <summary>
    ''' LIMIT 1 stops at the first link found; the scalar, which is this loan's id or nothing, is
    ''' turned into the answer by nz_boolean.
    ''' </summary>
    Public ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            Return Utilidades.nz_boolean(DORSANIA.Dal.Pg.Query.scalar(
                                               String.Format("SELECT prestamo_terceros FROM transacciones_prestamos_terceros WHERE prestamo_terceros = {0} LIMIT 1", id)))
        End Get
    End Property

    ''' <summary>
    ''' Associated transactions come from the qry_transacciones_asociadas_prestamos_terceros
    ''' resource query with this id filled in.
    ''' </summary>
    Public ReadOnly Property transacciones_asociadas As System.Data.DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_transacciones_asociadas_prestamos_terceros,
                                             Utilidades.fix(id, True, False)), "tabla")
        End Get
    End Property

    ''' <summary>
    ''' Builds one line per associated transaction: column 0 is its number and column 1 is parsed
    ''' from text with Date.Parse and shown as dd/MM/yyyy. Each line ends in CRLF, and no rows give
    ''' an empty string.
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
    ''' The closed-month check runs before the connection opens, so nothing is written for a date in
    ''' a closed month.
    ''' </summary>
    Public Sub insert()
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If

        Try
            c.Open()
            padmin.insert(c, True)
            ' Rereads id from padmin after the insert, so the field matches the key padmin holds.
            Me.id = CInt(padmin.Item("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub [update]()
        ' Dirty is checked before the month test, so an unchanged loan in a closed month returns
        ' quietly instead of throwing.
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

    ''' <summary>
    ''' Writes through a connection that the caller supplies and manages, without the dirty test or
    ''' the closed-month check of the other overload.
    ''' </summary>
    Public Sub [update](c As Npgsql.NpgsqlConnection)
        padmin.update(c)
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Tests the fecha held in memory before any row is removed.
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Counts this loan's lines; the id is concatenated straight into the SQL text.
    ''' </summary>
    Public Function total_lineas() As Integer
        Return Utilidades.nz_integer(DORSANIA.Dal.Pg.Query.scalar("SELECT COUNT(id) FROM lineas_prestamos_terceros WHERE prestamo_terceros=" & id))
    End Function

    ''' <summary>
    ''' Gives the next loan number. MAX over the varchar numero compares as text; with no loans it
    ''' returns "0001", otherwise inc_correl advances the highest number.
    ''' </summary>
    Public Shared Function siguiente() As String
        Dim ultimo As String =
            Utilidades.nz_string(DORSANIA.Dal.Pg.Query.scalar("SELECT MAX(numero) FROM prestamos_terceros"))
        If String.IsNullOrEmpty(ultimo) Then
            Return "0001"
        Else
            Return Utilidades.inc_correl(ultimo)
        End If
    End Function

    ''' <summary>
    ''' Shared, so the lines can be read by id without loading the loan.
    ''' </summary>
    Public Shared Function lineas(id As Integer) As DataTable
        Return DORSANIA.Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_lineas_prestamo_terceros, Utilidades.fix(id, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' Genera una nueva transacción asociada a este préstamo.
    ''' </summary>
    ''' <param name="porAsociarTransaccion">Monto máximo por asociar a la nueva transacción.</param>
    ''' <param name="esCero">Indica si el monto por asociar a la transacción debe ser cera, porque ya es igual a cero.</param>
    Public Function nueva_linea(porAsociarTransaccion As Decimal, esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        ' The new link is created unsaved (Integer.MinValue) and is only filled in here. With
        ' por_asociar 400, a porAsociarTransaccion of 250 gives 250 and one of 500 gives 400. When
        ' esCero is set, por_asociar is used whatever the cap.
        Dim ls As New TransaccionPrestamoTerceros(Integer.MinValue)
        ls.prestamo_terceros = id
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

    ''' <summary>
    ''' Loads an existing link of this kind by its id.
    ''' </summary>
    Public Function linea(id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionPrestamoTerceros(id)
    End Function

    Public Function impresion() As DataTable
        Return Nothing
    End Function

    ''' <summary>
    ''' Returns the installments of one contact dated up to al that neither a pay slip nor a receipt
    ''' has settled, oldest first. concepto reads like "descripcion 3/12", built from cuota and
    ''' cuotas.
    ''' </summary>
    Public Shared Function cuotasPorPagar(idContacto As Integer, al As Date) As DataTable
        Dim texto As String = String.Format(
            "SELECT lp.id, lp.fecha, lp.monto, lp.descripcion || ' ' || lp.cuota || '/' || lp.cuotas AS concepto " &
            "FROM cuotas_prestamos AS lp " &
            "WHERE lp.boleta_sueldo IS NULL " &
            "AND lp.recibo IS NULL " &
            "AND lp.contacto={0} " &
            "AND lp.fecha <= {1} " &
            "ORDER BY lp.fecha",
            Utilidades.fix(idContacto, True, False), Utilidades.fix(al, True, False))

        Return DORSANIA.Dal.Pg.Query.tabla(texto, "tabla")
    End Function

    ''' <summary>
    ''' Throws a plain Exception when the session lacks the PrestamosTerceros task; the form opens
    ''' for the id passed in, not this object's id.
    ''' </summary>
    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.PrestamosTerceros) Then
            Throw New Exception("No tiene permitido editar Préstamos a Empleados.")
        End If

        Return New DORSANIA.Gui.EditarPrestamoEmpleado(id)
    End Function

    ''' <summary>
    ''' Of its parameters only al reaches the resource query; the categories, del and the ids do
    ''' not.
    ''' </summary>
    Public Shared Function reportePorDesembolsar(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_prestamos_por_desembolsar, Utilidades.fix(al, True, False)), "tabla")
    End Function

    ''' <summary>
    ''' As above, only al is filled into qry_prestamos_empleados.
    ''' </summary>
    Public Shared Function reporteEstado(seleccion_categorias As List(Of String), del As Date, al As Date, seleccion_ids As List(Of Integer)) As DataTable
        Return Dal.Pg.Query.tabla(String.Format(My.Resources.Resources.qry_prestamos_empleados, Utilidades.fix(al, True, False)), "tabla")
    End Function

End Class
