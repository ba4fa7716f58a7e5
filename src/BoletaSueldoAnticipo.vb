' Represents one salary-advance row of boletas_sueldos_anticipos and lets it be linked to
' transactions. Every property setter mirrors its value into padmin, which the constructor fills
' by loading a row and which insert, update and delete push back through the instance's own
' connection. insert, the parameterless update and delete first ask MesAbierto whether the month
' of fecha is open, and throw MesCerradoException if it is not. The association members read
' transacciones_boletas_sueldos_anticipos to find how much of monto is already linked, and build
' TransaccionBoletaSueldoAnticipo lines for the rest.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class BoletaSueldoAnticipo
    Implements IOperable
    Implements IAsociableConTransaccion


    ''' <summary>
    ''' Holds the column values for boletas_sueldos_anticipos. It must exist before any setter runs,
    ''' because each setter writes into it, so the constructor creates it first.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' Each instance has its own connection. Every method that writes opens it and closes it in a
    ''' Finally, so it is closed between calls.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)


    ''' <summary>
    ''' Only id names a sequence here, boletas_sueldos_anticipos_id_seq. insert reads the value
    ''' assigned to the new row back through padmin("id").
    ''' </summary>
    <Prop("id", "int4", True, True, "boletas_sueldos_anticipos_id_seq")>
    Public Property id As Integer Implements IOperable.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(value As Integer)
            padmin("id") = value
            _id = value
        End Set
    End Property
    Private _id As Integer


    <Prop("numero", "varchar")>
    Public Property numero As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin("numero") = value
            _numero = value
        End Set
    End Property
    Private _numero As String


    <Prop("fecha_emision", "date", False, False, "")>
    Public Property fecha As Date Implements IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(value As Date)
            padmin("fecha") = value
            _fecha_emision = value
        End Set
    End Property
    Private _fecha_emision As Date


    ''' <summary>
    ''' Default property, so Me(False) gives the saved form. With numero "00012", True gives "&lt;
    ''' nuevo anticipo de sueldo &gt;: 00012" and False gives "Anticipo de Sueldo: 00012".
    ''' </summary>
    Default Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            If nuevo Then
                Return String.Format("< nuevo anticipo de sueldo >: {0}", Me.numero)
            Else
                Return "Anticipo de Sueldo: " & numero
            End If
        End Get
    End Property


    Public ReadOnly Property ref_empleado As Contacto
        Get
            ' Integer.MinValue marks a missing employee. Any other value builds a new Contacto
            ' from that id on every read.
            If empleado = Integer.MinValue Then
                Return Nothing
            Else
                Return New Contacto(empleado)
            End If
        End Get
    End Property


    Public ReadOnly Property singular As String Implements IOperable.singular
        Get
            Return "el anticipo de sueldo"
        End Get
    End Property


    Public ReadOnly Property tipo As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Anticipo de Sueldo"
        End Get
    End Property


    Public ReadOnly Property total As Decimal Implements IAsociableConTransaccion.total
        Get
            Return monto
        End Get
    End Property


    Public ReadOnly Property asociado As Decimal Implements IAsociableConTransaccion.asociado
        Get
            ' Adds up monto over every transaction line tied to this advance. SUM yields NULL when
            ' there are none, and the scalar result goes through nz_decimal.
            Return nz_decimal(Query.scalar(String.Format("SELECT   SUM(monto) " _
                    & "FROM     transacciones_boletas_sueldos_anticipos " _
                    & "WHERE    boleta_sueldo_anticipo = {0} ", fix(id, True, False))))
        End Get
    End Property


    Public ReadOnly Property por_asociar As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            ' The remainder not yet linked, re-queried on each read. For example, monto 500 with
            ' 200 linked gives 300.
            Return Me.monto - Me.asociado
        End Get
    End Property


    Private ReadOnly Property titulo_asociacion As String Implements IAsociableConTransaccion.titulo
        Get
            ' Joins the saved title, the employee's full name and descripcion, as in "Anticipo de
            ' Sueldo: 00012 <full name> - <descripcion>".
            Return String.Format("{0} {1} - {2}",
                Me(False),
                Me.ref_empleado.nombre_completo,
                Me.descripcion)
        End Get
    End Property


    Public ReadOnly Property tiene_transacciones As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            ' Fetches at most one matching row. Its value, passed through nz_boolean, tells
            ' whether any transaction is linked.
            Return nz_boolean(Query.scalar(String.Format("SELECT boleta_sueldo_anticipo FROM transacciones_boletas_sueldos_anticipos WHERE boleta_sueldo_anticipo = {0} LIMIT 1", id)))
        End Get
    End Property


    Public ReadOnly Property transacciones_asociadas As DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            ' The SQL comes from the resource qry_transacciones_asociadas_boleta_sueldo_anticipo,
            ' with the fixed id put in place of {0}.
            Return Query.tabla(String.Format(My.Resources.qry_transacciones_asociadas_boleta_sueldo_anticipo, fix(id, True, False)), "tabla")
        End Get
    End Property


    Public ReadOnly Property mensaje_transacciones_asociadas As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            Dim mensaje As String = String.Empty
            ' Builds one line per linked transaction in the form "number (dd/MM/yyyy)", each
            ' ending in a newline; an empty table gives an empty string. Column 0 must hold the
            ' number, and column 1 a value whose text Date.Parse accepts.
            For Each r As DataRow In transacciones_asociadas.Rows
                Dim numero As String = nz_string(r(0))
                Dim fecha As Date = Date.Parse(CStr(r(1)))
                mensaje += numero & " (" & fecha.ToString("dd/MM/yyyy") & ")" & vbNewLine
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


    Public Sub insert()
        ' The month is checked before the connection opens, so a closed month never touches the
        ' database.
        If Not MesAbierto.permitido(fecha) Then
            Throw New MesCerradoException
        End If

        Try
            c.Open()
            padmin.insert(c, True)
            ' Reads back the id the insert produced. Setting it also stores it in padmin("id").
            id = padmin("id")
        Finally
            c.Close()
        End Try
    End Sub


    Public Sub update()
        ' When nothing changed since loading, there is no write and no month check.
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
    ''' Uses the caller's connection as it is: there is no month check and no Open or Close, so the
    ''' caller owns the connection's state and any transaction around it.
    ''' </summary>
    Public Sub update(c As Npgsql.NpgsqlConnection)
        padmin.update(c)
    End Sub


    Public Sub delete() Implements IOperable.delete
        ' The check uses fecha as currently held, which is the loaded date unless it was changed.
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


    Public Shared Function siguiente() As String
        ' Max on a varchar column compares text. Numbers of equal length, such as zero-padded
        ' "00001", keep text order the same as numeric order.
        Dim ultimo As String = nz_string(Query.scalar("SELECT Max(numero) FROM boletas_sueldos_anticipos"))
        ' An empty table, or a NULL maximum, starts the series at "00001". Otherwise inc_correl
        ' advances the largest existing number.
        If String.IsNullOrEmpty(ultimo) Then
            Return "00001"
        End If
        Return inc_correl(ultimo)
    End Function


    Public Function nueva_linea(ByVal porAsociarTransaccion As Decimal, ByVal esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        ' Integer.MinValue builds a line that has not been saved yet, tied to this advance's id.
        Dim lin As New TransaccionBoletaSueldoAnticipo(Integer.MinValue)
        lin.boleta_sueldo_anticipo = Me.id
        ' With esCero, the whole remaining amount is taken, whatever porAsociarTransaccion is.
        If esCero Then
            lin.monto = Me.por_asociar
            Return lin
        End If

        ' Otherwise the line gets the smaller of the two remainders. Against porAsociarTransaccion
        ' 200, por_asociar 300 gives 200 and por_asociar 150 gives 150.
        If Me.por_asociar > porAsociarTransaccion Then
            lin.monto = porAsociarTransaccion
        Else
            lin.monto = Me.por_asociar
        End If
        Return lin
    End Function


    Public Function linea(ByVal id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionBoletaSueldoAnticipo(id)
    End Function


    Public Function editar(id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' Requires the BoletasSueldos task in the session's permissions, otherwise throws a plain
        ' Exception with a message meant for the user.
        If Not Sesion.permitidos.tareaPermitida(Tarea.Tareas.BoletasSueldos) Then
            Throw New Exception("No tiene permitido editar Boletas de Anticipo de Sueldo.")
        End If
        ' Opens the form for the id argument, not for this instance's id.
        Return New Gui.EditarBoletaSueldoAnticipo(id)
    End Function


    <Prop("boleta_sueldo", "int4", False, False, "")>
    Public Property boleta_sueldo As Integer
        Get
            Return _boleta_sueldo
        End Get
        Set(value As Integer)
            padmin("boleta_sueldo") = value
            _boleta_sueldo = value
        End Set
    End Property
    Private _boleta_sueldo As Integer


    <Prop("descripcion", "varchar", False, False, "")>
    Public Property descripcion As String
        Get
            Return _descripcion
        End Get
        Set(value As String)
            padmin("descripcion") = value
            _descripcion = value
        End Set
    End Property
    Private _descripcion As String


    <Prop("empleado", "int4", False, False, "")>
    Public Property empleado As Integer
        Get
            Return _empleado
        End Get
        Set(value As Integer)
            padmin("empleado") = value
            _empleado = value
        End Set
    End Property
    Private _empleado As Integer


    <Prop("fecha_operacion", "date", False, False, "")>
    Public Property fecha_operacion As Date
        Get
            Return _fecha_operacion
        End Get
        Set(value As Date)
            padmin("fecha_operacion") = value
            _fecha_operacion = value
        End Set
    End Property
    Private _fecha_operacion As Date


    <Prop("monto", "numeric", False, False, "")>
    Public Property monto As Decimal
        Get
            Return _monto
        End Get
        Set(value As Decimal)
            padmin("monto") = value
            _monto = value
        End Set
    End Property
    Private _monto As Decimal


    <Prop("serie", "varchar", False, False, "")>
    Public Property serie As String
        Get
            Return _serie
        End Get
        Set(value As String)
            padmin("serie") = value
            _serie = value
        End Set
    End Property
    Private _serie As String


    <Prop("usuario", "varchar", False, False, "")>
    Public Property usuario As String
        Get
            Return _usuario
        End Get
        Set(value As String)
            padmin("usuario") = value
            _usuario = value
        End Set
    End Property
    Private _usuario As String


    ''' <summary>
    ''' Integer.MinValue, the default, leaves a new unsaved advance with padmin created but nothing
    ''' loaded.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "boletas_sueldos_anticipos", "public")
        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' id is set first so that padmin knows which row cargar should load.
                Me.id = id
                padmin.cargar(c)
                ' Copies each loaded column into its field through the setters, which also write
                ' the value back into padmin.
                Me.boleta_sueldo = Convert.ToInt32(padmin("boleta_sueldo"))
                Me.descripcion = Convert.ToString(padmin("descripcion"))
                Me.empleado = Convert.ToInt32(padmin("empleado"))
                Me.fecha = Convert.ToDateTime(padmin("fecha"))
                Me.fecha_operacion = Convert.ToDateTime(padmin("fecha_operacion"))
                Me.id = Convert.ToInt32(padmin("id"))
                Me.monto = Convert.ToDecimal(padmin("monto"))
                Me.numero = Convert.ToString(padmin("numero"))
                Me.serie = Convert.ToString(padmin("serie"))
                Me.usuario = Convert.ToString(padmin("usuario"))
                ' Clears the modified state the setters above left behind, so update sees no
                ' change until a property is set again.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
