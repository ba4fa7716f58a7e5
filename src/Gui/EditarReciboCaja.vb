' Provides the editing form for a cash receipt, working on one ReciboCaja object (m_recibo) that
' every control handler reads and writes. Load fills the combos, then either builds a new receipt
' with defaults or loads a stored one, and only then sets inicializado so that the change handlers
' start copying control values into m_recibo. The payment buttons balance the receipt total across
' cash, card, cheque and dollars, and guardar validates and then inserts or updates. Printing
' checks that payments match the total, prepares the report, marks the receipt printed and saves
' it again; a printed receipt locks most controls. Child forms for lines, clients, projects and
' the linked sale report back through their events.
Imports DORSANIA.Dal
Imports DORSANIA.Dal.Pg
Imports PerpetuumSoft.Reporting.Components
Imports PerpetuumSoft.Reporting.View
Imports PerpetuumSoft.Reporting.Export
Imports PerpetuumSoft.Reporting.Export.Pdf

Namespace Gui
Public Class EditarReciboCaja
    Inherits FormEdicion


#Region "Variables"
    ''' <summary>
    ''' Selects which payment field manejar_pagos recomputes as the remainder of the total.
    ''' </summary>
    Private Enum Pago
        Efectivo
        Tarjeta
        Cheque
        Dolares
    End Enum
    ''' <summary>
    ''' The receipt being edited; it holds all state, and the controls only mirror it.
    ''' </summary>
    Private m_recibo As ReciboCaja
    ''' <summary>
    ''' Set by guardar only when the whole save succeeds; imprimir reads it to undo the printed mark
    ''' when the save fails.
    ''' </summary>
    Private guardado As Boolean
    ''' <summary>
    ''' Set by imprimir_formato only after the report prepared without an exception; imprimir marks
    ''' the receipt printed only when it is True.
    ''' </summary>
    Private formato_preparado As Boolean
    ''' <summary>
    ''' Child forms are kept in WithEvents fields so their Actualizado or seleccionado events reach
    ''' this form, and so one instance can be reused while it is still open.
    ''' </summary>
    Private WithEvents f_lineas As EditarLineasRecibosCaja
    Private WithEvents f_cliente As EditarContacto
    Private WithEvents f_clientes As Contactos
    Private WithEvents f_venta As EditarVentaOperacion
    Private WithEvents f_proyectos As BusquedaProyectos
    ''' <summary>
    ''' Report slots: ImpresionRecibo is the printed receipt, and DetalleRecibo receives the line
    ''' data when the receipt is not an advance.
    ''' </summary>
    Private WithEvents ImpresionRecibo As New InlineReportSlot
    Private WithEvents DetalleRecibo As New InlineReportSlot
#End Region


    ''' <summary>
    ''' Integer.MinValue is the sentinel for "no stored record", so calling without an id opens the
    ''' form for a new receipt.
    ''' </summary>
    Public Sub New(Optional ByVal id As Integer = Integer.MinValue)
        MyBase.New()

        InitializeComponent()

        Me.id = id
        nuevo_registro = (Me.id = Integer.MinValue)

        txtEfectivo.Formato = Constantes.FMoneda
        txtTarjeta.Formato = Constantes.FMoneda
        txtCheque.Formato = Constantes.FMoneda
        txtPagoVuelto.Formato = Constantes.FMoneda
        txtSubtotal.Formato = Constantes.FMoneda
        ' Dollar amounts use a plain two-decimal format, with negatives in parentheses, rather
        ' than the local currency format.
        txtDolares.Formato = "#,##0.00;(#,##0.00);0.00"
        txtVueltoDolares.Formato = "#,##0.00;(#,##0.00);0.00"
        txtTasa.Formato = Constantes.FMonedaTasa
        txtTasa.decimales = Constantes.decimales_tasa
        Icon = My.Resources.caja
    End Sub

    ''' <summary>
    ''' The order matters: the combos need their data sources before inicializar or cargar_datos set
    ''' SelectedValue, and inicializado is set last so the control handlers ignore every value
    ''' written during loading.
    ''' </summary>
    Private Sub EditarReciboCaja_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        cargar_cbbs()

        If nuevo_registro Then
            inicializar()
        Else
            cargar_datos()
        End If

        ' Both depend on m_recibo, which only exists after inicializar or cargar_datos has run.
        actualizar_anticipo()
        actualizar_impreso()

        Me.Text = m_recibo.Texto(nuevo_registro)
        inicializado = True
    End Sub

#Region "Funciones propias"
    ''' <summary>
    ''' Binds the card-provider and user combos; cbbTarjeta shows and returns the provider id, and
    ''' cbbUsuario shows the name but returns the user login.
    ''' </summary>
    Private Sub cargar_cbbs()
        Dim datos As DataView

        'Vencimientos
        datos = New DataView(Vencimiento.lista)

        'Tarjetas
        With cbbTarjeta
            .DataSource = ProveedorTarjeta.lista_completa
            .DisplayMember = "id"
            .ValueMember = "id"
        End With

        'Usuarios
        datos = New DataView(Usuario.lista())

        With cbbUsuario
            .DataSource = datos
            .DisplayMember = "nombre"
            .ValueMember = "usuario"
        End With

    End Sub
    ''' <summary>
    ''' Builds a new receipt in memory with today's server date, the next number for that date, the
    ''' current user, zero payments and the general dollar rate. Each value is written to m_recibo
    ''' and also to its control, because the handlers are still disabled and would not copy it back.
    ''' </summary>
    Private Sub inicializar()
        m_recibo = New ReciboCaja(Integer.MinValue)

        With m_recibo
            .fecha = Servidor.fecha
            txtEmision.Fecha = .fecha
            ' The number is derived from the date, so the date has to be set first.
            .numero = ReciboCaja.siguiente(.fecha)
            .usuario = ConnString.usuario
            cbbUsuario.SelectedValue = .usuario
            .pago_efectivo = 0
            txtEfectivo.Numero = .pago_efectivo
            .pago_tarjeta = 0
            txtTarjeta.Numero = .pago_tarjeta
            .detalle_tarjeta = String.Empty
            txtDetalleTarjeta.Text = .detalle_tarjeta
            .pago_cheque = 0
            txtCheque.Numero = .pago_cheque
            .proveedor_tarjeta = String.Empty
            .detalle_cheque = String.Empty
            txtNumCheque.Text = .detalle_cheque
            .pago_dolares = 0
            txtDolares.Numero = .pago_dolares
            ' The default rate comes from the general parameters and can be changed afterwards in
            ' txtTasa.
            .tasa_dolares = New ParametroGeneral().tasa_dolares
            txtTasa.Numero = .tasa_dolares
            .usuario = ConnString.usuario
            .fecha_operacion = Servidor.fecha
            .cliente = Integer.MinValue
            txtNumero.Text = .numero
            txtDescuento.reset()
            .descuento = txtDescuento.Monto
            chbAnticipo.Checked = False
            .es_anticipo = chbAnticipo.Checked
            .monto = 0
        End With


        txtPagoVuelto.Numero = 0
        txtVueltoDolares.Numero = 0
        lblVuelto.Text = "Q0.00"
        ' This raises SelectedIndexChanged while inicializado is still False, so the provider is
        ' copied into m_recibo below. The list must have at least one item, or setting index 0 throws
        ' ArgumentOutOfRangeException.
        cbbTarjeta.SelectedIndex = 0
        m_recibo.proveedor_tarjeta = CType(cbbTarjeta.SelectedValue, String)
        ' The card commission is looked up from the selected provider so that it is stored with
        ' the receipt.
        m_recibo.comision_tarjeta = New ProveedorTarjeta(m_recibo.proveedor_tarjeta).comision

    End Sub
    ''' <summary>
    ''' Loads the stored receipt and shows its values. Printing is allowed straight away because the
    ''' record already exists.
    ''' </summary>
    Private Sub cargar_datos()
        m_recibo = New ReciboCaja(id)
        btnImprimir.Enabled = True

        With m_recibo
            txtNumero.Text = .numero
            txtEmision.Fecha = .fecha

            ' Only the client's display name is needed here; the receipt itself keeps only the
            ' client id.
            Dim cliente As New Contacto(.cliente)
            lblCliente.Text = cliente.nombre_completo
            cbbUsuario.SelectedValue = .usuario
            txtObservaciones.Text = m_recibo.observaciones
            'Efectivo
            txtEfectivo.Numero = .pago_efectivo
            'Tarjeta
            txtTarjeta.Numero = .pago_tarjeta
            'Cheque
            txtCheque.Numero = .pago_cheque
            txtNumCheque.Text = .detalle_cheque
            cbbTarjeta.SelectedValue = .proveedor_tarjeta
            'Dólares
            txtDolares.numero = .pago_dolares
            txtTasa.numero = .tasa_dolares
            Me.Text = m_recibo.Texto(nuevo_registro)
            txtDetalleTarjeta.Text = .detalle_tarjeta
            chbImpreso.Checked = m_recibo.impresa
            txtDescuento.inicializar(.descuento)
            chbAnticipo.Checked = .es_anticipo
            lblDescripcion.Text = .descripcion_asociacion
            ' The project name is looked up only when a project is linked.
            If .proyecto_asociado Then
                lblProyecto.Text = New Proyecto(m_recibo.proyecto).nombre_completo
            End If
            actualizar_totales()
        End With
    End Sub
    ''' <summary>
    ''' Sets the chosen payment type to whatever is left after the other three types. For example,
    ''' with a total of 100, card 30, cheque 0 and 2 dollars at a rate of 7.5, cash becomes 100 - 30
    ''' - 0 - 15 = 55.
    ''' </summary>
    Private Sub manejar_pagos(ByVal tipo As Pago)
        Select Case tipo
            Case Pago.Efectivo
                'El pago se iguala al total del recibo menos el monto de los demás tipos de pago
                m_recibo.pago_efectivo = m_recibo.total - m_recibo.pago_tarjeta - m_recibo.pago_cheque - (m_recibo.pago_dolares * m_recibo.tasa_dolares)
                txtEfectivo.Numero = m_recibo.pago_efectivo

            Case Pago.Tarjeta
                'El pago se iguala al total del recibo menos el monto de los demás tipos de pago
                m_recibo.pago_tarjeta = m_recibo.total - m_recibo.pago_efectivo - m_recibo.pago_cheque - (m_recibo.pago_dolares * m_recibo.tasa_dolares)
                txtTarjeta.Numero = m_recibo.pago_tarjeta

            Case Pago.Cheque
                'El pago se iguala al total del recibo menos el monto de los demás tipos de pago
                m_recibo.pago_cheque = m_recibo.total - m_recibo.pago_tarjeta - m_recibo.pago_efectivo - (m_recibo.pago_dolares * m_recibo.tasa_dolares)
                txtCheque.Numero = m_recibo.pago_cheque

            ' Dollars are solved in dollars: with a total of 100, cash 55, card 30 and cheque 0,
            ' the result is 15 / 7.5 = 2 at a rate of 7.5.
            Case Pago.Dolares
                'El pago se iguala al total del recibo menos el monto de los demás tipos de pago
                m_recibo.pago_dolares = (m_recibo.total - m_recibo.pago_tarjeta - m_recibo.pago_efectivo - m_recibo.pago_cheque) / m_recibo.tasa_dolares
                txtDolares.Numero = m_recibo.pago_dolares

        End Select
    End Sub
    ''' <summary>
    ''' Refreshes only the displayed figures; subtotal, line total and total are all computed by
    ''' m_recibo.
    ''' </summary>
    Private Sub actualizar_totales()
        With m_recibo
            txtSubtotal.Numero = .subtotal
            lblTotalLineas.Numero = .total_lineas
            lblTotal.Moneda = .total
        End With
    End Sub
    ''' <summary>
    ''' A printed receipt becomes read-only, so every edit control follows permitido_editar. The
    ''' user combo and the printed checkbox are governed by task permissions and not by the printed
    ''' state.
    ''' </summary>
    Private Sub actualizar_impreso()
        permitido_editar = Not m_recibo.impresa
        cbbUsuario.Enabled = Permiso.permitido(Tarea.Tareas.CajaGeneral)
        lblUsuario.Enabled = cbbUsuario.Enabled
        grPago.Enabled = permitido_editar
        txtCheque.Enabled = permitido_editar
        txtEfectivo.Enabled = permitido_editar
        txtEmision.Enabled = permitido_editar
        txtNumCheque.Enabled = permitido_editar
        txtNumero.Enabled = permitido_editar
        txtPagoVuelto.Enabled = permitido_editar
        txtVueltoDolares.Enabled = permitido_editar
        txtDolares.Enabled = permitido_editar
        txtTarjeta.Enabled = permitido_editar
        cbbTarjeta.Enabled = permitido_editar
        txtDetalleTarjeta.Enabled = permitido_editar
        btnEditar.Enabled = permitido_editar
        btnEfectivo.Enabled = permitido_editar
        btnTarjeta.Enabled = permitido_editar
        btnDolares.Enabled = permitido_editar
        btnCheque.Enabled = permitido_editar
        txtDescuento.Enabled = permitido_editar
        txtSubtotal.Enabled = permitido_editar
        lblAvisoEdicion.Visible = Not permitido_editar
        chbImpreso.Visible = Permiso.permitido(Tarea.Tareas.MarcarRecibosImpresos)
        chbImpreso.Enabled = Permiso.permitido(Tarea.Tareas.MarcarRecibosImpresos)
        btnEditarAnticipo.Enabled = permitido_editar
        btnBuscarCliente.Enabled = permitido_editar
        chbAnticipo.Enabled = permitido_editar
        btnBuscarProyecto.Enabled = permitido_editar
        btnQuitarProyecto.Enabled = permitido_editar
        ' This must run last because it tightens two controls that were just set above.
        desactivar_si_tiene_venta_asociada()
    End Sub
    ''' <summary>
    ''' Lines can only be edited on a saved receipt that is not an advance, which is what
    ''' btnLineas.Enabled reflects. The lines form becomes read-only once the receipt is printed,
    ''' and an open instance is reused.
    ''' </summary>
    Private Sub ver_lineas()
        If btnLineas.Enabled Then
            If Not nuevo_registro Then
                Me.Cursor = Cursors.WaitCursor

                If Not Utilidades.se_puede_abrir(f_lineas) Then
                    f_lineas = New EditarLineasRecibosCaja(m_recibo, Not (m_recibo.impresa))
                End If

                f_lineas.Show()
                f_lineas.Focus()

                Me.Cursor = Cursors.Default
            End If
        End If
    End Sub
    ''' <summary>
    ''' An advance has no lines: it takes its amount from the editable subtotal and shows the
    ''' advance group, which needs the taller window.
    ''' </summary>
    Private Sub actualizar_anticipo()
        With Me
            If m_recibo.es_anticipo Then
                .btnLineas.Enabled = False
                .txtSubtotal.ReadOnly = False
                .grAnticipo.Visible = True
                .Size = New Size(790, 660)
            Else
                ' A receipt that is not yet saved has no id for its lines, so btnLineas stays off
                ' until guardar clears nuevo_registro.
                If Not .nuevo_registro Then
                    .btnLineas.Enabled = True
                End If
                .txtSubtotal.ReadOnly = True
                .grAnticipo.Visible = False
                .Size = New Size(790, 560)
            End If
        End With
    End Sub
    ''' <summary>
    ''' A receipt linked to a sale must keep its client and its advance status, even while it is
    ''' still editable.
    ''' </summary>
    Private Sub desactivar_si_tiene_venta_asociada()
        btnBuscarCliente.Enabled = permitido_editar AndAlso Not m_recibo.venta_asociada
        chbAnticipo.Enabled = permitido_editar AndAlso Not m_recibo.venta_asociada
    End Sub
    Private Sub btnQuitarProyecto_Click(sender As Object, e As EventArgs) Handles btnQuitarProyecto.Click
        ' Integer.MinValue is the sentinel for "no project".
        m_recibo.proyecto = Integer.MinValue
        lblProyecto.Text = String.Empty
        actualizar_anticipo()
        modificado = True
    End Sub
    ''' <summary>
    ''' The project search reports its choice through the seleccionado event, handled in
    ''' proyecto_seleccionado.
    ''' </summary>
    Private Sub btnBuscarProyecto_Click(sender As Object, e As EventArgs) Handles btnBuscarProyecto.Click
        If Not Utilidades.se_puede_abrir(f_proyectos) Then
            f_proyectos = New BusquedaProyectos(Integer.MinValue)
        End If

        f_proyectos.Show()
        f_proyectos.Focus()
    End Sub
#End Region

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure, moving focus to the field at
    ''' fault. For an advance that still has lines, the user can agree to delete them; that deletion
    ''' happens here, before insert or update runs.
    ''' </summary>
    Private Function comprobar_datos() As Boolean
        If String.IsNullOrEmpty(m_recibo.numero) Then
            MessageBox.Show(String.Format(My.Resources.Resources.CampoVacio, "numero"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtNumero.Focus()
            Return False
        ElseIf m_recibo.fecha = Nothing Then
            MessageBox.Show(String.Format(My.Resources.Resources.CampoVacio, "Emisión"), Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            txtEmision.Focus()
            Return False
        ElseIf m_recibo.cliente = Integer.MinValue Then
            MessageBox.Show("Por favor seleccione un cliente, los recibos de caja deben pertenecer a alguno.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            btnBuscarCliente.Focus()
            Return False
        ElseIf m_recibo.es_anticipo AndAlso m_recibo.total_lineas > 0 Then
            If DialogResult.Yes = MessageBox.Show("Se eliminará el detalle porque el recibo es por un anticipo," & vbNewLine & "¿desea continuar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                m_recibo.borrar_detalle()
                actualizar_totales()
            Else
                Return False
            End If
        End If
        Return True
    End Function
    ''' <summary>
    ''' guardado starts False and becomes True only at the very end, so any validation failure or
    ''' caught exception leaves it False for imprimir.
    ''' </summary>
    Protected Overrides Sub guardar()
        guardado = False
        If comprobar_datos() Then
            Try
                If nuevo_registro Then
                    m_recibo.insert()
                    ' After an insert the id generated for the record is kept, so later saves
                    ' update it and print the same record.
                    Me.id = m_recibo.id
                Else
                    m_recibo.update()
                End If
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            Catch ex As Dal.LlaveDuplicadaException
                MessageBox.Show("Este número ya existe, por favor ingrese uno nuevo.", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtNumero.Focus() : txtNumero.SelectAll()
                Exit Sub
            Catch ex As Dal.Exception
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try
            actualizar_totales()
            If nuevo_registro Then
                ' Clearing nuevo_registro before actualizar_anticipo and Texto lets the lines
                ' button turn on and changes the title to the saved-record form.
                nuevo_registro = False
            End If
            'Actualizar los permisos del formulario
            actualizar_anticipo()
            Me.Text = m_recibo.Texto(nuevo_registro)
            ' Lets listeners, such as a list that opened this form, refresh with the saved id.
            OnActualizado(m_recibo.id)
            ' The base reset is given the control that holds the amount for this kind of receipt:
            ' the subtotal for an advance, and the lines button otherwise.
            If m_recibo.es_anticipo Then
                Me.reset(txtSubtotal)
            Else
                Me.reset(btnLineas)
            End If
            actualizar_impreso()
            btnImprimir.Enabled = True
            guardado = True
        End If
    End Sub

#Region "Pago"
    ''' <summary>
    ''' The payment fields write to m_recibo only on Validated, that is, after the user leaves the
    ''' field, and only once loading has finished.
    ''' </summary>
    Private Sub txtEfectivo_Validated(sender As System.Object, e As System.EventArgs) Handles txtEfectivo.Validated
        If (inicializado) Then
            m_recibo.pago_efectivo = txtEfectivo.Numero()
        End If
    End Sub
    Private Sub txtTarjeta_Validated(sender As System.Object, e As System.EventArgs) Handles txtTarjeta.Validated
        If (inicializado) Then
            m_recibo.pago_tarjeta = txtTarjeta.Numero()
        End If
    End Sub
    Private Sub txtCheque_Validated(sender As System.Object, e As System.EventArgs) Handles txtCheque.Validated
        If (inicializado) Then
            m_recibo.pago_cheque = txtCheque.Numero
        End If
    End Sub
    ''' <summary>
    ''' Copies both the provider id and its commission so the two stay consistent; during loading
    ''' the guard skips this, and inicializar copies them itself.
    ''' </summary>
    Private Sub cbbTarjeta_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles cbbTarjeta.SelectedIndexChanged
        If inicializado Then
            With New ProveedorTarjeta(CType(cbbTarjeta.SelectedValue, String))
                m_recibo.proveedor_tarjeta = .id
                m_recibo.comision_tarjeta = .comision
            End With

        End If
    End Sub
    Private Sub txtNumCheque_Validated(sender As System.Object, e As System.EventArgs) Handles txtNumCheque.Validated
        If inicializado Then
            m_recibo.detalle_cheque = txtNumCheque.Text
        End If
    End Sub
    ''' <summary>
    ''' Shows the change due on the cash part: for example, 100 tendered against a cash payment of
    ''' 55 shows 45. A zero entry shows zero change instead of a negative figure.
    ''' </summary>
    Private Sub txtPagoVuelto_Validated(sender As System.Object, e As System.EventArgs) Handles txtPagoVuelto.Validated
        If inicializado Then
            If txtPagoVuelto.Numero = 0 Then
                lblVuelto.Text = "Q0.00"
            Else
                lblVuelto.Text = (txtPagoVuelto.Numero - m_recibo.pago_efectivo).ToString(Constantes.FMoneda)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each payment button fills its field with the remaining balance and then selects it, so the
    ''' user can overwrite the value.
    ''' </summary>
    Private Sub btnEfectivo_Click(sender As Object, e As EventArgs) Handles btnEfectivo.Click
        manejar_pagos(Pago.Efectivo)
        txtEfectivo.Focus() : txtEfectivo.SelectAll()
    End Sub
    Private Sub btnTarjeta_Click(sender As Object, e As EventArgs) Handles btnTarjeta.Click
        manejar_pagos(Pago.Tarjeta)
        txtTarjeta.Focus() : txtTarjeta.SelectAll()
    End Sub
    Private Sub btnCheque_Click(sender As Object, e As EventArgs) Handles btnCheque.Click
        manejar_pagos(Pago.Cheque)
        txtCheque.Focus() : txtCheque.SelectAll()
    End Sub
    Private Sub btnDolares_Click(sender As Object, e As EventArgs) Handles btnDolares.Click
        manejar_pagos(Pago.Dolares)
        txtDolares.Focus() : txtDolares.SelectAll()
    End Sub
    ''' <summary>
    ''' Stored in dollars; it is converted with tasa_dolares wherever the amounts are totalled.
    ''' </summary>
    Private Sub txtDolares_Validated(sender As System.Object, e As System.EventArgs) Handles txtDolares.Validated
        If inicializado Then
            m_recibo.pago_dolares = txtDolares.Numero
        End If
    End Sub
    ''' <summary>
    ''' A rate change alters the local value of the dollar payment, and it is flagged as a
    ''' modification.
    ''' </summary>
    Private Sub txtTasa_Validated(sender As Object, e As EventArgs) Handles txtTasa.Validated
        If inicializado Then
            m_recibo.tasa_dolares = txtTasa.Numero()
            modificado = True
        End If
    End Sub
    ''' <summary>
    ''' Same calculation as the local-currency change, but set against the dollar payment.
    ''' </summary>
    Private Sub txtVueltoDolares_Validated(sender As System.Object, e As System.EventArgs) Handles txtVueltoDolares.Validated
        If inicializado Then
            If txtVueltoDolares.Numero = 0 Then
                lblVueltoDolares.Text = "0.00"
            Else
                lblVueltoDolares.Text = (txtVueltoDolares.Numero - m_recibo.pago_dolares).ToString("#,##0.00;(#,##0.00);0.00")
            End If
        End If
    End Sub
#End Region

    Private Sub btnGuardar_Click(sender As Object, e As EventArgs) Handles btnGuardar.Click
        guardar()
    End Sub
    Private Sub btnLineas_Click(sender As System.Object, e As System.EventArgs) Handles btnLineas.Click
        ver_lineas()
    End Sub
    Private Sub btnEditar_Click(sender As Object, e As EventArgs) Handles btnEditar.Click
        If m_recibo.cliente <> Integer.MinValue Then
            If Not Utilidades.se_puede_abrir(f_cliente) Then
                f_cliente = New EditarContacto(m_recibo.cliente, "")
            End If

            f_cliente.Show()
            f_cliente.Focus()
        End If
    End Sub


    ''' <summary>
    ''' Updated on every keystroke so the window title follows the receipt number as it is typed.
    ''' </summary>
    Private Sub txtNumero_TextChanged(sender As Object, e As EventArgs) Handles txtNumero.TextChanged
        If inicializado Then
            m_recibo.numero = txtNumero.Text
            Me.Text = m_recibo.Texto(nuevo_registro)
        End If
    End Sub
    Private Sub txtEmision_Validated(sender As System.Object, e As System.EventArgs) Handles txtEmision.Validated
        If (inicializado) Then
            m_recibo.fecha = txtEmision.Fecha
        End If
    End Sub
    ''' <summary>
    ''' F1 opens the lines, and Ctrl+P prints only when the print button is enabled, so the shortcut
    ''' keeps the same rules as the button.
    ''' </summary>
    Private Sub EditarRecibosCaja_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode

            Case Keys.F1
                ver_lineas()
            Case Keys.P
                If e.Control() Then
                    If btnImprimir.Enabled Then
                        Me.btnImprimir_Click(sender, e)
                    End If
                End If
        End Select
    End Sub
    ''' <summary>
    ''' The contact list opens in selection mode for clients, and its choice arrives through
    ''' actualiza.
    ''' </summary>
    Private Sub btnBuscar_Click(sender As Object, e As EventArgs) Handles btnBuscarCliente.Click
        If Not Utilidades.se_puede_abrir(f_clientes) Then
            f_clientes = New Contactos(True, Contactos.tipoContacto.Clientes)
        End If
        f_clientes.Show()
        f_clientes.Focus()
    End Sub
    ''' <summary>
    ''' Marking or unmarking the receipt as printed changes the edit locks at once; it is also
    ''' triggered by imprimir once loading has finished.
    ''' </summary>
    Private Sub chbImpreso_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles chbImpreso.CheckedChanged
        If (inicializado) Then
            m_recibo.impresa = chbImpreso.Checked
            actualizar_impreso()
        End If
    End Sub
    ''' <summary>
    ''' Closes any child forms that are still open so they do not outlive this receipt.
    ''' </summary>
    Private Sub EditarRecibosCaja_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Utilidades.cerrar_si_se_puede(f_lineas)
        Utilidades.cerrar_si_se_puede(f_cliente)
        Utilidades.cerrar_si_se_puede(f_clientes)
        Utilidades.cerrar_si_se_puede(f_venta)
        Utilidades.cerrar_si_se_puede(f_proyectos)
    End Sub
    Private Sub txtDetalleTarjeta_Validated(sender As Object, e As EventArgs) Handles txtDetalleTarjeta.Validated
        If inicializado Then
            m_recibo.detalle_tarjeta = txtDetalleTarjeta.Text
        End If
    End Sub
    ''' <summary>
    ''' The discount is checked against the current total; an invalid value is kept in the field,
    ''' selected, and is not stored in m_recibo.
    ''' </summary>
    Private Sub txtDescuento_Validated(sender As System.Object, e As System.EventArgs) Handles txtDescuento.Validated
        If inicializado Then
            If txtDescuento.validar(m_recibo.total()) Then
                m_recibo.descuento = txtDescuento.Monto
                actualizar_totales()
            Else
                txtDescuento.SelectAll()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Switching to an advance sends focus to the subtotal, because the amount for an advance is
    ''' entered there.
    ''' </summary>
    Private Sub chbAnticipo_CheckedChanged(sender As Object, e As EventArgs) Handles chbAnticipo.CheckedChanged
        If inicializado Then
            With m_recibo
                .es_anticipo = chbAnticipo.Checked
                If .es_anticipo Then
                    txtSubtotal.Focus() : txtSubtotal.SelectAll()
                End If
            End With
            actualizar_anticipo()
        End If
    End Sub
    ''' <summary>
    ''' For an advance the subtotal field supplies the receipt amount; otherwise the field is
    ''' read-only.
    ''' </summary>
    Private Sub txtSubtotal_Validated(sender As Object, e As EventArgs) Handles txtSubtotal.Validated
        If inicializado Then
            m_recibo.monto = txtSubtotal.Numero()
        End If
    End Sub
    Private Sub btnImprimir_Click(sender As Object, e As EventArgs) Handles btnImprimir.Click
        imprimir()
    End Sub
    ''' <summary>
    ''' Opens the linked sale only when this receipt is attached to one as an advance.
    ''' </summary>
    Private Sub btnEditarAnticipo_Click(sender As Object, e As EventArgs) Handles btnEditarAnticipo.Click
        If m_recibo.asociado_como_anticipo Then
            If Not Utilidades.se_puede_abrir(f_venta) Then
                f_venta = New EditarVentaOperacion(m_recibo.venta, False)
            End If

            f_venta.Show()
            f_venta.Focus()
        End If
    End Sub
    Private Sub txtObservaciones_TextChanged(sender As Object, e As EventArgs) Handles txtObservaciones.TextChanged
        If inicializado Then
            m_recibo.observaciones = txtObservaciones.Text
        End If
    End Sub
    Private Sub cbbUsuario_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbbUsuario.SelectedIndexChanged
        If inicializado Then
            m_recibo.usuario = CType(cbbUsuario.SelectedValue, String)
        End If
    End Sub

#Region "Eventos Hijos"
    ''' <summary>
    ''' Raised by the lines form after it changes the lines; the totals are refreshed and the change
    ''' is passed on to this form's listeners.
    ''' </summary>
    Private Sub actualizar(ByVal id As Integer) Handles f_lineas.actualizado
        actualizar_totales()
        OnActualizado(Nothing)
        btnImprimir.Enabled = True
    End Sub
    ''' <summary>
    ''' Handles a client picked from the search list or edited in the contact form. Changing to a
    ''' different client deletes the receipt's lines, and the user is asked first only when lines
    ''' exist. A closed month stops the change and keeps the old client.
    ''' </summary>
    Private Sub actualiza(ByVal id As Object) Handles f_cliente.Actualizado, f_clientes.Actualizado
        'Cambiar el nombre del cliente en el formulario
        Dim cliente As New Contacto(CInt(id))

        'Si el cliente es distinto al guardado
        If cliente.id <> m_recibo.cliente Then
            'Borrar las líneas para evitar problema con permisos
            If m_recibo.total_lineas > 0 Then
                If DialogResult.Yes <> MessageBox.Show("Si cambia el cliente se eliminarán las líneas del detalle, " & vbNewLine & "¿desea continuar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
                    Exit Sub
                End If
            End If
            Try
                m_recibo.borrar_detalle()
                actualizar_totales()
            Catch ex As MesCerradoException
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End Try

            m_recibo.cliente = cliente.id
            lblCliente.Text = cliente.nombre_completo
            modificado = True
        End If
    End Sub
    ''' <summary>
    ''' Refreshes the sale description after the linked sale is edited.
    ''' </summary>
    Private Sub venta_actualizada(ByVal id As Object) Handles f_venta.Actualizado
        lblDescripcion.Text = m_recibo.descripcion_asociacion
    End Sub
    ''' <summary>
    ''' A project brings its own client, which is written straight to m_recibo here without the line
    ''' deletion that actualiza performs.
    ''' </summary>
    Private Sub proyecto_seleccionado(proyecto As Proyecto) Handles f_proyectos.seleccionado
        m_recibo.proyecto = proyecto.id
        lblProyecto.Text = proyecto.nombre_completo
        m_recibo.cliente = proyecto.cliente
        lblCliente.Text = proyecto.ref_cliente.nombre_completo
        actualizar_anticipo()
        modificado = True
    End Sub
#End Region

#Region "Impresión"
    ''' <summary>
    ''' Gate order: payments must equal the total or the user must accept the mismatch, and unsaved
    ''' changes need OK before the save. Amounts are compared after rounding to two decimals with
    ''' banker's rounding; for example, 55 + 30 + 0 + 2 x 7.5 = 100.00 against a total of 100.00
    ''' passes with no prompt.
    ''' </summary>
    Private Sub imprimir()

        If Decimal.Round(m_recibo.pago_efectivo + m_recibo.pago_tarjeta + m_recibo.pago_cheque + (m_recibo.pago_dolares * m_recibo.tasa_dolares), 2, MidpointRounding.ToEven) = Decimal.Round(m_recibo.total, 2, MidpointRounding.ToEven) OrElse
        DialogResult.No <> MessageBox.Show("El total de pagos no es igual al total del recibo, ¿desea continuar?", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question) Then
            If Not modificado OrElse Windows.Forms.DialogResult.Cancel <> MessageBox.Show("Antes de imprimir se guardarán los cambios, ¿desea continuar?", Application.ProductName, MessageBoxButtons.OKCancel, MessageBoxIcon.Question) Then
                ' The printed flag is saved together with the other changes; if that save fails,
                ' the previous flag is put back so the form does not show a receipt as printed
                ' that was never stored.
                Dim impresa_antes As Boolean = m_recibo.impresa
                imprimir_formato()
                If formato_preparado Then
                    m_recibo.impresa = True
                    chbImpreso.Checked = True
                    guardar()
                    If Not guardado Then
                        m_recibo.impresa = impresa_antes
                        chbImpreso.Checked = impresa_antes
                    End If
                    actualizar_impreso()
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' An advance prints a header-only format; any other receipt also passes its printable lines as
    ''' the DetalleRecibo source. Prepare starts the rendering, and the preview is shown in
    ''' ImpresionRecibo_RenderCompleted. The cursor is reset on both the success path and the error
    ''' path.
    ''' </summary>
    Private Sub imprimir_formato()
        formato_preparado = False
        Me.Cursor = Cursors.WaitCursor
        Try
            If m_recibo.es_anticipo Then
                Formato.preparar(ReportManager1, ImpresionRecibo, m_recibo.impresion_encabezado, "recibos_anticipo")
            Else
                Formato.prepararConDetalle(ReportManager1, ImpresionRecibo, m_recibo.impresion_encabezado, DetalleRecibo, LineaReciboCaja.lineas_recibos_impresion(m_recibo.id), "DetalleRecibo", "recibos_caja")
            End If

            ImpresionRecibo.Prepare()
            formato_preparado = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.Cursor = Cursors.Default
            Exit Sub
        End Try
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Shows the preview owned by this form, then, when a PDF folder is configured, also exports
    ''' the rendered document to the path returned by Fel.reciboPDF. Export errors are reported but
    ''' do not affect the printed flag, which imprimir has already handled.
    ''' </summary>
    Private Sub ImpresionReciboRenderCompleted(sender As System.Object, e As System.EventArgs) Handles ImpresionRecibo.RenderCompleted
        Try
            With New PreviewForm(ImpresionRecibo)
                .Show(Me)
            End With
        Catch ex As InvalidOperationException
            'No se pudo realizar la operación, es la forma para saber si cerró la ventana de vista previa
        End Try
        If Not String.IsNullOrEmpty(Sesion.parametros.pdf_fel_carpeta) Then
            Dim filtro As ExportFilter
            filtro = New PdfExportFilter()
            Try
                filtro.Export(ImpresionRecibo.Document, Fel.reciboPDF(m_recibo), False)
            Catch ex As Exception
                MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try
        End If

    End Sub
#End Region
End Class
End Namespace
