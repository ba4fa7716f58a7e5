' Models a receipt row of public.recibos and its split across projects in recibos_proyectos, using
' a PropAdmin that receives every value assigned through a property setter. The Recibo constructor
' either gives a new receipt its defaults or loads a row by id and then resets the change
' tracking. Insert, update and delete each open the object's own connection and close it in a
' Finally. Amounts assigned to projects or linked to bank transactions are not kept but queried
' again on every read. ReciboProyecto lines load their parent Recibo to check its month before
' each insert, delete or dirty update, and update and delete also refuse closed projects.
Imports System.ComponentModel
Imports System.Data
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports DORSANIA.Dal.Pg.Query

Public Class Recibo
    Implements IOperable
    Implements IAsociableConTransaccion
    Implements IConImagen
    Implements IRepartibleEnProyectos

    ''' <summary>
    ''' One connection per object, opened and closed around each step of insert, update, delete and
    ''' the loading constructor; the query-backed properties go through Query and do not use it.
    ''' </summary>
    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)
    ''' <summary>
    ''' Binds this object to public.recibos. Every setter below writes its value into padmin's
    ''' data_row under a key and then into a private field. Getters read only the field, so the two
    ''' agree only when values are assigned through the property.
    ''' </summary>
    Private padmin As New Dal.Pg.PropAdmin(Me, "recibos", "public")

    <Dal.Prop("anulado", "boolean")> _
    Public Property anulado() As Boolean
        Get         
            Return _anulado
        End Get
        Set(ByVal Value As Boolean)
            padmin.data_row("anulado") = Value
            _anulado = Value            
        End Set
    End Property
    Private _anulado As Boolean
    <Dal.Prop("cliente", "integer")> _
    Public Property cliente() As Integer
        Get         
            Return _cliente
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("cliente") = Value
            _cliente = Value            
        End Set
    End Property
    Private _cliente As Integer
    <Dal.Prop("concepto", "text")> _
    Public Property concepto() As String
        Get         
            Return _concepto
        End Get
        Set(ByVal Value As String)
            padmin.data_row("concepto") = Value
            _concepto = Value            
        End Set
    End Property
    Private _concepto As String
    <Dal.Prop("es_dolarizado", "boolean")> _
    Public Property es_dolarizado() As Boolean
        Get         
            Return _es_dolarizado
        End Get
        Set(ByVal Value As Boolean)
            padmin.data_row("es_dolarizado") = Value
            _es_dolarizado = Value            
        End Set
    End Property
    Private _es_dolarizado As Boolean
    <Dal.Prop("fecha_contable", "date")> _
    Public Property fecha_contable() As DateTime
        Get         
            Return _fecha_contable
        End Get
        Set(ByVal Value As DateTime)
            padmin.data_row("fecha_contable") = Value
            _fecha_contable = Value            
        End Set
    End Property
    Private _fecha_contable As DateTime
    <Dal.Prop("fecha_operacion", "date")> _
    Public Property fecha_operacion() As DateTime
        Get         
            Return _fecha_operacion
        End Get
        Set(ByVal Value As DateTime)
            padmin.data_row("fecha_operacion") = Value
            _fecha_operacion = Value            
        End Set
    End Property
    Private _fecha_operacion As DateTime
    <Dal.Prop("impreso", "boolean")> _
    Public Property impreso() As Boolean
        Get         
            Return _impreso
        End Get
        Set(ByVal Value As Boolean)
            padmin.data_row("impreso") = Value
            _impreso = Value            
        End Set
    End Property
    Private _impreso As Boolean
    <Dal.Prop("lote_operacion", "text")> _
    Public Property lote_operacion() As String
        Get         
            Return _lote_operacion
        End Get
        Set(ByVal Value As String)
            padmin.data_row("lote_operacion") = Value
            _lote_operacion = Value            
        End Set
    End Property
    Private _lote_operacion As String
    <Dal.Prop("monto_dolares", "numeric")> _
    Public Property monto_dolares() As Decimal
        Get         
            Return _monto_dolares
        End Get
        Set(ByVal Value As Decimal)
            padmin.data_row("monto_dolares") = Value
            _monto_dolares = Value            
        End Set
    End Property
    Private _monto_dolares As Decimal
    <Dal.Prop("nit", "text")> _
    Public Property nit() As String
        Get         
            Return _nit
        End Get
        Set(ByVal Value As String)
            padmin.data_row("nit") = Value
            _nit = Value            
        End Set
    End Property
    Private _nit As String
    <Dal.Prop("nombre", "character varying")> _
    Public Property nombre() As String
        Get         
            Return _nombre
        End Get
        Set(ByVal Value As String)
            padmin.data_row("nombre") = Value
            _nombre = Value            
        End Set
    End Property
    Private _nombre As String
    <Dal.Prop("serie", "character varying")> _
    Public Property serie() As String
        Get         
            Return _serie
        End Get
        Set(ByVal Value As String)
            padmin.data_row("serie") = Value
            _serie = Value            
        End Set
    End Property
    Private _serie As String
    <Dal.Prop("serie_id", "integer")> _
    Public Property serie_id() As Integer
        Get         
            Return _serie_id
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("serie_id") = Value
            _serie_id = Value            
        End Set
    End Property
    Private _serie_id As Integer
    <Dal.Prop("tasa_dolares", "numeric")> _
    Public Property tasa_dolares() As Decimal
        Get         
            Return _tasa_dolares
        End Get
        Set(ByVal Value As Decimal)
            padmin.data_row("tasa_dolares") = Value
            _tasa_dolares = Value            
        End Set
    End Property
    Private _tasa_dolares As Decimal
    <Dal.Prop("usuario", "character varying")> _
    Public Property usuario() As String
        Get         
            Return _usuario
        End Get
        Set(ByVal Value As String)
            padmin.data_row("usuario") = Value
            _usuario = Value            
        End Set
    End Property
    Private _usuario As String
    ''' <summary>
    ''' Serves as the emission date for IRepartibleEnProyectos and as the date for
    ''' IAsociableConTransaccion. MesAbierto.permitido tests this date in insert and delete, and in
    ''' each ReciboProyecto insert, delete and dirty update.
    ''' </summary>
    <Dal.Prop("fecha_emision", "date")> _
    Public Property fecha_emision() As DateTime Implements IRepartibleEnProyectos.emision, IAsociableConTransaccion.fecha
        Get
            Return _fecha_emision
        End Get
        Set(ByVal Value As DateTime)
            padmin.data_row("fecha_emision") = Value
            _fecha_emision = Value
        End Set
    End Property
    Private _fecha_emision As DateTime

    ''' <summary>
    ''' The same id serves all four interfaces. The attribute names documentos_id_seq, and insert
    ''' reads the id back from padmin's row after inserting.
    ''' </summary>
    <Dal.Prop("id", "int4", True, True, "documentos_id_seq")> _
    Public Property id() As Integer Implements IOperable.id, IRepartibleEnProyectos.id, IConImagen.id, IAsociableConTransaccion.id
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("id") = Value
            _id = Value
        End Set
    End Property
    Private _id As Integer

    ''' <summary>
    ''' The receipt total, which both por_asignar_a_proyectos and por_asociar subtract from.
    ''' </summary>
    <Dal.Prop("monto", "numeric")> _
    Public Property monto() As Decimal Implements IRepartibleEnProyectos.monto, IAsociableConTransaccion.total
        Get
            Return _monto
        End Get
        Set(ByVal Value As Decimal)
            padmin.data_row("monto") = Value
            _monto = Value
        End Set
    End Property
    Private _monto As Decimal

    <Dal.Prop("numero", "character varying")> _
    Public Property numero() As String Implements IOperable.numero
        Get
            Return _numero
        End Get
        Set(ByVal Value As String)
            padmin.data_row("numero") = Value
            _numero = Value
        End Set
    End Property
    Private _numero As String

    <Dal.Prop("rubro_proyecto", "integer")> _
    Public Property rubro() As Integer Implements IRepartibleEnProyectos.rubro
        Get
            Return _rubro_proyecto
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("rubro") = Value
            _rubro_proyecto = Value
        End Set
    End Property
    Private _rubro_proyecto As Integer

    <Dal.Prop("tipo_documento", "integer")> _
    Public Property tipodoc() As Integer
        Get
            Return _tipo_documento
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("tipodoc") = Value
            _tipo_documento = Value
        End Set
    End Property
    Private _tipo_documento As Integer

    Public ReadOnly Property cantidad_lineas_proyectos() As Integer Implements IRepartibleEnProyectos.cantidad_lineas_proyectos
        Get
            ' Counts this receipt's project lines with a new query on each read; nz_integer
            ' converts the scalar result.
            Return Utilidades.nz_integer(Query.scalar("SELECT COUNT(id) FROM recibos_proyectos WHERE recibo =" & CStr(id)))
        End Get
    End Property

    Public ReadOnly Property dolarizado() As Boolean Implements IRepartibleEnProyectos.dolarizado
        Get
            Return es_dolarizado
        End Get
    End Property

    Public ReadOnly Property labelText() As String Implements IConImagen.labelText
        Get
            Return titulo(False)
        End Get
    End Property

    Public ReadOnly Property mensaje_transacciones_asociadas() As String Implements IAsociableConTransaccion.mensaje_transacciones_asociadas
        Get
            ' Builds one line per associated transaction, taking the description from column 0 and
            ' the date from column 1, formatted day/month/year and ended by CRLF. An empty table
            ' gives an empty string.
            Dim mensaje As String = String.Empty
            For Each fila As DataRow In transacciones_asociadas.Rows
                Dim descripcion As String = Utilidades.nz_string(fila(0))
                Dim fecha As DateTime = DateTime.Parse(CStr(fila(1)))
                mensaje = mensaje & descripcion & " (" & fecha.ToString("dd/MM/yyyy") & ")" & vbCrLf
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
            ' For a new receipt this is the 33 set by the constructor; for a loaded one it is the
            ' row's tipodoc value.
            Return tipodoc
        End Get
    End Property

    Public ReadOnly Property mostrar_rubros() As Boolean Implements IRepartibleEnProyectos.mostrar_rubros
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property numero_completo() As String
        Get
            ' VB's & treats a Nothing string as empty, so serie A and numero 15 give A-15, and an
            ' unset serie gives -15.
            Return serie & "-" & numero
        End Get
    End Property

    Public ReadOnly Property por_asignar_a_proyectos() As Decimal Implements IRepartibleEnProyectos.por_asignar_a_proyectos
        Get
            ' Recomputed on every read with a fresh SUM query. For example, monto 500 with lines
            ' of 200 and 100 leaves 200 to assign.
            Return monto - total_asignado_a_proyectos
        End Get
    End Property

    Public ReadOnly Property rubro_proyecto_default() As Integer Implements IRepartibleEnProyectos.rubro_proyecto_default
        Get
            Return 0
        End Get
    End Property

    Public ReadOnly Property singular() As String Implements IOperable.singular
        Get
            Return "el recibo"
        End Get
    End Property

    Public ReadOnly Property tabla() As String Implements IConImagen.tabla
        Get
            Return "recibos"
        End Get
    End Property

    Public ReadOnly Property tiene_transacciones() As Boolean Implements IAsociableConTransaccion.tiene_transacciones
        Get
            ' Asks for at most one link row in transacciones_recibos_cuenta_ajena for this
            ' receipt. When none matches, the scalar comes back empty, and nz_boolean converts
            ' whatever is returned.
            Return Utilidades.nz_boolean(Query.scalar(String.Format("select recibo from transacciones_recibos_cuenta_ajena where recibo={0} limit 1", Utilidades.fix(id, True, False))))
        End Get
    End Property

    Public ReadOnly Property tipo() As String Implements IAsociableConTransaccion.tipodoc_nombre
        Get
            Return "Recibo"
        End Get
    End Property

    Public ReadOnly Property titulo(ByVal nuevo As Boolean) As String
        Get
            Dim resultado As String
            ' nuevo picks the caption: with serie A and numero 15, True gives "< nuevo recibo >:
            ' A-15" and False gives "Recibo A-15".
            If nuevo Then
                resultado = String.Format("< nuevo recibo >: {0}", numero_completo)
            Else
                resultado = "Recibo " & numero_completo
            End If
            Return resultado
        End Get
    End Property

    Public ReadOnly Property titulo() As String Implements IRepartibleEnProyectos.titulo, IAsociableConTransaccion.titulo
        Get
            ' The parameterless form, used by both interfaces and by labelText, always takes the
            ' caption for a saved receipt.
            Return titulo(False)
        End Get
    End Property

    Public ReadOnly Property total_asignado_a_proyectos() As Decimal Implements IRepartibleEnProyectos.total_asignado_a_proyectos
        Get
            ' SUM yields NULL when the receipt has no project lines, and the result goes through
            ' nz_decimal before por_asignar_a_proyectos subtracts it.
            Return Utilidades.nz_decimal(Query.scalar(String.Format("SELECT SUM(monto) FROM recibos_proyectos WHERE recibo = {0}", id)))
        End Get
    End Property

    Public ReadOnly Property transacciones_asociadas() As DataTable Implements IAsociableConTransaccion.transacciones_asociadas
        Get
            ' Fills the qry_transacciones_asociadas_compra resource text with this id.
            ' mensaje_transacciones_asociadas reads a description from column 0 and a date string
            ' from column 1 of the result.
            Return Query.tabla(String.Format(My.Resources.qry_transacciones_asociadas_compra, Utilidades.fix(id, True, False)), "tabla")
        End Get
    End Property

    Public ReadOnly Property validar_contra_total() As Boolean Implements IRepartibleEnProyectos.validar_contra_total
        Get
            Return True
        End Get
    End Property

    Public Sub insert()
        ' The month of fecha_emision must be open before the database is touched, so fecha_emision
        ' has to be set before insert is called.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            ' Copies the id left in padmin's row after the insert into the property, so later
            ' update, delete and the query-backed totals use it.
            Me.padmin.insert(c, True)
            Me.id = Convert.ToInt32(Me.padmin.data_row("id"))
        Finally
            ' Closing in Finally releases the connection even when padmin.insert throws, leaving
            ' the object able to try again.
            c.Close()
        End Try
    End Sub

    Public Sub update() Implements IRepartibleEnProyectos.update
        ' Nothing is sent to the database when padmin reports no change, as right after loading.
        If Me.padmin.dirty Then
            Try
                c.Open()
                Me.padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Sub delete() Implements IOperable.delete
        ' Deletion is refused first for a closed month and then for a printed receipt, each with
        ' its own exception, before the connection is opened.
        If Not MesAbierto.permitido(fecha_emision) Then
            Throw New MesCerradoException
        End If
        If impreso Then
            Throw New ImpresoException
        End If
        Try
            c.Open()
            Me.padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    Public Function impresion() As DataTable
        Return Nothing
    End Function

    Public Function ref_cliente() As Contacto
        Return New Contacto(cliente)
    End Function

    Public Function editar(ByVal id As Integer) As Gui.FormEdicion Implements IAsociableConTransaccion.editar
        ' Checks the session's permission for RecibosCuentaAjena before building the form. The
        ' form opens for the id argument, not for this object's id.
        If Not Sesion.permitidos().tareaPermitida(Tarea.Tareas.RecibosCuentaAjena) Then
            Throw New Exception("No tiene permitido editar recibos de cuenta ajena.")
        End If
        Return New Gui.EditarReciboCuentaAjena(id)
    End Function

    Public Function linea(ByVal id As Integer) As AsociacionTransaccion Implements IAsociableConTransaccion.linea
        Return New TransaccionReciboCuentaAjena(id)
    End Function

    ''' <summary>
    ''' The part of the amount already linked to bank transactions.
    ''' </summary>
    Public ReadOnly Property asociado() As Decimal Implements IAsociableConTransaccion.asociado
        Get
            ' Sum of link amounts for this receipt, queried on each read. por_asociar builds on
            ' it.
            Return Utilidades.nz_decimal(Query.scalar(String.Format("SELECT SUM(monto) FROM transacciones_recibos_cuenta_ajena WHERE recibo = {0}", Utilidades.fix(id, True, False))))
        End Get
    End Property

    Public ReadOnly Property por_asociar() As Decimal Implements IAsociableConTransaccion.por_asociar
        Get
            ' For example, monto 1000 with 400 already linked leaves 600 to link.
            Return monto - asociado
        End Get
    End Property

    ''' <summary>
    ''' A new link for the amount still to link, or for the transaction's pending amount when it is
    ''' smaller, as ReciboCaja.nueva_linea does.
    ''' </summary>
    Public Function nueva_linea(ByVal porAsociarTransaccion As Decimal, ByVal esCero As Boolean) As AsociacionTransaccion Implements IAsociableConTransaccion.nueva_linea
        Dim l As New TransaccionReciboCuentaAjena(Integer.MinValue)
        l.recibo = id
        ' The link takes the smaller pending amount unless esCero forces the receipt's own. With
        ' 600 left on the receipt, a transaction pending 250 gives 250, one pending 800 gives 600,
        ' and esCero gives 600 either way.
        If esCero OrElse por_asociar <= porAsociarTransaccion Then
            l.monto = por_asociar
        Else
            l.monto = porAsociarTransaccion
        End If
        Return l
    End Function

    Public Function lineas() As DataTable Implements IRepartibleEnProyectos.lineas
        ' Fills the qry_recibos_proyectos resource text with the raw id and returns the resulting
        ' table.
        Return Query.tabla(String.Format(My.Resources.qry_recibos_proyectos, id), "tabla")
    End Function

    Public Function nueva_linea() As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.nueva_linea
        ' The new line has no parent yet. padre must be set before insert, which loads the parent
        ' Recibo by padre to check its month.
        Return New ReciboProyecto(Integer.MinValue)
    End Function

    Private Function linea_proyecto(ByVal id_linea As Integer) As ILineaRepartibleEnProyectos Implements IRepartibleEnProyectos.linea
        ' Opens an existing project line by its own id, loading it from recibos_proyectos.
        Return New ReciboProyecto(id_linea)
    End Function

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Integer.MinValue, the default argument, means a new receipt that gets defaults instead
        ' of being loaded; its id stays 0 until insert copies one back.
        If id = Integer.MinValue Then
            anulado = False
            impreso = False
            tipodoc = 33
            ' The creating user is taken from ConnString.usuario.
            usuario = ConnString.usuario
            If rubro <> rubro_proyecto_default Then
                rubro = rubro_proyecto_default
            End If
        Else
            Try
                c.Open()
                ' The id goes into padmin's row first, so cargar has the key of the record it
                ' loads.
                Me.id = id
                Me.padmin.cargar(c)
                ' Each column is assigned through its setter, which rewrites padmin's row and
                ' fills the backing field that the getters read.
                anulado = Convert.ToBoolean(Me.padmin.data_row("anulado"))
                cliente = Convert.ToInt32(Me.padmin.data_row("cliente"))
                concepto = Convert.ToString(Me.padmin.data_row("concepto"))
                es_dolarizado = Convert.ToBoolean(Me.padmin.data_row("es_dolarizado"))
                fecha_contable = Convert.ToDateTime(Me.padmin.data_row("fecha_contable"))
                fecha_emision = Convert.ToDateTime(Me.padmin.data_row("fecha_emision"))
                fecha_operacion = Convert.ToDateTime(Me.padmin.data_row("fecha_operacion"))
                Me.id = Convert.ToInt32(Me.padmin.data_row("id"))
                impreso = Convert.ToBoolean(Me.padmin.data_row("impreso"))
                lote_operacion = Convert.ToString(Me.padmin.data_row("lote_operacion"))
                monto = Convert.ToDecimal(Me.padmin.data_row("monto"))
                monto_dolares = Convert.ToDecimal(Me.padmin.data_row("monto_dolares"))
                nit = Convert.ToString(Me.padmin.data_row("nit"))
                nombre = Convert.ToString(Me.padmin.data_row("nombre"))
                numero = Convert.ToString(Me.padmin.data_row("numero"))
                rubro = Convert.ToInt32(Me.padmin.data_row("rubro"))
                serie = Convert.ToString(Me.padmin.data_row("serie"))
                serie_id = Convert.ToInt32(Me.padmin.data_row("serie_id"))
                tasa_dolares = Convert.ToDecimal(Me.padmin.data_row("tasa_dolares"))
                tipodoc = Convert.ToInt32(Me.padmin.data_row("tipodoc"))
                usuario = Convert.ToString(Me.padmin.data_row("usuario"))

                ' After every setter has rewritten the row, the change tracking is reset, so a
                ' freshly loaded receipt starts with nothing pending for update's dirty test.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class

''' <summary>
''' One amount of a receipt assigned to one project, stored in recibos_proyectos; padre holds the
''' owning receipt's id.
''' </summary>
Public Class ReciboProyecto
    Implements ILineaRepartibleEnProyectos

    Private c As New Npgsql.NpgsqlConnection(ConnString.ConString)
    Private padmin As New Pg.PropAdmin(Me, "recibos_proyectos", "public")

    ''' <summary>
    ''' Maps to the recibo column. Each write uses this id to load the owning Recibo for its month
    ''' check.
    ''' </summary>
    <Prop("recibo", "integer")> _
    Public Property padre() As Integer Implements ILineaRepartibleEnProyectos.padre
        Get
            Return _recibo
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("padre") = Value
            _recibo = Value
        End Set
    End Property
    Private _recibo As Integer
    <Prop("proyecto", "int4")> _
    Public Property proyecto() As Integer Implements ILineaRepartibleEnProyectos.proyecto
        Get
            Return _proyecto
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("proyecto") = Value
            _proyecto = Value
        End Set
    End Property
    Private _proyecto As Integer
    <Prop("id", "int4", True, True, "recibos_proyectos_id_seq")> _
    Public Property id() As Integer Implements ILineaRepartibleEnProyectos.id
        Get
            Return _id
        End Get
        Set(ByVal Value As Integer)
            padmin.data_row("id") = Value
            _id = Value
        End Set
    End Property
    Private _id As Integer

    <Prop("monto", "numeric")> _
    Public Property monto() As Decimal Implements ILineaRepartibleEnProyectos.monto
        Get
            Return _monto
        End Get
        Set(ByVal Value As Decimal)
            padmin.data_row("monto") = Value
            _monto = Value
        End Set
    End Property
    Private _monto As Decimal

    Public Overloads Sub insert() Implements ILineaRepartibleEnProyectos.insert
        ' Loads the whole parent Recibo, which opens its own connection, only to read
        ' fecha_emision; a line cannot be inserted into a closed month.
        If Not MesAbierto.permitido(New Recibo(padre).fecha_emision) Then
            Throw New MesCerradoException
        End If
        Try
            c.Open()
            Me.padmin.insert(c, True)
            ' Copies the id left in padmin's row after the insert into the property.
            Me.id = Me.padmin.data_row("id")
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        ' Only a real id is loaded; Integer.MinValue leaves every field at its default, as
        ' nueva_linea expects.
        If id <> Integer.MinValue Then
            Try
                c.Open()
                Me.id = id
                Me.padmin.cargar(c)

                Me.id = Me.padmin.data_row("id")
                Me.monto = Me.padmin.data_row("monto")
                Me.proyecto = Me.padmin.data_row("proyecto")
                Me.padre = Me.padmin.data_row("padre")

                ' Clears the change tracking after the setters above rewrote the row, so update
                ' sees nothing pending.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Overloads Sub update() Implements ILineaRepartibleEnProyectos.update
        ' The checks run only when something changed: first the parent receipt's month, then
        ' whether the project is closed, and only then is the connection opened.
        If Me.padmin.dirty Then
            If Not MesAbierto.permitido(New Recibo(padre).fecha_emision) Then
                Throw New MesCerradoException
            End If
            If New Proyecto(proyecto).cerrado() Then
                Throw New ProyectoCerradoException("No se permite guardar porque el proyecto está cerrado.")
            End If

            Try
                c.Open()
                Me.padmin.update(c)
            Finally
                c.Close()
            End Try
        End If
    End Sub

    Public Overloads Sub delete() Implements ILineaRepartibleEnProyectos.delete
        If Not MesAbierto.permitido(New Recibo(padre).fecha_emision) Then
            Throw New MesCerradoException
        End If
        ' Same two checks as update but without the dirty test, so a line whose project is closed
        ' cannot be removed.
        If New Proyecto(proyecto).cerrado() Then
            Throw New ProyectoCerradoException("No se permite eliminar porque el proyecto está cerrado.")
        End If

        Try
            c.Open()
            Me.padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

End Class
