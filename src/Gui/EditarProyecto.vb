' Edits one project record: the constructor either loads an existing project by id or prepares a
' new one with the next free code, and guardar writes it back with insert or update. Control
' handlers copy edits into m_proyecto, but only once inicializado is set at the end of the
' constructor, so values pushed into controls while loading are not treated as edits. Child
' windows (contact and vehicle pickers and editors, budget lines, contracts, project search) live
' in WithEvents fields. A new window is built only when se_puede_abrir returns False, and each
' window's Actualizado or seleccionado event writes its result back into m_proyecto. Closing this
' form closes those child windows and then raises FormCerrado.
Namespace Gui
Public Class EditarProyecto
    Inherits FormEdicion
    Implements IFormPadre
    ''' <summary>
    ''' The record being edited. Every handler reads or writes it, so inicializar or cargar_datos
    ''' must assign it before inicializado turns True.
    ''' </summary>
    Private m_proyecto As Proyecto
    Private WithEvents f_contactos As Contactos
    Private WithEvents f_contacto As EditarContacto
    Private WithEvents f_presupuestos As EditarLineasPresupuestoProyecto
    Private WithEvents f_contratos As EditarContratos
    Private WithEvents f_vehiculos As Vehiculos
    Private WithEvents f_vehiculo As EditarVehiculo
    Private WithEvents f_proyectos As BusquedaProyectos
    ''' <summary>
    ''' Tracks the EditarProyecto windows opened for the linked next project. Its Actualizar event
    ''' triggers siguiente_editado so the link label stays current.
    ''' </summary>
    Private WithEvents hijosProyectos As Hijos

    ''' <summary>
    ''' Read once from the session parameters in the constructor; it decides whether the insurer,
    ''' vehicle and mileage controls are shown at all.
    ''' </summary>
    Private conVehiculos As Boolean

    ''' <summary>
    ''' Ocurre cuando se cierra el formulario.
    ''' </summary>
    Public Event FormCerrado() Implements IFormPadre.FormCerrado

    ''' <summary>
    ''' Integer.MinValue is the "no id" marker. New EditarProyecto() opens a blank new project,
    ''' while New EditarProyecto(15) loads project 15. The order matters: the combos need their data
    ''' sources before SelectedValue is set, and inicializado is set last. Otherwise the combo
    ''' SelectedIndexChanged handlers fired during loading would replace the stored commissions with
    ''' the vendor defaults.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        InitializeComponent()
        Me.hijosProyectos = New Hijos(Me)
        Me.GuardarButton = btnGuardar
        Me.CerrarButton = btnCerrar

        Dim par As ParametroGeneral = Sesion.parametros
        conVehiculos = par.activar_vehiculos

        If conVehiculos Then
            grAseguradora.Visible = True
            grVehículo.Visible = True
            btnBuscarVehiculo.Enabled = True
            btnBuscarVehiculo.Visible = True
            btnEditarVehiculo.Enabled = True
            btnEditarVehiculo.Visible = True
            txtRecorrido.Visible = True
            labelRecorrido.Visible = True
            Me.Size = New Size(730, 600)
        Else
            ' Without vehicles, the right-hand panel moves down 30 and loses 60 in height, and the
            ' form is 20 pixels shorter than the vehicle layout.
            flowDerecha.Top += 30
            flowDerecha.Height -= 60
            grAseguradora.Visible = False
            grVehículo.Visible = False
            lblVehiculo.Visible = False
            btnBuscarVehiculo.Enabled = False
            btnBuscarVehiculo.Visible = False
            btnEditarVehiculo.Enabled = False
            btnEditarVehiculo.Visible = False
            txtRecorrido.Visible = False
            labelRecorrido.Visible = False
            Me.Size = New Size(730, 580)
        End If

        Me.id = id
        ' Only the default id counts as new, so any real id, including 0 or a negative one, takes
        ' the load path.
        Me.nuevo_registro = (id = Integer.MinValue)

        cargar_cbbs()
        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        ' Permission can only switch the edit button off. When conVehiculos is False the button
        ' stays disabled whatever Permiso.permitido returns.
        If btnEditarVehiculo.Enabled Then
            btnEditarVehiculo.Enabled = Permiso.permitido(Tarea.Tareas.Vehiculos)
        End If

        Me.actualizarBotonesSiguiente()

        Me.id = id
        ' The caption comes from Proyecto's default member, called with the new-record flag.
        Me.Text = m_proyecto(nuevo_registro)
        Me.Icon = My.Resources.inventario

        inicializado = True
    End Sub

    ''' <summary>
    ''' Each combo gets its own list and its own DataView. Bound to one shared source, the two
    ''' combos would share a currency position, and choosing a supervisor would move the salesperson
    ''' too.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim dataView As New DataView(Vendedor.lista())
        With cbbSupervisor
            .DataSource = dataView
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        Dim dataViewV As New DataView(Vendedor.lista())
        With cbbVendedor
            .DataSource = dataViewV
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Defaults are written both to the controls and to m_proyecto, because inicializado is still
    ''' False here and the change handlers will not copy them. Supervisor and salesperson default to
    ''' id 1 with zero commission.
    ''' </summary>
    Private Sub inicializar()
        m_proyecto = New Proyecto
        nuevo_registro = True
        m_proyecto.codigo = Proyecto.siguiente_codigo()
        Me.txtCodigo.Text = m_proyecto.codigo
        Me.Text = m_proyecto(nuevo_registro)

        cbbSupervisor.SelectedValue = 1
        m_proyecto.supervisor = 1
        cbbVendedor.SelectedValue = 1
        m_proyecto.vendedor = 1

        txtComisionSupervisor.Valor = 0
        m_proyecto.comision_supervisor = 0
        txtComisionVendedor.Valor = 0
        m_proyecto.comision_vendedor = 0
    End Sub

    ''' <summary>
    ''' Buttons for lines, contracts and printing need a stored id, so they are enabled only here
    ''' and after a save. Saving starts disabled because nothing has been edited yet.
    ''' </summary>
    Private Sub cargar_datos()
        m_proyecto = New Proyecto(id)
        Me.btnLineas.Enabled = True
        Me.btnAgregarContrato.Enabled = True
        Me.btnImprimir.Enabled = True
        Me.btnGuardar.Enabled = False

        With m_proyecto
            Me.txtCodigo.Text = .codigo
            txtFechaInicio.Fecha = .fecha_inicio
            txtFechaTrabajo.Fecha = .fecha_fin_trabajo
            txtFechaFin.Fecha = .fecha_fin
            txtFechaVence.Fecha = .fecha_vence
            txtDescripcion.Text = .descripcion
            lblCliente.Text = .ref_cliente.nombre_completo
            ' A project with no next project has ref_siguiente as Nothing, and the label then
            ' keeps its designer text.
            If Not IsNothing(.ref_siguiente) Then
                lblSiguienteProyecto.Text = .ref_siguiente.nombre_completo
            End If
            txtNotas.Text = .notas

            cbbSupervisor.SelectedValue = .supervisor
            cbbVendedor.SelectedValue = .vendedor
            txtComisionSupervisor.Valor = .comision_supervisor
            txtComisionVendedor.Valor = .comision_vendedor

            txtRecorrido.Text = .recorrido
            txtDatosContacto.Text = .datos_contacto
            txtNombreContacto.Text = .nombre_contacto

            If Not IsNothing(.ref_vehiculo) Then
                lblVehiculo.Text = .ref_vehiculo.nombre_completo
            End If
        End With

        ' An end date above the type's default means the project is closed, and only users allowed
        ' to reopen projects may change that date. A default end date leaves the field editable.
        If m_proyecto.fecha_fin > Nothing Then
            txtFechaFin.Enabled = Permiso.permitido(Tarea.Tareas.AbrirProyectos)
        ElseIf m_proyecto.fecha_fin = Nothing Then
            txtFechaFin.Enabled = True
        End If

        ' Both totals are recomputed from the model rather than cached; actualizar_lineas and
        ' actualizar_contratos refresh them later.
        lblTotalLineas.numero = m_proyecto.total_lineas_presupuesto()
        lblTotalContratos.numero = m_proyecto.total_contratos()
    End Sub

    ''' <summary>
    ''' Reuses the open lines window when possible. Show followed by Focus brings it to the front
    ''' either way.
    ''' </summary>
    Private Sub ver_presupuestos()
        If Not se_puede_abrir(f_presupuestos) Then
            f_presupuestos = New EditarLineasPresupuestoProyecto(m_proyecto)
        End If
        f_presupuestos.Show()
        f_presupuestos.Focus()
    End Sub

    Private Sub ver_contratos()
        If Not se_puede_abrir(f_contratos) Then
            f_contratos = New EditarContratos(m_proyecto)
        End If
        f_contratos.Show()
        f_contratos.Focus()
    End Sub

    ''' <summary>
    ''' A new record has no id to link, so all three next-project buttons are off. Otherwise search
    ''' is always on, and remove or edit are on only when siguiente differs from the
    ''' Integer.MinValue "none" marker.
    ''' </summary>
    Private Sub actualizarBotonesSiguiente()

        If nuevo_registro Then
            btnBuscarSiguiente.Enabled = False
            btnQuitarSiguiente.Enabled = False
            btnEditarSiguiente.Enabled = False
            Return
        End If

        btnBuscarSiguiente.Enabled = True

        If m_proyecto.siguiente = Integer.MinValue Then
            btnQuitarSiguiente.Enabled = False
            btnEditarSiguiente.Enabled = False
        Else
            btnQuitarSiguiente.Enabled = True
            btnEditarSiguiente.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Insert assigns the id, and the form then switches to update mode for later saves. Only the
    ''' four listed exception types are caught and shown; any other exception leaves this method.
    ''' </summary>
    Protected Overrides Sub guardar()
        Try
            If nuevo_registro Then
                m_proyecto.insert()
                id = m_proyecto.id
                ' This must be cleared before actualizarBotonesSiguiente, or the next-project
                ' buttons would stay disabled after the first insert.
                nuevo_registro = False
            Else
                m_proyecto.update()
            End If
            Me.actualizarBotonesSiguiente()
            Me.OnActualizado(m_proyecto.id)
            Me.Text = m_proyecto(nuevo_registro)
            Me.btnAgregarContrato.Enabled = True
            Me.btnImprimir.Enabled = True
            reset(btnLineas)
            ' After saving a project with an end date, the date field is locked again unless the
            ' user may reopen projects.
            If m_proyecto.fecha_fin > Nothing Then
                txtFechaFin.Enabled = Permiso.permitido(Tarea.Tareas.AbrirProyectos)
            End If
        Catch ex As CampoRequeridoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            ' Maps the missing field to the control that supplies it. A missing client opens the
            ' client search, since the client is chosen there and not typed.
            Select Case ex.campo
                Case "codigo"
                    txtCodigo.Focus()
                Case "cliente"
                    btnBuscar_Click(btnBuscar, Nothing)
                Case "fecha_inicio"
                    txtFechaInicio.Focus()
                Case "fecha_trabajo"
                    txtFechaTrabajo.Focus()
                Case "fecha_fin"
                    txtFechaFin.Focus()
                Case "fecha_vence"
                    txtFechaVence.Focus()
            End Select
        Catch ex As Dal.LlaveDuplicadaException
            ' A duplicate key can only come from the code, so the code text is selected for
            ' retyping.
            MessageBox.Show("El código ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            txtCodigo.Focus()
            txtCodigo.SelectAll()
        Catch ex As ProyectoCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As MesCerradoException
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    ''' <summary>
    ''' Typing a code updates the caption immediately, because the caption is derived from the
    ''' model.
    ''' </summary>
    Private Sub txtCodigo_TextChanged(sender As Object, e As EventArgs) Handles txtCodigo.TextChanged
        If inicializado Then
            m_proyecto.codigo = txtCodigo.Text
            Me.Text = m_proyecto(nuevo_registro)
        End If
    End Sub

    ''' <summary>
    ''' Dates reach the model on Validated, when the user leaves the control, rather than on every
    ''' keystroke.
    ''' </summary>
    Private Sub txtFechaInicio_Validated(sender As Object, e As EventArgs) Handles txtFechaInicio.Validated
        If inicializado Then
            m_proyecto.fecha_inicio = txtFechaInicio.Fecha
        End If
    End Sub

    Private Sub txtFechaVence_Validated(sender As Object, e As EventArgs) Handles txtFechaVence.Validated
        If inicializado Then
            m_proyecto.fecha_vence = txtFechaVence.Fecha
        End If
    End Sub

    Private Sub txtDescripcion_TextChanged(sender As Object, e As EventArgs) Handles txtDescripcion.TextChanged
        If inicializado Then
            m_proyecto.descripcion = txtDescripcion.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub

    ''' <summary>
    ''' Each child window is closed before FormCerrado tells the IFormPadre listener that this form
    ''' is gone.
    ''' </summary>
    Private Sub EditarProyecto_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        cerrar_si_se_puede(f_presupuestos)
        cerrar_si_se_puede(f_contacto)
        cerrar_si_se_puede(f_contactos)
        cerrar_si_se_puede(f_contratos)
        cerrar_si_se_puede(f_vehiculo)
        cerrar_si_se_puede(f_vehiculos)
        cerrar_si_se_puede(f_proyectos)
        RaiseEvent FormCerrado()
    End Sub

    Private Sub BtnLineas_Click(sender As Object, e As EventArgs) Handles btnLineas.Click
        ver_presupuestos()
    End Sub

    ''' <summary>
    ''' The F1 and F2 shortcuts follow the enabled state of their buttons, so they do nothing on an
    ''' unsaved project.
    ''' </summary>
    Private Sub EditarProyecto_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnLineas.Enabled Then
                    ver_presupuestos()
                End If
            Case Keys.F2
                If btnAgregarContrato.Enabled Then
                    ver_contratos()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' With no client chosen there is nothing to edit. The contact editor receives the client id
    ''' and an empty string.
    ''' </summary>
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m_proyecto.cliente = Integer.MinValue Then
            Return
        End If

        If Not se_puede_abrir(f_contacto) Then
            f_contacto = New EditarContacto(m_proyecto.cliente, "")
        End If
        f_contacto.Show()
        f_contacto.Focus()
    End Sub

    ''' <summary>
    ''' Opens the client list in selection mode; the chosen id comes back through
    ''' cliente_seleccionado.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscar.Click
        If Not se_puede_abrir(f_contactos) Then
            f_contactos = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If
        f_contactos.Show()
        f_contactos.Focus()
    End Sub

    Private Sub txtFechaFin_Validated(sender As Object, e As EventArgs) Handles txtFechaFin.Validated
        If inicializado Then
            m_proyecto.fecha_fin = txtFechaFin.Fecha
        End If
    End Sub

    Private Sub txtFechaTrabajo_Validated(sender As Object, e As EventArgs) Handles txtFechaTrabajo.Validated
        If inicializado Then
            m_proyecto.fecha_fin_trabajo = txtFechaTrabajo.Fecha
        End If
    End Sub

    Private Sub btnAgregarContrato_Click(sender As Object, e As EventArgs) Handles btnAgregarContrato.Click
        ver_contratos()
    End Sub

    Private Sub txtNotas_TextChanged(sender As Object, e As EventArgs) Handles txtNotas.TextChanged
        If inicializado Then
            m_proyecto.notas = txtNotas.Text
        End If
    End Sub

    ''' <summary>
    ''' Choosing a supervisor copies that person's supervision commission into the project, with
    ''' negatives clamped: a stored -5 becomes 0. This overwrites any commission typed earlier, so a
    ''' manual value must be entered after the selection.
    ''' </summary>
    Private Sub cbbSupervisor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbSupervisor.SelectedIndexChanged
        If Not inicializado Then
            Return
        End If
        m_proyecto.supervisor = cbbSupervisor.SelectedValue
        Dim vSupervisor As New Vendedor(m_proyecto.supervisor)
        If vSupervisor.comision_supervision < 0 Then
            vSupervisor.comision_supervision = 0
        End If
        m_proyecto.comision_supervisor = vSupervisor.comision_supervision
        txtComisionSupervisor.Valor = m_proyecto.comision_supervisor
    End Sub

    ''' <summary>
    ''' Same rule as the supervisor combo, but using the salesperson's ordinary commission field.
    ''' </summary>
    Private Sub cbbVendedor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbVendedor.SelectedIndexChanged
        If Not inicializado Then
            Return
        End If
        m_proyecto.vendedor = cbbVendedor.SelectedValue
        Dim vVendedor As New Vendedor(m_proyecto.vendedor)
        If vVendedor.comision < 0 Then
            vVendedor.comision = 0
        End If
        m_proyecto.comision_vendedor = vVendedor.comision
        txtComisionVendedor.Valor = m_proyecto.comision_vendedor
    End Sub

    ''' <summary>
    ''' Without a linked vehicle the button does nothing.
    ''' </summary>
    Private Sub btnEditarVehiculo_Click(sender As Object, e As EventArgs) Handles btnEditarVehiculo.Click
        If m_proyecto.vehiculo = Integer.MinValue Then
            Return
        End If

        If Not se_puede_abrir(f_vehiculo) Then
            f_vehiculo = New EditarVehiculo(m_proyecto.vehiculo)
        End If
        f_vehiculo.Show()
        f_vehiculo.Focus()
    End Sub

    Private Sub btnBuscarVehiculos_Click(sender As Object, e As EventArgs) Handles btnBuscarVehiculo.Click
        If Not se_puede_abrir(f_vehiculos) Then
            f_vehiculos = New Vehiculos(True)
        End If
        f_vehiculos.Show()
        f_vehiculos.Focus()
    End Sub

    ''' <summary>
    ''' Mileage is stored trimmed, so "  120 " is saved as "120".
    ''' </summary>
    Private Sub txtRecorrido_TextChanged(sender As Object, e As EventArgs) Handles txtRecorrido.TextChanged
        If inicializado Then
            m_proyecto.recorrido = txtRecorrido.Text.Trim
        End If
    End Sub

    ''' <summary>
    ''' Lets the user override the commission that the combo handler filled in; the value is applied
    ''' when the field is left.
    ''' </summary>
    Private Sub txtComisionSupervisor_Validated(sender As Object, e As EventArgs) Handles txtComisionSupervisor.Validated
        If inicializado Then
            m_proyecto.comision_supervisor = txtComisionSupervisor.Valor
        End If
    End Sub

    Private Sub txtComisionVendedor_Validated(sender As Object, e As EventArgs) Handles txtComisionVendedor.Validated
        If inicializado Then
            m_proyecto.comision_vendedor = txtComisionVendedor.Valor
        End If
    End Sub

    ''' <summary>
    ''' Reuses the editor already registered for the next project id, if any. Otherwise it opens a
    ''' new EditarProyecto and registers it, so its saves reach siguiente_editado.
    ''' </summary>
    Private Sub btnEditarSiguiente_Click(sender As Object, e As EventArgs) Handles btnEditarSiguiente.Click
        If m_proyecto.siguiente = Integer.MinValue Then
            Return
        End If

        Dim f As EditarProyecto = hijosProyectos.referencia(m_proyecto.siguiente)
        If Not se_puede_abrir(f) Then
            f = New EditarProyecto(m_proyecto.siguiente)
            hijosProyectos.registrar(f)
        End If

        f.Show()
        f.Focus()
    End Sub

    ''' <summary>
    ''' The search receives the current project's id; the choice comes back through
    ''' siguiente_seleccionado.
    ''' </summary>
    Private Sub btnBuscarSiguiente_Click(sender As Object, e As EventArgs) Handles btnBuscarSiguiente.Click
        If Not se_puede_abrir(f_proyectos) Then
            f_proyectos = New BusquedaProyectos(m_proyecto.id)
        End If
        f_proyectos.Show()
        f_proyectos.Focus()
    End Sub

    ''' <summary>
    ''' Only the in-memory link and the label are cleared. The stored record keeps its link until
    ''' guardar runs.
    ''' </summary>
    Private Sub btnQuitarSiguiente_Click(sender As Object, e As EventArgs) Handles btnQuitarSiguiente.Click
        If m_proyecto.siguiente = Integer.MinValue Then
            Return
        End If

        lblSiguienteProyecto.Text = ""
        m_proyecto.siguiente = Integer.MinValue

        reset(btnGuardar)
        actualizarBotonesSiguiente()
    End Sub

    ''' <summary>
    ''' Report slot used by ver_reporte. Impresion_RenderCompleted opens the preview once rendering
    ''' finishes.
    ''' </summary>
    Private WithEvents Impresion As New PerpetuumSoft.Reporting.Components.InlineReportSlot


    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        ver_reporte()
    End Sub

    ''' <summary>
    ''' The "Datos" source is rebuilt from a one-item id list holding only this project, and Prepare
    ''' starts rendering. On failure the message is shown, and the cursor returns to default on both
    ''' paths.
    ''' </summary>
    Private Sub ver_reporte()

        Me.Cursor = Cursors.WaitCursor

        Try
            ReportManager1.DataSources.Clear()
            ReportManager1.DataSources.Add("Datos", Proyecto.impresion(New List(Of Integer) From {m_proyecto.id}))
            Formato.prepararReporte(ReportManager1, Impresion, "proyectos")
            Impresion.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Me.Cursor = Cursors.Default
        End Try

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ImpresionCompra_GetReportParameter(sender As Object, e As PerpetuumSoft.Reporting.Components.GetReportParameterEventArgs) Handles Impresion.GetReportParameter
    End Sub

    ''' <summary>
    ''' The preview's Export action is rerouted to exportar_excel instead of the viewer's own
    ''' export.
    ''' </summary>
    Private Sub Impresion_RenderCompleted(sender As Object, e As EventArgs) Handles Impresion.RenderCompleted
        Dim f As New PreviewReport(Impresion) With {
            .Icon = My.Resources.reportes
        }
        AddHandler f.ReportViewer.Actions("Export").Executing, AddressOf exportar_excel
        f.Show(Me)
    End Sub

    ''' <summary>
    ''' Setting Handled stops the built-in export. The same "Datos" source is exported under a name
    ''' built from the code, so code P12 gives "Proyecto P12".
    ''' </summary>
    Private Sub exportar_excel(sender As Object, e As PerpetuumSoft.Reporting.Windows.Forms.ExecutingEventArgs)
        e.Handled = True
        Sesion.exportar_reporte(ReportManager1.DataSources("Datos"), String.Format("Proyecto {0}", m_proyecto.codigo))
    End Sub

    ''' <summary>
    ''' Raised when the budget-lines window saves; the total is recomputed from m_proyecto.
    ''' </summary>
    Private Sub actualizar_lineas() Handles f_presupuestos.Actualizado
        lblTotalLineas.numero = m_proyecto.total_lineas_presupuesto()
    End Sub

    ''' <summary>
    ''' Contract changes also raise this form's own OnActualizado, so its listeners see the project
    ''' as changed.
    ''' </summary>
    Private Sub actualizar_contratos() Handles f_contratos.Actualizado
        lblTotalContratos.numero = m_proyecto.total_contratos()
        Me.OnActualizado(m_proyecto.id)
    End Sub

    ''' <summary>
    ''' Both the contact editor and the contact search report a client id here. The label is read
    ''' back through ref_cliente, and modificado marks the form as edited.
    ''' </summary>
    Public Sub cliente_seleccionado(ByVal id As Object) Handles f_contacto.Actualizado, f_contactos.Actualizado
        m_proyecto.cliente = id
        lblCliente.Text = m_proyecto.ref_cliente.nombre_completo
        modificado = True
    End Sub

    ''' <summary>
    ''' Works like cliente_seleccionado, for the vehicle editor and the vehicle search.
    ''' </summary>
    Public Sub vehiculo_seleccionado(ByVal id As Object) Handles f_vehiculo.Actualizado, f_vehiculos.Actualizado
        m_proyecto.vehiculo = id
        lblVehiculo.Text = m_proyecto.ref_vehiculo.nombre_completo
        modificado = True
    End Sub

    ''' <summary>
    ''' Stores the chosen project's id as the link, then updates the label and the link buttons.
    ''' </summary>
    Public Sub siguiente_seleccionado(ByVal p As Proyecto) Handles f_proyectos.seleccionado
        m_proyecto.siguiente = p.id
        lblSiguienteProyecto.Text = p.nombre_completo
        reset(btnGuardar)
        actualizarBotonesSiguiente()
    End Sub

    ''' <summary>
    ''' A child editor of the next project saved, so the name is reread through ref_siguiente, and
    ''' OnActualizado is raised with Nothing instead of an id.
    ''' </summary>
    Public Sub siguiente_editado() Handles hijosProyectos.Actualizar
        If Not IsNothing(m_proyecto.ref_siguiente) Then
            lblSiguienteProyecto.Text = m_proyecto.ref_siguiente.nombre_completo
        End If
        Me.OnActualizado(Nothing)
    End Sub
End Class
End Namespace
