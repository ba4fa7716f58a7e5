' Provides the window for creating or editing one sale delivery. The constructor fills the combos,
' then either builds a new delivery from the sale's contact and server defaults or loads the
' stored one. It sets inicializado last, so the change handlers ignore those programmatic fills.
' After that, each control handler copies its value into m_entrega, and guardar validates, inserts
' or updates it, then unlocks the lines and print buttons. Child windows live in WithEvents
' fields: their Actualizado events refresh totals, date or customer, and their Cerrado events
' clear the field so the next click opens a fresh window.
Imports PerpetuumSoft.Reporting.Components


Namespace Gui
Public Class EditarEntrega

    ''' <summary>
    ''' The delivery being edited, shared by every handler; the lines window receives this same
    ''' object rather than an id.
    ''' </summary>
    Private m_entrega As EntregaVenta
    ''' <summary>
    ''' Kept in a field so the lines, consulta and contact windows are reused while open, and so
    ''' their events reach this form.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasEntrega
    Private WithEvents f_consulta As ConsultaEntregas
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_clientes As Contactos
    ''' <summary>
    ''' True after cargar_datos, and at the end of guardar once validation passes; btnConsulta uses
    ''' it to decide whether to pass this delivery's id.
    ''' </summary>
    Private _guardar As Boolean
    ''' <summary>
    ''' Read from the general parameters; it decides whether the gift card group is shown and how
    ''' tall the form is.
    ''' </summary>
    Private _mostrar_tarjeta As Boolean

    ''' <summary>
    ''' An id of Integer.MinValue, the default, means a new delivery; venta is only read on that
    ''' path, to seed address, contact data and the sale link.
    ''' </summary>
    Sub New(Optional ByVal id As Integer = Integer.MinValue, Optional ByVal venta As Venta = Nothing)

        InitializeComponent()

        Dim param As ParametroGeneral = New ParametroGeneral
        _mostrar_tarjeta = param.tarjeta_regalo

        If _mostrar_tarjeta Then
            ' The two heights differ by 170 pixels, the room the gift card group takes when it is
            ' visible.
            Me.Size = New System.Drawing.Size(590, 715)
            grTarjeta.Visible = True
        Else
            Me.Size = New System.Drawing.Size(590, 545)
            grTarjeta.Visible = False
        End If


        ' Combos get their data sources first, so the SelectedValue assignments below and in
        ' cargar_datos can find their items.
        Me.cargar_cbbs()

        Me.nuevo_registro = (id = Integer.MinValue)
        Me.id = id
        _guardar = False

        If nuevo_registro Then
            ' The default type must be selected before inicializar, which reads
            ' cbbTipo.SelectedValue. The SelectedIndexChanged handler skips this because
            ' inicializado is still false.
            Me.cbbTipo.SelectedValue = param.tipo_entrega

            Me.inicializar(venta)

            ' inicializar ends by forcing entregado to False, so this call is what restores True
            ' for an immediate type.
            Me.actualizar_tipo()

        Else
            Me.cargar_datos()
        End If

        Me.Text = m_entrega.ToString(nuevo_registro)
        Me.Icon = My.Resources.envios
        ' Set only after every field is filled, so the TextChanged/SelectedIndexChanged handlers
        ' do not write the loaded values back during setup.
        Me.inicializado = True

    End Sub


#Region "Init"


    Private Sub cargar_cbbs()
        With Me.cbbTipo
            .DataSource = TipoEntrega.lista
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbTipoRepartidor
            .DataSource = EntregaVenta.tiposRepartidores()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbRepartidor
            .DataSource = EntregaVenta.listaRepartidores()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With

        With Me.cbbEmpacador
            .DataSource = EntregaVenta.listaEmpacadores()
            .DisplayMember = "nombre"
            .ValueMember = "id"
        End With
    End Sub

    ''' <summary>
    ''' Builds an unsaved delivery (id Integer.MinValue) for the given sale, filling defaults from
    ''' the sale's contact and the server clock.
    ''' </summary>
    Private Sub inicializar(ByVal venta As Venta)

        Me.m_entrega = New EntregaVenta(Integer.MinValue)

        Dim tipo As TipoEntrega = New TipoEntrega(CInt(Me.cbbTipo.SelectedValue))
        Me.m_entrega.entregado = tipo.inmediata

        Dim cliente As Contacto = New Contacto(venta.idReferenciaContacto)
        ' Prefers the contact's shipping address and falls back to the general one; shipping
        ' observations are used in both cases.
        If Not String.IsNullOrEmpty(cliente.direccion_completa_envio) Then
            Me.m_entrega.direccion = cliente.direccion_completa_envio
            Me.m_entrega.observaciones = cliente.observaciones_envios
            Me.txtDireccion.Text = Me.m_entrega.direccion
            Me.txtObservaciones.Text = Me.m_entrega.observaciones
        Else
            Me.m_entrega.direccion = cliente.direccion_completa
            Me.m_entrega.observaciones = cliente.observaciones_envios
            Me.txtDireccion.Text = Me.m_entrega.direccion
            Me.txtObservaciones.Text = Me.m_entrega.observaciones
        End If

        With Me.m_entrega
            ' Writing txtNumero here raises TextChanged, but the handler ignores it because
            ' inicializado is still false.
            .numero = EntregaVenta.siguiente
            Me.txtNumero.Text = Me.m_entrega.numero
            .tipo = tipo.id
            .tipo_repartidor = EntregaVenta.TipoRepartidor.NoAsignado
            .repartidor = EntregaVenta.RepartidorNoAsignado
            .empacada = Nothing
            .empacada_por = Nothing
            ' Date and time come from the database server rather than the local machine, so the
            ' same clock is used by the past-date check in guardar.
            .fecha_entrega = DORSANIA.Dal.Pg.Servidor.fecha
            Me.txtFecha.Fecha = .fecha_entrega
            .hora_entrega = DORSANIA.Dal.Pg.Servidor.hora.TimeOfDay
            Me.txtHora.Hora = .hora_entrega
            .venta = venta.id
            .usuario = DORSANIA.Dal.Pg.ConnString.usuario
            .fecha_operacion = DORSANIA.Dal.Pg.Servidor.fecha
            ' Overrides the value set from tipo.inmediata above; actualizar_tipo, called next by
            ' the constructor, sets it again by type.
            .entregado = False
            .fallida = False
        End With

        Me.lblTotalLineas.Text = "0"
    End Sub

    ''' <summary>
    ''' Loads an existing delivery by id. Lines and print are enabled at once because the record
    ''' already exists, and the save button starts disabled.
    ''' </summary>
    Private Sub cargar_datos()

        Me.m_entrega = New EntregaVenta(Me.id)

        Me.btnLineas.Enabled = True
        Me.btnImprimir.Enabled = True
        Me.btnGuardar.Enabled = False
        Me._guardar = True

        With Me.m_entrega
            Me.txtNumero.Text = .numero
            Me.chkEntregado.Checked = .entregado
            Me.txtFecha.Fecha = .fecha_entrega
            Me.cbbTipo.SelectedValue = .tipo
            Me.cbbTipoRepartidor.SelectedValue = .tipo_repartidor
            Me.cbbRepartidor.SelectedValue = .repartidor
            Me.txtObservaciones.Text = .observaciones
            Me.txtDireccion.Text = .direccion
            Me.txtGuia.Text = .guia
            Me.txtHora.Hora = .hora_entrega
            ' For example, 1234567 lines shows as "1,234,567" (separator per culture), -5 as "-5"
            ' and 0 as "0".
            Me.lblTotalLineas.Text = Me.m_entrega.total_lineas().ToString("###,###,##0;-###,###,##0")
            Me.cbbEmpacador.SelectedValue = Utilidades.nz_string(.empacada_por)
            ' Nothing as a Date is its default value, so an unset packing date leaves the picker
            ' at MinDate with a blank custom format, which shows it empty.
            If DateTime.Compare(.empacada, Nothing) = 0 Then
                Me.dtpEmpacado.Value = Me.dtpEmpacado.MinDate
                Me.dtpEmpacado.CustomFormat = "  "
            Else
                Me.dtpEmpacado.Value = .empacada
            End If
            Me.chkFallido.Checked = .fallida
            ' A contact id above Integer.MinValue means a customer is assigned, so its full name
            ' is looked up for the label.
            If Me.m_entrega.contacto > Integer.MinValue Then
                Dim cliente As New Contacto(m_entrega.contacto)
                Me.lblCliente.Text = cliente.nombre_completo

            End If
            Me.txtPara.Text = .para
            Me.txtSaludo.Text = .saludo
            Me.txtFirma.Text = .firma

        End With

    End Sub

#End Region


#Region "Control"


    ''' <summary>
    ''' Derives state from the type: immediate types count as delivered. Others are marked
    ''' undelivered, and a home-delivery type with no address pulls the general address of the
    ''' sale's contact.
    ''' </summary>
    Private Sub actualizar_tipo()

        Dim tipo As TipoEntrega = New TipoEntrega(Me.m_entrega.tipo)

        If tipo.inmediata Then
            Me.m_entrega.entregado = True
        Else

            Me.m_entrega.entregado = False

            ' `And` evaluates both sides, but both are plain property reads, so only the combined
            ' result matters.
            If tipo.domicilio And String.IsNullOrEmpty(Me.m_entrega.direccion) Then
                Dim venta As New Venta(Me.m_entrega.venta)
                Dim contacto As Contacto = New Contacto(venta.idReferenciaContacto)
                Me.m_entrega.direccion = contacto.direccion_completa
                ' Once inicializado is true, this assignment also raises txtDireccion_TextChanged,
                ' which writes the same value back into m_entrega.
                Me.txtDireccion.Text = Me.m_entrega.direccion
            End If

        End If

    End Sub


    ''' <summary>
    ''' Runs three checks in order. Each shows a message, focuses the offending control and returns
    ''' without saving. Only then does it insert or update.
    ''' </summary>
    Protected Overrides Sub guardar()

        'Validar que todos los campos sean correctos
        If String.IsNullOrEmpty(Me.m_entrega.numero) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Número"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Exit Sub
        End If

        ' Only new records with a set date are checked. A date one day before the server date is
        ' rejected for a new delivery, but an existing one with that date can still be saved.
        If (Me.m_entrega.fecha_entrega < DORSANIA.Dal.Pg.Servidor.fecha) And (Me.m_entrega.fecha_entrega > Nothing) And (Me.nuevo_registro = True) Then
            MessageBox.Show("La fecha tiene que ser del " & DORSANIA.Dal.Pg.Servidor.fecha.ToString("dd/MM/yyyy") & " en adelante.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtFecha.Focus()
            Exit Sub
        End If

        Dim tipo As TipoEntrega = New TipoEntrega(Me.m_entrega.tipo)

        ' Home-delivery types require an address; other types may leave it empty.
        If tipo.domicilio And String.IsNullOrEmpty(Me.m_entrega.direccion) Then
            MessageBox.Show(String.Format(My.Resources.CampoVacio, "Dirección"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtDireccion.Focus()
            Exit Sub
        End If
        Try
            If Me.nuevo_registro Then
                'Insertando en la base de datos
                Me.m_entrega.insert()
            Else
                'Actualizando la base de datos
                Me.m_entrega.update()
            End If

            ' After the first insert the form flips to edit mode, so the next save runs update
            ' instead of insert.
            If Me.nuevo_registro Then
                Me.btnLineas.Enabled = True
                Me.btnImprimir.Enabled = True
                Me.nuevo_registro = False
            End If

            Me.Text = Me.m_entrega.ToString(Me.nuevo_registro)

            Me.OnActualizado(Me.m_entrega.id)

            'Actualizando el control
            Me.lblTotalLineas.Text = Me.m_entrega.total_lineas().ToString("###,###,##0;-###,###,##0")

            Me.reset(Me.btnLineas)


        Catch ex As DORSANIA.Dal.LlaveDuplicadaException

            ' The default message blames the number. If the database error names the u_guia
            ' constraint, the delivery that already holds this guide is looked up so its number
            ' can be shown instead.
            Dim message As String = "El número ya existe, por favor ingrese uno nuevo"
            If ex.PgException.Message.Contains("u_guia") Then
                Dim numero As String = DORSANIA.Dal.Pg.Query.scalar(String.Format("SELECT numero FROM entregas_ventas WHERE guia={0}", Utilidades.fix(Me.m_entrega.guia, True, False))).ToString()
                message = String.Format("La guía ya existe en la entrega {0}.", numero)

            End If

            MessageBox.Show(message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtNumero.Focus()
            Me.txtNumero.SelectAll()

        End Try

        ' Reached whenever validation passed, whether the database call succeeded or raised the
        ' duplicate-key error.
        Me._guardar = True

    End Sub


#End Region


#Region "Eventos"


    ''' <summary>
    ''' Reuses an open consulta window. It passes this delivery's id only after a save or load, then
    ''' pushes the current type and date into the window each time.
    ''' </summary>
    Private Sub btnConsulta_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConsulta.Click
        If Me._guardar Then
            If IsNothing(Me.f_consulta) Then
                Me.f_consulta = New ConsultaEntregas(Me.m_entrega.id)
            End If
        Else
            If IsNothing(Me.f_consulta) Then
                Me.f_consulta = New ConsultaEntregas(Integer.MinValue)
            End If
        End If

        Me.f_consulta.cbbTipo.SelectedValue = Me.m_entrega.tipo

        Me.f_consulta.dtFecha.Value = Me.m_entrega.fecha_entrega
        Me.f_consulta.Show()
        Me.f_consulta.Focus()
    End Sub


    ''' <summary>
    ''' Keeps the window title in step with the number as it is typed.
    ''' </summary>
    Private Sub txtNumero_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNumero.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.numero = Me.txtNumero.Text
            Me.Text = Me.m_entrega.ToString(Me.nuevo_registro)
        End If
    End Sub

    Private Sub cbbTipo_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbbTipo.SelectedIndexChanged
        If (Me.inicializado) Then
            ' A type change reruns actualizar_tipo, which may overwrite entregado and fill an
            ' empty address.
            Me.m_entrega.tipo = CInt(Me.cbbTipo.SelectedValue)
            Me.actualizar_tipo()
        End If
    End Sub

    Private Sub cbbTipoRepartidor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbTipoRepartidor.SelectedIndexChanged
        If Me.inicializado Then
            Me.m_entrega.tipo_repartidor = CStr(Me.cbbTipoRepartidor.SelectedValue)
        End If
    End Sub

    Private Sub cbbRepartidor_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbRepartidor.SelectedIndexChanged
        If Me.inicializado Then
            Me.m_entrega.repartidor = CInt(Me.cbbRepartidor.SelectedValue)
        End If
    End Sub

    ''' <summary>
    ''' Date and hour are copied on Validated, when focus leaves the control, not on every
    ''' keystroke.
    ''' </summary>
    Private Sub txtFecha_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFecha.Validated
        If (Me.inicializado) Then
            Me.m_entrega.fecha_entrega = Me.txtFecha.Fecha
        End If
    End Sub

    Private Sub txtObservaciones_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtObservaciones.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.observaciones = Me.txtObservaciones.Text
        End If
    End Sub

    Private Sub btnGuardar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGuardar.Click
        Me.guardar()
    End Sub

    ''' <summary>
    ''' Opens the contact editor only when a contact is assigned; its Actualizado event returns to
    ''' contacto_seleccionado.
    ''' </summary>
    Private Sub btnEditar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditar.Click
        If (Me.m_entrega.contacto <> Integer.MinValue) Then
            If Not Utilidades.se_puede_abrir(Me.f_cliente) Then
                Me.f_cliente = New EditarContacto(Me.m_entrega.contacto, "")
            End If

            Me.f_cliente.Show()
            Me.f_cliente.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Opens the client list; choosing a client raises Actualizado, handled by
    ''' contacto_seleccionado.
    ''' </summary>
    Private Sub btnBuscar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuscar.Click
        If Not Utilidades.se_puede_abrir(Me.f_clientes) Then
            f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If

        f_clientes.Show()
        f_clientes.Focus()
    End Sub

    ''' <summary>
    ''' Only the lines and consulta windows are closed with this form; the contact windows are left
    ''' open.
    ''' </summary>
    Private Sub EditarEntrega_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_consulta)
    End Sub

    ''' <summary>
    ''' Opens the lines window for this delivery, or focuses it if it is already open.
    ''' </summary>
    Private Sub btnLineas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLineas.Click
        Me.Cursor = Cursors.WaitCursor

        If Not Utilidades.se_puede_abrir(f_lineas) Then
            f_lineas = New EditarLineasEntrega(m_entrega)
            f_lineas.Show()
        Else
            f_lineas.Focus()
        End If
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub EditarEntrega_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Ctrl+Shift+P is tested before Ctrl+P because Control is also true in the combined chord;
        ' F1 respects the lines button's enabled state.
        Select Case e.KeyCode
            Case Keys.F1
                If Me.btnLineas.Enabled Then Me.btnLineas_Click(sender, e)

            Case Keys.P
                If e.Shift And e.Control Then
                    imprimir_tarjeta()
                ElseIf e.Control Then
                    imprimir_entrega()
                End If
        End Select

    End Sub

    Private Sub txtDireccion_TextChanged(sender As Object, e As EventArgs) Handles txtDireccion.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.direccion = Me.txtDireccion.Text
        End If
    End Sub

    Private Sub txtHora_Validated(sender As Object, e As EventArgs) Handles txtHora.Validated
        If (Me.inicializado) Then
            Me.m_entrega.hora_entrega = Me.txtHora.Hora
        End If
    End Sub

    Private Sub txtPara_TextChanged(sender As Object, e As EventArgs) Handles txtPara.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.para = Me.txtPara.Text
        End If
    End Sub

    Private Sub txtSaludo_TextChanged(sender As Object, e As EventArgs) Handles txtSaludo.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.saludo = Me.txtSaludo.Text
        End If
    End Sub

    Private Sub txtFirma_TextChanged(sender As Object, e As EventArgs) Handles txtFirma.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.firma = Me.txtFirma.Text
        End If
    End Sub

    Private Sub chkEntregado_CheckedChanged(sender As Object, e As EventArgs) Handles chkEntregado.CheckedChanged
        If (Me.inicializado) Then
            Me.m_entrega.entregado = Me.chkEntregado.Checked
        End If
    End Sub

    Private Sub chkFallido_CheckedChanged(sender As Object, e As EventArgs) Handles chkFallido.CheckedChanged
        If (Me.inicializado) Then
            Me.m_entrega.fallida = Me.chkFallido.Checked
        End If
    End Sub

    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        Me.imprimir_entrega()
    End Sub

    Private Sub btnImprimirTarjeta_Click(sender As Object, e As EventArgs) Handles btnImprimirTarjeta.Click
        imprimir_tarjeta()
    End Sub

    Private Sub txtGuia_TextChanged(sender As Object, e As EventArgs) Handles txtGuia.TextChanged
        If (Me.inicializado) Then
            Me.m_entrega.guia = Me.txtGuia.Text
        End If
    End Sub

    ''' <summary>
    ''' Clearing the packer also clears the packing date and blanks the picker, so a date without a
    ''' packer is not kept.
    ''' </summary>
    Private Sub cbbEmpacador_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbEmpacador.SelectedIndexChanged
        If (Me.inicializado) Then
            Me.m_entrega.empacada_por = Utilidades.nz_string(Me.cbbEmpacador.SelectedValue)
            If String.IsNullOrEmpty(Me.m_entrega.empacada_por) Then
                Me.dtpEmpacado.Value = Me.dtpEmpacado.MinDate
                Me.dtpEmpacado.CustomFormat = "  "
                Me.m_entrega.empacada = Nothing
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows the real format again once the picker moves off MinDate, which marks "empty".
    ''' </summary>
    Private Sub dtpEmpacado_ValueChanged(sender As Object, e As EventArgs) Handles dtpEmpacado.ValueChanged
        If (Me.inicializado) Then
            If DateTime.Compare(Me.dtpEmpacado.Value, Me.dtpEmpacado.MinDate) <> 0 Then
                Me.dtpEmpacado.CustomFormat = "dd/MM/yy HH:mm"
            End If
        End If
    End Sub

    ''' <summary>
    ''' The date reaches m_entrega only on Validated and only for a real value; MinDate stands for
    ''' no date.
    ''' </summary>
    Private Sub dtpEmpacado_Validated(sender As Object, e As EventArgs) Handles dtpEmpacado.Validated
        If (Me.inicializado) Then
            If DateTime.Compare(Me.dtpEmpacado.Value, Me.dtpEmpacado.MinDate) <> 0 Then
                Me.m_entrega.empacada = Me.dtpEmpacado.Value
                Me.modificado = True
            End If
        End If
    End Sub


    ''' <summary>
    ''' Delete or Backspace clears the packing date both on screen and in the record.
    ''' </summary>
    Private Sub dtpEmpacado_KeyDown(sender As Object, e As KeyEventArgs) Handles dtpEmpacado.KeyDown
        If e.KeyCode = Keys.Delete Or e.KeyCode = Keys.Back Then
            Me.dtpEmpacado.CustomFormat = "  "
            Me.m_entrega.empacada = Nothing
            Me.dtpEmpacado.Value = Me.dtpEmpacado.MinDate
            Me.modificado = True
        End If
    End Sub


#End Region


#Region "Redireccion de Eventos"


    ''' <summary>
    ''' Clearing the field lets se_puede_abrir fail next time, so btnLineas creates a new window.
    ''' </summary>
    Private Sub lineas_closed() Handles f_lineas.Cerrado
        Me.f_lineas = Nothing
    End Sub

    ''' <summary>
    ''' Recounts lines after the lines window saves. This uses plain ToString, so 1234 shows as
    ''' "1234" here but "1,234" after a load or save.
    ''' </summary>
    Private Sub actualizar() Handles f_lineas.Actualizado

        Me.lblTotalLineas.Text = Me.m_entrega.total_lineas().ToString()

        Me.OnActualizado(Me.m_entrega.id)

    End Sub

    Private Sub consulta_closed() Handles f_consulta.Cerrado
        Me.f_consulta = Nothing
    End Sub

    ''' <summary>
    ''' A date picked in the consulta window is copied into both the record and the date field.
    ''' </summary>
    Private Sub fecha_consulta(ByVal nueva_fecha As Date) Handles f_consulta.Actualizado

        Me.m_entrega.fecha_entrega = nueva_fecha

        Me.txtFecha.Fecha = Me.m_entrega.fecha_entrega


    End Sub


    ''' <summary>
    ''' Shared by both contact windows, which send the chosen id as Object. Only non-empty shipping
    ''' address and observations replace the fields, and their TextChanged handlers carry them into
    ''' m_entrega.
    ''' </summary>
    Private Sub contacto_seleccionado(ByVal id As Object) Handles f_clientes.Actualizado, f_cliente.Actualizado

        Dim cliente As Contacto = New Contacto(CInt(id))

        Me.m_entrega.contacto = cliente.id
        Me.lblCliente.Text = cliente.nombre_completo


        If Not String.IsNullOrEmpty(cliente.direccion_envio) Then
            Me.txtDireccion.Text = cliente.direccion_completa_envio
        End If

        If Not String.IsNullOrEmpty(cliente.observaciones_envios) Then
            Me.txtObservaciones.Text = cliente.observaciones_envios
        End If

        Me.modificado = True
    End Sub

#End Region

#Region "Impresion"

    ''' <summary>
    ''' Report slots are fields so their RenderCompleted events can open the preview once Prepare
    ''' finishes.
    ''' </summary>
    Private WithEvents ImpresionEntrega As InlineReportSlot = New InlineReportSlot()
    Private WithEvents DetalleEntrega As InlineReportSlot = New InlineReportSlot()

    Private WithEvents ImpresionTarjeta As InlineReportSlot = New InlineReportSlot()

    ''' <summary>
    ''' Lines are read from the database by the delivery's id, so only saved lines print. Any error
    ''' is shown as a message, and the cursor is reset on both paths.
    ''' </summary>
    Private Sub imprimir_entrega()
        Me.Cursor = Cursors.WaitCursor
        Try
            Formato.prepararConDetalle(Me.ReportManager1, Me.ImpresionEntrega, Me.m_entrega.impresion(), Me.DetalleEntrega, LineaEntregaVenta.lista(Me.m_entrega.id), "DetalleEntrega", "entregas")

            Me.ImpresionEntrega.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default

        End Try
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub imprimir_tarjeta()
        Me.Cursor = Cursors.WaitCursor

        Try
            ' The gift card report takes a single data source, with no detail band, unlike
            ' imprimir_entrega.
            Formato.preparar(Me.ReportManager1, Me.ImpresionTarjeta, Me.m_entrega.impresionTarjeta(), "tarjetas_regalo")

            Me.ImpresionTarjeta.Prepare()
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default

        End Try

        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Opens the rendered report in a preview owned by this form; an InvalidOperationException
    ''' while opening it is swallowed.
    ''' </summary>
    Private Sub render_complete(ByVal reporte As PerpetuumSoft.Reporting.Components.IReportSource)
        Try
            Dim f As PreviewReport = New PreviewReport(reporte)
            f.Show(Me)
        Catch ex As InvalidOperationException
        End Try
    End Sub


    Private Sub ImpresionFacturaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionEntrega.RenderCompleted
        Me.render_complete(Me.ImpresionEntrega)
    End Sub

    Private Sub ImpresionTarjetaRenderCompleted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ImpresionTarjeta.RenderCompleted
        Me.render_complete(Me.ImpresionTarjeta)
    End Sub

#End Region


End Class
End Namespace
