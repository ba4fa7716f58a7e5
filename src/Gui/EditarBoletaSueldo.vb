' Edits one BoletaSueldo record through the form: the constructor either fills a new record with
' defaults or loads an existing one by id, and from then on control events copy each edit into the
' shared model m. The inicializado flag keeps those handlers quiet while the constructor is still
' filling controls. guardar validates m, inserts or updates it, links or releases the advance
' (anticipo) and refreshes the stored amount. Child windows for lines, ledger lines, projects,
' loans, advances and contacts are reused while open, and their events call back into actualizar
' to redraw totals. ver_reporte loads a stored layout and shows a preview once rendering
' completes.
Namespace Gui
Public Class EditarBoletaSueldo
    Inherits FormEdicion
    ''' <summary>
    ''' The record being edited. inicializar or cargar_datos replaces it, and every handler below
    ''' reads or writes it.
    ''' </summary>
    Private m As BoletaSueldo
    Private permisos As Permiso

    ''' <summary>
    ''' Child windows are kept as fields so an open instance is reused instead of duplicated, so
    ''' their events reach the handlers below, and so FormClosed can close them with this form.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasBoletasSueldo
    Private WithEvents f_lineas_poliza As EditarLineasPoliza
    Private WithEvents f_proyectos As RepartirEnProyectos
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_anticipos As BusquedaAnticipos
    Private WithEvents f_anticipo As EditarBoletaSueldoAnticipo
    Private WithEvents f_prestamos As EditarCuotasPrestamosPago

    ''' <summary>
    ''' Integer.MinValue, the default, means a new record. Any other id loads that record.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)

        ' Llamada necesaria para el diseñador.
        InitializeComponent()
        Size = New Size(730, 605)
        permisos = Sesion.permitidos
        ' Users without the PartidasContables task never see the ledger group. ver_lineas_poliza
        ' checks the same permission, so F2 cannot open it either.
        If Not permisos.tareaPermitida(Tarea.Tareas.PartidasContables) Then
            flpDerecha.Controls.Remove(grPartida)
        End If

        ' Agregue cualquier inicialización después de la llamada a InitializeComponent().
        Me.id = id
        nuevo_registro = (id = Integer.MinValue)

        'Tipos de boletas
        With Me.cbbNomina
            .DataSource = ConfiguracionNomina.listaCombo()
            .DisplayMember = "nombre"
            .ValueMember = "nombre"
            ' Index 0 preselects the first nomina when rows exist. With no rows, -1 leaves nothing
            ' selected.
            If ConfiguracionNomina.listaCombo.Rows.Count > 0 Then
                .SelectedIndex = 0
            Else
                .SelectedIndex = -1
            End If
        End With

        ' The nomina combo has to be bound before this point, because inicializar copies its
        ' SelectedValue into m.nomina.
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        ' Both branches assign m, so the title can be built from it here.
        Me.Text = m.titulo(nuevo_registro)
        Me.Icon = My.Resources.clientes
        ' Set last so that every Text, SelectedValue and DataSource assignment made while loading
        ' is ignored by the handlers, which all check this flag before writing into m.
        inicializado = True
    End Sub

    Private Sub inicializar()
        ' A blank record built with Integer.MinValue. The assignments below give it every starting
        ' value the form shows.
        Me.m = New BoletaSueldo(Integer.MinValue)
        nuevo_registro = True
        With m
            .numero = BoletaSueldo.siguiente
            Me.txtNumero.Text = .numero
            ' Both dates come from the database server, not the local clock.
            .fecha_emision = Dal.Pg.Servidor.fecha
            Me.txtEmision.fecha = .fecha_emision
            .usuario = Dal.Pg.ConnString.usuario
            .fecha_operacion = Dal.Pg.Servidor.fecha
            .anulado = False
            .fiscal = True
            .apertura = False
            .tipo_documento = TiposDocumento.BoletaSueldo
            ' With an empty combo SelectedValue is Nothing, and Convert.ToString turns that into
            ' an empty string.
            .nomina = Convert.ToString(cbbNomina.SelectedValue)
            .horas_ordinarias = 0
            txtHorasOrdinarias.numero = 0
            .horas_extra = 0
            txtHorasExtra.numero = 0
            .horas_dobles = 0
            txtHorasDobles.numero = 0
            .dias_vacaciones = 0
            txtDiasVacaciones.numero = 0
            .dias_trabajados = 0
            txtDiasTrabajados.numero = 0
        End With
        Me.txtNumero.Focus()
        Me.txtNumero.SelectAll()
        Me.Text = m.titulo(nuevo_registro)

        lblTotalLineas.numero = 0
    End Sub
    Private Sub cargar_datos()
        Me.m = New BoletaSueldo(id)


        ' A loaded record already has an id, so its lines and loans can be opened right away.
        ' Saving stays off until a change is made.
        btnLineas.Enabled = True
        btnPrestamos.Enabled = True
        btnGuardar.Enabled = False

        With m
            Me.txtNumero.Text = .numero
            Me.txtEmision.fecha = .fecha_emision
            Me.txtDesde.fecha = .pago_desde
            Me.txtHasta.fecha = .hasta
            Me.txtDescripcion.Text = .concepto
            Me.lblEmpleado.Text = m.ref_contacto.nombre_completo
            cargarContratos()
            cbbContrato.SelectedValue = .contrato
            ' An empty nomina leaves the combo on its first row, which m does not take because
            ' inicializado is still False.
            If Not String.IsNullOrEmpty(m.nomina) Then Me.cbbNomina.SelectedValue = m.nomina
            Me.txtHorasOrdinarias.numero = .horas_ordinarias
            Me.txtHorasExtra.numero = .horas_extra
            Me.txtHorasDobles.numero = .horas_dobles
            Me.txtDiasVacaciones.Numero = .dias_vacaciones
            Me.txtDiasTrabajados.Numero = .dias_trabajados

            actualizarAnticipo()
            actualizarTotales()

            btnImprimir.Enabled = True
            btnLineasPartida.Enabled = True
            btnProyectos.Enabled = True
        End With

    End Sub
    Private Sub ver_lineas()
        ' When se_puede_abrir finds no usable instance, a new one is created. Otherwise the open
        ' one is shown and focused. MesAbierto.permitido tells the lines window whether the
        ' emission month is still open.
        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasBoletasSueldo(m, MesAbierto.permitido(m.fecha_emision))
        End If
        f_lineas.Show()
        f_lineas.Focus()
    End Sub

    Private Sub ver_lineas_poliza()
        ' Requires both the PartidasContables task and an enabled btnLineasPartida, which only
        ' cargar_datos enables.
        If permisos.tareaPermitida(Tarea.Tareas.PartidasContables) And btnLineasPartida.Enabled Then
            If Not Utilidades.se_puede_abrir(f_lineas_poliza) Then
                f_lineas_poliza = New EditarLineasPoliza(m)
            End If
            f_lineas_poliza.Show()
            f_lineas_poliza.Focus()
        End If
    End Sub
    Private Sub ver_prestamos()
        If Not Utilidades.se_puede_abrir(f_prestamos) Then
            f_prestamos = New EditarCuotasPrestamosPago(m, True)
        End If
        f_prestamos.Show()
        f_prestamos.Focus()
    End Sub
    Private Sub ver_anticipos()
        If Not Utilidades.se_puede_abrir(f_anticipos) Then
            ' The search is limited to advances of the current m.empleado.
            f_anticipos = New BusquedaAnticipos(m.empleado, True)
        End If
        f_anticipos.Show()
        f_anticipos.Focus()
    End Sub
    ''' <summary>
    ''' Recomputes every label from m. A negative m.anticipo means no advance is linked on screen.
    ''' Example: total_a_pagar 1000, loans 50. With advance 300 linked, labelAnticipos shows 300,
    ''' the subtotal is 1350 and the total 1000. With that advance removed but a saved one of 200 in
    ''' anticipo_anterior, labelAnticipos shows 0, anticipos is 200, the subtotal is 1250 and the
    ''' total 1200.
    ''' </summary>
    Private Sub actualizarTotales()
        lblTotalLineas.numero = m.total_lineas()
        Dim total_sin_anticipos As Decimal = m.total_a_pagar
        Dim anticipos As Decimal = 0
        If m.anticipo < 0 Then
            labelAnticipos.moneda = 0D
            If m.anticipo_anterior > 0 Then
                anticipos = New BoletaSueldoAnticipo(m.anticipo_anterior).monto
            End If

        Else
            anticipos = m.ref_anticipo.monto
            labelAnticipos.moneda = anticipos
        End If
        Dim prestamos As Decimal = m.total_cuotas_prestamos()
        labelSubtotal.moneda = total_sin_anticipos + anticipos + prestamos
        ' Only the removed-but-saved case adds the earlier advance into the total. The other cases
        ' show total_a_pagar as it is.
        If m.anticipo < 0 And m.anticipo_anterior > 0 Then
            labelTotal.moneda = total_sin_anticipos + anticipos
        Else
            labelTotal.moneda = total_sin_anticipos
        End If
        labelPrestamos.moneda = prestamos
        ' The ledger figures and line counts come straight from m.
        labelContable.moneda = m.total_contable
        lblDebe.moneda = m.total_debe
        lblHaber.moneda = m.total_haber
        lblTotal.moneda = m.saldo
        lblTotalLineasPartida.numero = m.cantidad_lineas
        lblLineasPrestamos.numero = m.total_lineas_prestamos
        lblProyectos.numero = m.cantidad_lineas_proyectos
    End Sub
    Private Sub actualizarAnticipo()
        ' With no linked advance the label is blanked. Otherwise it shows ref_anticipo(False).
        If IsNothing(m.ref_anticipo) Then
            labelAnticipo.Text = ""
        Else
            labelAnticipo.Text = m.ref_anticipo(False)
        End If
    End Sub
    Private Sub ver_proyectos()
        ' Needs the Proyectos task and an enabled btnLineas, which is true only once the record
        ' exists in the database.
        If permisos.tareaPermitida(Tarea.Tareas.Proyectos) And btnLineas.Enabled Then
            If Not Utilidades.se_puede_abrir(f_proyectos) Then
                f_proyectos = New RepartirEnProyectos(m, True)
            End If
            f_proyectos.Show()
            f_proyectos.Focus()
        End If
    End Sub
    Private Sub cargarContratos()
        ' Lists the contracts of m.empleado. An empty list sets contrato to Integer.MinValue,
        ' which comprobar_datos then rejects because it is <= 0.
        Dim lista As DataTable = ContratoTrabajo.lista_principal(m.empleado)
        If lista.Rows.Count = 0 Then
            m.contrato = Integer.MinValue
            cbbContrato.DataSource = Nothing
            Return
        End If

        With cbbContrato
            ' Clearing the source first lets ValueMember and DisplayMember be set before the new
            ' list is bound. Selecting index 0 then fires SelectedIndexChanged, which writes the
            ' first contract id into m.contrato once inicializado is True.
            .DataSource = Nothing
            .ValueMember = "id"
            .DisplayMember = "descripcion"
            .DataSource = lista
            .SelectedIndex = 0
        End With
    End Sub

    ''' <summary>
    ''' Checks run in order, and the first failure shows a message, focuses the field where there is
    ''' one, and returns False. A date equal to #12:00:00 AM# is the default Date and counts as
    ''' empty. Equal Desde and Hasta dates are also rejected.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Return False
        ElseIf m.empleado = 0 Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Empleado"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.btnBuscar.Focus()
            Return False
        ElseIf m.contrato <= 0 Then
            MessageBox.Show("El empleado seleccionado no tiene contratos de trabajo. Ingrese un contrato de trabajo desde Contactos -> Editar Contacto -> Laborales.", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        ElseIf m.fecha_emision = #12:00:00 AM# Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Fecha"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtEmision.Focus()
            Return False
        ElseIf m.pago_desde = #12:00:00 AM# Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Desde"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtDesde.Focus()
            Return False
        ElseIf m.hasta = #12:00:00 AM# Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Hasta"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtHasta.Focus()
            Return False
        ElseIf m.pago_desde >= m.hasta Then
            MessageBox.Show("Desde debe ser antes que hasta.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtDesde.Focus()
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Nothing is written unless comprobar_datos passes. The advance steps come after insert or
    ''' update because they need .id.
    ''' </summary>
    Protected Overrides Sub guardar()
        If Not comprobar_datos() Then Return

        Try
            With m
                ' The accounting date always follows the emission date at save time.
                .fecha_contable = .fecha_emision
                If nuevo_registro Then
                    .fecha_operacion = Dal.Pg.Servidor.fecha
                    ' insert gives m its id, which is copied to the form. The lines window then
                    ' opens because lines can only be added to a saved record.
                    .insert()
                    id = .id
                    nuevo_registro = False
                    btnLineas.Enabled = True
                    ver_lineas()
                Else
                    .update()
                End If

                ' Stamps the linked advance with this record's id.
                If .anticipo > 0 Then
                    Dim abono As BoletaSueldoAnticipo = .ref_anticipo
                    abono.boleta_sueldo = .id
                    abono.update()
                End If
                ' If the advance linked before was removed or replaced by another, it is released
                ' by clearing its boleta_sueldo. Removing an advance on screen only reaches the
                ' database here.
                If .anticipo_anterior > 0 AndAlso .anticipo_anterior <> .anticipo Then
                    Dim anticipo_liberado As BoletaSueldoAnticipo = New BoletaSueldoAnticipo(.anticipo_anterior)
                    anticipo_liberado.boleta_sueldo = Integer.MinValue
                    anticipo_liberado.update()
                End If
                ' The advance now saved is the one a later change releases.
                .anticipo_anterior = .anticipo

                ' Refreshes the stored amount, then tells listeners which record changed.
                m.actualizarMonto()
                OnActualizado(m.id)
                Me.Text = m.titulo(nuevo_registro)
                btnImprimir.Enabled = True
                btnProyectos.Enabled = permisos.tareaPermitida(Tarea.Tareas.Proyectos)
                reset(btnLineas)
            End With

        Catch nme As MesCerradoException
            ' A closed month stops the save. m keeps the edits, so the user can change the date
            ' and save again.
            MessageBox.Show(nme.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Catch ex As Dal.LlaveDuplicadaException
            ' The duplicate-key case means the number is taken, so the number field is selected
            ' for a new value.
            MessageBox.Show("El número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Me.txtNumero.SelectAll()
        End Try
    End Sub
    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        ' Number and description are copied on every keystroke. Dates and numeric fields are
        ' copied only on Validated.
        If inicializado Then
            m.numero = txtNumero.Text
            Me.Text = m.titulo(nuevo_registro)
        End If
    End Sub
    ''' <summary>
    ''' Validated runs when focus leaves the field, so clicking btnGuardar moves focus and commits
    ''' the date before guardar runs.
    ''' </summary>
    Private Sub txtEmision_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEmision.Validated
        If inicializado Then m.fecha_emision = txtEmision.Fecha
    End Sub

    Private Sub txtDiasTrabajados_Validated(sender As Object, e As EventArgs) Handles txtDiasTrabajados.Validated
        If inicializado Then m.dias_trabajados = txtDiasTrabajados.Numero
    End Sub

    Private Sub txtDiasVacaciones_Validated(sender As Object, e As EventArgs) Handles txtDiasVacaciones.Validated
        If inicializado Then m.dias_vacaciones = txtDiasVacaciones.Numero
    End Sub

    Private Sub txtHorasOrdinarias_Validated(sender As Object, e As EventArgs) Handles txtHorasOrdinarias.Validated
        If inicializado Then m.horas_ordinarias = txtHorasOrdinarias.Numero
    End Sub

    Private Sub txtHorasExtra_Validated(sender As Object, e As EventArgs) Handles txtHorasExtra.Validated
        If inicializado Then m.horas_extra = txtHorasExtra.Numero
    End Sub

    Private Sub txtHorasDobles_Validated(sender As Object, e As EventArgs) Handles txtHorasDobles.Validated
        If inicializado Then m.horas_dobles = txtHorasDobles.Numero
    End Sub

    Private Sub txtdesde_Validated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDesde.Validated
        If inicializado Then m.pago_desde = txtDesde.Fecha
    End Sub

    Private Sub txtHasta_Validated(sender As Object, e As EventArgs) Handles txtHasta.Validated
        If inicializado Then m.hasta = txtHasta.Fecha
    End Sub

    Private Sub txtDescripcion_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then m.concepto = txtDescripcion.Text
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Closes every child window that is still open, so none is left editing this record.
    ''' </summary>
    Private Sub EditarBoletaSueldo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_lineas_poliza)
        Utilidades.cerrar_si_se_puede(f_contacto)
        Utilidades.cerrar_si_se_puede(f_contactos)
        Utilidades.cerrar_si_se_puede(f_anticipo)
        Utilidades.cerrar_si_se_puede(f_anticipos)
        Utilidades.cerrar_si_se_puede(f_prestamos)
        Utilidades.cerrar_si_se_puede(f_proyectos)
    End Sub
    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    ''' <summary>
    ''' F1 follows btnLineas. F2 and F4 rely on the checks inside their ver_ methods. Ctrl+P prints
    ''' only when btnImprimir is enabled.
    ''' </summary>
    Private Sub EditarBoletaSueldo_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F1 Then
            If btnLineas.Enabled Then ver_lineas()
        ElseIf e.KeyCode = Keys.F2 Then
            Me.ver_lineas_poliza()
        ElseIf e.KeyCode = Keys.F4 Then
            Me.ver_proyectos()
        ElseIf e.KeyCode = Keys.F5 Then
            ver_prestamos()
        ElseIf e.KeyCode = Keys.P AndAlso e.Control AndAlso btnImprimir.Enabled Then
            ver_reporte()
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not Utilidades.se_puede_abrir(f_contactos) Then
            f_contactos = New Contactos(True, Contactos.tipoContacto.Empleados)
        End If
        ' Making this form the owner keeps the contact search above it. Its selection comes back
        ' through cliente_seleccionado.
        f_contactos.Owner = Me
        f_contactos.Show()
        f_contactos.Focus()
    End Sub

    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        ' Without an employee there is no contact to edit.
        If m.empleado = Integer.MinValue Then Return

        If Not Utilidades.se_puede_abrir(f_contacto) Then
            f_contacto = New EditarContacto(m.empleado, "")
        End If
        f_contacto.Show()
        f_contacto.Focus()
    End Sub
    Private Sub btnBuscarAnticipo_Click(sender As Object, e As EventArgs) Handles btnBuscarAnticipo.Click
        ver_anticipos()
    End Sub

    Private Sub btnEditarAnticipo_Click(sender As Object, e As EventArgs) Handles btnEditarAnticipo.Click
        ' Without a linked advance there is nothing to open.
        If m.anticipo = Integer.MinValue Then Return

        If Not Utilidades.se_puede_abrir(f_anticipo) Then
            f_anticipo = New EditarBoletaSueldoAnticipo(m.anticipo)
        End If
        f_anticipo.Show()
        f_anticipo.Focus()
    End Sub

    Private Sub btnQuitarAnticipo_Click(sender As Object, e As EventArgs) Handles btnQuitarAnticipo.Click
        ' Only m.anticipo is cleared. anticipo_anterior still holds the saved id, which
        ' actualizarTotales and guardar use.
        m.anticipo = Integer.MinValue
        actualizarAnticipo()
        actualizarTotales()
        modificado = True
    End Sub
    Private Sub btnLineasPartida_Click(sender As Object, e As EventArgs) Handles btnLineasPartida.Click
        ver_lineas_poliza()
    End Sub

    Private Sub btnPrestamos_Click(sender As Object, e As EventArgs) Handles btnPrestamos.Click
        ver_prestamos()
    End Sub
    Private Sub cbbNomina_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbNomina.SelectedIndexChanged
        ' Gated by inicializado, so the combo binding in the constructor does not overwrite
        ' m.nomina.
        If inicializado Then m.nomina = cbbNomina.SelectedValue.ToString()
    End Sub

    Private Sub btnProyectos_Click(sender As Object, e As EventArgs) Handles btnProyectos.Click
        ver_proyectos()
    End Sub

    Private Sub cbbContrato_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbContrato.SelectedIndexChanged
        ' CInt takes the contract id from ValueMember "id" bound in cargarContratos.
        If inicializado Then m.contrato = CInt(cbbContrato.SelectedValue)
    End Sub

#Region "Eventos de formularios hijos"
    ''' <summary>
    ''' One handler for four child windows: any change in lines, ledger lines, projects or an
    ''' advance redraws the labels and passes the change on.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado, f_lineas_poliza.Actualizado, f_proyectos.Actualizado, f_anticipo.Actualizado
        actualizarAnticipo()
        actualizarTotales()
        OnActualizado(m.id)
    End Sub
    ''' <summary>
    ''' Picking a different employee drops the advance, the contract and the loan installments,
    ''' which belong to the previous employee. Choosing the same id keeps them. Either way the
    ''' contracts are reloaded and the first one is taken.
    ''' </summary>
    Public Sub cliente_seleccionado(ByVal id As Object) Handles f_contactos.Actualizado, f_contacto.Actualizado
        If CType(id, Integer) <> m.empleado Then
            m.anticipo = Integer.MinValue
            m.contrato = Integer.MinValue
            m.quitar_cuotas_prestamos()
            actualizarAnticipo()
            actualizarTotales()
        End If

        m.empleado = CType(id, Integer)
        With m.ref_contacto
            Me.lblEmpleado.Text = .nombre_completo
        End With
        cargarContratos()
        modificado = True
    End Sub

    Public Sub anticipo_seleccionado(ids As List(Of Integer)) Handles f_anticipos.seleccionado
        ' An empty selection is ignored, and only the first id is used as the advance.
        If ids.Count = 0 Then Return
        m.anticipo = ids(0)
        actualizarAnticipo()
        actualizarTotales()
        modificado = True
    End Sub
    Public Sub prestamos_seleccionados(ids As List(Of Integer)) Handles f_prestamos.actualizado
        ' Changed loan installments change the amount, so it is recomputed before the totals are
        ' drawn.
        m.actualizarMonto()
        actualizarTotales()
        OnActualizado(Nothing)
    End Sub
    Public Sub prestamos_eliminados() Handles f_prestamos.eliminado
        m.actualizarMonto()
        actualizarTotales()
        OnActualizado(Nothing)
    End Sub

#End Region

    ''' <summary>
    ''' Prepare on this slot leads to RenderCompleted, where the preview window is opened.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot
    Private Sub ver_reporte()
        Me.Cursor = Cursors.WaitCursor
        Try
            ' A customised formato is used when present, otherwise formato_original, for the
            ' boletas_sueldos layout.
            Dim formato As String = CStr(Dal.Pg.Query.scalar(String.Format("SELECT COALESCE(formato, formato_original) FROM formatos WHERE tipodoc='{0}'", "boletas_sueldos")))
            ' A missing layout becomes an exception, so the catch below shows the message.
            If String.IsNullOrEmpty(formato) Then Throw New Exception("No se encontró formato de boletas_sueldos")
            Impresion.DocumentStream = formato
            With ReportManager1
                .Reports.Clear()
                .Reports.Add(Impresion)

                ' The name "Datos" must match the data source name the layout uses.
                .DataSources("Datos") = m.impresion
                Impresion.Prepare()
            End With

        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
        End Try
        ' Reached after both success and a handled error, so the wait cursor is always cleared.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Impresion_RenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Impresion.RenderCompleted
        ' The preview is owned by this form, so it stays above the editor.
        Dim pantalla As New PreviewReport(Impresion)
        pantalla.Icon = My.Resources.reportes
        pantalla.Show(Me)
    End Sub

End Class
End Namespace
