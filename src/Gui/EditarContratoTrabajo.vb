' Edits an employment contract (ContratoTrabajo) in a Windows Forms window. It either loads a
' stored contract by id or starts a new one prefilled from the session company and a given worker
' contact. Both constructors run inicializar first, then fill the fields, then refresh the pay and
' workday panels, and only then set inicializado, which gates most change handlers so that filling
' the form in code does not cascade. The weekly schedule is read and written through control names
' built as "txt" & day & "Inicio"/"Fin"/"Descanso" inside groupHorarioDias. Saving hands the form
' to the contract's guardar, and printing prepares a report slot whose render completion opens a
' preview.
Imports System.Windows.Forms
Imports DORSANIA.General
Imports DORSANIA.General.Controles
Imports DORSANIA.General.Controles.Edicion

Namespace Gui
Public Class EditarContratoTrabajo
    ''' <summary>
    ''' Holds the ContratoTrabajo that cargar or crearNuevo creates; saving, printing and both image
    ''' buttons act on it, so it must be set before the window is shown.
    ''' </summary>
    Private m As ContratoTrabajo
    ''' <summary>
    ''' Worker contact: passed in for a new contract, or rebuilt from the loaded contract's contacto
    ''' id; crearNuevo reads it, so it must be set before crearNuevo runs.
    ''' </summary>
    Private m_trabajador As Contacto
    Private f_imagen As SeleccionarImagen

    ''' <summary>
    ''' These exact strings are the items of both sex combos; a SelectedItem assignment picks an
    ''' item only when the value equals one of them.
    ''' </summary>
    Private Const FEMENINO As String = "Femenino"
    Private Const MASCULINO As String = "Masculino"

    ''' <summary>
    ''' Shared setup for both constructors; it must run first because cargar and crearNuevo select
    ''' values in combos whose items and data sources are created here.
    ''' </summary>
    Private Sub inicializar()
        InitializeComponent()
        Me.Size = New Size(1000, 730)

        Me.nuevo_registro = False
        Me.GuardarButton = btnGuardar
        Me.CerrarButton = btnCerrar

        ' Setting cbbSeptimo.SelectedIndex inside cargarCbbs already fires the ungated cbbSeptimo
        ' handler, so the default rest day's schedule boxes are disabled from the start.
        cargarCbbs()
        Me.txtEdadRepresentante.Minimo = 0
        Me.txtEdadTrabajador.Minimo = 0

        Me.txtDiaPagoMensual.Minimo = 1
        Me.txtDiaPagoQuincenal2.Minimo = 1
        Me.txtSueldo.Minimo = 0
        Me.txtSueldo.Formato = DORSANIA.Constantes.FMoneda
        Me.txtBonificacion.Minimo = 0
        Me.txtBonificacion.Formato = DORSANIA.Constantes.FMoneda

        ' Vacation days start at ContratoTrabajo.vacacionesAnuales and the minimum keeps the user
        ' from entering fewer.
        Me.txtDiasVacaciones.Numero = ContratoTrabajo.vacacionesAnuales
        Me.txtDiasVacaciones.Minimo = ContratoTrabajo.vacacionesAnuales

        ' Rest-hour boxes start at zero and cannot go negative, so the schedule totals have a
        ' number for every enabled day even when no schedule is loaded.
        Me.txtLunesDescanso.numero = 0
        Me.txtMartesDescanso.numero = 0
        Me.txtMiércolesDescanso.numero = 0
        Me.txtJuevesDescanso.numero = 0
        Me.txtViernesDescanso.numero = 0
        Me.txtSábadoDescanso.numero = 0
        Me.txtDomingoDescanso.numero = 0

        Me.txtLunesDescanso.Minimo = 0
        Me.txtMartesDescanso.Minimo = 0
        Me.txtMiércolesDescanso.Minimo = 0
        Me.txtJuevesDescanso.Minimo = 0
        Me.txtViernesDescanso.Minimo = 0
        Me.txtSábadoDescanso.Minimo = 0
        Me.txtDomingoDescanso.Minimo = 0
    End Sub

    ''' <summary>
    ''' Opens an existing contract. The panels are refreshed explicitly here because the selections
    ''' made inside cargar happened while inicializado was still False. The view and image buttons
    ''' are enabled only on this path; for a new contract guardar enables them after the first save.
    ''' </summary>
    Public Sub New(ByVal id As Integer)
        inicializar()

        cargar(id)

        Me.id = id

        ' The worker is re-read from the stored contact id, while the name, age and other worker
        ' fields shown come from the contract itself as filled by cargar.
        m_trabajador = New Contacto(m.contacto)

        actualizarJornada()
        actualizarPago()

        Me.btnVer.Enabled = True
        Me.btnImagen.Enabled = True

        ' Set last so the frequency, workday and copy-forward handlers ignore every change made
        ' while loading.
        Me.inicializado = True

        Me.Text = Me.m(Me.nuevo_registro)
    End Sub

    ''' <summary>
    ''' Starts a new contract for the given worker; m_trabajador is assigned before crearNuevo
    ''' because crearNuevo copies its id and personal data.
    ''' </summary>
    Public Sub New(ByVal trabajador As Contacto)
        inicializar()

        m_trabajador = trabajador
        crearNuevo()

        actualizarJornada()
        actualizarPago()

        Me.inicializado = True

        Me.Text = Me.m(Me.nuevo_registro)
    End Sub

    ''' <summary>
    ''' Builds an unsaved contract with Integer.MinValue as id. Only vacation days, contact,
    ''' operator, number, creation date and rest-day index are set on the record here; company,
    ''' representative and worker data are only placed in the controls, taken from Sesion.empresa
    ''' and m_trabajador, for guardar to pick up.
    ''' </summary>
    Private Sub crearNuevo()
        m = New ContratoTrabajo(Integer.MinValue)

        m.dias_vacaciones_anuales = ContratoTrabajo.vacacionesAnuales
        m.contacto = m_trabajador.id
        m.operador = Dal.Pg.ConnString.usuario

        ' The next contract number is fetched when the window opens and shown at once in
        ' txtNumero.
        m.numero = ContratoTrabajo.siguienteNumero()
        txtNumero.Text = m.numero

        ' The creation date comes from the server clock, not the local machine.
        m.fecha_creacion = Dal.Pg.Servidor.fecha()
        txtCreacion.fecha = m.fecha_creacion
        ' At this point cbbSeptimo holds the default chosen in cargarCbbs, index 0, which is
        ' Domingo.
        m.septimo = cbbSeptimo.SelectedIndex

        With Sesion.empresa
            txtRazonEmpresa.Text = .razon
            txtDireccionEmpresa.Text = .direccion_fiscal

            txtNombreRepresentante.Text = .representante
            ' Company data stores a sex code, so elegirSexo turns it into combo text; cargar
            ' instead assigns the contract's stored value straight to SelectedItem.
            cbbSexoRepresentante.SelectedItem = elegirSexo(.sexo_representante)
            txtEstadoCivilRepresentante.Text = .estado_representante
            txtNacionalidadRepresentante.Text = .nacionalidad_representante
            txtDpiRepresentante.Text = .dpi_representante
            ' SelectedValue is matched against the id column of the sorted municipality view.
            cbbMunicipioDpiRepresentante.SelectedValue = .municipo_dpi_representante
            ' Age is computed from the birth date against the server date; for a loaded contract
            ' the stored age is shown instead.
            txtEdadRepresentante.Numero = edad(.nacimiento_representante)

            txtNumeroNombramiento.Text = .numero_nombramiento
            txtFolioNombramiento.Text = .folio_nombramiento
            txtLibroNombramiento.Text = .libro_nombramiento
        End With

        With m_trabajador
            txtNombreTrabajador.Text = .nombre_completo
            cbbSexoTrabajador.SelectedItem = elegirSexo(.sexo)
            txtEstadoTrabajador.Text = .estado_civil
            txtNacionalidadTrabajador.Text = .nacionalidad
            txtDpiTrabajador.Text = .dpi
            cbbMunicipioDpiTrabajador.SelectedValue = .municipio_dpi
            txtDireccionTrabajador.Text = .direccion_completa
            txtEdadTrabajador.Numero = edad(.nacimiento)
        End With
        txtDireccionTrabajo.Text = Sesion.empresa.direccion_fiscal
        ' Defaults for a new contract; these selections happen before inicializado is set, so the
        ' constructor calls actualizarPago and actualizarJornada afterwards.
        cbbFrecuenciaPago.SelectedItem = "Mensual"
        cbbJornada.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills every control from the stored contract, including the company, representative and
    ''' worker data saved with it, then loads its weekly schedule.
    ''' </summary>
    Private Sub cargar(ByVal id As Integer)
        m = New ContratoTrabajo(id)

        With m
            txtNumero.Text = m.numero
            txtCreacion.fecha = m.fecha_creacion
            txtDesde.fecha = m.inicio
            txtHasta.fecha = m.fin

            txtRazonEmpresa.Text = .nombre_empresa
            txtDireccionEmpresa.Text = .direccion_empresa

            txtNombreRepresentante.Text = .nombre_representante
            cbbSexoRepresentante.SelectedItem = .sexo_representante
            txtEstadoCivilRepresentante.Text = .estado_representante
            txtNacionalidadRepresentante.Text = .nacionalidad_representante
            txtDpiRepresentante.Text = .dpi_representante
            cbbMunicipioDpiRepresentante.SelectedValue = .municipio_dpi_representante
            txtEdadRepresentante.Numero = .edad_representante

            txtNumeroNombramiento.Text = .numero_nombramiento
            txtFolioNombramiento.Text = .folio_nombramiento
            txtLibroNombramiento.Text = .libro_nombramiento

            txtNombreTrabajador.Text = .nombre_empleado
            cbbSexoTrabajador.SelectedItem = .sexo_empleado
            txtEstadoTrabajador.Text = .estado_empleado
            txtNacionalidadTrabajador.Text = .nacionalidad_empleado
            txtDpiTrabajador.Text = .dpi_empleado
            cbbMunicipioDpiTrabajador.SelectedValue = .municipio_dpi_empleado
            txtDireccionTrabajador.Text = .direccion_empleado
            txtEdadTrabajador.Numero = .edad_empleado

            txtPuesto.Text = .nombre_puesto
            txtDescripcionTrabajo.Text = .servicios_a_prestar
            txtDireccionTrabajo.Text = .direccion_labores

            txtSueldo.numero = .sueldo_base
            txtBonificacion.numero = .bonificacion

            txtFormaPago.Text = .forma_de_pago
            cbbFrecuenciaPago.SelectedItem = m.frecuencia_pago
            ' Only the day fields for the stored frequency are filled. Quincenal reuses
            ' txtDiaPagoMensual for the first fortnight day, and Semanal uses frecuencia_semana as
            ' an index into the weekly-pay list, where index 0 is Lunes.
            Select Case m.frecuencia_pago
                Case "Mensual"
                    txtDiaPagoMensual.Numero = .frecuencia_mensual
                Case "Quincenal"
                    txtDiaPagoMensual.Numero = .frecuencia_quincena1
                    txtDiaPagoQuincenal2.Numero = .frecuencia_quincena2
                Case "Semanal"
                    cbbDiaPagoSemanal.SelectedIndex = .frecuencia_semana
            End Select
            ' Matched against the id column of ContratoTrabajo.listaJornadas.
            cbbJornada.SelectedValue = m.jornada
            ' The septimo index uses cbbSeptimo's order, where 0 is Domingo. The handler for this
            ' change is not gated by inicializado, so the rest day's boxes are disabled and
            ' blanked here, before the schedule below writes values into every day.
            cbbSeptimo.SelectedIndex = m.septimo
            txtDiasVacaciones.Numero = m.dias_vacaciones_anuales
        End With

        ' If no schedule comes back, m.horarios stays Nothing, the boxes keep their initial values
        ' and the total labels are not refreshed.
        m.cargarHorarios()

        If Not IsNothing(m.horarios) Then
            With m.horarios

                txtLunesInicio.Hora = .lunes_inicio
                txtLunesFin.Hora = .lunes_fin
                txtLunesDescanso.numero = .lunes_horas_descanso

                txtMartesInicio.Hora = .martes_inicio
                txtMartesFin.Hora = .martes_fin
                txtMartesDescanso.numero = .martes_horas_descanso

                txtMiércolesInicio.Hora = .miercoles_inicio
                txtMiércolesFin.Hora = .miercoles_fin
                txtMiércolesDescanso.numero = .miercoles_horas_descanso

                txtJuevesInicio.Hora = .jueves_inicio
                txtJuevesFin.Hora = .jueves_fin
                txtJuevesDescanso.numero = .jueves_horas_descanso

                txtViernesInicio.Hora = .viernes_inicio
                txtViernesFin.Hora = .viernes_fin
                txtViernesDescanso.numero = .viernes_horas_descanso

                txtSábadoInicio.Hora = .sabado_inicio
                txtSábadoFin.Hora = .sabado_fin
                txtSábadoDescanso.numero = .sabado_horas_descanso

                txtDomingoInicio.Hora = .domingo_inicio
                txtDomingoFin.Hora = .domingo_fin
                txtDomingoDescanso.numero = .domingo_horas_descanso
            End With
            ' Totals count only enabled days, so hours loaded into the rest day's disabled boxes
            ' are left out.
            actualizarTotalesHorario()
        End If


    End Sub

    ''' <summary>
    ''' Maps a stored code to combo text: "F" gives Femenino, and any other value, including
    ''' Nothing, gives Masculino.
    ''' </summary>
    Private Function elegirSexo(ByVal valor As String) As String
        If valor = "F" Then
            Return FEMENINO
        Else
            Return MASCULINO
        End If
    End Function

    ''' <summary>
    ''' Counts full years lived up to the server date. The year difference drops by one until this
    ''' year's birthday arrives. The default Date gives 0.
    ''' </summary>
    Private Function edad(ByVal nacimiento As Date) As Integer
        If nacimiento = Nothing Then
            Return 0
        Else
            Dim hoy As Date = Dal.Pg.Servidor.fecha
            Dim anios As Integer = DateDiff(DateInterval.Year, nacimiento, hoy)
            ' DateDiff with DateInterval.Year counts year boundaries, not full years. Born on 15
            ' June of year Y and checked on 1 March of year Y+24, it gives 24; the birthday in
            ' Y+24 is still ahead, so the result is 23.
            If hoy.Date < nacimiento.Date.AddYears(anios) Then anios -= 1
            Return anios
        End If
    End Function

    ''' <summary>
    ''' Each list is cleared before filling so its items appear once. The item texts must match the
    ''' literals used elsewhere in this form, including accents, because the code selects and
    ''' compares them by text.
    ''' </summary>
    Private Sub cargarCbbs()
        Me.cbbFrecuenciaPago.Items.Clear()
        With cbbFrecuenciaPago.Items
            .Add("Mensual")
            .Add("Quincenal")
            .Add("Semanal")
        End With

        cbbSexoRepresentante.Items.Clear()
        cbbSexoRepresentante.Items.Add(FEMENINO)
        cbbSexoRepresentante.Items.Add(MASCULINO)

        Me.cbbSexoTrabajador.Items.Clear()
        Me.cbbSexoTrabajador.Items.Add(FEMENINO)
        Me.cbbSexoTrabajador.Items.Add(MASCULINO)

        Me.cbbDiaPagoSemanal.Items.Clear()
        With cbbDiaPagoSemanal.Items
            .Add("Lunes")
            .Add("Martes")
            .Add("Miércoles")
            .Add("Jueves")
            .Add("Viernes")
            .Add("Sábado")
            .Add("Domingo")
        End With
        ' Weekly pay defaults to Lunes; cbbSeptimo below lists the days starting with Domingo, so
        ' the two combos' indices do not line up.
        cbbDiaPagoSemanal.SelectedIndex = 0

        cbbSeptimo.Items.Clear()
        With cbbSeptimo.Items
            .Add("Domingo")
            .Add("Lunes")
            .Add("Martes")
            .Add("Miércoles")
            .Add("Jueves")
            .Add("Viernes")
            .Add("Sábado")

        End With
        cbbSeptimo.SelectedIndex = 0

        Dim vMun As New DataView(Municipio.lista)
        vMun.Sort = "nombre ASC"

        With Me.cbbMunicipioDpiTrabajador
            .DataSource = vMun
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        ' A second DataView over the same table gives each municipality combo its own binding
        ' position; with one shared source, choosing a municipality in one combo would move the
        ' other.
        Dim vMun2 As New DataView(Municipio.lista)
        vMun2.Sort = "nombre ASC"

        With Me.cbbMunicipioDpiRepresentante
            .DataSource = vMun2
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With cbbJornada
            .DataSource = ContratoTrabajo.listaJornadas
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Shows only the inputs for the selected frequency. Quincenal keeps txtDiaPagoMensual visible
    ''' as the first day, hides its monthly suffix label and adds the second-day box. It needs an
    ''' item to be selected, because SelectedItem.ToString fails on Nothing.
    ''' </summary>
    Private Sub actualizarPago()
        Select Case cbbFrecuenciaPago.SelectedItem.ToString
            Case "Mensual"
                labelDiaPagoMensual.Visible = True
                labelDiaPagoMensual2.Visible = True
                txtDiaPagoMensual.Visible = True

                labelDiaPagoQuincenal.Visible = False
                labelDiaPagoQuincenal2.Visible = False
                txtDiaPagoQuincenal2.Visible = False

                labelPagoSemanal.Visible = False
                cbbDiaPagoSemanal.Visible = False
            Case "Quincenal"
                labelDiaPagoMensual.Visible = True
                labelDiaPagoMensual2.Visible = False
                txtDiaPagoMensual.Visible = True

                labelDiaPagoQuincenal.Visible = True
                labelDiaPagoQuincenal2.Visible = True
                txtDiaPagoQuincenal2.Visible = True

                labelPagoSemanal.Visible = False
                cbbDiaPagoSemanal.Visible = False
            Case "Semanal"
                labelDiaPagoMensual.Visible = False
                labelDiaPagoMensual2.Visible = False
                txtDiaPagoMensual.Visible = False

                labelDiaPagoQuincenal.Visible = False
                labelDiaPagoQuincenal2.Visible = False
                txtDiaPagoQuincenal2.Visible = False

                labelPagoSemanal.Visible = True
                cbbDiaPagoSemanal.Visible = True
        End Select
    End Sub

    ''' <summary>
    ''' Shows the weekly maximum hours of the selected workday type, looked up by its id, and the
    ''' fixed minimum weekly rest from ContratoTrabajo.
    ''' </summary>
    Private Sub actualizarJornada()
        Dim d As JornadaTrabajo = ContratoTrabajo.datosJornada(cbbJornada.SelectedValue)
        labelMaximoTrabajo.Text = String.Format("{0} horas", d.max_semana)
        labelMinimoDescanso.Text = String.Format("{0} horas", ContratoTrabajo.horasDescansoSemanalMinimo)
    End Sub

    ''' <summary>
    ''' Disables the three schedule boxes of the day chosen in cbbSeptimo and re-enables all the
    ''' others. The rest day's times are blanked and passed through validar, and its rest hours are
    ''' set to 0. Disabled boxes are skipped both by the totals and by the copy-forward handlers.
    ''' </summary>
    Private Sub actualizarHorario()

        Dim s As String = cbbSeptimo.SelectedItem.ToString
        Dim l_dias As New List(Of String)
        l_dias.Add("Lunes")
        l_dias.Add("Martes")
        l_dias.Add("Miércoles")
        l_dias.Add("Jueves")
        l_dias.Add("Viernes")
        l_dias.Add("Sábado")
        l_dias.Add("Domingo")

        For Each d As String In l_dias
            ' Comparison is by exact text, so these day names must be spelled as in cbbSeptimo's
            ' items.
            Dim mostrar_opcion As Boolean = s <> d

            Dim n As String

            n = "txt" & d & "Inicio"
            Dim hi As Edicion.TextBoxHora = groupHorarioDias.Controls(n)
            hi.Enabled = mostrar_opcion
            If Not mostrar_opcion Then
                hi.Text = ""
                hi.validar()
            End If

            n = "txt" & d & "Fin"
            Dim hf As Edicion.TextBoxHora = groupHorarioDias.Controls(n)
            hf.Enabled = mostrar_opcion
            If Not mostrar_opcion Then
                hf.Text = ""
                hf.validar()
            End If

            n = "txt" & d & "Descanso"
            Dim td As Edicion.TextBoxDecimal = groupHorarioDias.Controls(n)
            td.Enabled = mostrar_opcion
            If Not mostrar_opcion Then
                td.numero = 0
            End If
        Next
    End Sub

    ''' <summary>
    ''' Adds up worked hours (Fin minus Inicio) and rest hours over the enabled days. For example,
    ''' 08:00 to 17:00 with 1 rest hour on five days gives 45 work hours and 5 rest hours; rest is
    ''' not subtracted from work.
    ''' </summary>
    Private Sub actualizarTotalesHorario()
        Dim l_dias As New List(Of String)
        l_dias.Add("Lunes")
        l_dias.Add("Martes")
        l_dias.Add("Miércoles")
        l_dias.Add("Jueves")
        l_dias.Add("Viernes")
        l_dias.Add("Sábado")
        l_dias.Add("Domingo")

        Dim n As String
        Dim hi As Edicion.TextBoxHora
        Dim hf As Edicion.TextBoxHora
        Dim tDescanso As Edicion.TextBoxDecimal

        Dim total_trabajo As Double = 0
        Dim total_descanso As Decimal = 0

        For Each dia As String In l_dias
            '   trabajo
            n = "txt" & dia & "Inicio"
            hi = groupHorarioDias.Controls(n)
            ' Only the start box is checked, because actualizarHorario toggles a day's three boxes
            ' together.
            If hi.Enabled Then
                Dim i As TimeSpan = hi.Hora
                n = "txt" & dia & "Fin"
                hf = groupHorarioDias.Controls(n)
                Dim f As TimeSpan = hf.Hora

                ' A blank time (TimeSpan.MinValue) adds no hours.
                If i <> TimeSpan.MinValue AndAlso f <> TimeSpan.MinValue Then total_trabajo += f.Subtract(i).TotalHours
                n = "txt" & dia & "Descanso"
                tDescanso = groupHorarioDias.Controls(n)
                total_descanso = Decimal.Add(total_descanso, tDescanso.numero)
            End If
        Next

        Me.labelTotalTrabajo.Text = total_trabajo.ToString & " horas"
        Me.labelTotalDescanso.Text = total_descanso.ToString & " horas"
    End Sub

    ''' <summary>
    ''' The contract reads and validates the form in m.guardar. On success the form is reset, the
    ''' image buttons become usable (a new contract now has an id) and OnActualizado reports that
    ''' id. A ValidacionException is shown and focus moves to the control it names; other exceptions
    ''' are not caught here.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            m.guardar(Me)

            Me.reset(btnCerrar)
            Me.btnVer.Enabled = True
            Me.btnImagen.Enabled = True
            Me.OnActualizado(m.id)
        Catch ex As ValidacionException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            If Not IsNothing(ex.control) Then
                ex.control.Focus()
            End If
        End Try
    End Sub

#Region "eventos"
    Private Sub cbbFrecuenciaPago_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbFrecuenciaPago.SelectedIndexChanged
        If Me.inicializado Then
            actualizarPago()
        End If
    End Sub

    Private Sub cbbJornada_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbJornada.SelectedIndexChanged
        If Me.inicializado Then
            actualizarJornada()
        End If
    End Sub

    ''' <summary>
    ''' Not gated by inicializado, so it also runs while cargarCbbs and cargar set the rest day.
    ''' </summary>
    Private Sub cbbSeptimo_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSeptimo.SelectedIndexChanged
        actualizarHorario()
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    Private Sub btnImagen_Click(sender As Object, e As EventArgs) Handles btnImagen.Click
        ' Lets the user pick a PDF for this contract through the session helper.
        Sesion.buscarImagen(Me.f_imagen, m, SeleccionarImagen.tipoImagen.PDF)
    End Sub


    Private Sub btnVer_Click(sender As Object, e As EventArgs) Handles btnVer.Click
        Try
            ' If the contract's file is not found, the user is offered the PDF picker instead.
            Sesion.verImagen(Me.m)
        Catch ex As IO.FileNotFoundException
            Sesion.buscarImagen(Me.f_imagen, m, SeleccionarImagen.tipoImagen.PDF)
        End Try
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub

    ''' <summary>
    ''' When a start or end time is validated, copies it to the same kind of box (Inicio or Fin) on
    ''' that day and every later day, Lunes through Domingo, skipping disabled days. For example,
    ''' setting Miércoles Inicio to 07:00 sets Inicio from Miércoles to Domingo to 07:00 except on
    ''' the rest day; earlier days keep their values.
    ''' </summary>
    Private Sub actualizarHorariosSiguientesDias(sender As Object, e As EventArgs) Handles txtLunesInicio.Validated, txtMartesInicio.Validated,
                                                                            txtMiércolesInicio.Validated, txtJuevesInicio.Validated, txtViernesInicio.Validated,
                                                                            txtSábadoInicio.Validated, txtDomingoInicio.Validated,
                                                                           txtLunesFin.Validated, txtMartesFin.Validated,
                                                                            txtMiércolesFin.Validated, txtJuevesFin.Validated, txtViernesFin.Validated,
                                                                            txtSábadoFin.Validated, txtDomingoFin.Validated
        ' Skipped while loading, so stored times are not overwritten by earlier days.
        If Not Me.inicializado Then
            Exit Sub
        End If
        Dim l_dias As New List(Of String)
        l_dias.Add("Lunes")
        l_dias.Add("Martes")
        l_dias.Add("Miércoles")
        l_dias.Add("Jueves")
        l_dias.Add("Viernes")
        l_dias.Add("Sábado")
        l_dias.Add("Domingo")

        Dim empezar As Boolean = False
        Dim punto_partida As TimeSpan

        For Each dia As String In l_dias
            Dim hora As Edicion.TextBoxHora = sender
            Dim tipo_hora As String
            ' The box kind is taken from the sender's name, so a start edit never changes end
            ' times.
            If hora.Name.Contains("Inicio") Then
                tipo_hora = "Inicio"
            Else
                tipo_hora = "Fin"
            End If

            If ("txt" & dia & tipo_hora) = hora.Name Then
                empezar = True
                punto_partida = hora.Hora
            End If
            If empezar Then
                Dim n As String = "txt" & dia & tipo_hora
                Dim hh As Edicion.TextBoxHora = groupHorarioDias.Controls(n)
                If hh.Enabled Then
                    hh.Hora = punto_partida
                End If
            End If
        Next

        actualizarTotalesHorario()
    End Sub

    ''' <summary>
    ''' Same copy-forward as the time handler, for rest hours: the validated value is copied to that
    ''' day and each later enabled day, and the totals are recomputed.
    ''' </summary>
    Private Sub actualizarDescansoSiguientesDias(sender As Object, e As EventArgs) Handles txtLunesDescanso.Validated, txtMartesDescanso.Validated,
                                                                            txtMiércolesDescanso.Validated, txtJuevesDescanso.Validated, txtViernesDescanso.Validated,
                                                                            txtSábadoDescanso.Validated, txtDomingoDescanso.Validated
        If Not Me.inicializado Then
            Exit Sub
        End If
        Dim l_dias As New List(Of String)
        l_dias.Add("Lunes")
        l_dias.Add("Martes")
        l_dias.Add("Miércoles")
        l_dias.Add("Jueves")
        l_dias.Add("Viernes")
        l_dias.Add("Sábado")
        l_dias.Add("Domingo")

        Dim empezar As Boolean = False
        Dim punto_partida As Decimal

        For Each dia As String In l_dias
            Dim t As Edicion.TextBoxDecimal = sender

            If "txt" & dia & "Descanso" = t.Name Then
                empezar = True
                punto_partida = t.Numero
            End If
            If empezar Then
                Dim n As String = "txt" & dia & "Descanso"
                Dim t2 As Edicion.TextBoxDecimal = groupHorarioDias.Controls(n)
                If t2.Enabled Then
                    t2.numero = punto_partida
                End If
            End If
        Next

        actualizarTotalesHorario()
    End Sub
#End Region

#Region "impresion"
    ''' <summary>
    ''' Declared WithEvents so the parameter and render-complete handlers below are attached to this
    ''' slot.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot

    ''' <summary>
    ''' templateImpresion sets up the slot with ReportManager1 from the contract, and Prepare starts
    ''' rendering; the preview opens in the RenderCompleted handler. A failure here shows its
    ''' message and restores the default cursor.
    ''' </summary>
    Private Sub imprimir()
        Try
            m.templateImpresion(ReportManager1, Impresion)
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Supplies the report's "ubicacion" parameter from the session company.
    ''' </summary>
    Private Sub Al_Contables_GetReportParameter(ByVal sender As Object, ByVal e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
        e.Parameters("ubicacion").Value = Sesion.empresa.ubicacion
    End Sub

    ''' <summary>
    ''' Opens the rendered report in a preview window owned by this form; an
    ''' InvalidOperationException while creating or showing it is ignored and no preview appears.
    ''' </summary>
    Private Sub ImpresionTransaccionRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Impresion.RenderCompleted
        Try
            Dim s_imp As New PreviewReport(Me.Impresion)
            s_imp.Show(Me)
        Catch ex As System.InvalidOperationException

        End Try
    End Sub
#End Region

End Class
End Namespace
