' Maps one employment contract, held in the PostgreSQL table contratos_trabajo, between an edit
' form, the database and a printable report. Each public property setter writes its value both
' into a PropAdmin column map and into a backing field, and the insert, update, delete and load
' methods hand that map to PropAdmin over the class's own connection. guardar is the save path: it
' copies the form into the properties, validates them, inserts or updates the row, and then
' replaces the contract's schedule rows in horarios_contrato_trabajo. Shared helpers look up
' numbering, the current contract, listings and report data by contact or contract id.
Imports Npgsql
Imports PerpetuumSoft.Reporting.Components
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg

Public Class ContratoTrabajo
    Implements IConImagen

    Public Enum JornadaLaboral
        Diurna = 1
        Nocturna = 2
        Mixta = 3
    End Enum

    ''' <summary>
    ''' The text of the item chosen in cbbFrecuenciaPago is compared against these constants in
    ''' validar and tieneDiaDePago. The combo's item text must match them exactly, or none of the
    ''' frequency-specific checks will run.
    ''' </summary>
    Class FrecuenciaPago
        Public Const Mensual = "Mensual"
        Public Const Quincenal = "Quincenal"
        Public Const Semanal = "Semanal"
    End Class

    Public Const horasDescansoSemanalMinimo = 3
    Public Const horasDescansoDiarioMinimo As Single = 0.5F
    Public Const vacacionesAnuales = 15
    ''' <summary>
    ''' The schedule that goes with this contract. asignarDatos replaces it on every save, and
    ''' cargarHorarios fills it from the database. It stays Nothing on a freshly loaded object until
    ''' cargarHorarios finds a row.
    ''' </summary>
    Public horarios As HorarioContratoTrabajo

#Region "propiedades"
    ReadOnly Property tabla As String Implements IConImagen.tabla
        Get
            Return "contratos_trabajo"
        End Get
    End Property

    ReadOnly Property labelText As String Implements IConImagen.labelText
        Get
            Return "Contrato de Trabajo"
        End Get
    End Property

    ''' <summary>
    ''' Default indexed property, so ct(True) gives "&lt; nuevo contrato de trabajo &gt;: " followed
    ''' by numero, and ct(False) gives "Contrato de Trabajo: " followed by numero.
    ''' </summary>
    Default ReadOnly Property titulo(ByVal nuevo_registro As Boolean) As String
        Get
            If nuevo_registro Then Return "< nuevo contrato de trabajo >: " + Me.numero Else Return "Contrato de Trabajo: " + Me.numero
        End Get
    End Property

    ''' <summary>
    ''' Still 0 on an object built without an id, because the constructor only sets it when loading.
    ''' guardar treats that 0 as a new record and inserts it.
    ''' </summary>
    Private _id As Integer
    ''' <summary>
    ''' The attribute names the column, its int4 type and the sequence contratos_trabajo_id_seq.
    ''' Like every other setter here, the setter pushes the value into padmin before storing it
    ''' locally.
    ''' </summary>
    <Prop("id", "int4", True, True, "contratos_trabajo_id_seq")>
    Public Property id As Integer Implements IConImagen.id
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            padmin.Item("id") = value
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Column-to-value map that PropAdmin uses to build the insert, update, delete and load
    ''' statements for this row. It is created first in the constructor, because every property
    ''' setter writes into it.
    ''' </summary>
    Private padmin As PropAdmin
    ''' <summary>
    ''' One connection per object, built from the shared connection string. insert, update, delete
    ''' and the loading constructor each open it and close it in a Finally block, so it is never
    ''' left open between calls.
    ''' </summary>
    Private c As NpgsqlConnection = New NpgsqlConnection(ConnString.ConString)

#End Region

    'asigna los datos de la interfaz al objeto antes de guardar
    Private Sub asignarDatos(form As Gui.EditarContratoTrabajo)
        ' Text fields are trimmed so that whitespace-only input becomes empty and fails the
        ' IsNullOrEmpty checks in validar. The combo boxes read through SelectedItem.ToString must
        ' have a selection, or calling ToString on Nothing throws before validation runs.
        With form
            Me.numero = .txtNumero.Text.Trim
            Me.fecha_creacion = .txtCreacion.Fecha
            Me.inicio = .txtDesde.Fecha
            Me.fin = .txtHasta.Fecha
            Me.nombre_empresa = .txtRazonEmpresa.Text.Trim
            Me.direccion_empresa = .txtDireccionEmpresa.Text.Trim
            Me.nombre_empleado = .txtNombreTrabajador.Text.Trim
            Me.sexo_empleado = .cbbSexoTrabajador.SelectedItem.ToString
            Me.edad_empleado = .txtEdadTrabajador.Numero
            Me.nacionalidad_empleado = .txtNacionalidadTrabajador.Text.Trim
            Me.estado_empleado = .txtEstadoTrabajador.Text.Trim
            Me.dpi_empleado = .txtDpiTrabajador.Text.Trim
            Me.municipio_dpi_empleado = CInt(.cbbMunicipioDpiTrabajador.SelectedValue)
            Me.direccion_empleado = .txtDireccionTrabajador.Text.Trim
            Me.nombre_representante = .txtNombreRepresentante.Text.Trim
            Me.sexo_representante = .cbbSexoRepresentante.SelectedItem.ToString
            Me.edad_representante = .txtEdadRepresentante.Numero
            Me.estado_representante = .txtEstadoCivilRepresentante.Text.Trim
            Me.nacionalidad_representante = .txtNacionalidadRepresentante.Text.Trim
            Me.dpi_representante = .txtDpiRepresentante.Text.Trim
            Me.municipio_dpi_representante = CInt(.cbbMunicipioDpiRepresentante.SelectedValue)
            Me.numero_nombramiento = .txtNumeroNombramiento.Text.Trim
            Me.libro_nombramiento = .txtLibroNombramiento.Text.Trim
            Me.folio_nombramiento = .txtFolioNombramiento.Text.Trim
            Me.nombre_puesto = .txtPuesto.Text.Trim
            Me.servicios_a_prestar = .txtDescripcionTrabajo.Text.Trim
            Me.direccion_labores = .txtDireccionTrabajo.Text.Trim
            Me.forma_de_pago = .txtFormaPago.Text.Trim
            Me.sueldo_base = .txtSueldo.Numero
            Me.bonificacion = .txtBonificacion.Numero
            Me.frecuencia_pago = .cbbFrecuenciaPago.SelectedItem.ToString
            ' The first fortnight's pay day shares the txtDiaPagoMensual box with the monthly pay
            ' day, which is why validar reports a bad first-fortnight day against that same
            ' control.
            Me.frecuencia_mensual = .txtDiaPagoMensual.Numero
            Me.frecuencia_quincena1 = .txtDiaPagoMensual.Numero
            Me.frecuencia_quincena2 = .txtDiaPagoQuincenal2.Numero
            ' SelectedIndex is -1 when no weekday is picked, and tieneDiaDePago rejects that case
            ' for weekly pay.
            Me.frecuencia_semana = .cbbDiaPagoSemanal.SelectedIndex
            Me.jornada = CInt(.cbbJornada.SelectedValue)
            Me.septimo = .cbbSeptimo.SelectedIndex
            Me.dias_vacaciones_anuales = .txtDiasVacaciones.Numero

            ' A new schedule object is built on every call, so a schedule from an earlier load or
            ' save is discarded rather than merged.
            Me.horarios = New HorarioContratoTrabajo
            With Me.horarios
                .lunes_inicio = form.txtLunesInicio.Hora
                .lunes_fin = form.txtLunesFin.Hora
                .lunes_horas_descanso = form.txtLunesDescanso.Numero
                .martes_inicio = form.txtMartesInicio.Hora
                .martes_fin = form.txtMartesFin.Hora
                .martes_horas_descanso = form.txtMartesDescanso.Numero
                .miercoles_inicio = form.txtMiércolesInicio.Hora
                .miercoles_fin = form.txtMiércolesFin.Hora
                .miercoles_horas_descanso = form.txtMiércolesDescanso.Numero
                .jueves_inicio = form.txtJuevesInicio.Hora
                .jueves_fin = form.txtJuevesFin.Hora
                .jueves_horas_descanso = form.txtJuevesDescanso.Numero
                .viernes_inicio = form.txtViernesInicio.Hora
                .viernes_fin = form.txtViernesFin.Hora
                .viernes_horas_descanso = form.txtViernesDescanso.Numero
                .sabado_inicio = form.txtSábadoInicio.Hora
                .sabado_fin = form.txtSábadoFin.Hora
                .sabado_horas_descanso = form.txtSábadoDescanso.Numero
                .domingo_inicio = form.txtDomingoInicio.Hora
                .domingo_fin = form.txtDomingoFin.Hora
                .domingo_horas_descanso = form.txtDomingoDescanso.Numero
            End With
        End With
    End Sub

    'verifica que hayan suficientes datos para guardar
    Private Sub validar(form As Gui.EditarContratoTrabajo)
        If String.IsNullOrEmpty(Me.numero) Then Throw New Gui.ValidacionException("Debe ingresar un número.", form.txtNumero)
        ' An unset date shows up here as Date.MinValue, which is treated as missing.
        If Me.fecha_creacion = Date.MinValue Then Throw New Gui.ValidacionException("Debe ingresar una fecha de creación.", form.txtCreacion)
        If String.IsNullOrEmpty(Me.nombre_puesto) Then Throw New Gui.ValidacionException("Debe ingresar un puesto.", form.txtPuesto)
        ' The salary must be strictly positive, while the bonus may be 0; only negative bonuses
        ' are rejected.
        If Me.sueldo_base <= 0 Then Throw New Gui.ValidacionException("Debe ingresar un sueldo.", form.txtSueldo)
        If Me.bonificacion < 0 Then Throw New Gui.ValidacionException("La bonificación debe ser al menos 0.", form.txtBonificacion)
        If Not tieneDiaDePago() Then Throw New Gui.ValidacionException("Elija un día de pago.", form.cbbFrecuenciaPago)

        ' For fortnightly pay, both days must be ascending and no greater than 30. For example, 15
        ' and 30 pass, 20 and 15 fail on ordering, and 15 and 31 fail on the second-day limit.
        ' Weekly pay has no range check beyond tieneDiaDePago.
        If Me.frecuencia_pago = FrecuenciaPago.Quincenal Then
            If Me.frecuencia_quincena2 <= Me.frecuencia_quincena1 Then Throw New Gui.ValidacionException("El día de pago de la segunda quincena debe ser mayor que el de la primera.", form.txtDiaPagoQuincenal2)
            If Me.frecuencia_quincena1 > 30 Then Throw New Gui.ValidacionException("El día de pago de la primera quincena no puede ser mayor que 30.", form.txtDiaPagoMensual)
            If Me.frecuencia_quincena2 > 30 Then Throw New Gui.ValidacionException("El día de pago de la segunda quincena no puede ser mayor que 30.", form.txtDiaPagoQuincenal2)
        ElseIf Me.frecuencia_pago = FrecuenciaPago.Mensual Then
            If Me.frecuencia_mensual > 30 Then Throw New Gui.ValidacionException("El día de pago no puede ser mayor que 30.", form.txtDiaPagoMensual)
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when the chosen frequency lacks its day: monthly with a day of 0 or less,
    ''' fortnightly with either day at 0 or less, or weekly with no weekday selected. Any other
    ''' frequency text returns True.
    ''' </summary>
    Private Function tieneDiaDePago() As Boolean
        If Me.frecuencia_pago = FrecuenciaPago.Mensual And Me.frecuencia_mensual <= 0 Then Return False
        If Me.frecuencia_pago = FrecuenciaPago.Quincenal Then
            If Me.frecuencia_quincena1 <= 0 Then Return False
            If Me.frecuencia_quincena2 <= 0 Then Return False
        End If
        If Me.frecuencia_pago = FrecuenciaPago.Semanal AndAlso Me.frecuencia_semana < 0 Then Return False

        Return True
    End Function

    ''' <summary>
    ''' Copies the form, validates, then writes. A validation failure leaves the object holding the
    ''' form's values but changes nothing in the database.
    ''' </summary>
    Public Sub guardar(form As Gui.EditarContratoTrabajo)
        asignarDatos(form)
        validar(form)

        ' After an insert, the new id is copied back to the form, so a second save from the same
        ' form goes down the update branch instead of inserting again.
        If Me.id <= 0 Then
            insert()
            form.id = Me.id
        Else
            update()
        End If

        ' The schedule is keyed by the contract id, which is only known after insert on a new
        ' contract. The contract's existing schedule rows are deleted and the freshly built
        ' schedule is inserted in their place.
        horarios.contrato = Me.id
        Query.non_query(String.Format("DELETE FROM horarios_contrato_trabajo WHERE contrato = {0}", Me.id))
        horarios.insert()
    End Sub

    Public Sub cargarHorarios()
        ' Looks up the schedule row by contract id. When no positive id comes back, horarios keeps
        ' whatever it already held.
        Dim idHorario = Utilidades.nz_integer(Query.scalar(String.Format("SELECT id FROM horarios_contrato_trabajo WHERE contrato={0}", Me.id)))
        If idHorario > 0 Then
            Me.horarios = New HorarioContratoTrabajo(idHorario)
        End If
    End Sub

    'calcula el siguiente número de contrato
    Public Shared Function siguienteNumero() As String
        Dim numero_anterior As String, siguiente_numero As String

        numero_anterior = Utilidades.nz_string(Query.scalar("SELECT max(numero) FROM contratos_trabajo"))
        If String.IsNullOrEmpty(numero_anterior) Then
            siguiente_numero = "0001"
        Else
            siguiente_numero = Utilidades.inc_correl(numero_anterior)
        End If

        Return siguiente_numero
    End Function

    ''' <summary>
    ''' Thin factory that loads the JornadaTrabajo with the given id.
    ''' </summary>
    Public Shared Function datosJornada(idJornada As Integer) As JornadaTrabajo
        Return New JornadaTrabajo(idJornada)
    End Function

    'Devuelve la fecha en la que inició esta relación laboral
    Public Shared Function inicioRelacion(idContacto As Integer) As Date
        Return Utilidades.nz_date(Query.scalar(String.Format("SELECT min(inicio) FROM contratos_trabajo WHERE contacto={0}",
                                                             idContacto)))
    End Function

    ''' <summary>
    ''' The "current" contract is the one with the latest inicio for the contact, whatever its fin
    ''' date. Returns Nothing when the contact has no contract.
    ''' </summary>
    Public Shared Function actual(idContacto As Integer) As ContratoTrabajo
        Dim idContratoActual = Utilidades.nz_integer(Query.scalar(String.Format("SELECT id FROM contratos_trabajo WHERE contacto={0} ORDER BY inicio DESC LIMIT 1", idContacto)))
        If idContratoActual <= 0 Then Return Nothing
        Return New ContratoTrabajo(idContratoActual)
    End Function

    ''' <summary>
    ''' Picks the report layout in order: this contract's own formato_impresion, then the session's
    ''' default layout for contratos_trabajo, and throws if neither is present. It then binds a
    ''' single-row table named "Datos" to the report.
    ''' </summary>
    Public Sub templateImpresion(ReportManager As ReportManager, Reporte As InlineReportSlot)
        ReportManager.Reports.Clear()

        Dim template = Me.formato_impresion
        If String.IsNullOrEmpty(template) Then template = Sesion.formatoOriginal("contratos_trabajo")
        If String.IsNullOrEmpty(template) Then Throw New Exception("No se encontró formato para contratos de trabajo.")

        Reporte.DocumentStream = template
        ReportManager.Reports.Add(Reporte)
        ReportManager.DataSources.Clear()

        ' The LEFT JOINs keep the contract row even when a municipality or jornada id has no
        ' match; those columns then come back null. The municipios table is joined twice, for
        ' representative and employee, so the aliases keep the two sets of columns apart.
        ReportManager.DataSources.Item("Datos") = Query.tabla(String.Format("SELECT ct.*, rep.municipio AS municipio_rep, rep.departamento AS departamento_rep, emp.municipio AS municipio_emp, emp.departamento AS departamento_emp, jornadas.nombre AS nombre_jornada, jornadas.max_dia, jornadas.max_semana, jornadas.inicio AS inicio_jornada, jornadas.fin AS fin_jornada " & _
                                                                           " FROM contratos_trabajo AS ct LEFT JOIN municipios rep ON ct.municipio_dpi_representante = rep.id " & _
                                                                           " LEFT JOIN municipios emp ON ct.municipio_dpi_empleado = emp.id " & _
                                                                           " LEFT JOIN jornadas_trabajo AS jornadas ON ct.jornada = jornadas.id " & _
                                                                           " WHERE ct.id={0}", Me.id), "tabla")
    End Sub

    ''' <summary>
    ''' Lists a contact's contracts, newest first. tiene_formato is true when the contract has its
    ''' own print layout. In descripcion, "' - fin ' || to_char(fin, ...)" becomes null when fin is
    ''' null, and COALESCE turns that into an empty suffix, so open-ended contracts show only the
    ''' number and start date.
    ''' </summary>
    Public Shared Function lista_principal(ByVal empleado As Integer) As DataTable
        Return Query.tabla(String.Format("SELECT id, numero, inicio, fin, nombre_puesto AS puesto, sueldo_base, bonificacion, formato_impresion IS NOT NULL AS tiene_formato, " & _
                             "numero || ' - inicio ' || to_char(inicio, 'DD/MM/YYYY') || COALESCE(' - fin ' || to_char(fin, 'DD/MM/YYYY'), '') " & _
                             " AS descripcion FROM contratos_trabajo WHERE contacto = {0} ORDER BY inicio DESC", empleado), "tabla")
    End Function

    ''' <summary>
    ''' Returns id and nombre pairs ordered by id, as a DataView so they can be bound directly to a
    ''' list control.
    ''' </summary>
    Public Shared Function listaJornadas() As DataView
        Return New DataView(Query.tabla("SELECT id, nombre FROM jornadas_trabajo ORDER BY id", "tabla"))
    End Function

#Region "autogen"
    ''' <summary>
    ''' Each generated property below follows the same pattern as id: the setter records the value
    ''' under its column name in padmin and then stores it in its backing field, so the two never
    ''' disagree. The attribute gives the column name and PostgreSQL type.
    ''' </summary>
    Private _bonificacion As Decimal
    <Dal.Prop("bonificacion", "numeric", False, False)> Public Property bonificacion As Decimal
        Get
            Return _bonificacion
        End Get
        Set(value As Decimal)
            padmin.Item("bonificacion") = value
            _bonificacion = value
        End Set
    End Property

    Private _contacto As Integer
    <Dal.Prop("contacto", "int4", False, False)> Public Property contacto As Integer
        Get
            Return _contacto
        End Get
        Set(value As Integer)
            padmin.Item("contacto") = value
            _contacto = value
        End Set
    End Property

    Private _dias_vacaciones_anuales As Integer
    <Dal.Prop("dias_vacaciones_anuales", "int4", False, False)> Public Property dias_vacaciones_anuales As Integer
        Get
            Return _dias_vacaciones_anuales
        End Get
        Set(value As Integer)
            padmin.Item("dias_vacaciones_anuales") = value
            _dias_vacaciones_anuales = value
        End Set
    End Property

    Private _direccion_empleado As String
    <Dal.Prop("direccion_empleado", "varchar", False, False)> Public Property direccion_empleado As String
        Get
            Return _direccion_empleado
        End Get
        Set(value As String)
            padmin.Item("direccion_empleado") = value
            _direccion_empleado = value
        End Set
    End Property

    Private _direccion_empresa As String
    <Dal.Prop("direccion_empresa", "text", False, False)> Public Property direccion_empresa As String
        Get
            Return _direccion_empresa
        End Get
        Set(value As String)
            padmin.Item("direccion_empresa") = value
            _direccion_empresa = value
        End Set
    End Property

    Private _direccion_labores As String
    <Dal.Prop("direccion_labores", "text", False, False)> Public Property direccion_labores As String
        Get
            Return _direccion_labores
        End Get
        Set(value As String)
            padmin.Item("direccion_labores") = value
            _direccion_labores = value
        End Set
    End Property

    Private _dpi_empleado As String
    <Dal.Prop("dpi_empleado", "varchar", False, False)> Public Property dpi_empleado As String
        Get
            Return _dpi_empleado
        End Get
        Set(value As String)
            padmin.Item("dpi_empleado") = value
            _dpi_empleado = value
        End Set
    End Property

    Private _dpi_representante As String
    <Dal.Prop("dpi_representante", "varchar", False, False)> Public Property dpi_representante As String
        Get
            Return _dpi_representante
        End Get
        Set(value As String)
            padmin.Item("dpi_representante") = value
            _dpi_representante = value
        End Set
    End Property

    Private _edad_empleado As Integer
    <Dal.Prop("edad_empleado", "int4", False, False)> Public Property edad_empleado As Integer
        Get
            Return _edad_empleado
        End Get
        Set(value As Integer)
            padmin.Item("edad_empleado") = value
            _edad_empleado = value
        End Set
    End Property

    Private _edad_representante As Integer
    <Dal.Prop("edad_representante", "int4", False, False)> Public Property edad_representante As Integer
        Get
            Return _edad_representante
        End Get
        Set(value As Integer)
            padmin.Item("edad_representante") = value
            _edad_representante = value
        End Set
    End Property

    Private _estado_empleado As String
    <Dal.Prop("estado_empleado", "varchar", False, False)> Public Property estado_empleado As String
        Get
            Return _estado_empleado
        End Get
        Set(value As String)
            padmin.Item("estado_empleado") = value
            _estado_empleado = value
        End Set
    End Property

    Private _estado_representante As String
    <Dal.Prop("estado_representante", "varchar", False, False)> Public Property estado_representante As String
        Get
            Return _estado_representante
        End Get
        Set(value As String)
            padmin.Item("estado_representante") = value
            _estado_representante = value
        End Set
    End Property

    Private _fecha_creacion As Date
    <Dal.Prop("fecha_creacion", "date", False, False)> Public Property fecha_creacion As Date
        Get
            Return _fecha_creacion
        End Get
        Set(value As Date)
            padmin.Item("fecha_creacion") = value
            _fecha_creacion = value
        End Set
    End Property

    Private _fin As Date
    <Dal.Prop("fin", "date", False, False)> Public Property fin As Date
        Get
            Return _fin
        End Get
        Set(value As Date)
            padmin.Item("fin") = value
            _fin = value
        End Set
    End Property

    Private _folio_nombramiento As String
    <Dal.Prop("folio_nombramiento", "text", False, False)> Public Property folio_nombramiento As String
        Get
            Return _folio_nombramiento
        End Get
        Set(value As String)
            padmin.Item("folio_nombramiento") = value
            _folio_nombramiento = value
        End Set
    End Property

    Private _forma_de_pago As String
    <Dal.Prop("forma_de_pago", "varchar", False, False)> Public Property forma_de_pago As String
        Get
            Return _forma_de_pago
        End Get
        Set(value As String)
            padmin.Item("forma_de_pago") = value
            _forma_de_pago = value
        End Set
    End Property

    Private _formato_impresion As String
    <Dal.Prop("formato_impresion", "text", False, False)> Public Property formato_impresion As String
        Get
            Return _formato_impresion
        End Get
        Set(value As String)
            padmin.Item("formato_impresion") = value
            _formato_impresion = value
        End Set
    End Property

    Private _frecuencia_fin_vigencia As Boolean
    <Dal.Prop("frecuencia_fin_vigencia", "bool", False, False)> Public Property frecuencia_fin_vigencia As Boolean
        Get
            Return _frecuencia_fin_vigencia
        End Get
        Set(value As Boolean)
            padmin.Item("frecuencia_fin_vigencia") = value
            _frecuencia_fin_vigencia = value
        End Set
    End Property

    Private _frecuencia_mensual As Integer
    <Dal.Prop("frecuencia_mensual", "int4", False, False)> Public Property frecuencia_mensual As Integer
        Get
            Return _frecuencia_mensual
        End Get
        Set(value As Integer)
            padmin.Item("frecuencia_mensual") = value
            _frecuencia_mensual = value
        End Set
    End Property

    Private _frecuencia_pago As String
    <Dal.Prop("frecuencia_pago", "varchar", False, False)> Public Property frecuencia_pago As String
        Get
            Return _frecuencia_pago
        End Get
        Set(value As String)
            padmin.Item("frecuencia_pago") = value
            _frecuencia_pago = value
        End Set
    End Property

    Private _frecuencia_quincena1 As Integer
    <Dal.Prop("frecuencia_quincena1", "int4", False, False)> Public Property frecuencia_quincena1 As Integer
        Get
            Return _frecuencia_quincena1
        End Get
        Set(value As Integer)
            padmin.Item("frecuencia_quincena1") = value
            _frecuencia_quincena1 = value
        End Set
    End Property

    Private _frecuencia_quincena2 As Integer
    <Dal.Prop("frecuencia_quincena2", "int4", False, False)> Public Property frecuencia_quincena2 As Integer
        Get
            Return _frecuencia_quincena2
        End Get
        Set(value As Integer)
            padmin.Item("frecuencia_quincena2") = value
            _frecuencia_quincena2 = value
        End Set
    End Property

    Private _frecuencia_semana As Integer
    <Dal.Prop("frecuencia_semana", "int4", False, False)> Public Property frecuencia_semana As Integer
        Get
            Return _frecuencia_semana
        End Get
        Set(value As Integer)
            padmin.Item("frecuencia_semana") = value
            _frecuencia_semana = value
        End Set
    End Property

    Private _inicio As Date
    <Dal.Prop("inicio", "date", False, False)> Public Property inicio As Date
        Get
            Return _inicio
        End Get
        Set(value As Date)
            padmin.Item("inicio") = value
            _inicio = value
        End Set
    End Property

    Private _jornada As Integer
    <Dal.Prop("jornada", "int4", False, False)> Public Property jornada As Integer
        Get
            Return _jornada
        End Get
        Set(value As Integer)
            padmin.Item("jornada") = value
            _jornada = value
        End Set
    End Property

    Private _libro_nombramiento As String
    <Dal.Prop("libro_nombramiento", "text", False, False)> Public Property libro_nombramiento As String
        Get
            Return _libro_nombramiento
        End Get
        Set(value As String)
            padmin.Item("libro_nombramiento") = value
            _libro_nombramiento = value
        End Set
    End Property

    Private _municipio_dpi_empleado As Integer
    <Dal.Prop("municipio_dpi_empleado", "int4", False, False)> Public Property municipio_dpi_empleado As Integer
        Get
            Return _municipio_dpi_empleado
        End Get
        Set(value As Integer)
            padmin.Item("municipio_dpi_empleado") = value
            _municipio_dpi_empleado = value
        End Set
    End Property

    Private _municipio_dpi_representante As Integer
    <Dal.Prop("municipio_dpi_representante", "int4", False, False)> Public Property municipio_dpi_representante As Integer
        Get
            Return _municipio_dpi_representante
        End Get
        Set(value As Integer)
            padmin.Item("municipio_dpi_representante") = value
            _municipio_dpi_representante = value
        End Set
    End Property

    Private _nacionalidad_empleado As String
    <Dal.Prop("nacionalidad_empleado", "varchar", False, False)> Public Property nacionalidad_empleado As String
        Get
            Return _nacionalidad_empleado
        End Get
        Set(value As String)
            padmin.Item("nacionalidad_empleado") = value
            _nacionalidad_empleado = value
        End Set
    End Property

    Private _nacionalidad_representante As String
    <Dal.Prop("nacionalidad_representante", "varchar", False, False)> Public Property nacionalidad_representante As String
        Get
            Return _nacionalidad_representante
        End Get
        Set(value As String)
            padmin.Item("nacionalidad_representante") = value
            _nacionalidad_representante = value
        End Set
    End Property

    Private _nombre_empleado As String
    <Dal.Prop("nombre_empleado", "varchar", False, False)> Public Property nombre_empleado As String
        Get
            Return _nombre_empleado
        End Get
        Set(value As String)
            padmin.Item("nombre_empleado") = value
            _nombre_empleado = value
        End Set
    End Property

    Private _nombre_empresa As String
    <Dal.Prop("nombre_empresa", "varchar", False, False)> Public Property nombre_empresa As String
        Get
            Return _nombre_empresa
        End Get
        Set(value As String)
            padmin.Item("nombre_empresa") = value
            _nombre_empresa = value
        End Set
    End Property

    Private _nombre_puesto As String
    <Dal.Prop("nombre_puesto", "varchar", False, False)> Public Property nombre_puesto As String
        Get
            Return _nombre_puesto
        End Get
        Set(value As String)
            padmin.Item("nombre_puesto") = value
            _nombre_puesto = value
        End Set
    End Property

    Private _nombre_representante As String
    <Dal.Prop("nombre_representante", "varchar", False, False)> Public Property nombre_representante As String
        Get
            Return _nombre_representante
        End Get
        Set(value As String)
            padmin.Item("nombre_representante") = value
            _nombre_representante = value
        End Set
    End Property

    Private _numero As String
    <Dal.Prop("numero", "varchar", False, False)> Public Property numero As String
        Get
            Return _numero
        End Get
        Set(value As String)
            padmin.Item("numero") = value
            _numero = value
        End Set
    End Property

    Private _numero_nombramiento As String
    <Dal.Prop("numero_nombramiento", "text", False, False)> Public Property numero_nombramiento As String
        Get
            Return _numero_nombramiento
        End Get
        Set(value As String)
            padmin.Item("numero_nombramiento") = value
            _numero_nombramiento = value
        End Set
    End Property

    Private _operador As String
    <Dal.Prop("operador", "varchar", False, False)> Public Property operador As String
        Get
            Return _operador
        End Get
        Set(value As String)
            padmin.Item("operador") = value
            _operador = value
        End Set
    End Property

    Private _septimo As Integer
    <Dal.Prop("septimo", "int4", False, False)> Public Property septimo As Integer
        Get
            Return _septimo
        End Get
        Set(value As Integer)
            padmin.Item("septimo") = value
            _septimo = value
        End Set
    End Property

    Private _servicios_a_prestar As String
    <Dal.Prop("servicios_a_prestar", "text", False, False)> Public Property servicios_a_prestar As String
        Get
            Return _servicios_a_prestar
        End Get
        Set(value As String)
            padmin.Item("servicios_a_prestar") = value
            _servicios_a_prestar = value
        End Set
    End Property

    Private _sexo_empleado As String
    <Dal.Prop("sexo_empleado", "varchar", False, False)> Public Property sexo_empleado As String
        Get
            Return _sexo_empleado
        End Get
        Set(value As String)
            padmin.Item("sexo_empleado") = value
            _sexo_empleado = value
        End Set
    End Property

    Private _sexo_representante As String
    <Dal.Prop("sexo_representante", "varchar", False, False)> Public Property sexo_representante As String
        Get
            Return _sexo_representante
        End Get
        Set(value As String)
            padmin.Item("sexo_representante") = value
            _sexo_representante = value
        End Set
    End Property

    Private _sueldo_base As Decimal
    <Dal.Prop("sueldo_base", "numeric", False, False)> Public Property sueldo_base As Decimal
        Get
            Return _sueldo_base
        End Get
        Set(value As Decimal)
            padmin.Item("sueldo_base") = value
            _sueldo_base = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Lets PropAdmin build and run the INSERT, then reads the generated id back from padmin's map.
    ''' Setting it through the property stores it in both padmin and the backing field.
    ''' </summary>
    Public Sub insert()
        Try
            c.Open()
            padmin.insert(c, True)

            Me.id = CInt(padmin.Item("id"))
        Finally
            c.Close()
        End Try
    End Sub

    Public Sub update()
        ' Returns without opening the connection when PropAdmin reports no pending change.
        If Not Me.padmin.dirty Then Return
        Try
            c.Open()
            padmin.update(c)
        Finally
            c.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the row through PropAdmin. The schedule rows in horarios_contrato_trabajo are not
    ''' touched here.
    ''' </summary>
    Public Sub delete()
        Try
            c.Open()
            padmin.delete(c)
        Finally
            c.Close()
        End Try
    End Sub

    'se crea o se carga de la base de datos
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        padmin = New PropAdmin(Me, "contratos_trabajo", "public")

        If id <> Integer.MinValue Then
            Try
                c.Open()
                ' The id must be in padmin's map before cargar runs, since cargar loads the row
                ' for the id it holds.
                Me.id = id
                padmin.cargar(c)

#Region "autogen"
                ' Every loaded column is assigned back through its property setter, so the backing
                ' fields match padmin's map. Each value is converted with the Convert method
                ' matching the property's type.
                bonificacion = Convert.ToDecimal(padmin.Item("bonificacion"))
                contacto = Convert.ToInt32(padmin.Item("contacto"))
                dias_vacaciones_anuales = Convert.ToInt32(padmin.Item("dias_vacaciones_anuales"))
                direccion_empleado = Convert.ToString(padmin.Item("direccion_empleado"))
                direccion_empresa = Convert.ToString(padmin.Item("direccion_empresa"))
                direccion_labores = Convert.ToString(padmin.Item("direccion_labores"))
                dpi_empleado = Convert.ToString(padmin.Item("dpi_empleado"))
                dpi_representante = Convert.ToString(padmin.Item("dpi_representante"))
                edad_empleado = Convert.ToInt32(padmin.Item("edad_empleado"))
                edad_representante = Convert.ToInt32(padmin.Item("edad_representante"))
                estado_empleado = Convert.ToString(padmin.Item("estado_empleado"))
                estado_representante = Convert.ToString(padmin.Item("estado_representante"))
                fecha_creacion = Convert.ToDateTime(padmin.Item("fecha_creacion"))
                fin = Convert.ToDateTime(padmin.Item("fin"))
                folio_nombramiento = Convert.ToString(padmin.Item("folio_nombramiento"))
                forma_de_pago = Convert.ToString(padmin.Item("forma_de_pago"))
                formato_impresion = Convert.ToString(padmin.Item("formato_impresion"))
                frecuencia_fin_vigencia = Convert.ToBoolean(padmin.Item("frecuencia_fin_vigencia"))
                frecuencia_mensual = Convert.ToInt32(padmin.Item("frecuencia_mensual"))
                frecuencia_pago = Convert.ToString(padmin.Item("frecuencia_pago"))
                frecuencia_quincena1 = Convert.ToInt32(padmin.Item("frecuencia_quincena1"))
                frecuencia_quincena2 = Convert.ToInt32(padmin.Item("frecuencia_quincena2"))
                frecuencia_semana = Convert.ToInt32(padmin.Item("frecuencia_semana"))
                Me.id = Convert.ToInt32(padmin.Item("id"))
                inicio = Convert.ToDateTime(padmin.Item("inicio"))
                jornada = Convert.ToInt32(padmin.Item("jornada"))
                libro_nombramiento = Convert.ToString(padmin.Item("libro_nombramiento"))
                municipio_dpi_empleado = Convert.ToInt32(padmin.Item("municipio_dpi_empleado"))
                municipio_dpi_representante = Convert.ToInt32(padmin.Item("municipio_dpi_representante"))
                nacionalidad_empleado = Convert.ToString(padmin.Item("nacionalidad_empleado"))
                nacionalidad_representante = Convert.ToString(padmin.Item("nacionalidad_representante"))
                nombre_empleado = Convert.ToString(padmin.Item("nombre_empleado"))
                nombre_empresa = Convert.ToString(padmin.Item("nombre_empresa"))
                nombre_puesto = Convert.ToString(padmin.Item("nombre_puesto"))
                nombre_representante = Convert.ToString(padmin.Item("nombre_representante"))
                numero = Convert.ToString(padmin.Item("numero"))
                numero_nombramiento = Convert.ToString(padmin.Item("numero_nombramiento"))
                operador = Convert.ToString(padmin.Item("operador"))
                septimo = Convert.ToInt32(padmin.Item("septimo"))
                servicios_a_prestar = Convert.ToString(padmin.Item("servicios_a_prestar"))
                sexo_empleado = Convert.ToString(padmin.Item("sexo_empleado"))
                sexo_representante = Convert.ToString(padmin.Item("sexo_representante"))
                sueldo_base = Convert.ToDecimal(padmin.Item("sueldo_base"))
#End Region

                ' Called after all the loading setters so their writes are not counted as pending
                ' edits; update can then skip a contract that has only been loaded.
                padmin.reset_modificado()
            Finally
                c.Close()
            End Try
        End If
    End Sub
End Class
